Imports System.Xml.Linq

''' <summary>The configuration window, started as the program starts it, on a design-data folder of the test's own.</summary>
Public Class frmBatchTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own design-data folder; it ends in a separator because the paths
    ''' below append to it directly.
    ''' </summary>
    ReadOnly DesignData As String = Path.Combine(Path.GetTempPath(), "ptb" & Guid.NewGuid().ToString("N")) & "/"
    ReadOnly Configuration As String = DesignData & "Eldevo/Batch Configuration.xml"

    ''' <summary>
    ''' The variable is set before the form is made, as the form takes its folder from it: tsLabel
    ''' shows DesignData in the empty-project test.
    ''' </summary>
    Function Open() As frmBatch
        Environment.SetEnvironmentVariable("INVENTOR_DESIGN_DATA", DesignData)
        Dim form As New frmBatch
        form.Show()
        Return form
    End Function

    Sub Dispose() Implements IDisposable.Dispose
        ' xUnit disposes each test's instance after the test, so every form left open is closed
        ' before the next test; ToList copies OpenForms first, since disposing a form removes it
        ' from that collection.
        For Each form In Application.OpenForms.Cast(Of Form).ToList()
            form.Dispose()
        Next
    End Sub

    ''' <summary>Five categories, one a format rule; work centres with a duplicate; an Excel parts list beside its lock file; two PDF templates.</summary>
    Sub MakeProject()
        Directory.CreateDirectory(DesignData & "Eldevo")
        ' Each Filter is a filter number: 7 and 8 are the first two work centres, 202 is Drawings,
        ' 4 Library Parts and 1 Sheet Metal Parts.
        Dim workflow = <Workflow>
                           <%= Category("Plates", 7, "Plates", "DXF", "P-", False, "") %>
                           <%= Category("Book", 202, "Book", "2DPDFmerged", "", True, "") %>
                           <%= Category("Parts", 4, "Lists", "PDFpartslist", "PL-", False, "Spares") %>
                           <%= Category("Sheets", 8, "Xls", "EXCEL", "X-", False, "Frame.xlsx") %>
                           <%= Category("Table", 1, "Csv", "CSV", "C-", False, "") %>
                       </Workflow>
        workflow.Save(Configuration)
        ' Rows are name;value; Bend's {OR} prefix is not part of its shown name, and the second
        ' Laser row is the duplicate.
        File.WriteAllLines(DesignData & "Eldevo/Workcenters.csv", {"Laser;a", "{OR}Bend;b", "Laser;c", "Weld;d"})
        File.WriteAllText(DesignData & "Eldevo/Frame.xlsx", "")
        ' The ~$ lock file must not be offered as a parts list, so Sheets lists only Frame.
        File.WriteAllText(DesignData & "Eldevo/~$Frame.xlsx", "")
        File.WriteAllText(DesignData & "Eldevo/Partslist Configuration.xml", "<Partslists><Standard/><Spares/></Partslists>")
    End Sub

    ''' <summary>
    ''' Builds a category element with six Step children in a fixed order; for Table, Filter gets
    ''' Value 1 and Masterdwg gets Value False.
    ''' </summary>
    Shared Function Category(name As String, filter As Integer, subfolder As String, export As String, prefix As String, master As Boolean, partslist As String) As XElement
        Return New XElement(name, From s In {("Filter", CStr(filter)), ("Subfolder", subfolder), ("Export", export), ("Prefix", prefix), ("Masterdwg", CStr(master)), ("Partslist", partslist)}
                                  Select <Step Name=<%= s.Item1 %> Value=<%= s.Item2 %>/>)
    End Function

    Function Steps(ByVal category As String) As String()
        ' Reads the file from disk, so tests check what was saved, as Name=Value strings in file
        ' order.
        Return XDocument.Load(Configuration).Root.Element(category).Elements().Select(Function(s) s.@Name & "=" & s.@Value).ToArray()
    End Function

    Function Categories() As String()
        Return XDocument.Load(Configuration).Root.Elements().Select(Function(c) c.Name.LocalName).ToArray()
    End Function

    Shared Function Filters(ByVal form As frmBatch) As String()
        ' cboFilter holds name-number pairs, shown here as Key=Value.
        Return form.cboFilter.Items.Cast(Of KeyValuePair(Of String, Integer)).Select(Function(f) f.Key & "=" & f.Value).ToArray()
    End Function

    ''' <summary>Types into a box as a user does: the text, then the key press that the window listens to.</summary>
    Shared Sub Type(ByVal box As TextBox, ByVal text As String)
        box.Text = text
        ' Setting Text raises no KeyPress, and OnKeyPress is protected, so reflection calls it
        ' with the last character, for "Frame lists" an s.
        GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, {New KeyPressEventArgs(text.Last())})
    End Sub

    <Fact>
    Sub OpeningAnEmptyProjectMakesTheConfiguration()
        Dim form = Open()

        Dim file = XDocument.Load(Configuration)
        Assert.Equal("yes", file.Declaration.Standalone)
        ' The comment carries today's date as dd/MM/yyyy in the invariant culture.
        Assert.Equal("Publish Tool Batch Configuration. Created on: " & Date.Today.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture), file.Nodes().OfType(Of XComment).Single().Value)
        Assert.Equal("<Workflow />", file.Root.ToString())
        Assert.Equal("Batch Configuration", form.Text)
        Assert.Equal("Categories (0)", form.grpWorkFlow.Text)
        Assert.Equal("XML-file: " & DesignData, form.tsLabel.Text)
        ' 0 is what CLientLicense.RemainingDays always returns.
        Assert.Equal("0", form.lblDaysRemaining.Text)
        ' Ten fixed filters, numbered 1 to 6 and 202 to 205; work centres follow them, hence
        ' Skip(10) in the next test.
        Assert.Equal({"Sheet Metal Parts=1", "Folded Sheet Metal Parts=2", "Flat Sheet Metal Parts=3", "Library Parts=4", "Drawings=202",
                      "Threaded Sheet Metal Parts=203", "Frame Generator Parts=204", "Content Center Parts=205", "Included Folders=5", "Excluded Folders=6"}, Filters(form))
        Assert.Equal({"DXF", "STEP", "PDFpartslist", "2DPDF", "2DPDFmerged", "CSV", "EXCEL"}, form.cboExport.Items.Cast(Of String))
    End Sub

    <Fact>
    Sub OpeningAProjectListsItsCategoriesWorkCentresAndPartsLists()
        MakeProject()
        Dim form = Open()

        Assert.Equal({"Plates", "Book", "Parts", "Sheets", "Table"}, form.ListBox1.Items.Cast(Of String))
        Assert.Equal("Categories (5)", form.grpWorkFlow.Text)
        ' Work centres are numbered from 7 in file order; a duplicate row ends the list.
        Assert.Equal({"Laser=7", "Bend=8"}, Filters(form).Skip(10))
        form.ListBox1.SelectedItem = "Sheets"
        ' Sheets exports EXCEL, so its parts-list box shows the Excel files of the Eldevo folder
        ' without extension.
        Assert.Equal({"Frame"}, form.cboPartsList.Items.Cast(Of String))
        form.ListBox1.SelectedItem = "Parts"
        ' Parts exports PDFpartslist, so its box shows the templates of Partslist
        ' Configuration.xml in file order.
        Assert.Equal({"Standard", "Spares"}, form.cboPartsList.Items.Cast(Of String))
    End Sub

    ''' <summary>Filter | Subfolder | Export | Prefix, enabled | Master, enabled | Parts list, enabled, Tag | Edit enabled.</summary>
    Shared Function Shown(ByVal form As frmBatch, ByVal category As String) As String
        ' Setting SelectedItem raises the selection change that fills the step controls, so the
        ' values read next belong to this category.
        form.ListBox1.SelectedItem = category
        Return String.Join(" | ", form.cboFilter.Text, form.txtSubfolder.Text, form.cboExport.SelectedItem,
                           form.txtPrefix.Text & ", " & form.txtPrefix.Enabled, form.chkMasterDWG.Checked & ", " & form.chkMasterDWG.Enabled,
                           form.cboPartsList.SelectedItem & ", " & form.cboPartsList.Enabled & ", " & form.cboPartsList.Tag, form.Button1.Enabled)
    End Function

    <Fact>
    Sub SelectingACategoryShowsItsStepsUnderTheFormatRules()
        MakeProject()
        Dim form = Open()

        ' Filter 8 shows as Bend; the stored Frame.xlsx shows as Frame, with its extension kept in
        ' the Tag.
        Assert.Equal("Bend | Xls | EXCEL | X-, True | False, False | Frame, True, .xlsx | False", Shown(form, "Sheets"))
        ' DXF shows the prefix empty and disabled, though P- is stored.
        Assert.Equal("Laser | Plates | DXF | , False | False, False | , False, .xlsx | False", Shown(form, "Plates"))
        ' Among these five, only the PDFpartslist category enables the Edit button.
        Assert.Equal("Library Parts | Lists | PDFpartslist | PL-, True | False, False | Spares, True,  | True", Shown(form, "Parts"))
        ' Only 2DPDFmerged here enables and checks the master-drawing box.
        Assert.Equal("Drawings | Book | 2DPDFmerged | , True | True, True | , False,  | False", Shown(form, "Book"))
        Assert.Equal("Sheet Metal Parts | Csv | CSV | C-, True | False, False | , False,  | False", Shown(form, "Table"))
        Assert.Equal("Categories (5)", form.grpWorkFlow.Text)
        Assert.Equal("Values category (5)", form.grpValues.Text)
        ' Selecting alone leaves Apply disabled.
        Assert.False(form.btnRename.Enabled)
    End Sub

    <Fact>
    Sub AddSavesTheTypedCategoryWithItsSixSteps()
        MakeProject()
        Dim form = Open()
        ' Add stays disabled until a key is typed in the name box.
        Assert.False(form.btnNew.Enabled)

        Type(form.txtCategory, "Frame lists")
        form.cboFilter.SelectedValue = 8
        form.txtSubfolder.Text = "Out"
        form.cboExport.SelectedItem = "EXCEL"
        form.txtPrefix.Text = "F-"
        form.cboPartsList.SelectedItem = "Frame"
        form.btnNew.PerformClick()

        ' The name loses its space, and the parts list is saved with the Tag's extension.
        Assert.Equal({"Filter=8", "Subfolder=Out", "Export=EXCEL", "Prefix=F-", "Masterdwg=False", "Partslist=Frame.xlsx"}, Steps("Framelists"))
        Assert.Equal("Framelists", form.ListBox1.Items(5))
        Assert.Equal("Categories (6)", form.grpWorkFlow.Text)

        ' An existing name is refused: the file and the list keep six categories.
        Type(form.txtCategory, "Plates")
        form.btnNew.PerformClick()
        Assert.Equal(6, Categories().Length)
        Assert.Equal(6, form.ListBox1.Items.Count)
    End Sub

    <Fact>
    Sub ApplySavesTheSelectedCategoryUnderTheTypedName()
        MakeProject()
        Dim form = Open()
        form.ListBox1.SelectedItem = "Table"
        ' Apply is enabled by typing into a step box, not by the selection.
        Assert.False(form.btnRename.Enabled)

        Type(form.txtSubfolder, "Tables")
        ' The name is set without a key press, as Apply is already enabled.
        form.txtCategory.Text = "Big table"
        form.btnRename.PerformClick()

        Assert.Equal({"Filter=1", "Subfolder=Tables", "Export=CSV", "Prefix=C-", "Masterdwg=False", "Partslist="}, Steps("Bigtable"))
        Assert.Equal({"Plates", "Book", "Parts", "Sheets", "Bigtable"}, Categories())
        ' The renamed category keeps Table's place at the end.
        Assert.Equal({"Plates", "Book", "Parts", "Sheets", "Bigtable"}, form.ListBox1.Items.Cast(Of String))

        ' The name of another category is refused, and that category keeps its steps.
        form.txtCategory.Text = "Plates"
        form.btnRename.PerformClick()
        Assert.Equal({"Filter=7", "Subfolder=Plates", "Export=DXF", "Prefix=P-", "Masterdwg=False", "Partslist="}, Steps("Plates"))
        Assert.Equal({"Plates", "Book", "Parts", "Sheets", "Bigtable"}, Categories())
    End Sub

    <Fact>
    Sub DeleteRemovesTheSelectedCategory()
        MakeProject()
        Dim form = Open()
        form.ListBox1.SelectedItem = "Book"

        form.btnDelete.PerformClick()

        Assert.Equal({"Plates", "Parts", "Sheets", "Table"}, Categories())
        Assert.Equal({"Plates", "Parts", "Sheets", "Table"}, form.ListBox1.Items.Cast(Of String))
        Assert.Equal("Categories (4)", form.grpWorkFlow.Text)
        Assert.Equal("", form.txtCategory.Text & form.txtSubfolder.Text & form.txtPrefix.Text)
    End Sub

    <Fact>
    Sub ChangingTheExportAppliesTheFormatRules()
        MakeProject()
        Dim form = Open()
        form.ListBox1.SelectedItem = "Parts"

        form.cboExport.SelectedItem = "2DPDFmerged"
        form.chkMasterDWG.Checked = True
        Assert.True(form.chkMasterDWG.Enabled)
        Assert.False(form.cboPartsList.Enabled)

        form.cboExport.SelectedItem = "STEP"
        ' STEP clears the prefix and disables it, and unchecks the master box set above.
        Assert.Equal(", False, False, False", form.txtPrefix.Text & ", " & form.txtPrefix.Enabled & ", " & form.chkMasterDWG.Checked & ", " & form.chkMasterDWG.Enabled)

        form.cboExport.SelectedItem = "EXCEL"
        Assert.True(form.txtPrefix.Enabled)
        Assert.True(form.cboPartsList.Enabled)
        ' EXCEL sets the Tag to .xlsx, the extension saved with a chosen list.
        Assert.Equal(".xlsx", form.cboPartsList.Tag)
        Assert.Equal({"Frame"}, form.cboPartsList.Items.Cast(Of String))
    End Sub

    <Fact>
    Sub EditOpensThePartsListEditorOnThisConfiguration()
        MakeProject()
        Dim form = Open()
        form.ListBox1.SelectedItem = "Parts"
        Dim addTemplate As EventHandler = Nothing
        ' Application.Idle is raised by a running message loop, so the handler reaches the editor
        ' while Button1's click has not yet returned; it removes itself first so that it acts
        ' once.
        addTemplate = Sub()
                          Dim editor = Application.OpenForms.OfType(Of frmPartslist).FirstOrDefault()
                          If editor Is Nothing Then Return
                          RemoveHandler Application.Idle, addTemplate
                          editor.txtPartslist.Text = "Extra"
                          editor.btnAdd.PerformClick()
                          editor.Close()
                      End Sub
        AddHandler Application.Idle, addTemplate

        form.Button1.PerformClick()

        ' A new window reads the templates from disk, so Extra shows it was saved, last in file
        ' order.
        form = Open()
        form.ListBox1.SelectedItem = "Parts"
        Assert.Equal({"Standard", "Spares", "Extra"}, form.cboPartsList.Items.Cast(Of String))
    End Sub

    <Fact>
    Sub CancelClosesTheWindow()
        Dim form = Open()

        form.btnCancel.PerformClick()

        ' Cancel disposes the window, not just hides it.
        Assert.True(form.IsDisposed)
    End Sub

End Class
