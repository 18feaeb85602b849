<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBatch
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
        Me.wbrMerkenXml = New System.Windows.Forms.WebBrowser()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.grpWorkFlow = New System.Windows.Forms.GroupBox()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.grpCat = New System.Windows.Forms.GroupBox()
        Me.txtCategory = New System.Windows.Forms.TextBox()
        Me.btnRename = New System.Windows.Forms.Button()
        Me.txtPrefix = New System.Windows.Forms.TextBox()
        Me.txtSubfolder = New System.Windows.Forms.TextBox()
        Me.grpValues = New System.Windows.Forms.GroupBox()
        Me.cboPartsList = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.chkMasterDWG = New System.Windows.Forms.CheckBox()
        Me.cboExport = New System.Windows.Forms.ComboBox()
        Me.cboFilter = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tsLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblDaysRemaining = New System.Windows.Forms.LinkLabel()
        Me.grpWorkFlow.SuspendLayout()
        Me.grpCat.SuspendLayout()
        Me.grpValues.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'wbrMerkenXml
        '
        Me.wbrMerkenXml.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbrMerkenXml.Location = New System.Drawing.Point(4, 19)
        Me.wbrMerkenXml.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.wbrMerkenXml.MinimumSize = New System.Drawing.Size(27, 25)
        Me.wbrMerkenXml.Name = "wbrMerkenXml"
        Me.wbrMerkenXml.Size = New System.Drawing.Size(680, 25)
        Me.wbrMerkenXml.TabIndex = 1
        '
        'btnNew
        '
        Me.btnNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNew.Enabled = False
        Me.btnNew.Location = New System.Drawing.Point(348, 309)
        Me.btnNew.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(64, 33)
        Me.btnNew.TabIndex = 2
        Me.btnNew.Text = "Add"
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.ListBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 16
        Me.ListBox1.Location = New System.Drawing.Point(4, 19)
        Me.ListBox1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(313, 309)
        Me.ListBox1.TabIndex = 6
        '
        'grpWorkFlow
        '
        Me.grpWorkFlow.Controls.Add(Me.ListBox1)
        Me.grpWorkFlow.Location = New System.Drawing.Point(16, 15)
        Me.grpWorkFlow.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpWorkFlow.Name = "grpWorkFlow"
        Me.grpWorkFlow.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpWorkFlow.Size = New System.Drawing.Size(321, 332)
        Me.grpWorkFlow.TabIndex = 7
        Me.grpWorkFlow.TabStop = False
        Me.grpWorkFlow.Text = "GroupBox1"
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.Enabled = False
        Me.btnDelete.Location = New System.Drawing.Point(493, 309)
        Me.btnDelete.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(64, 33)
        Me.btnDelete.TabIndex = 8
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'grpCat
        '
        Me.grpCat.Controls.Add(Me.txtCategory)
        Me.grpCat.Location = New System.Drawing.Point(349, 15)
        Me.grpCat.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpCat.Name = "grpCat"
        Me.grpCat.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpCat.Size = New System.Drawing.Size(341, 65)
        Me.grpCat.TabIndex = 9
        Me.grpCat.TabStop = False
        Me.grpCat.Text = "Category"
        '
        'txtCategory
        '
        Me.txtCategory.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txtCategory.Location = New System.Drawing.Point(8, 33)
        Me.txtCategory.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtCategory.Name = "txtCategory"
        Me.txtCategory.Size = New System.Drawing.Size(324, 22)
        Me.txtCategory.TabIndex = 9
        '
        'btnRename
        '
        Me.btnRename.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRename.Enabled = False
        Me.btnRename.Location = New System.Drawing.Point(421, 309)
        Me.btnRename.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnRename.Name = "btnRename"
        Me.btnRename.Size = New System.Drawing.Size(64, 33)
        Me.btnRename.TabIndex = 10
        Me.btnRename.Text = "Apply"
        Me.btnRename.UseVisualStyleBackColor = True
        '
        'txtPrefix
        '
        Me.txtPrefix.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPrefix.Location = New System.Drawing.Point(132, 108)
        Me.txtPrefix.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtPrefix.Name = "txtPrefix"
        Me.txtPrefix.Size = New System.Drawing.Size(200, 22)
        Me.txtPrefix.TabIndex = 10
        '
        'txtSubfolder
        '
        Me.txtSubfolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSubfolder.Location = New System.Drawing.Point(132, 50)
        Me.txtSubfolder.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtSubfolder.Name = "txtSubfolder"
        Me.txtSubfolder.Size = New System.Drawing.Size(200, 22)
        Me.txtSubfolder.TabIndex = 11
        '
        'grpValues
        '
        Me.grpValues.Controls.Add(Me.cboPartsList)
        Me.grpValues.Controls.Add(Me.Label5)
        Me.grpValues.Controls.Add(Me.Button1)
        Me.grpValues.Controls.Add(Me.chkMasterDWG)
        Me.grpValues.Controls.Add(Me.cboExport)
        Me.grpValues.Controls.Add(Me.cboFilter)
        Me.grpValues.Controls.Add(Me.Label4)
        Me.grpValues.Controls.Add(Me.Label3)
        Me.grpValues.Controls.Add(Me.Label2)
        Me.grpValues.Controls.Add(Me.Label1)
        Me.grpValues.Controls.Add(Me.txtSubfolder)
        Me.grpValues.Controls.Add(Me.txtPrefix)
        Me.grpValues.Location = New System.Drawing.Point(349, 87)
        Me.grpValues.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpValues.Name = "grpValues"
        Me.grpValues.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpValues.Size = New System.Drawing.Size(341, 208)
        Me.grpValues.TabIndex = 12
        Me.grpValues.TabStop = False
        Me.grpValues.Text = "Values"
        '
        'cboPartsList
        '
        Me.cboPartsList.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboPartsList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPartsList.Enabled = False
        Me.cboPartsList.FormattingEnabled = True
        Me.cboPartsList.Location = New System.Drawing.Point(132, 138)
        Me.cboPartsList.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboPartsList.Name = "cboPartsList"
        Me.cboPartsList.Size = New System.Drawing.Size(135, 24)
        Me.cboPartsList.TabIndex = 21
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(60, 143)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 16)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Parts list: "
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Button1
        '
        Me.Button1.Enabled = False
        Me.Button1.Location = New System.Drawing.Point(284, 138)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(49, 27)
        Me.Button1.TabIndex = 19
        Me.Button1.Text = "Edit"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'chkMasterDWG
        '
        Me.chkMasterDWG.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkMasterDWG.AutoSize = True
        Me.chkMasterDWG.Location = New System.Drawing.Point(148, 172)
        Me.chkMasterDWG.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkMasterDWG.Name = "chkMasterDWG"
        Me.chkMasterDWG.Size = New System.Drawing.Size(152, 20)
        Me.chkMasterDWG.TabIndex = 18
        Me.chkMasterDWG.Text = "Include Master DWG"
        Me.chkMasterDWG.UseVisualStyleBackColor = True
        '
        'cboExport
        '
        Me.cboExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboExport.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboExport.FormattingEnabled = True
        Me.cboExport.Location = New System.Drawing.Point(132, 79)
        Me.cboExport.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboExport.Name = "cboExport"
        Me.cboExport.Size = New System.Drawing.Size(200, 24)
        Me.cboExport.TabIndex = 17
        '
        'cboFilter
        '
        Me.cboFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilter.FormattingEnabled = True
        Me.cboFilter.Location = New System.Drawing.Point(132, 20)
        Me.cboFilter.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboFilter.Name = "cboFilter"
        Me.cboFilter.Size = New System.Drawing.Size(200, 24)
        Me.cboFilter.TabIndex = 16
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(76, 113)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 16)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Prefix: "
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(71, 84)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 16)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Export: "
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(51, 54)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 16)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Subfolder: "
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(81, 25)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 16)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Filter: "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.wbrMerkenXml)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 354)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(688, 0)
        Me.GroupBox1.TabIndex = 13
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "XML code"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsLabel})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 354)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(696, 26)
        Me.StatusStrip1.TabIndex = 14
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tsLabel
        '
        Me.tsLabel.Name = "tsLabel"
        Me.tsLabel.Size = New System.Drawing.Size(153, 20)
        Me.tsLabel.Text = "ToolStripStatusLabel1"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(627, 309)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(64, 33)
        Me.btnCancel.TabIndex = 15
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblDaysRemaining
        '
        Me.lblDaysRemaining.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDaysRemaining.LinkColor = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(98, Byte), Integer))
        Me.lblDaysRemaining.Location = New System.Drawing.Point(471, 2)
        Me.lblDaysRemaining.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDaysRemaining.Name = "lblDaysRemaining"
        Me.lblDaysRemaining.Size = New System.Drawing.Size(215, 16)
        Me.lblDaysRemaining.TabIndex = 97
        Me.lblDaysRemaining.TabStop = True
        Me.lblDaysRemaining.Text = "Powered by Eldevo"
        Me.lblDaysRemaining.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmBatch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(696, 380)
        Me.Controls.Add(Me.lblDaysRemaining)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnRename)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnNew)
        Me.Controls.Add(Me.grpValues)
        Me.Controls.Add(Me.grpCat)
        Me.Controls.Add(Me.grpWorkFlow)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(714, 777)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(714, 417)
        Me.Name = "frmBatch"
        Me.Text = "Form1"
        Me.grpWorkFlow.ResumeLayout(False)
        Me.grpCat.ResumeLayout(False)
        Me.grpCat.PerformLayout()
        Me.grpValues.ResumeLayout(False)
        Me.grpValues.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents wbrMerkenXml As System.Windows.Forms.WebBrowser
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents grpWorkFlow As System.Windows.Forms.GroupBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents grpCat As System.Windows.Forms.GroupBox
    Friend WithEvents btnRename As System.Windows.Forms.Button
    Friend WithEvents txtCategory As System.Windows.Forms.TextBox
    Friend WithEvents txtPrefix As System.Windows.Forms.TextBox
    Friend WithEvents txtSubfolder As System.Windows.Forms.TextBox
    Friend WithEvents grpValues As System.Windows.Forms.GroupBox
    Friend WithEvents cboExport As System.Windows.Forms.ComboBox
    Friend WithEvents cboFilter As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tsLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents chkMasterDWG As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents cboPartsList As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblDaysRemaining As System.Windows.Forms.LinkLabel

End Class
