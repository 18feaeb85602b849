<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ApprenticePrint
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpDrawings = New System.Windows.Forms.GroupBox()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.FolderBD = New System.Windows.Forms.FolderBrowserDialog()
        Me.grpDrawings.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpDrawings
        '
        Me.grpDrawings.Controls.Add(Me.ListBox1)
        Me.grpDrawings.Location = New System.Drawing.Point(8, 12)
        Me.grpDrawings.Name = "grpDrawings"
        Me.grpDrawings.Size = New System.Drawing.Size(336, 365)
        Me.grpDrawings.TabIndex = 20
        Me.grpDrawings.TabStop = False
        Me.grpDrawings.Text = "Drawings"
        '
        'ListBox1
        '
        Me.ListBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(3, 16)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(330, 346)
        Me.ListBox1.TabIndex = 6
        '
        'FolderBD
        '
        '
        'ApprenticePrint
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(356, 389)
        Me.Controls.Add(Me.grpDrawings)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "ApprenticePrint"
        Me.ShowIcon = False
        Me.Text = "ApprenticePrint"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.grpDrawings.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpDrawings As System.Windows.Forms.GroupBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents FolderBD As System.Windows.Forms.FolderBrowserDialog
End Class
