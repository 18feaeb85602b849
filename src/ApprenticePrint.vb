' Prints each drawing named in a list file to a PDF printer through Inventor Apprentice, one sheet
' per print job, then merges the resulting PDFs into one file or moves them to the output folder,
' logging each step with the seconds elapsed since TimerStart. The constructor reads the list into
' ListBox1, works out the Masterdrawing and output paths, and empties the PDF folder. When the
' form is first shown, oPrint submits the sheets and records their expected paths in pdfList.
' DetectPrinterStatus then waits for the PDFs, and FindPDFfiles moves main sheets aside and can
' put master PDFs first. MergePdfFiles or MovePDFfiles finishes the job before the form closes.
' pdfList, CountDrawings and the path fields carry state between these steps, so the steps must
' run in this order.
Imports System.IO
Imports System.Reflection
Imports iTextSharp.text.pdf
Imports iTextSharp.text

Public Class ApprenticePrint

    ''' <summary>
    ''' One Apprentice session is created with the form, and oPrint uses it to open every drawing.
    ''' </summary>
    Dim apprenticeServer As Inventor.ApprenticeServerComponent = New Inventor.ApprenticeServerComponent()
    Dim oPrinterPDF As String = Nothing
    ''' <summary>
    ''' Holds the PDF paths that later steps merge, move or delete, in print order. FindPDFfiles may
    ''' insert master drawing PDFs at the front.
    ''' </summary>
    Dim pdfList As New ArrayList
    Dim PDFpath As String = Nothing
    Dim outputPath2 As String = Nothing
    Dim strOutputPath As String = Nothing
    Dim strMerge As String = Nothing
    Dim strMasterdwg As String = Nothing
    ''' <summary>
    ''' Set to the "---START1" marker line if the list has one. Only whether it is set is checked:
    ''' it makes the first listed drawing the main one.
    ''' </summary>
    Dim HoofdAssy As String = Nothing
    Dim oAmap As String = Nothing
    Dim HoofdPDF As String = Nothing
    ''' <summary>
    ''' Counts every sheet submitted, the main drawing's sheets included, and DetectPrinterStatus
    ''' compares the folder's PDF count against it.
    ''' </summary>
    Dim CountDrawings As Integer
    Dim LogAblauf As String = Nothing
    Dim TimerStart As DateTime

    ''' <summary>
    ''' oMerge and oMasterdrawing arrive as strings and are later tested as Booleans.
    ''' </summary>
    Public Sub New(ByVal oList As String, ByVal oPrinter As String, ByVal oPath As String, ByVal outputPath As String, ByVal oMerge As String, ByVal PDFname As String, ByVal oMasterdwg As String, ByVal oLog As String, ByVal TimerStartZenvelin As DateTime)

        'This call is required by the designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf MyResolveEventHandler

        oPrinterPDF = oPrinter
        PDFpath = oPath
        Me.Text = oPrinter
        grpDrawings.Text = "[ " & outputPath & " ]"
        TimerStart = TimerStartZenvelin

        ' If reading the list fails, the failure is logged and the list keeps whatever lines were
        ' read before it.
        Try
            ImportDrawings(oList)
        Catch ex As Exception
            CreateLogFile("      List not read: " & oList & "  " & ex.Message, oLog)
        End Try

        ' Keeps the trailing backslash because DeletePDFfiles spares the files whose path starts
        ' with this exact string: the master drawing files.
        oAmap = Path.GetDirectoryName(oList) & "\Masterdrawing\"

        strMerge = oMerge
        strMasterdwg = oMasterdwg
        strOutputPath = outputPath
        HoofdPDF = PDFname
        LogAblauf = oLog
        ' ParOU is the folder above the list's folder. For example, a list at
        ' C:\Jobs\A\Lists\list.txt gives C:\Jobs\A.
        Dim ParOU As String = Directory.GetParent(Path.GetDirectoryName(oList)).FullName
        ' The output name is concatenated with no separator. With ParOU C:\Jobs\A, outputPath
        ' "Out\" and PDFname "P1", the result is C:\Jobs\A\Out\P1.pdf.
        outputPath2 = ParOU & "\" & outputPath & PDFname & ".pdf"

        'clean up all files in PDF outputFolder
        Dim dirX As New IO.DirectoryInfo(oPath)
        ' The test passes if there are files of any kind, but only top-level *.pdf files are
        ' deleted.
        If dirX.EnumerateFiles.Any Then
            Dim myFile As String = Nothing
            CreateLogFile("      Clean up PDF output folder  <" & Math.Round(DateAndTime.Now.Subtract(TimerStart).TotalSeconds, 2) & ">", LogAblauf)
            ' The Try wraps the whole loop, so the first delete that fails stops the cleanup and
            ' only that file is logged.
            Try
                For Each myFile In Directory.GetFiles(oPath, "*.pdf", SearchOption.TopDirectoryOnly)
                    File.Delete(myFile)
                Next
            Catch ex As Exception
                CreateLogFile("      Not deleted: " & myFile, LogAblauf)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Shown fires when the form is first displayed, so the whole print-and-collect job runs then,
    ''' and the form closes itself afterwards.
    ''' </summary>
    Private Sub ApprenticePrint_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        If oPrint() Then
            ' If the PDFs do not all appear within the wait limit, FindPDFfiles is skipped but
            ' merging or moving still goes ahead with pdfList as recorded.
            If DetectPrinterStatus(0) Then
                CreateLogFile("      Printer task is ready!  <" & Math.Round(DateAndTime.Now.Subtract(TimerStart).TotalSeconds, 2) & ">", LogAblauf)
                FindPDFfiles()
            End If
            ' strMerge is a String used as a Boolean, so Visual Basic converts it, for example
            ' "True" or "False".
            If strMerge Then
                Dim PDFiles() = CType(pdfList.ToArray(GetType(String)), String())
                ' Merging needs at least two files. With zero or one file, MovePDFfiles is called
                ' with renaming on, so a single PDF becomes outputPath2 itself.
                If PDFiles.Length > 1 Then
                    CreateLogFile("        Start merging!  (" & PDFiles.Length & " files)  <" & Math.Round(DateAndTime.Now.Subtract(TimerStart).TotalSeconds, 2) & ">", LogAblauf)

                    ' The printed sheets are deleted only once they stand in the merged PDF.
                    If MergePdfFiles(PDFiles, outputPath2) Then 'Hoofddruk
                        DeletePDFfiles()
                    Else
                        CreateLogFile("        Merging failed!  ", LogAblauf)
                    End If
                Else
                    ' With renaming on, every entry targets outputPath2, and the move overload
                    ' that cannot overwrite is used.
                    MovePDFfiles(Path.GetDirectoryName(outputPath2), True)
                    CreateLogFile("        PDF-file moved!  (" & PDFiles.Length & " files)  <" & Math.Round(DateAndTime.Now.Subtract(TimerStart).TotalSeconds, 2) & ">", LogAblauf)
                End If
            Else
                CreateLogFile("        Start moving!  <" & Math.Round(DateAndTime.Now.Subtract(TimerStart).TotalSeconds, 2) & ">", LogAblauf)
                MovePDFfiles(Path.GetDirectoryName(outputPath2), False)
            End If
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Always returns True. pdfList and CountDrawings are reset first, so each call describes only
    ''' this run's print jobs.
    ''' </summary>
    Public Function oPrint() As Boolean
        pdfList.Clear()
        CountDrawings = 0

        Dim oAmap2 As Boolean
        Dim ApprenticeServerDoc As Inventor.ApprenticeServerDrawingDocument
        Dim Adrawing As Inventor.ApprenticeDrawingPrintManager
        Dim PDFname As String = Nothing

        For i As Integer = 0 To ListBox1.Items.Count - 1

            oAmap2 = False
            ' When a "---START1" marker was read, the first listed drawing is treated as the main
            ' one, whatever line the marker stood on.
            If i = 0 And HoofdAssy <> Nothing Then
                oAmap2 = True
                ' If the Masterdrawing folder already exists, the main drawing is not printed, and
                ' its PDFs are taken from that folder later by FindPDFfiles.
                If Directory.Exists(oAmap) Then Continue For
            End If

            ApprenticeServerDoc = apprenticeServer.Open(ListBox1.Items.Item(i))
            Adrawing = ApprenticeServerDoc.PrintManager

            Adrawing.Printer = oPrinterPDF
            Adrawing.ScaleMode = Inventor.PrintScaleModeEnum.kPrintBestFitScale
            For j As Integer = 1 To ApprenticeServerDoc.Sheets.Count
                ' Builds the path recorded for this sheet. It is not passed to the printer, so it
                ' only predicts the printer's output name.
                PDFname = Path.GetFileNameWithoutExtension(ListBox1.Items.Item(i))
                PDFname = PDFpath & "\" & PDFname
                ' A drawing Frame.idw with 3 sheets gives Frame_0.pdf, Frame_1.pdf and
                ' Frame_2.pdf. With a single sheet it gives Frame.pdf.
                If ApprenticeServerDoc.Sheets.Count > 1 Then PDFname &= "_" & (j - 1).ToString & ".pdf" Else PDFname &= ".pdf"
                ' The main drawing's sheets are counted in CountDrawings but kept out of pdfList.
                If oAmap2 = True Then Else pdfList.Add(PDFname)
                CountDrawings += 1
                ' The print orientation is reset for each sheet to match that sheet, so mixed
                ' portrait and landscape drawings print correctly.
                Select Case ApprenticeServerDoc.Sheets(j).Orientation
                    Case Inventor.PageOrientationTypeEnum.kLandscapePageOrientation
                        Adrawing.Orientation = Inventor.PrintOrientationEnum.kLandscapeOrientation
                    Case Inventor.PageOrientationTypeEnum.kPortraitPageOrientation
                        Adrawing.Orientation = Inventor.PrintOrientationEnum.kPortraitOrientation
                    Case Inventor.PageOrientationTypeEnum.kDefaultPageOrientation
                        Adrawing.Orientation = Inventor.PrintOrientationEnum.kDefaultOrientation
                End Select


                ' Restricting the range to sheet j makes each SubmitPrint a separate job covering
                ' one sheet.
                Adrawing.SetSheetRange(j, j)
                Adrawing.PrintRange = Inventor.PrintRangeEnum.kPrintSheetRange

                Adrawing.SubmitPrint()
            Next
            ApprenticeServerDoc.Close()

        Next

        Return True
    End Function

    ''' <summary>
    ''' Every line is a drawing path unless it starts with "---START". Such marker lines are
    ''' skipped, and a "---START1" line is also kept in HoofdAssy. Blank lines are added as items
    ''' too.
    ''' </summary>
    Public Sub ImportDrawings(ByVal DWGlist As String)
        ListBox1.Items.Clear()

        Using objReader As New System.IO.StreamReader(DWGlist)
            Dim strLine As String = Nothing
            HoofdAssy = Nothing
            Do While objReader.Peek() <> -1
                strLine = objReader.ReadLine()
                If strLine.StartsWith("---START") Then
                    If strLine.StartsWith("---START1") Then HoofdAssy = strLine
                Else
                    ListBox1.Items.Add(strLine)
                End If
            Loop
        End Using

    End Sub

    ''' <summary>
    ''' PDFs whose names start with the output name (HoofdPDF) are moved into the Masterdrawing
    ''' folder without overwriting, and a failed move is only logged.
    ''' </summary>
    Public Sub FindPDFfiles()
        Dim di As New IO.DirectoryInfo(PDFpath)
        Dim diar1() As IO.FileInfo = di.GetFiles("*.pdf", SearchOption.TopDirectoryOnly)
        For k As Integer = 0 To diar1.Length - 1
            If Path.GetFileNameWithoutExtension(diar1(k).FullName).StartsWith(HoofdPDF) Then
                Try
                    My.Computer.FileSystem.MoveFile(diar1(k).FullName, oAmap & Path.GetFileNameWithoutExtension(diar1(k).FullName) & ".pdf", False)
                Catch ex As Exception
                    CreateLogFile("      Move file error:  " & diar1(k).FullName, LogAblauf)
                End Try
            End If
        Next

        ' strMasterdwg is a String used as a Boolean.
        If strMasterdwg Then
            If Directory.Exists(oAmap) Then
                Dim di2 As New IO.DirectoryInfo(oAmap)
                Dim diar2() As IO.FileInfo = di2.GetFiles("*.pdf", SearchOption.TopDirectoryOnly)
                For k As Integer = 0 To diar2.Length - 1
                    ' Inserting at index k keeps the Masterdrawing files in GetFiles order, ahead
                    ' of all printed sheets.
                    pdfList.Insert(k, oAmap & Path.GetFileNameWithoutExtension(diar2(k).FullName) & ".pdf")
                Next
                CreateLogFile("      Masterdrawing inserted:  (" & diar2.Length & ")  <" & Math.Round(DateAndTime.Now.Subtract(TimerStart).TotalSeconds, 2) & ">", LogAblauf)
            End If
        End If

    End Sub


    ''' <summary>
    ''' Unlike MergePdfFiles, this imports only page 1 of each input. It does not stop when files
    ''' stay locked, and it returns False on any exception without logging.
    ''' </summary>
    Public Function MergePdfFiles99999(ByVal pdfFiles() As [String], ByVal outputPath As [String]) As Boolean

        Dim result As Boolean = False
        Dim lengte As Integer = 0
        Dim index As Integer = 0
        Dim pdfFile As String = String.Empty
        Dim reader As PdfReader = Nothing
        Dim doc As iTextSharp.text.Document = Nothing
        Dim writer As PdfWriter = Nothing
        Dim cb As PdfContentByte = Nothing
        Dim page As PdfImportedPage = Nothing
        Dim rotation As Integer = 0

        Dim codiFont As iTextSharp.text.Font = FontFactory.GetFont(FontFactory.HELVETICA, 8, iTextSharp.text.Font.NORMAL, BaseColor.WHITE)

        lengte = pdfFiles.Length
        AreFilesFree(pdfFiles)
        Try


            pdfFile = pdfFiles(index)
            reader = New PdfReader(pdfFile)

            doc = New iTextSharp.text.Document(reader.GetPageSizeWithRotation(1), 12, 12, 6, 12)
            writer = PdfWriter.GetInstance(doc, New FileStream(outputPath, FileMode.Create))
            With doc
                .AddAuthor("Eldevo Publish Tool")
                .AddCreationDate()
                .AddCreator("Zenvelin Maschinenbau GmbH")
                .AddSubject("Technical Product Specifications")
                .AddTitle(Path.GetFileNameWithoutExtension(outputPath))
                .AddKeywords(Path.GetFileName(outputPath))
                .Open()



            End With

            cb = writer.DirectContent

            ' One reader is open per input file, and the next file's reader is created only after
            ' the current page is placed.
            While index < lengte

                doc.SetPageSize(reader.GetPageSizeWithRotation(1))
                doc.NewPage()

                Dim parag As New Paragraph(Path.GetFileNameWithoutExtension(pdfFile).ToUpper, codiFont)
                Dim chaptr As New Chapter(parag, index + 1)

                doc.Add(chaptr)
                page = writer.GetImportedPage(reader, 1)
                rotation = reader.GetPageRotation(1)

                If rotation = 90 Then
                    cb.AddTemplate(page, 0, -1.0F, 1.0F, 0, 0, reader.GetPageSizeWithRotation(1).Height)
                ElseIf rotation = 270 Then
                    cb.AddTemplate(page, 0, 1.0F, -1.0F, 0, reader.GetPageSizeWithRotation(1).Width + 60, -30)
                Else

                    cb.AddTemplate(page, 1.0F, 0, 0, 1.0F, 0, 0)
                End If
                index += 1
                If index < lengte Then
                    pdfFile = pdfFiles(index)
                    reader = New PdfReader(pdfFile)
                End If
            End While


            doc.Close()
            result = True

        Catch ex As Exception

        End Try
        Return result
    End Function


    ''' <summary>
    ''' Each file is checked once before each of up to eight one-second sleeps, so a file still
    ''' locked after about eight seconds is logged. Then False is returned at once, and later files
    ''' are not checked.
    ''' </summary>
    Public Function AreFilesFree(ByVal pdfFiles() As [String]) As Boolean
        Dim i As Integer

        For Each pdfFile As [String] In pdfFiles
            i = 0
            ' A missing file also counts as not free, so it uses the full eight seconds too.
            While Not IsFileFree(pdfFile)
                Threading.Thread.Sleep(1000)
                i = i + 1

                If (i = 8) Then
                    CreateLogFile("        File in use (8+ sec.) :" & pdfFile & " " & " " & "<" & Math.Round(DateAndTime.Now.Subtract(TimerStart).TotalSeconds, 2) & ">", LogAblauf)
                    Exit While
                End If
            End While
            If (i = 8) Then Return False
        Next

        Return True
    End Function

    ''' <summary>
    ''' Returns True when the file can be opened for reading with no sharing. It returns False for
    ''' a locked or missing file.
    ''' </summary>
    Public Function IsFileFree(ByVal FileName As String) As Boolean
        Dim result As Boolean
        Dim F As IO.FileStream
        Try
            F = IO.File.Open(FileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.None)
            F.Close()
            F.Dispose()
            result = True
        Catch ex As Exception
            'this file is locked 
            result = False
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Waits in half-second steps until PDFpath holds at least CountDrawings PDFs, and returns True
    ''' only after that. Older PDFs in the folder count toward the total. oQty counts the waits so
    ''' far: after 120 of them (one minute) it returns False.
    ''' </summary>
    Public Function DetectPrinterStatus(ByVal oQty As Integer) As Boolean
        Dim di As New IO.DirectoryInfo(PDFpath)
        Dim aryFi As IO.FileInfo() = di.GetFiles("*.pdf", SearchOption.TopDirectoryOnly)
        If aryFi.Length < CountDrawings Then
            ' 120 waits of 500 ms each give the one-minute limit.
            If oQty = 120 Then Return False
            Threading.Thread.Sleep(500)
            ' Each wait adds a recursive call, so the call depth is at most 121.
            Return DetectPrinterStatus(oQty + 1)
        End If
        Return True

    End Function

    ''' <summary>
    ''' Only pdfList entries outside the Masterdrawing folder are deleted, so master PDFs are kept
    ''' for later runs. Delete errors are ignored.
    ''' </summary>
    Public Sub DeletePDFfiles()
        For Each myfile As String In pdfList
            If Not myfile.StartsWith(oAmap) Then
                Try
                    File.Delete(myfile)
                Catch ex As Exception
                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' With oRename False, each file keeps its name in oPath. With oRename True, every file targets
    ''' outputPath2.
    ''' </summary>
    Public Sub MovePDFfiles(ByVal oPath As String, ByVal oRename As Boolean)
        Dim NewPath As String = Nothing
        For Each myfile As String In pdfList
            NewPath = oPath & "\" & Path.GetFileName(myfile)
            If oRename Then NewPath = outputPath2
            ' Waits at most eight one-second retries until the file opens exclusively. A file that
            ' never appears or never unlocks is logged, then fails to move.
            AreFilesFree({myfile})
            Try
                ' This overload does not overwrite, so a destination that already exists throws,
                ' and the failure is only logged.
                My.Computer.FileSystem.MoveFile(myfile, NewPath)
            Catch ex As Exception
                CreateLogFile("        Move failed!  ", LogAblauf)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Handles assemblies the runtime cannot resolve. It compares the simple name, the text before
    ''' the first comma, with this assembly's references. On a match it loads &lt;name&gt;.dll from
    ''' CommonApplicationData\ValreRia\Assemblies. Otherwise it returns Nothing, so the load still
    ''' fails.
    ''' </summary>
    Public Function MyResolveEventHandler(ByVal sender As Object,
                              ByVal args As System.ResolveEventArgs) As [Assembly]

        Dim currentAsm As [Assembly]
        currentAsm = [Assembly].GetExecutingAssembly()
        Dim asmName As AssemblyName
        Dim asmlist() As AssemblyName
        asmlist = currentAsm.GetReferencedAssemblies()
        Dim libPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\ValreRia\Assemblies\"

        For Each asmName In asmlist
            If asmName.FullName.Substring(0, asmName.FullName.IndexOf(",")) =
                    args.Name.Substring(0, args.Name.IndexOf(",")) Then

                Return [Assembly].LoadFrom(libPath & args.Name.Substring(0, args.Name.IndexOf(",")) & ".dll")

            End If
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Entries are separated by a leading CRLF. The first entry creates the file with no newline,
    ''' and each later entry starts a new line, so the file never ends with a newline.
    ''' </summary>
    Public Sub CreateLogFile(ByVal strLogText As String, ByVal strLogFile As String)

        If IO.File.Exists(strLogFile) Then
            Dim fileWriter2 As IO.StreamWriter = New IO.StreamWriter(strLogFile, True)
            fileWriter2.Write(vbCrLf & strLogText)
            fileWriter2.Close()
        Else
            Dim fileWriter As IO.StreamWriter = New IO.StreamWriter(strLogFile, False)
            fileWriter.Write(strLogText)
            fileWriter.Close()
        End If

    End Sub

    ''' <summary>
    ''' Merges every page of every input, in array order, into outputPath. It returns False at once,
    ''' without creating output, if any input stays locked. It returns True only when the document
    ''' and stream both closed.
    ''' </summary>
    Public Function MergePdfFiles(ByVal pdfFiles() As [String], ByVal outputPath As [String]) As Boolean
        Dim result As Boolean = False
        Dim lengte As Integer = 0
        Dim index As Integer = 0
        Dim pdfFile As String = String.Empty
        Dim reader As PdfReader = Nothing
        Dim numberOfPages As Integer = 0
        Dim doc As iTextSharp.text.Document = Nothing
        Dim writer As PdfWriter = Nothing
        Dim cb As PdfContentByte = Nothing
        Dim page As PdfImportedPage = Nothing
        Dim rotation As Integer = 0
        Dim output As FileStream = Nothing

        Dim codiFont As iTextSharp.text.Font = FontFactory.GetFont(FontFactory.HELVETICA, 8, iTextSharp.text.Font.NORMAL, BaseColor.WHITE)

        lengte = pdfFiles.Length
        If AreFilesFree(pdfFiles) Then
            Try


                pdfFile = pdfFiles(index)
                reader = New PdfReader(pdfFile)
                ' The page count is read per file so the inner loop can walk all of that file's
                ' pages.
                numberOfPages = reader.NumberOfPages
                ' The output's first page size and margins come from page 1 of the first input,
                ' with rotation taken into account.
                doc = New iTextSharp.text.Document(reader.GetPageSizeWithRotation(1), 12, 12, 6, 12)
                output = New FileStream(outputPath, FileMode.Create)
                writer = PdfWriter.GetInstance(doc, output)
                With doc
                    .AddAuthor("Eldevo Publish Tool")
                    .AddCreationDate()
                    .AddCreator("Zenvelin Maschinenbau GmbH")
                    .AddSubject("Technical Product Specifications")
                    .AddTitle(Path.GetFileNameWithoutExtension(outputPath))
                    .AddKeywords(Path.GetFileName(outputPath))
                    .Open()



                End With


                cb = writer.DirectContent

                While index < lengte
                    Dim i As Integer = 0
                    While i < numberOfPages
                        ' Logs the 0-based file index and the 0-based page index, because i is
                        ' incremented only after this line.
                        CreateLogFile("         Add to merged PDF:  (" & index & ", " & i & ") " & pdfFile & "  <" & Math.Round(DateAndTime.Now.Subtract(TimerStart).TotalSeconds, 2) & ">", LogAblauf)

                        i = i + 1
                        ' Setting the size before NewPage gives each output page the rotated size
                        ' of its own source page.
                        doc.SetPageSize(reader.GetPageSizeWithRotation(i))

                        doc.NewPage()

                        ' The first page of each file gets a chapter numbered index + 1, whose
                        ' title is the file name in upper case, in white 8-point Helvetica.
                        If i = 1 Then
                            Dim parag As New Paragraph(Path.GetFileNameWithoutExtension(pdfFile).ToUpper, codiFont)
                            Dim chaptr As New Chapter(parag, index + 1)

                            doc.Add(chaptr)
                        End If

                        page = writer.GetImportedPage(reader, i)
                        rotation = reader.GetPageRotation(i)
                        ' A 90° page is drawn with a quarter turn: a point (x, y) lands at (y, H −
                        ' x), where H is the rotated height. For example, the corner (0, 0) lands
                        ' at (0, H).
                        If rotation = 90 Then
                            cb.AddTemplate(page, 0, -1.0F, 1.0F, 0, 0, reader.GetPageSizeWithRotation(i).Height)
                        ElseIf rotation = 270 Then
                            ' A 270° page is turned the other way: a point (x, y) lands at (W + 60
                            ' − y, x − 30), where W is the rotated width.
                            cb.AddTemplate(page, 0, 1.0F, -1.0F, 0, reader.GetPageSizeWithRotation(i).Width + 60, -30)
                        Else

                            ' Unrotated pages and any other rotation value are copied one to one
                            ' at the origin.
                            cb.AddTemplate(page, 1.0F, 0, 0, 1.0F, 0, 0)
                        End If


                    End While
                    index += 1
                    If index < lengte Then
                        pdfFile = pdfFiles(index)
                        ' The next file's reader and page count replace the current ones only
                        ' while files remain.
                        reader = New PdfReader(pdfFile)
                        numberOfPages = reader.NumberOfPages
                    End If
                End While

                Try
                    doc.Close()
                    ' The writer leaves its stream open, so the output stays locked until it is closed.
                    output.Close()
                    result = True
                Catch ex As Exception
                    CreateLogFile("         Closing PDF failed!", LogAblauf)
                End Try
            Catch ex As Exception
                ' A failure while pages are added leaves the output half written: it is released.
                If output IsNot Nothing Then output.Close()
            End Try

            ' Logs success when the merge succeeded and the output file opens exclusively.
            If result AndAlso IsFileFree(outputPath) Then
                ' The output is checked with IsFileFree, so a True result is logged as success
                ' only if the file is released.
                CreateLogFile("    -----> PDF-files exported en merged! [" & outputPath & "]  <" & Math.Round(DateAndTime.Now.Subtract(TimerStart).TotalSeconds, 2) & ">", LogAblauf)
            Else
                CreateLogFile("    -----> Failed exported en merged! [" & outputPath & "]", LogAblauf)
            End If
            Return result
        End If
        ' Reached only when AreFilesFree failed, and result is still False.
        Return result
    End Function

End Class
