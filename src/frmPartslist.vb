''' <summary>
''' Edits the PDF parts-list templates: the child elements of /Partslists in
''' "Partslist Configuration.xml", the file beside the batch configuration. Every change is saved
''' at once.
''' </summary>
Public Class frmPartslist

    Dim mstrBestandsnaamPL As String = Nothing
    Dim xmlDocPL As New System.Xml.XmlDocument

    Sub New(ByVal strBatchConfiguration As String)
        InitializeComponent()

        mstrBestandsnaamPL = Path.GetDirectoryName(strBatchConfiguration) & "\Partslist Configuration.xml"
        If File.Exists(mstrBestandsnaamPL) = False Then
            xmlDocPL.AppendChild(xmlDocPL.CreateXmlDeclaration("1.0", "UTF-8", "yes"))
            xmlDocPL.AppendChild(xmlDocPL.CreateElement("Partslists"))
            xmlDocPL.Save(mstrBestandsnaamPL)
        End If

        xmlDocPL.Load(mstrBestandsnaamPL)
        For Each xmlTemplate As System.Xml.XmlNode In xmlDocPL.SelectSingleNode("/Partslists").ChildNodes
            ListBox1.Items.Add(xmlTemplate.Name)
        Next
    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' Spaces are removed because the template name becomes an element name.
        Dim strName As String = txtPartslist.Text.Replace(" ", "")

        If strName <> "" AndAlso Not ListBox1.Items.Contains(strName) Then
            xmlDocPL.SelectSingleNode("/Partslists").AppendChild(xmlDocPL.CreateElement(strName))
            xmlDocPL.Save(mstrBestandsnaamPL)
            ListBox1.Items.Add(strName)
            txtPartslist.Clear()
        End If
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If ListBox1.SelectedIndex <> -1 Then
            Dim xmlTemplate As System.Xml.XmlNode = xmlDocPL.SelectSingleNode("/Partslists/" & ListBox1.SelectedItem.ToString)
            xmlTemplate.ParentNode.RemoveChild(xmlTemplate)
            xmlDocPL.Save(mstrBestandsnaamPL)
            ListBox1.Items.Remove(ListBox1.SelectedItem)
        End If
    End Sub

End Class
