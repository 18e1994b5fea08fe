<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEntryFinishedGoods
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEntryFinishedGoods))
        Me.sstabMain = New System.Windows.Forms.TabControl
        Me.tabDtls = New System.Windows.Forms.TabPage
        Me.grdFGoods = New System.Windows.Forms.DataGridView
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtRemarks = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.DtpDocDate = New System.Windows.Forms.DateTimePicker
        Me.txtDocNo = New System.Windows.Forms.TextBox
        Me.DtpRefDate = New System.Windows.Forms.DateTimePicker
        Me.txtSupplierName = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtRefNo = New System.Windows.Forms.TextBox
        Me.tabList = New System.Windows.Forms.TabPage
        Me.grdFill = New System.Windows.Forms.DataGridView
        Me.ToolTipFGoods = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdFind = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.sstabMain.SuspendLayout()
        Me.tabDtls.SuspendLayout()
        CType(Me.grdFGoods, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tabList.SuspendLayout()
        CType(Me.grdFill, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'sstabMain
        '
        Me.sstabMain.Controls.Add(Me.tabDtls)
        Me.sstabMain.Controls.Add(Me.tabList)
        Me.sstabMain.Location = New System.Drawing.Point(7, 12)
        Me.sstabMain.Name = "sstabMain"
        Me.sstabMain.SelectedIndex = 0
        Me.sstabMain.Size = New System.Drawing.Size(1009, 587)
        Me.sstabMain.TabIndex = 0
        '
        'tabDtls
        '
        Me.tabDtls.BackColor = System.Drawing.SystemColors.Control
        Me.tabDtls.Controls.Add(Me.grdFGoods)
        Me.tabDtls.Controls.Add(Me.GroupBox2)
        Me.tabDtls.Controls.Add(Me.GroupBox1)
        Me.tabDtls.Location = New System.Drawing.Point(4, 22)
        Me.tabDtls.Name = "tabDtls"
        Me.tabDtls.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDtls.Size = New System.Drawing.Size(1001, 561)
        Me.tabDtls.TabIndex = 0
        Me.tabDtls.Text = "Details"
        '
        'grdFGoods
        '
        Me.grdFGoods.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdFGoods.Location = New System.Drawing.Point(9, 75)
        Me.grdFGoods.Name = "grdFGoods"
        Me.grdFGoods.Size = New System.Drawing.Size(981, 437)
        Me.grdFGoods.TabIndex = 1
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txtRemarks)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 514)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(988, 42)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(49, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Remarks"
        '
        'txtRemarks
        '
        Me.txtRemarks.Location = New System.Drawing.Point(59, 13)
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Size = New System.Drawing.Size(924, 20)
        Me.txtRemarks.TabIndex = 1
        Me.ToolTipFGoods.SetToolTip(Me.txtRemarks, "Remarks")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.DtpDocDate)
        Me.GroupBox1.Controls.Add(Me.txtDocNo)
        Me.GroupBox1.Controls.Add(Me.DtpRefDate)
        Me.GroupBox1.Controls.Add(Me.txtSupplierName)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtRefNo)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(982, 66)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(351, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(75, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Ref No / Date"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(78, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Doc No / Date"
        '
        'DtpDocDate
        '
        Me.DtpDocDate.CalendarMonthBackground = System.Drawing.Color.Bisque
        Me.DtpDocDate.CalendarTitleForeColor = System.Drawing.Color.Bisque
        Me.DtpDocDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpDocDate.Location = New System.Drawing.Point(234, 12)
        Me.DtpDocDate.Name = "DtpDocDate"
        Me.DtpDocDate.ShowCheckBox = True
        Me.DtpDocDate.Size = New System.Drawing.Size(98, 20)
        Me.DtpDocDate.TabIndex = 2
        Me.ToolTipFGoods.SetToolTip(Me.DtpDocDate, "Document Date")
        '
        'txtDocNo
        '
        Me.txtDocNo.BackColor = System.Drawing.Color.Bisque
        Me.txtDocNo.Location = New System.Drawing.Point(93, 12)
        Me.txtDocNo.Name = "txtDocNo"
        Me.txtDocNo.Size = New System.Drawing.Size(135, 20)
        Me.txtDocNo.TabIndex = 1
        Me.ToolTipFGoods.SetToolTip(Me.txtDocNo, "Document No")
        '
        'DtpRefDate
        '
        Me.DtpRefDate.CalendarMonthBackground = System.Drawing.Color.Bisque
        Me.DtpRefDate.CalendarTitleForeColor = System.Drawing.Color.Bisque
        Me.DtpRefDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpRefDate.Location = New System.Drawing.Point(579, 11)
        Me.DtpRefDate.Name = "DtpRefDate"
        Me.DtpRefDate.ShowCheckBox = True
        Me.DtpRefDate.Size = New System.Drawing.Size(98, 20)
        Me.DtpRefDate.TabIndex = 5
        Me.ToolTipFGoods.SetToolTip(Me.DtpRefDate, "Reference Date")
        '
        'txtSupplierName
        '
        Me.txtSupplierName.BackColor = System.Drawing.SystemColors.Window
        Me.txtSupplierName.Location = New System.Drawing.Point(93, 38)
        Me.txtSupplierName.Name = "txtSupplierName"
        Me.txtSupplierName.Size = New System.Drawing.Size(239, 20)
        Me.txtSupplierName.TabIndex = 7
        Me.ToolTipFGoods.SetToolTip(Me.txtSupplierName, "Supplier Name")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(76, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Supplier Name"
        '
        'txtRefNo
        '
        Me.txtRefNo.Location = New System.Drawing.Point(438, 11)
        Me.txtRefNo.Name = "txtRefNo"
        Me.txtRefNo.Size = New System.Drawing.Size(135, 20)
        Me.txtRefNo.TabIndex = 4
        Me.ToolTipFGoods.SetToolTip(Me.txtRefNo, "Reference No")
        '
        'tabList
        '
        Me.tabList.BackColor = System.Drawing.SystemColors.Control
        Me.tabList.Controls.Add(Me.grdFill)
        Me.tabList.Location = New System.Drawing.Point(4, 22)
        Me.tabList.Name = "tabList"
        Me.tabList.Padding = New System.Windows.Forms.Padding(3)
        Me.tabList.Size = New System.Drawing.Size(1001, 561)
        Me.tabList.TabIndex = 1
        Me.tabList.Text = "List"
        '
        'grdFill
        '
        Me.grdFill.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdFill.Location = New System.Drawing.Point(9, 17)
        Me.grdFill.Name = "grdFill"
        Me.grdFill.Size = New System.Drawing.Size(981, 532)
        Me.grdFill.TabIndex = 0
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInformation.Location = New System.Drawing.Point(9, 15)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.ReadOnly = True
        Me.txtInformation.Size = New System.Drawing.Size(617, 20)
        Me.txtInformation.TabIndex = 0
        Me.txtInformation.Text = "Finished Goods"
        Me.ToolTipFGoods.SetToolTip(Me.txtInformation, "Information Status")
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(968, 11)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 4
        Me.ToolTipFGoods.SetToolTip(Me.CmdCancel, "Refresh/Cancel")
        '
        'CmdFind
        '
        Me.CmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdFind.Image = CType(resources.GetObject("CmdFind.Image"), System.Drawing.Image)
        Me.CmdFind.Location = New System.Drawing.Point(943, 11)
        Me.CmdFind.Name = "CmdFind"
        Me.CmdFind.Size = New System.Drawing.Size(24, 24)
        Me.CmdFind.TabIndex = 3
        Me.ToolTipFGoods.SetToolTip(Me.CmdFind, "Find")
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(919, 11)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 2
        Me.ToolTipFGoods.SetToolTip(Me.CmdSave, "Save")
        '
        'CmdDelete
        '
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(895, 11)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(24, 24)
        Me.CmdDelete.TabIndex = 1
        Me.ToolTipFGoods.SetToolTip(Me.CmdDelete, "Delete")
        '
        'CmdAdd
        '
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(871, 11)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.CmdAdd.TabIndex = 0
        Me.ToolTipFGoods.SetToolTip(Me.CmdAdd, "Add")
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CmdCancel)
        Me.GroupBox3.Controls.Add(Me.CmdFind)
        Me.GroupBox3.Controls.Add(Me.CmdSave)
        Me.GroupBox3.Controls.Add(Me.CmdDelete)
        Me.GroupBox3.Controls.Add(Me.CmdAdd)
        Me.GroupBox3.Controls.Add(Me.txtInformation)
        Me.GroupBox3.Location = New System.Drawing.Point(7, 597)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1007, 42)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        '
        'FrmEntryFinishedGoods
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 643)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.sstabMain)
        Me.KeyPreview = True
        Me.Name = "FrmEntryFinishedGoods"
        Me.Text = "Finished Goods(Entry)"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.sstabMain.ResumeLayout(False)
        Me.tabDtls.ResumeLayout(False)
        CType(Me.grdFGoods, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tabList.ResumeLayout(False)
        CType(Me.grdFill, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents sstabMain As System.Windows.Forms.TabControl
    Friend WithEvents tabDtls As System.Windows.Forms.TabPage
    Friend WithEvents tabList As System.Windows.Forms.TabPage
    Friend WithEvents txtRefNo As System.Windows.Forms.TextBox
    Friend WithEvents DtpRefDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtSupplierName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolTipFGoods As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents DtpDocDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtDocNo As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents grdFill As System.Windows.Forms.DataGridView
    Friend WithEvents grdFGoods As System.Windows.Forms.DataGridView
End Class
