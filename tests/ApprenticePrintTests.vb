''' <summary>The batch run: the built program started with a batch argument, as a user starts it.</summary>
Public Class ApprenticePrintTests

    ''' <summary>
    ''' Frame has one sheet, so the printer names its PDF Frame.pdf; Base has two, and SubmitPrint
    ''' then adds the first sheet less one, giving Base_0.pdf and Base_1.pdf.
    ''' </summary>
    <Fact>
    Sub PrintsEachSheetAndMergesThemInListOrder()
        Dim job As New BatchJob
        job.List(job.Drawing("Frame", "Landscape"), job.Drawing("Base", "Portrait", "Landscape"))

        Dim log = job.Run(merge:=True, masterDrawings:=False)

        ' Merged bookmarks are numbered in list order and carry each printed file's name in
        ' capitals.
        Dim merged = BatchJob.Pdf(job.Item("PDF/Job.pdf"))
        Assert.Equal({"1. FRAME", "2. BASE_0", "3. BASE_1"}, merged.Bookmarks)
        ' Each page keeps its sheet's orientation: Frame landscape, Base's first sheet portrait,
        ' its second landscape.
        Assert.Equal({True, False, True}, merged.Landscape)
        Dim printer = job.Item("printer")
        Assert.Equal({"Printer task is ready!", "Start merging!  (3 files)",
                      "Add to merged PDF:  (0, 0) " & printer & "\Frame.pdf",
                      "Add to merged PDF:  (1, 0) " & printer & "\Base_0.pdf",
                      "Add to merged PDF:  (2, 0) " & printer & "\Base_1.pdf",
                      "-----> PDF-files exported en merged! [" & job.Folder & "\PDF\Job.pdf]"}, log)
        ' A merge leaves the printer folder empty.
        Assert.Empty(Directory.GetFiles(printer))
    End Sub

    <Fact>
    Sub MovesEachPdfWithoutMerging()
        Dim job As New BatchJob
        ' A start line other than "---START1" is dropped and marks no master drawing.
        job.List("---START2", job.Drawing("Frame", "Landscape"), job.Drawing("Base", "Portrait", "Portrait"))

        Dim log = job.Run(merge:=False, masterDrawings:=False)

        ' Without merging, each printed PDF is moved into PDF\ under its printed name; the names
        ' are sorted because GetFiles gives no fixed order.
        Assert.Equal({"Base_0.pdf", "Base_1.pdf", "Frame.pdf"}, Directory.GetFiles(job.Item("PDF")).Select(AddressOf Path.GetFileName).OrderBy(Function(f) f))
        Assert.Equal({"Printer task is ready!", "Start moving!"}, log)
        Assert.Empty(Directory.GetFiles(job.Item("printer")))
    End Sub

    <Fact>
    Sub RenamesASinglePdfToTheOutputName()
        Dim job As New BatchJob
        job.List(job.Drawing("Frame", "Portrait"))

        Dim log = job.Run(merge:=True, masterDrawings:=False)

        ' A merge is asked for, but with one PDF the file is only moved and renamed to the output
        ' name Job, as the log shows.
        Assert.Equal({"Job.pdf"}, Directory.GetFiles(job.Item("PDF")).Select(AddressOf Path.GetFileName))
        Assert.Equal({"Printer task is ready!", "PDF-file moved!  (1 files)"}, log)
    End Sub

    <Fact>
    Sub PrintsTheMasterDrawingOnceAndPutsItFirstWhenAsked()
        Dim job As New BatchJob
        Dim master = job.Drawing("JobAssy", "Landscape")
        ' ---START1 marks JobAssy as the master drawing: it is printed into A\Masterdrawing and
        ' left out of the merge while masterDrawings is False.
        job.List("---START1", master, job.Drawing("Frame", "Portrait"), job.Drawing("Base", "Portrait"))

        job.Run(merge:=True, masterDrawings:=False)
        Assert.True(File.Exists(job.Item("A/Masterdrawing/JobAssy.pdf")))
        Assert.Equal({"1. FRAME", "2. BASE"}, BatchJob.Pdf(job.Item("PDF/Job.pdf")).Bookmarks)

        ' With its Masterdrawing folder there, the master drawing is not opened again.
        File.Delete(master)
        ' The second run finds JobAssy.pdf in A\Masterdrawing and puts it first, though the
        ' drawing itself is gone.
        Dim log = job.Run(merge:=True, masterDrawings:=True)
        Assert.Equal({"1. JOBASSY", "2. FRAME", "3. BASE"}, BatchJob.Pdf(job.Item("PDF/Job.pdf")).Bookmarks)
        Assert.Contains("Masterdrawing inserted:  (1)", log)
        Assert.True(File.Exists(job.Item("A/Masterdrawing/JobAssy.pdf")))
    End Sub

    <Fact>
    Sub CleansOldPdfsFromThePrinterFolderFirst()
        Dim job As New BatchJob
        ' Old.pdf must be removed before printing; note.txt, not being a PDF, must stay.
        File.WriteAllText(job.Item("printer/Old.pdf"), "")
        File.WriteAllText(job.Item("printer/note.txt"), "")
        job.List(job.Drawing("Frame", "Portrait"), job.Drawing("Base", "Portrait"))

        Dim log = job.Run(merge:=True, masterDrawings:=False)

        Assert.Equal("Clean up PDF output folder", log(0))
        ' Old.pdf is not among the merged bookmarks.
        Assert.Equal({"1. FRAME", "2. BASE"}, BatchJob.Pdf(job.Item("PDF/Job.pdf")).Bookmarks)
        Assert.Equal({"note.txt"}, Directory.GetFiles(job.Item("printer")).Select(AddressOf Path.GetFileName))
    End Sub

    <Fact>
    Sub LogsAFailedMergeWhenTheOutputFolderIsMissing()
        Dim job As New BatchJob
        ' Without PDF\ the merged file can't be written.
        Directory.Delete(job.Item("PDF"))
        job.List(job.Drawing("Frame", "Portrait"), job.Drawing("Base", "Portrait"))

        Dim log = job.Run(merge:=True, masterDrawings:=False)

        ' Base has one sheet here, so the kept files are Base.pdf and Frame.pdf, with no sheet
        ' suffix.
        Assert.Equal({"-----> Failed exported en merged! [" & job.Folder & "\PDF\Job.pdf]", "Merging failed!"}, log.Skip(2))
        ' The printed sheets are kept, as no merged PDF holds them.
        Assert.Equal({"Base.pdf", "Frame.pdf"}, Directory.GetFiles(job.Item("printer")).Select(AddressOf Path.GetFileName).OrderBy(Function(f) f))
    End Sub

    <Fact>
    Sub StopsWaitingForThePrinterAfterAMinute()
        Dim job As New BatchJob
        ' A drawing listed twice is printed to the same file, so one PDF of the two never comes.
        Dim frame = job.Drawing("Frame", "Portrait")
        job.List(frame, frame)

        ' Run gives the program 120000 ms, two minutes, room for the minute the batch waits for
        ' the second PDF before it merges what came.
        Dim log = job.Run(merge:=True, masterDrawings:=False)

        Assert.Equal("Start merging!  (2 files)", log(0))
        ' Both entries are merged from the single Frame.pdf.
        Assert.Equal({"1. FRAME", "2. FRAME"}, BatchJob.Pdf(job.Item("PDF/Job.pdf")).Bookmarks)
    End Sub

End Class
