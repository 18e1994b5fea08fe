Partial Class frmPacklistNew
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.CmdCancelPkL = New System.Windows.Forms.Button
        Me.CmdInvoice = New System.Windows.Forms.Button
        Me.tpPklInv = New System.Windows.Forms.TabPage
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.dgrdDBNote = New System.Windows.Forms.DataGridView
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.dgrdTaxData = New System.Windows.Forms.DataGridView
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.dgrdPkl = New System.Windows.Forms.DataGridView
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblPklAcc = New System.Windows.Forms.Label
        Me.CmbPklAccCode = New System.Windows.Forms.ComboBox
        Me.CmdViewPkl = New System.Windows.Forms.Button
        Me.cmbPklNo = New System.Windows.Forms.ComboBox
        Me.cmbPklAccName = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblPklValue = New System.Windows.Forms.Label
        Me.lblChqAmt = New System.Windows.Forms.Label
        Me.lblOrderAcc = New System.Windows.Forms.Label
        Me.tpOrdPkl = New System.Windows.Forms.TabPage
        Me.cmbTransporter = New System.Windows.Forms.ComboBox
        Me.dgrdOrd = New System.Windows.Forms.DataGridView
        Me.CmdAllocate = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.GrpOrderPackList = New System.Windows.Forms.GroupBox
        Me.cmbReason = New System.Windows.Forms.ComboBox
        Me.ChkNonSaleableSTN = New System.Windows.Forms.CheckBox
        Me.cmbOrderAccName = New System.Windows.Forms.ComboBox
        Me.cmbOrderNo = New System.Windows.Forms.ComboBox
        Me.CmbOrderAccCode = New System.Windows.Forms.ComboBox
        Me.cmdViewOrder = New System.Windows.Forms.Button
        Me.LblOrderNo = New System.Windows.Forms.Label
        Me.tabPackList = New System.Windows.Forms.TabControl
        Me.ToolTipPackList = New System.Windows.Forms.ToolTip(Me.components)
        Me.tpPklInv.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.dgrdDBNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.dgrdTaxData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgrdPkl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.tpOrdPkl.SuspendLayout()
        CType(Me.dgrdOrd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpOrderPackList.SuspendLayout()
        Me.tabPackList.SuspendLayout()
        Me.SuspendLayout()
        '
        'CmdCancelPkL
        '
        Me.CmdCancelPkL.Location = New System.Drawing.Point(126, 11)
        Me.CmdCancelPkL.Name = "CmdCancelPkL"
        Me.CmdCancelPkL.Size = New System.Drawing.Size(112, 24)
        Me.CmdCancelPkL.TabIndex = 5
        Me.CmdCancelPkL.Text = "Reverse PackList"
        '
        'CmdInvoice
        '
        Me.CmdInvoice.Location = New System.Drawing.Point(8, 11)
        Me.CmdInvoice.Name = "CmdInvoice"
        Me.CmdInvoice.Size = New System.Drawing.Size(112, 24)
        Me.CmdInvoice.TabIndex = 4
        Me.CmdInvoice.Text = "Convert To Invoice"
        '
        'tpPklInv
        '
        Me.tpPklInv.Controls.Add(Me.GroupBox5)
        Me.tpPklInv.Controls.Add(Me.GroupBox4)
        Me.tpPklInv.Controls.Add(Me.GroupBox3)
        Me.tpPklInv.Controls.Add(Me.GroupBox2)
        Me.tpPklInv.Controls.Add(Me.GroupBox1)
        Me.tpPklInv.Location = New System.Drawing.Point(4, 22)
        Me.tpPklInv.Name = "tpPklInv"
        Me.tpPklInv.Size = New System.Drawing.Size(1004, 582)
        Me.tpPklInv.TabIndex = 2
        Me.tpPklInv.Text = "Pack List - Invoice"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.dgrdDBNote)
        Me.GroupBox5.Location = New System.Drawing.Point(638, 323)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(354, 209)
        Me.GroupBox5.TabIndex = 20
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Debit Note Details"
        '
        'dgrdDBNote
        '
        Me.dgrdDBNote.AllowUserToAddRows = False
        Me.dgrdDBNote.AllowUserToDeleteRows = False
        Me.dgrdDBNote.AllowUserToResizeRows = False
        Me.dgrdDBNote.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgrdDBNote.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgrdDBNote.Location = New System.Drawing.Point(6, 15)
        Me.dgrdDBNote.Name = "dgrdDBNote"
        Me.dgrdDBNote.RowHeadersWidth = 10
        Me.dgrdDBNote.Size = New System.Drawing.Size(340, 188)
        Me.dgrdDBNote.TabIndex = 8
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.CmdInvoice)
        Me.GroupBox4.Controls.Add(Me.CmdCancelPkL)
        Me.GroupBox4.Location = New System.Drawing.Point(679, 530)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(315, 41)
        Me.GroupBox4.TabIndex = 20
        Me.GroupBox4.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.dgrdTaxData)
        Me.GroupBox3.Location = New System.Drawing.Point(638, 57)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(354, 266)
        Me.GroupBox3.TabIndex = 19
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Tax Details"
        '
        'dgrdTaxData
        '
        Me.dgrdTaxData.AllowUserToAddRows = False
        Me.dgrdTaxData.AllowUserToDeleteRows = False
        Me.dgrdTaxData.AllowUserToResizeRows = False
        Me.dgrdTaxData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgrdTaxData.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgrdTaxData.Location = New System.Drawing.Point(6, 19)
        Me.dgrdTaxData.Name = "dgrdTaxData"
        Me.dgrdTaxData.RowHeadersWidth = 10
        Me.dgrdTaxData.Size = New System.Drawing.Size(340, 241)
        Me.dgrdTaxData.TabIndex = 8
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.dgrdPkl)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 58)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(626, 511)
        Me.GroupBox2.TabIndex = 18
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Product Details"
        '
        'dgrdPkl
        '
        Me.dgrdPkl.AllowUserToAddRows = False
        Me.dgrdPkl.AllowUserToDeleteRows = False
        Me.dgrdPkl.AllowUserToResizeRows = False
        Me.dgrdPkl.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdPkl.Location = New System.Drawing.Point(6, 19)
        Me.dgrdPkl.Name = "dgrdPkl"
        Me.dgrdPkl.RowHeadersWidth = 10
        Me.dgrdPkl.Size = New System.Drawing.Size(614, 484)
        Me.dgrdPkl.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblPklAcc)
        Me.GroupBox1.Controls.Add(Me.CmbPklAccCode)
        Me.GroupBox1.Controls.Add(Me.CmdViewPkl)
        Me.GroupBox1.Controls.Add(Me.cmbPklNo)
        Me.GroupBox1.Controls.Add(Me.cmbPklAccName)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(990, 47)
        Me.GroupBox1.TabIndex = 17
        Me.GroupBox1.TabStop = False
        '
        'lblPklAcc
        '
        Me.lblPklAcc.AutoSize = True
        Me.lblPklAcc.Location = New System.Drawing.Point(6, 20)
        Me.lblPklAcc.Name = "lblPklAcc"
        Me.lblPklAcc.Size = New System.Drawing.Size(118, 13)
        Me.lblPklAcc.TabIndex = 9
        Me.lblPklAcc.Text = "Customer Code / Name"
        '
        'CmbPklAccCode
        '
        Me.CmbPklAccCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbPklAccCode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbPklAccCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPklAccCode.FormattingEnabled = True
        Me.CmbPklAccCode.Location = New System.Drawing.Point(130, 17)
        Me.CmbPklAccCode.Name = "CmbPklAccCode"
        Me.CmbPklAccCode.Size = New System.Drawing.Size(169, 21)
        Me.CmbPklAccCode.TabIndex = 10
        '
        'CmdViewPkl
        '
        Me.CmdViewPkl.Location = New System.Drawing.Point(905, 13)
        Me.CmdViewPkl.Name = "CmdViewPkl"
        Me.CmdViewPkl.Size = New System.Drawing.Size(72, 24)
        Me.CmdViewPkl.TabIndex = 14
        Me.CmdViewPkl.Text = "View"
        '
        'cmbPklNo
        '
        Me.cmbPklNo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbPklNo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbPklNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPklNo.FormattingEnabled = True
        Me.cmbPklNo.Location = New System.Drawing.Point(761, 15)
        Me.cmbPklNo.Name = "cmbPklNo"
        Me.cmbPklNo.Size = New System.Drawing.Size(132, 21)
        Me.cmbPklNo.TabIndex = 13
        '
        'cmbPklAccName
        '
        Me.cmbPklAccName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbPklAccName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbPklAccName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPklAccName.FormattingEnabled = True
        Me.cmbPklAccName.Location = New System.Drawing.Point(305, 17)
        Me.cmbPklAccName.Name = "cmbPklAccName"
        Me.cmbPklAccName.Size = New System.Drawing.Size(377, 21)
        Me.cmbPklAccName.TabIndex = 11
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(690, 21)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "PackList No"
        '
        'lblPklValue
        '
        Me.lblPklValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPklValue.Location = New System.Drawing.Point(496, 621)
        Me.lblPklValue.Name = "lblPklValue"
        Me.lblPklValue.Size = New System.Drawing.Size(96, 16)
        Me.lblPklValue.TabIndex = 2
        Me.lblPklValue.Text = "PackList Value :"
        Me.lblPklValue.Visible = False
        '
        'lblChqAmt
        '
        Me.lblChqAmt.Location = New System.Drawing.Point(341, 550)
        Me.lblChqAmt.Name = "lblChqAmt"
        Me.lblChqAmt.Size = New System.Drawing.Size(64, 16)
        Me.lblChqAmt.TabIndex = 3
        Me.lblChqAmt.Visible = False
        '
        'lblOrderAcc
        '
        Me.lblOrderAcc.AutoSize = True
        Me.lblOrderAcc.Location = New System.Drawing.Point(6, 19)
        Me.lblOrderAcc.Name = "lblOrderAcc"
        Me.lblOrderAcc.Size = New System.Drawing.Size(118, 13)
        Me.lblOrderAcc.TabIndex = 0
        Me.lblOrderAcc.Text = "Customer Code / Name"
        '
        'tpOrdPkl
        '
        Me.tpOrdPkl.Controls.Add(Me.cmbTransporter)
        Me.tpOrdPkl.Controls.Add(Me.dgrdOrd)
        Me.tpOrdPkl.Controls.Add(Me.lblChqAmt)
        Me.tpOrdPkl.Controls.Add(Me.CmdAllocate)
        Me.tpOrdPkl.Controls.Add(Me.Label9)
        Me.tpOrdPkl.Controls.Add(Me.GrpOrderPackList)
        Me.tpOrdPkl.Location = New System.Drawing.Point(4, 22)
        Me.tpOrdPkl.Name = "tpOrdPkl"
        Me.tpOrdPkl.Size = New System.Drawing.Size(1004, 582)
        Me.tpOrdPkl.TabIndex = 0
        Me.tpOrdPkl.Text = "Order - PackList"
        '
        'cmbTransporter
        '
        Me.cmbTransporter.FormattingEnabled = True
        Me.cmbTransporter.Location = New System.Drawing.Point(564, 553)
        Me.cmbTransporter.Name = "cmbTransporter"
        Me.cmbTransporter.Size = New System.Drawing.Size(215, 21)
        Me.cmbTransporter.TabIndex = 5
        '
        'dgrdOrd
        '
        Me.dgrdOrd.AllowUserToAddRows = False
        Me.dgrdOrd.AllowUserToDeleteRows = False
        Me.dgrdOrd.AllowUserToResizeRows = False
        Me.dgrdOrd.ColumnHeadersHeight = 36
        Me.dgrdOrd.Location = New System.Drawing.Point(18, 66)
        Me.dgrdOrd.Name = "dgrdOrd"
        Me.dgrdOrd.Size = New System.Drawing.Size(958, 480)
        Me.dgrdOrd.TabIndex = 8
        '
        'CmdAllocate
        '
        Me.CmdAllocate.Location = New System.Drawing.Point(789, 552)
        Me.CmdAllocate.Name = "CmdAllocate"
        Me.CmdAllocate.Size = New System.Drawing.Size(184, 24)
        Me.CmdAllocate.TabIndex = 6
        Me.CmdAllocate.Text = "A&llocate"
        Me.ToolTipPackList.SetToolTip(Me.CmdAllocate, "Allocate")
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(498, 558)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(64, 16)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Transporter"
        '
        'GrpOrderPackList
        '
        Me.GrpOrderPackList.Controls.Add(Me.cmbReason)
        Me.GrpOrderPackList.Controls.Add(Me.ChkNonSaleableSTN)
        Me.GrpOrderPackList.Controls.Add(Me.cmbOrderAccName)
        Me.GrpOrderPackList.Controls.Add(Me.cmbOrderNo)
        Me.GrpOrderPackList.Controls.Add(Me.CmbOrderAccCode)
        Me.GrpOrderPackList.Controls.Add(Me.cmdViewOrder)
        Me.GrpOrderPackList.Controls.Add(Me.LblOrderNo)
        Me.GrpOrderPackList.Controls.Add(Me.lblOrderAcc)
        Me.GrpOrderPackList.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GrpOrderPackList.Location = New System.Drawing.Point(9, 5)
        Me.GrpOrderPackList.Name = "GrpOrderPackList"
        Me.GrpOrderPackList.Size = New System.Drawing.Size(991, 49)
        Me.GrpOrderPackList.TabIndex = 0
        Me.GrpOrderPackList.TabStop = False
        '
        'cmbReason
        '
        Me.cmbReason.FormattingEnabled = True
        Me.cmbReason.Location = New System.Drawing.Point(874, 24)
        Me.cmbReason.Name = "cmbReason"
        Me.cmbReason.Size = New System.Drawing.Size(112, 21)
        Me.cmbReason.TabIndex = 7
        '
        'ChkNonSaleableSTN
        '
        Me.ChkNonSaleableSTN.AutoSize = True
        Me.ChkNonSaleableSTN.Location = New System.Drawing.Point(875, 8)
        Me.ChkNonSaleableSTN.Name = "ChkNonSaleableSTN"
        Me.ChkNonSaleableSTN.Size = New System.Drawing.Size(109, 17)
        Me.ChkNonSaleableSTN.TabIndex = 6
        Me.ChkNonSaleableSTN.Text = "NonSaleableSTN"
        Me.ChkNonSaleableSTN.UseVisualStyleBackColor = True
        '
        'cmbOrderAccName
        '
        Me.cmbOrderAccName.AllowDrop = True
        Me.cmbOrderAccName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbOrderAccName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbOrderAccName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrderAccName.FormattingEnabled = True
        Me.cmbOrderAccName.Location = New System.Drawing.Point(259, 17)
        Me.cmbOrderAccName.Name = "cmbOrderAccName"
        Me.cmbOrderAccName.Size = New System.Drawing.Size(281, 21)
        Me.cmbOrderAccName.TabIndex = 2
        '
        'cmbOrderNo
        '
        Me.cmbOrderNo.FormattingEnabled = True
        Me.cmbOrderNo.Location = New System.Drawing.Point(641, 17)
        Me.cmbOrderNo.Name = "cmbOrderNo"
        Me.cmbOrderNo.Size = New System.Drawing.Size(145, 21)
        Me.cmbOrderNo.TabIndex = 4
        '
        'CmbOrderAccCode
        '
        Me.CmbOrderAccCode.AllowDrop = True
        Me.CmbOrderAccCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbOrderAccCode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbOrderAccCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOrderAccCode.FormattingEnabled = True
        Me.CmbOrderAccCode.Location = New System.Drawing.Point(128, 17)
        Me.CmbOrderAccCode.Name = "CmbOrderAccCode"
        Me.CmbOrderAccCode.Size = New System.Drawing.Size(121, 21)
        Me.CmbOrderAccCode.TabIndex = 1
        '
        'cmdViewOrder
        '
        Me.cmdViewOrder.Location = New System.Drawing.Point(791, 16)
        Me.cmdViewOrder.Name = "cmdViewOrder"
        Me.cmdViewOrder.Size = New System.Drawing.Size(76, 24)
        Me.cmdViewOrder.TabIndex = 5
        Me.cmdViewOrder.Text = "&View Order"
        Me.ToolTipPackList.SetToolTip(Me.cmdViewOrder, "View Order")
        '
        'LblOrderNo
        '
        Me.LblOrderNo.AutoSize = True
        Me.LblOrderNo.Location = New System.Drawing.Point(549, 21)
        Me.LblOrderNo.Name = "LblOrderNo"
        Me.LblOrderNo.Size = New System.Drawing.Size(87, 13)
        Me.LblOrderNo.TabIndex = 3
        Me.LblOrderNo.Text = "Order No / Date:"
        '
        'tabPackList
        '
        Me.tabPackList.Controls.Add(Me.tpOrdPkl)
        Me.tabPackList.Controls.Add(Me.tpPklInv)
        Me.tabPackList.ItemSize = New System.Drawing.Size(500, 18)
        Me.tabPackList.Location = New System.Drawing.Point(6, 10)
        Me.tabPackList.Name = "tabPackList"
        Me.tabPackList.SelectedIndex = 0
        Me.tabPackList.Size = New System.Drawing.Size(1012, 608)
        Me.tabPackList.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabPackList.TabIndex = 0
        '
        'frmPacklistNew
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(1024, 685)
        Me.Controls.Add(Me.tabPackList)
        Me.Controls.Add(Me.lblPklValue)
        Me.Name = "frmPacklistNew"
        Me.Text = "Packlist"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tpPklInv.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.dgrdDBNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.dgrdTaxData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.dgrdPkl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tpOrdPkl.ResumeLayout(False)
        CType(Me.dgrdOrd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpOrderPackList.ResumeLayout(False)
        Me.GrpOrderPackList.PerformLayout()
        Me.tabPackList.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTipPackList As System.Windows.Forms.ToolTip
    Friend WithEvents CmdCancelPkL As System.Windows.Forms.Button
    Friend WithEvents CmdInvoice As System.Windows.Forms.Button
    Friend WithEvents tpPklInv As System.Windows.Forms.TabPage
    Friend WithEvents lblPklValue As System.Windows.Forms.Label
    Friend WithEvents lblChqAmt As System.Windows.Forms.Label
    Friend WithEvents lblOrderAcc As System.Windows.Forms.Label
    Friend WithEvents tpOrdPkl As System.Windows.Forms.TabPage
End Class
