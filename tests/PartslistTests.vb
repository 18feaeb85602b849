''' <summary>
''' Constructing the editor in an empty temporary folder must create Partslist Configuration.xml
''' with an empty root; templates are then added and deleted through its buttons, and the list box,
''' the saved file and a fresh editor reading that file must agree.
''' </summary>
Public Class PartslistTests

    <Fact>
    Sub CreatesTheFileThenAddsAndDeletesTemplates()
        Dim folder = Path.Combine(Path.GetTempPath(), "ptb" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Dim file = Path.Combine(folder, "Partslist Configuration.xml")

        Dim editor As New frmPartslist(Path.Combine(folder, "Batch Configuration.xml"))
        Assert.Equal("<Partslists />", Xml.Linq.XDocument.Load(file).Root.ToString())
        editor.Show()

        editor.txtPartslist.Text = "Main list"
        editor.btnAdd.PerformClick()
        editor.txtPartslist.Text = "Spares"
        editor.btnAdd.PerformClick()
        editor.txtPartslist.Text = "Spares"
        editor.btnAdd.PerformClick()
        ' Main list was saved without its space, so deletion selects Mainlist.
        editor.ListBox1.SelectedItem = "Mainlist"
        editor.btnDelete.PerformClick()

        Assert.Equal({"Spares"}, editor.ListBox1.Items.Cast(Of String))
        Assert.Equal({"Spares"}, Xml.Linq.XDocument.Load(file).Root.Elements().Select(Function(e) e.Name.LocalName))
        Assert.Equal({"Spares"}, New frmPartslist(Path.Combine(folder, "Batch Configuration.xml")).ListBox1.Items.Cast(Of String))
    End Sub

End Class
