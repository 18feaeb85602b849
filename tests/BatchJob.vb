Imports iTextSharp.text.pdf

' The frmBatch tests change the process's settings and make forms, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A batch job in a folder of its own: drawings in dwg\, the list in A\list.txt, the printer's
''' folder in printer\ and the output in PDF\. Run starts the built program with the batch argument.
''' </summary>
Friend Class BatchJob

    ReadOnly Property Folder As String = Path.Combine(Path.GetTempPath(), "ptb" & Guid.NewGuid().ToString("N"))

    Sub New()
        For Each subfolder In {"A", "dwg", "printer", "PDF"}
            Directory.CreateDirectory(Path.Combine(Folder, subfolder))
        Next
    End Sub

    Function Item(ByVal relativePath As String) As String
        Return Path.Combine(Folder, relativePath)
    End Function

    ''' <summary>Writes a drawing with one sheet an orientation and returns its path.</summary>
    Function Drawing(ByVal name As String, ByVal ParamArray orientations() As String) As String
        File.WriteAllLines(Item("dwg/" & name & ".idw"), orientations)
        Return Item("dwg/" & name & ".idw")
    End Function

    Sub List(ByVal ParamArray lines() As String)
        File.WriteAllLines(Item("A/list.txt"), lines)
    End Sub

    ''' <summary>Runs the batch with the output PDF named "Job" and returns the log's lines without their timings.</summary>
    Function Run(ByVal merge As Boolean, ByVal masterDrawings As Boolean) As String()
        Dim start As New ProcessStartInfo("mono") With {.UseShellExecute = False}
        start.Arguments = String.Format("""{0}"" ""{1};PDF-printer;{2};PDF\;{3};Job;{4};{5};2026-12-14"" 10:00:00",
            Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PublishToolBatch.exe"), Item("A/list.txt"), Item("printer"), merge, masterDrawings, Item("log.txt"))
        start.EnvironmentVariables("PDF_PRINTER_FOLDER") = Item("printer")
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        Using program = Process.Start(start)
            Dim ended = program.WaitForExit(120000)
            If Not ended Then program.Kill()
            Assert.True(ended, "the batch did not end")
            Assert.Equal(0, program.ExitCode)
        End Using
        Return File.ReadAllText(Item("log.txt")).Split({vbCrLf}, StringSplitOptions.None).
            Select(Function(line) Text.RegularExpressions.Regex.Replace(line, "\s*<[\d.,]+>$", "").Trim()).ToArray()
    End Function

    ''' <summary>The bookmark titles of a PDF and whether each page is landscape.</summary>
    Shared Function Pdf(ByVal file As String) As (Bookmarks As String(), Landscape As Boolean())
        Dim reader As New PdfReader(file)
        Dim pages = Enumerable.Range(1, reader.NumberOfPages).Select(Function(i) reader.GetPageSizeWithRotation(i).Width > reader.GetPageSizeWithRotation(i).Height).ToArray()
        Dim outline = SimpleBookmark.GetBookmark(reader)
        reader.Close()
        Return (If(outline Is Nothing, {}, outline.Select(Function(b) CStr(b("Title"))).ToArray()), pages)
    End Function

End Class
