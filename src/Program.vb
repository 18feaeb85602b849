Module Program
    ' frmBatch disposes itself in its constructor after a batch run, so only a live window is run.
    <STAThread()>
    Sub Main()
        Dim form As New frmBatch
        If Not form.IsDisposed Then Application.Run(form)
    End Sub
End Module
