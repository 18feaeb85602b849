' Edits a batch workflow XML file kept in a subfolder of the active Inventor design project's data
' path. Each child element of the Workflow root is a named category that holds Step elements whose
' Name and Value attributes are Filter, Subfolder, Export, Prefix, Masterdwg and Partslist. When
' the command line has arguments, the constructor passes them, split on semicolons, to
' ApprenticePrint and closes. Otherwise it creates the file if needed, fills the category list and
' the filter, export and parts-list sources, and attaches the change handlers. Selecting a
' category copies its steps into the controls, and Add, Rename and Delete write xmlDoc back to
' disk and refresh the browser preview.
Imports System.IO
Imports System.Windows.Forms
Imports System.Environment
Imports System.Collections.Generic
Imports System.Xml

Public Class frmBatch

#Region "Global Variables"
    ''' <summary>
    ''' Full path of the workflow XML file. It is set once in the constructor and used by every
    ''' load, save and preview refresh.
    ''' </summary>
    Dim mstrBestandsnaam As String = Nothing
    ''' <summary>
    ''' Optional parts-list XML. It is only read, and the names of its root's child elements fill
    ''' PDFlist.
    ''' </summary>
    Dim mstrBestandsnaamPL As String = Nothing
    ''' <summary>
    ''' Shared workflow document. The selection handler and btnRename_Click query it as it stands,
    ''' while Add and Delete reload it from disk before editing, and every edit ends with a save.
    ''' </summary>
    Dim xmlDoc As New System.XML.XmlDocument
    Dim xmlDocPL As New System.XML.XmlDocument
    ''' <summary>
    ''' Created when the fields are initialized, before the constructor body runs. Its active design
    ''' project supplies every path the form uses.
    ''' </summary>
    Dim apprenticeServer As New Inventor.ApprenticeServerComponent
    Dim oDesignProject As Inventor.DesignProject
    ''' <summary>
    ''' Command-line parts, split on semicolons. In print mode indices 0 to 8 are read, so nine
    ''' parts are required there.
    ''' </summary>
    Dim strArg() As String

    Dim oLic As Boolean

    ''' <summary>
    ''' Read from the current user's registry AssemblyPath value. It stays Nothing when the key is
    ''' absent, and the resolver's second path then becomes just a backslash followed by the DLL
    ''' name.
    ''' </summary>
    Private AssemblyFolder As String = Nothing
    ''' <summary>
    ''' Roaming application data folder. Its Lib subfolder is the first place the resolver looks for
    ''' a DLL.
    ''' </summary>
    Dim userEldevoFolder As String = Environment.GetFolderPath(SpecialFolder.ApplicationData)
    ''' <summary>
    ''' Parts-list names offered in cboPartsList when the export type is PDFpartslist. They are
    ''' stored without any extension because Tag is set to "".
    ''' </summary>
    Dim PDFlist As New List(Of String)
    ''' <summary>
    ''' Excel file names with ".xlsx" removed. The extension is appended again from cboPartsList.Tag
    ''' when a category is saved.
    ''' </summary>
    Dim EXCELlist As New List(Of String)

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <remarks></remarks>
    Sub New()
        InitializeComponent()
        ' Registered before anything else so that assemblies the runtime can't locate by default
        ' are resolved through MyResolveEventHandler during the rest of construction.
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf MyResolveEventHandler
        ' With no arguments, Command() returns an empty string and Split gives one empty element.
        ' VB treats that element as equal to Nothing, so the editor branch runs. A non-empty first
        ' part takes the print branch and needs at least nine parts.
        strArg = Command().Split(";")
        If (strArg(0)) <> Nothing Then
            ' Print mode. The job dialog runs modally and the form is closed afterwards, so none
            ' of the editor setup below runs.
            Dim printJob = New ApprenticePrint(strArg(0), strArg(1), strArg(2), strArg(3), strArg(4), strArg(5), strArg(6), strArg(7), strArg(8))
            printJob.ShowDialog()
            Me.Close()
        Else

            ' The paths below are built by plain concatenation, so DesignDataPath must end in a
            ' separator for the files to land inside it.
            oDesignProject = apprenticeServer.DesignProjectManager.ActiveDesignProject
            mstrBestandsnaam = oDesignProject.DesignDataPath & "Eldevo\Batch Configuration.xml"
            mstrBestandsnaamPL = oDesignProject.DesignDataPath & "Eldevo\Partslist Configuration.xml"
            ' The folder is created before the file check so that the Save below has a directory
            ' to write into.
            If System.IO.Directory.Exists(oDesignProject.DesignDataPath & "Eldevo") = False Then System.IO.Directory.CreateDirectory(oDesignProject.DesignDataPath & "Eldevo")

            tsLabel.Text = "XML-file: " & oDesignProject.DesignDataPath

            ' The comment node is built on every start but is used only when a new file is
            ' written, stamped with today's date in day/month/year form.
            Dim xmlGebruik = xmlDoc.CreateComment("Publish Tool Batch Configuration. Created on: " & DateTime.Today.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture))
            Dim xmlCurrent As System.XML.XmlNode
            ' A missing file is replaced by a declaration, the comment and an empty Workflow root,
            ' so the Load below always finds a document.
            If File.Exists(mstrBestandsnaam) = False Then
                xmlDoc.AppendChild(xmlDoc.CreateXmlDeclaration("1.0", "UTF-8", "yes"))
                xmlDoc.AppendChild(xmlGebruik)
                Dim xmlRoot As System.XML.XmlNode = xmlDoc.CreateElement("Workflow")
                xmlDoc.AppendChild(xmlRoot)
                xmlDoc.Save(mstrBestandsnaam)
            End If

            Me.Text = Path.GetFileNameWithoutExtension(mstrBestandsnaam)
            Me.Icon = My.Resources.LogoPT

            ' The file is loaded from disk even when it was just written, so xmlDoc always starts
            ' out identical to the file.
            xmlDoc.Load(mstrBestandsnaam)
            ' Each child of the root is one category, and its element name is shown in the list.
            xmlCurrent = xmlDoc.SelectSingleNode("/Workflow")

            For i As Integer = 0 To xmlCurrent.ChildNodes.Count - 1
                ListBox1.Items.Add(xmlCurrent.ChildNodes(i).Name)
            Next

            ' The preview shows the file through a file URI. Each handler reassigns Url after
            ' saving so the preview reloads.
            Me.wbrMerkenXml.Url = New Uri(mstrBestandsnaam)

            grpWorkFlow.Text = "Categories (" & xmlCurrent.ChildNodes.Count & ")"

            ' This must run before any category is selected, so that cboFilter already has its
            ' data source when SelectedValue is assigned.
            WorkCenters(oDesignProject.DesignDataPath)

            loadComboBoxes()
            Call LoadComboBoxExcel()

            ' The parts-list file is optional. If it fails to load or lacks a Partslists root, the
            ' catch shows a message and PDFlist stays empty, so PDFpartslist offers no choices.
            If File.Exists(mstrBestandsnaamPL) Then
                Try
                    xmlDocPL.Load(mstrBestandsnaamPL)
                    Dim xmlCurrentPL As System.XML.XmlNode = xmlDocPL.SelectSingleNode("/Partslists")
                    Call loadComboBoxPL(xmlCurrentPL)
                Catch ex As Exception
                    MessageBox.Show("Unable to load: 'Partslist Configuration.xml'")
                End Try
            End If

            ' Applicatie map
            Dim regKeyApp As Microsoft.Win32.RegistryKey
            ' Opened read-only because the second argument is False. The value is read only when
            ' the key exists.
            regKeyApp = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\\EldeVo\\Buttonizer", False)
            If Not (regKeyApp Is Nothing) Then
                AssemblyFolder = regKeyApp.GetValue("AssemblyPath")
                regKeyApp.Close()
            End If

            ' License
            Dim license As New EldevoUtilities.CLientLicense
            license.App = "Publish Tool Batch"
            ' RemainingDays becomes the text of the link label.
            lblDaysRemaining.Text = license.RemainingDays

            ' Handlers are attached last and only in editor mode, after every control has been
            ' filled.
            SetHandlers()
        End If
    End Sub

    ''' <summary>
    ''' Returns a bare element named after the category. The name must be a valid XML name, so
    ''' CreateElement throws XmlException for a name such as "3D". The element is not attached to
    ''' the document.
    ''' </summary>
    Private Function MaakConfiguratie(ByVal xmlDoc As System.Xml.XmlDocument, ByVal ConfigName As String)
        Dim xmlChild As System.Xml.XmlElement = xmlDoc.CreateElement(ConfigName)
        Return xmlChild
    End Function

    ''' <summary>
    ''' Builds one unattached step: MaakItem(doc, "Prefix", "A-") gives &lt;Step Name="Prefix"
    ''' Value="A-"/&gt;, which the caller then appends to a category.
    ''' </summary>
    Private Function MaakItem(ByVal xmlDoc As System.Xml.XmlDocument, ByVal Name As String, ByVal Value As String)
        Dim xmlChild As System.Xml.XmlElement = xmlDoc.CreateElement("Step")

        Dim attrType As System.Xml.XmlAttribute = xmlDoc.CreateAttribute("Name")
        Dim attrCalc As System.Xml.XmlAttribute = xmlDoc.CreateAttribute("Value")
        attrType.Value = Name
        attrCalc.Value = Value
        xmlChild.Attributes.Append(attrType)
        xmlChild.Attributes.Append(attrCalc)

        Return xmlChild
    End Function
#End Region

#Region "Button bar"

    ''' <summary>
    ''' These exact strings are saved as Export values and compared in SetButtons, SetButtons3 and
    ''' the selection handler, so a change here has to be made in all of those places. Calling this
    ''' again would add the items twice.
    ''' </summary>
    Public Function loadComboBoxes() As Boolean

        cboExport.Items.Add("DXF")
        cboExport.Items.Add("STEP")
        cboExport.Items.Add("PDFpartslist")
        cboExport.Items.Add("2DPDF")
        cboExport.Items.Add("2DPDFmerged")
        cboExport.Items.Add("CSV")
        cboExport.Items.Add("EXCEL")

        Return True
    End Function

    ''' <summary>
    ''' Only element names are taken. A Nothing root throws NullReferenceException, which the
    ''' constructor's Try turns into its message.
    ''' </summary>
    Public Function loadComboBoxPL(ByVal rootPL As System.Xml.XmlNode) As Boolean

        For i As Integer = 0 To rootPL.ChildNodes.Count - 1
            PDFlist.Add(rootPL.ChildNodes(i).Name)
        Next

        Return True
    End Function

    Public Sub LoadComboBoxExcel()
        ' Data copy naar Eldevo map folder object maken
        Dim diEldevoList As System.IO.FileInfo() = Nothing
        ' Looks for .xlsx files in the same project subfolder that holds the XML files.
        Dim diEldevo As New IO.DirectoryInfo(oDesignProject.DesignDataPath & "Eldevo")

        ' Kijken of map Eldevo bestaat
        If diEldevo.Exists Then
            ' Alle excel bestanden ophalen
            diEldevoList = diEldevo.GetFiles("*.xlsx")
        End If

        ' The Eldevo folder is created in the constructor before this call, so the folder exists
        ' here.
        For Each fi As FileInfo In diEldevoList
            Try
                ' Skips the temporary lock files that Excel creates, which start with "~$".
                If fi.Name.StartsWith("~$") Then Continue For

                ' Removes the five characters of ".xlsx", so "Frame.xlsx" (10 characters) becomes
                ' "Frame".
                EXCELlist.Add(fi.Name.Substring(0, fi.Name.Length - 5))
            Catch ex As Exception

            End Try
        Next
    End Sub


    ''' <summary>
    ''' Adds a new category built from the current control values, then saves and refreshes.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNew.Click

        Dim strCat As String = txtCategory.Text
        ' Spaces are removed, so "Laser Parts" becomes "LaserParts". The result is used both as
        ' the element name and as the list text.
        strCat = strCat.Replace(" ", "")
        'Je moet de xml file inladen om ze aan te passen

        If Not ListBox1.Items.Contains(strCat) Then
            xmlDoc.Load(mstrBestandsnaam)

            Dim xmlConfig As System.Xml.XmlNode = MaakConfiguratie(xmlDoc, strCat)
            Dim xmlDocRoot As System.Xml.XmlElement = xmlDoc.DocumentElement

            ' SelectedValue is the Integer code from WorkCenters, for example 202 for Drawings. It
            ' is stored as the text "202".
            Dim xmlFilter = MaakItem(xmlDoc, "Filter", cboFilter.SelectedValue)
            Dim xmlSubFolder = MaakItem(xmlDoc, "Subfolder", txtSubfolder.Text)

            Dim xmlExport = MaakItem(xmlDoc, "Export", cboExport.SelectedItem)
            Dim xmlPrefix = MaakItem(xmlDoc, "Prefix", txtPrefix.Text)
            Dim xmlMasterDWG = MaakItem(xmlDoc, "Masterdwg", chkMasterDWG.Checked.ToString)
            ' For EXCEL, "Frame" plus Tag ".xlsx" is stored as "Frame.xlsx". For PDFpartslist the
            ' Tag is "", so the name is stored as it is.
            Dim xmlPartslist = MaakItem(xmlDoc, "Partslist", cboPartsList.SelectedItem & cboPartsList.Tag)

            ' Steps are appended in a fixed order, but readers match them by their Name attribute,
            ' not by position.
            xmlConfig.AppendChild(xmlFilter)
            xmlConfig.AppendChild(xmlSubFolder)
            xmlConfig.AppendChild(xmlExport)
            xmlConfig.AppendChild(xmlPrefix)
            xmlConfig.AppendChild(xmlMasterDWG)
            xmlConfig.AppendChild(xmlPartslist)
            xmlDocRoot.AppendChild(xmlConfig)
            xmlDoc.Save(mstrBestandsnaam)
            ListBox1.Items.Add(strCat)
            txtCategory.Text = strCat
            grpWorkFlow.Text = "Categories (" & ListBox1.Items.Count & ")"
            ' Add stays disabled until the next key press in txtCategory fires SetButtons2.
            btnNew.Enabled = False
            wbrMerkenXml.Url = New Uri(mstrBestandsnaam)

        End If

    End Sub


    ''' <summary>
    ''' Renames the selected category and also rewrites all of its steps from the controls, so it
    ''' serves as the save for edited values as well.
    ''' </summary>
    Private Sub btnRename_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRename.Click

        If ListBox1.SelectedIndex <> -1 Then
            Dim strCat As String = txtCategory.Text
            strCat = strCat.Replace(" ", "")
            ' As with Add, a name that another category already has is refused, so that category
            ' keeps its steps.
            If strCat <> ListBox1.SelectedItem.ToString AndAlso ListBox1.Items.Contains(strCat) Then Exit Sub

            ' Works on the in-memory xmlDoc without reloading it, unlike Add and Delete.
            Dim oldChild As Xml.XmlNode = xmlDoc.SelectSingleNode("Workflow/" & ListBox1.SelectedItem.ToString)
            Dim newChild As XmlNode
            ' The new element is created in the old element's namespace, takes a copy of its
            ' steps, and takes its position through ReplaceChild, so the category order in the
            ' file is kept.
            newChild = xmlDoc.CreateNode(XmlNodeType.Element, strCat, oldChild.NamespaceURI)
            newChild.InnerXml = oldChild.InnerXml
            oldChild.ParentNode.ReplaceChild(newChild, oldChild)

            ' Every element with the new name is emptied of its children and attributes, and the
            ' steps are rebuilt below from the current control values.
            Dim renamedNodes As System.Xml.XmlNodeList = xmlDoc.SelectNodes("Workflow/" & strCat)

            For Each nodo As Xml.XmlNode In renamedNodes
                If nodo IsNot Nothing Then
                    nodo.RemoveAll()
                End If
            Next

            ' reload
            Dim nodeNieuw As System.Xml.XmlNode = xmlDoc.SelectSingleNode("Workflow/" & strCat)

            Dim xmlFilter = MaakItem(xmlDoc, "Filter", cboFilter.SelectedValue)
            Dim xmlSubFolder = MaakItem(xmlDoc, "Subfolder", txtSubfolder.Text)

            Dim xmlExport = MaakItem(xmlDoc, "Export", cboExport.SelectedItem)
            Dim xmlPrefix = MaakItem(xmlDoc, "Prefix", txtPrefix.Text)
            Dim xmlMasterDWG = MaakItem(xmlDoc, "Masterdwg", chkMasterDWG.Checked.ToString)
            Dim xmlPartslist = MaakItem(xmlDoc, "Partslist", cboPartsList.SelectedItem & cboPartsList.Tag)

            nodeNieuw.AppendChild(xmlFilter)
            nodeNieuw.AppendChild(xmlSubFolder)
            nodeNieuw.AppendChild(xmlExport)
            nodeNieuw.AppendChild(xmlPrefix)
            nodeNieuw.AppendChild(xmlMasterDWG)
            nodeNieuw.AppendChild(xmlPartslist)
            xmlDoc.Save(mstrBestandsnaam)
            ' The list entry is replaced in place, so the selected index stays the same.
            ListBox1.Items(ListBox1.SelectedIndex) = strCat

            wbrMerkenXml.Url = New Uri(mstrBestandsnaam)

        End If

    End Sub


    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        If ListBox1.SelectedIndex <> -1 Then

            ' Reloaded from disk first so the delete is applied to the saved state.
            xmlDoc.Load(mstrBestandsnaam)

            ' If no element is found, the file is still saved and the list entry is still removed.
            Dim nodeVerwijder As System.Xml.XmlNode = xmlDoc.SelectSingleNode("Workflow/" & ListBox1.SelectedItem.ToString)
            If nodeVerwijder IsNot Nothing Then
                nodeVerwijder.ParentNode.RemoveChild(nodeVerwijder)
            End If
            xmlDoc.Save(mstrBestandsnaam)
            ' Removing the selected item leaves no selection, and the handler's -1 branch then
            ' disables Delete and Rename.
            ListBox1.Items.Remove(ListBox1.SelectedItem)
            grpWorkFlow.Text = "Categories (" & ListBox1.Items.Count & ")"
            grpValues.Text = "Values category"
            grpCat.Text = "Category"
            txtCategory.Clear()
            txtPrefix.Clear()
            txtSubfolder.Clear()


            wbrMerkenXml.Url = New Uri(mstrBestandsnaam)
        End If


    End Sub


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub


    ''' <summary>
    ''' Copies the selected category's steps into the controls and then enables or disables controls
    ''' according to its export type.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

        Dim strEx As String = Nothing

        txtPrefix.Enabled = True
        chkMasterDWG.Enabled = True
        btnRename.Enabled = False
        Dim strPA As String = Nothing

        If ListBox1.SelectedIndex = -1 Then
            btnDelete.Enabled = False
            btnRename.Enabled = False
            Exit Sub
        End If

        txtCategory.Text = ListBox1.SelectedItem

        ' The category name is used directly as an XPath step. This works because list entries
        ' come from element names.
        Dim nodeCurrent As System.Xml.XmlNode = xmlDoc.SelectSingleNode("Workflow/" & (txtCategory.Text))

        ' Each step's Name attribute decides which control receives its Value. Unknown names are
        ' ignored.
        For Each childNode As System.Xml.XmlNode In nodeCurrent
            Dim nodig As String = childNode.Attributes.GetNamedItem("Name").Value
            Select Case nodig
                Case "Filter"
                    ' The stored text is converted back with CInt so it matches the Integer
                    ' ValueMember: "202" selects Drawings. Text that isn't numeric throws here.
                    cboFilter.SelectedValue = CInt(childNode.Attributes.GetNamedItem("Value").Value)
                Case "Subfolder"
                    txtSubfolder.Text = childNode.Attributes.GetNamedItem("Value").Value
                Case "Export"
                    cboExport.SelectedItem = childNode.Attributes.GetNamedItem("Value").Value
                    strEx = childNode.Attributes.GetNamedItem("Value").Value
                Case "Prefix"
                    txtPrefix.Text = childNode.Attributes.GetNamedItem("Value").Value
                Case "Masterdwg"
                    ' The stored "True" or "False" is converted implicitly to Boolean.
                    chkMasterDWG.Checked = childNode.Attributes.GetNamedItem("Value").Value
                Case "Partslist"
                    ' Kept until after the export type has refilled cboPartsList, so the saved
                    ' entry can be found among the items.
                    strPA = childNode.Attributes.GetNamedItem("Value").Value
                Case Else

            End Select
        Next

        ' DXF, STEP and 2DPDF take no prefix, so it is cleared and locked, and the parts-list
        ' editor button is disabled.
        If strEx = "DXF" OrElse strEx = "STEP" OrElse strEx = "2DPDF" Then
            txtPrefix.Text = ""
            txtPrefix.Enabled = False
            Button1.Enabled = False
        End If
        ' Case Else covers DXF, STEP, 2DPDF, CSV and any unknown value. The 2DPDFmerged branch
        ' leaves cboPartsList as it was.
        Select Case strEx
            Case "2DPDFmerged"
                chkMasterDWG.Enabled = True
                Button1.Enabled = False

            Case "PDFpartslist"
                'Inladen van de PDF
                cboPartsList.Items.Clear()
                For Each pdf As String In PDFlist
                    cboPartsList.Items.Add(pdf)
                Next
                cboPartsList.Tag = ""
                cboPartsList.Enabled = True
                Button1.Enabled = True

            Case "EXCEL"
                cboPartsList.Items.Clear()
                For Each excel As String In EXCELlist
                    cboPartsList.Items.Add(excel)
                Next
                cboPartsList.Tag = ".xlsx"
                cboPartsList.Enabled = True
                Button1.Enabled = False

            Case Else
                cboPartsList.Enabled = False
                cboPartsList.SelectedItem = Nothing
                chkMasterDWG.Enabled = False
                chkMasterDWG.Checked = False
                Button1.Enabled = False
        End Select


        ' "Frame.xlsx" becomes "Frame", which matches the entry shown in the list.
        cboPartsList.SelectedItem = IO.Path.GetFileNameWithoutExtension(strPA)

        ' Captions number the categories from 1.
        grpValues.Text = "Values category (" & (ListBox1.SelectedIndex + 1) & ")"
        grpCat.Text = "Category (" & (ListBox1.SelectedIndex + 1) & ")"
        btnDelete.Enabled = True
        ' Filling the controls above fires SetButtons3 and SetButtons4, which enable Rename. This
        ' line disables it again, so only a user edit enables it.
        btnRename.Enabled = False

    End Sub


    ''' <summary>
    ''' Builds the filter choices for cboFilter, pairing each name with a numeric code.
    ''' </summary>
    Sub WorkCenters(ByVal loc As String)
        ' Keys are display names and values are codes. Fixed entries are added first, and
        ' Workcenters.csv appends more.
        Dim aNummer As New Dictionary(Of String, Integer)

        Dim strSMP As String = "Sheet Metal Parts"
        Dim strFSMP As String = "Folded Sheet Metal Parts"
        Dim strFLSP As String = "Flat Sheet Metal Parts"
        Dim strLIBP As String = "Library Parts"
        Dim strINCL As String = "Included Folders"
        Dim strEXCL As String = "Excluded Folders"
        Dim strDWG As String = "Drawings"
        Dim strTSMP As String = "Threaded Sheet Metal Parts"
        Dim strFRAMEGEN As String = "Frame Generator Parts"
        Dim strCCPARTS As String = "Content Center Parts"

        aNummer.Add(strSMP, 1)
        aNummer.Add(strFSMP, 2)
        aNummer.Add(strFLSP, 3)
        aNummer.Add(strLIBP, 4)
        aNummer.Add(strDWG, 202)
        aNummer.Add(strTSMP, 203)
        aNummer.Add(strFRAMEGEN, 204)
        aNummer.Add(strCCPARTS, 205)

        ' Fixed entries use 1 to 6 and 202 to 205. CSV lines are numbered from 7, so the first
        ' line gets 7 and the second gets 8.
        Dim countWc As Integer = 5
        aNummer.Add(strINCL, 5)
        aNummer.Add(strEXCL, 6)
        countWc = 7

        Try
            Using sr As New StreamReader(loc & "\Eldevo\Workcenters.csv")
                While (Not sr.EndOfStream)
                    Dim lijn As String()
                    ' Only the first semicolon-separated field is used. "{OR}Welding;x" adds
                    ' "Welding". The counter increases for every line.
                    lijn = sr.ReadLine.Split(";")

                    ' A name that already exists makes Add throw. The empty catch then stops
                    ' reading and keeps the entries read so far. A missing file adds nothing.
                    If lijn(0).StartsWith("{OR}") Then
                        aNummer.Add(lijn(0).Substring(4), countWc)
                    Else
                        aNummer.Add(lijn(0), countWc)
                    End If
                    countWc = countWc + 1
                End While
            End Using
        Catch ex As Exception

        End Try

        ' Voor select box zijn er 2 dingen die van belang zijn, de ValueMember en de DisplayMember. De displayMember
        ' is de naam van het object dat gekoppeld wordt aan het label. Value member is een (hopelijk uniek) nummer (integer) 
        cboFilter.DisplayMember = "Key"
        cboFilter.ValueMember = "Value"
        ' The BindingSource over the dictionary exposes KeyValuePair items, so Key is displayed
        ' and Value becomes SelectedValue.
        cboFilter.DataSource = New BindingSource(aNummer, Nothing)

    End Sub

    ''' <summary>
    ''' Only the key presses in txtCategory enable Add. The other events mark an edit and enable
    ''' Rename through SetButtons3 or SetButtons4.
    ''' </summary>
    Sub SetHandlers()
        AddHandler Me.cboExport.SelectedIndexChanged, AddressOf SetButtons
        AddHandler Me.cboPartsList.SelectedIndexChanged, AddressOf SetButtons4

        AddHandler Me.txtCategory.KeyPress, AddressOf SetButtons2
        AddHandler Me.txtSubfolder.KeyPress, AddressOf SetButtons3
        AddHandler Me.txtPrefix.KeyPress, AddressOf SetButtons3
        AddHandler Me.cboExport.MouseClick, AddressOf SetButtons3
        AddHandler Me.cboFilter.MouseClick, AddressOf SetButtons3
        AddHandler Me.chkMasterDWG.CheckedChanged, AddressOf SetButtons3
    End Sub

    ''' <summary>
    ''' Runs when the export type changes and applies the same rules the selection handler uses for
    ''' the prefix, master drawing and parts-list controls.
    ''' </summary>
    Sub SetButtons()

        If cboExport.SelectedItem = "DXF" OrElse cboExport.SelectedItem = "STEP" OrElse cboExport.SelectedItem = "2DPDF" Then
            txtPrefix.Text = ""
            txtPrefix.Enabled = False
        Else
            txtPrefix.Enabled = True
        End If

        If cboExport.SelectedItem = "2DPDFmerged" Then
            chkMasterDWG.Enabled = True
        Else
            chkMasterDWG.Enabled = False
            chkMasterDWG.Checked = False
        End If
        ' Refills the parts-list choices and sets the Tag that Add and Rename append to the saved
        ' name.
        Select Case cboExport.SelectedItem
            Case "PDFpartslist"
                'Inladen van de PDF
                cboPartsList.Enabled = True
                cboPartsList.Items.Clear()
                For Each pdf As String In PDFlist
                    cboPartsList.Items.Add(pdf)
                Next
                cboPartsList.Tag = ""
            Case "EXCEL"
                cboPartsList.Enabled = True
                cboPartsList.Items.Clear()
                For Each excel As String In EXCELlist
                    cboPartsList.Items.Add(excel)
                Next
                cboPartsList.Tag = ".xlsx"
            Case Else
                cboPartsList.Enabled = False
        End Select

    End Sub


    Sub SetButtons2()
        btnNew.Enabled = True

    End Sub

    ''' <summary>
    ''' Runs on value edits. It repeats SetButtons' parts-list refill and then enables Rename.
    ''' </summary>
    Sub SetButtons3()

        Select Case cboExport.SelectedItem
            Case "PDFpartslist"
                'Inladen van de PDF
                cboPartsList.Enabled = True
                cboPartsList.Items.Clear()
                For Each pdf As String In PDFlist
                    cboPartsList.Items.Add(pdf)

                Next
                cboPartsList.Tag = ""
            Case "EXCEL"
                cboPartsList.Enabled = True
                cboPartsList.Items.Clear()
                For Each excel As String In EXCELlist
                    cboPartsList.Items.Add(excel)
                Next
                cboPartsList.Tag = ".xlsx"
            Case Else
                cboPartsList.Enabled = False
        End Select

        btnRename.Enabled = True

    End Sub


    ''' <summary>
    ''' A parts-list choice counts as an edit, so Rename is enabled.
    ''' </summary>
    Sub SetButtons4()

        btnRename.Enabled = True

    End Sub
    ''' <summary>
    ''' Opens frmPartslist modally and passes it the workflow file path. The button is enabled only
    ''' for PDFpartslist categories.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim partslistEditor = New frmPartslist(mstrBestandsnaam)
        partslistEditor.ShowDialog()

    End Sub
#End Region

#Region "Assembly resolving"
    ''' <summary>
    ''' Compares the simple name, the text before the first comma, of the requested assembly with
    ''' each assembly this program references. Only a match is searched for: "Foo, Version=..."
    ''' looks for Foo.dll in the Lib folder under application data, then in AssemblyFolder. If
    ''' neither file exists, it returns Nothing.
    ''' </summary>
    Public Function MyResolveEventHandler(ByVal sender As Object, ByVal args As System.ResolveEventArgs) As System.Reflection.Assembly

        For Each myAssemblyName As System.Reflection.AssemblyName In System.Reflection.Assembly.GetExecutingAssembly().GetReferencedAssemblies()

            If myAssemblyName.FullName.Substring(0, myAssemblyName.FullName.IndexOf(",")) = args.Name.Substring(0, args.Name.IndexOf(",")) Then

                Dim searchFolder As String = userEldevoFolder & "\Lib\" & args.Name.Substring(0, args.Name.IndexOf(",")) & ".dll"
                Dim searchFolder2 As String = AssemblyFolder & "\" & args.Name.Substring(0, args.Name.IndexOf(",")) & ".dll"

                If File.Exists(searchFolder) = True Then
                    Return System.Reflection.Assembly.LoadFrom(searchFolder)
                ElseIf File.Exists(searchFolder2) = True Then
                    Return System.Reflection.Assembly.LoadFrom(searchFolder2)
                Else
                    Return Nothing
                End If

            End If
        Next

        Return Nothing
    End Function
#End Region

    Sub licenseCheck()
    End Sub

    Private Sub linkPoweredBySelsavio_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lblDaysRemaining.LinkClicked
    End Sub
End Class
