Partial Class frmOrderEntryNew
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOrderEntryNew))
        DataGridViewCellStyle7 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle8 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle9 = New System.Windows.Forms.DataGridViewCellStyle
        Me.lblChqAmt = New System.Windows.Forms.Label
        Me.txtchqAmt = New System.Windows.Forms.TextBox
        Me.txtCashDisc = New System.Windows.Forms.TextBox
        Me.chkCashDisc = New System.Windows.Forms.CheckBox
        Me.sstabList = New System.Windows.Forms.TabPage
        Me.dgrdFind = New System.Windows.Forms.DataGridView
        Me.lblNoOfProducts = New System.Windows.Forms.Label
        Me.CmdDOSPrint = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdPrint = New System.Windows.Forms.Button
        Me.CmdFind = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lblChqNo = New System.Windows.Forms.Label
        Me.GrpMain = New System.Windows.Forms.GroupBox
        Me.cmbStnTypeTaxForm = New System.Windows.Forms.ComboBox
        Me.lblStnTypeTaxForm = New System.Windows.Forms.Label
        Me.cmbProdCatg = New System.Windows.Forms.ComboBox
        Me.cmbPfCustInst = New System.Windows.Forms.ComboBox
        Me.cmbCustLocName = New System.Windows.Forms.ComboBox
        Me.cmbCustLocCode = New System.Windows.Forms.ComboBox
        Me.lblPfCustInst = New System.Windows.Forms.Label
        Me.TxtChqNo = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.CmbStatus = New System.Windows.Forms.ComboBox
        Me.CmdGetProducts = New System.Windows.Forms.Button
        Me.chkSpecialPrice = New System.Windows.Forms.CheckBox
        Me.chkOctroi = New System.Windows.Forms.CheckBox
        Me.lblProdCatg = New System.Windows.Forms.Label
        Me.lblDestination = New System.Windows.Forms.Label
        Me.DtpRefDate = New System.Windows.Forms.DateTimePicker
        Me.DtpOrderDate = New System.Windows.Forms.DateTimePicker
        Me.lblRefNoDate = New System.Windows.Forms.Label
        Me.txtRefNo = New System.Windows.Forms.TextBox
        Me.txtOrderNo = New System.Windows.Forms.TextBox
        Me.lblDocNoDate = New System.Windows.Forms.Label
        Me.cmdSchemeStatus = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdStockStatus = New System.Windows.Forms.Button
        Me.txtOrderValue = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtRemarks = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.sstabMain = New System.Windows.Forms.TabControl
        Me.sstabDetails = New System.Windows.Forms.TabPage
        Me.dgrdOrder = New System.Windows.Forms.DataGridView
        Me.ToolTipOrderEntry = New System.Windows.Forms.ToolTip(Me.components)
        Me.TxtCreditDays = New System.Windows.Forms.TextBox
        Me.LblCreditDays = New System.Windows.Forms.Label
        Me.sstabList.SuspendLayout()
        CType(Me.dgrdFind, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GrpMain.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.sstabMain.SuspendLayout()
        Me.sstabDetails.SuspendLayout()
        CType(Me.dgrdOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblChqAmt
        '
        Me.lblChqAmt.AutoSize = True
        Me.lblChqAmt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChqAmt.Location = New System.Drawing.Point(576, 68)
        Me.lblChqAmt.Name = "lblChqAmt"
        Me.lblChqAmt.Size = New System.Drawing.Size(74, 13)
        Me.lblChqAmt.TabIndex = 21
        Me.lblChqAmt.Text = "Cheque. Amt."
        '
        'txtchqAmt
        '
        Me.txtchqAmt.BackColor = System.Drawing.SystemColors.Window
        Me.txtchqAmt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtchqAmt.Location = New System.Drawing.Point(654, 64)
        Me.txtchqAmt.MaxLength = 200
        Me.txtchqAmt.Name = "txtchqAmt"
        Me.txtchqAmt.Size = New System.Drawing.Size(65, 21)
        Me.txtchqAmt.TabIndex = 22
        Me.txtchqAmt.Text = "9999999.99"
        Me.txtchqAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipOrderEntry.SetToolTip(Me.txtchqAmt, "Reference No")
        '
        'txtCashDisc
        '
        Me.txtCashDisc.BackColor = System.Drawing.SystemColors.Window
        Me.txtCashDisc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCashDisc.Location = New System.Drawing.Point(909, 64)
        Me.txtCashDisc.MaxLength = 200
        Me.txtCashDisc.Name = "txtCashDisc"
        Me.txtCashDisc.Size = New System.Drawing.Size(78, 21)
        Me.txtCashDisc.TabIndex = 25
        Me.txtCashDisc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkCashDisc
        '
        Me.chkCashDisc.AutoSize = True
        Me.chkCashDisc.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCashDisc.Location = New System.Drawing.Point(816, 66)
        Me.chkCashDisc.Name = "chkCashDisc"
        Me.chkCashDisc.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkCashDisc.Size = New System.Drawing.Size(82, 17)
        Me.chkCashDisc.TabIndex = 24
        Me.chkCashDisc.Text = "Cash Disc%"
        Me.ToolTipOrderEntry.SetToolTip(Me.chkCashDisc, "Special Price")
        '
        'sstabList
        '
        Me.sstabList.Controls.Add(Me.dgrdFind)
        Me.sstabList.Location = New System.Drawing.Point(4, 22)
        Me.sstabList.Name = "sstabList"
        Me.sstabList.Size = New System.Drawing.Size(1004, 551)
        Me.sstabList.TabIndex = 1
        Me.sstabList.Text = "List"
        '
        'dgrdFind
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgrdFind.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgrdFind.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgrdFind.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgrdFind.Location = New System.Drawing.Point(6, 8)
        Me.dgrdFind.Name = "dgrdFind"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgrdFind.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgrdFind.Size = New System.Drawing.Size(983, 530)
        Me.dgrdFind.TabIndex = 9
        '
        'lblNoOfProducts
        '
        Me.lblNoOfProducts.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNoOfProducts.Location = New System.Drawing.Point(647, 18)
        Me.lblNoOfProducts.Name = "lblNoOfProducts"
        Me.lblNoOfProducts.Size = New System.Drawing.Size(155, 18)
        Me.lblNoOfProducts.TabIndex = 26
        Me.lblNoOfProducts.Text = "No. Of Products :"
        '
        'CmdDOSPrint
        '
        Me.CmdDOSPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDOSPrint.Image = CType(resources.GetObject("CmdDOSPrint.Image"), System.Drawing.Image)
        Me.CmdDOSPrint.Location = New System.Drawing.Point(983, 13)
        Me.CmdDOSPrint.Name = "CmdDOSPrint"
        Me.CmdDOSPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdDOSPrint.TabIndex = 25
        Me.ToolTipOrderEntry.SetToolTip(Me.CmdDOSPrint, "Print")
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(957, 13)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 7
        Me.ToolTipOrderEntry.SetToolTip(Me.CmdCancel, "Refresh/Cancel")
        '
        'CmdPrint
        '
        Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(933, 13)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdPrint.TabIndex = 6
        Me.ToolTipOrderEntry.SetToolTip(Me.CmdPrint, "Export To Excel")
        '
        'CmdFind
        '
        Me.CmdFind.Enabled = False
        Me.CmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdFind.Image = CType(resources.GetObject("CmdFind.Image"), System.Drawing.Image)
        Me.CmdFind.Location = New System.Drawing.Point(909, 13)
        Me.CmdFind.Name = "CmdFind"
        Me.CmdFind.Size = New System.Drawing.Size(24, 24)
        Me.CmdFind.TabIndex = 5
        Me.ToolTipOrderEntry.SetToolTip(Me.CmdFind, "Find")
        '
        'CmdSave
        '
        Me.CmdSave.Enabled = False
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(885, 13)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 4
        Me.ToolTipOrderEntry.SetToolTip(Me.CmdSave, "Save")
        '
        'CmdDelete
        '
        Me.CmdDelete.Enabled = False
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(861, 13)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(24, 24)
        Me.CmdDelete.TabIndex = 3
        Me.ToolTipOrderEntry.SetToolTip(Me.CmdDelete, "Delete")
        '
        'CmdEdit
        '
        Me.CmdEdit.Enabled = False
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(835, 13)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
        Me.CmdEdit.TabIndex = 2
        Me.ToolTipOrderEntry.SetToolTip(Me.CmdEdit, "Edit")
        '
        'CmdAdd
        '
        Me.CmdAdd.Enabled = False
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(810, 13)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.CmdAdd.TabIndex = 1
        Me.ToolTipOrderEntry.SetToolTip(Me.CmdAdd, "Add")
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInformation.Location = New System.Drawing.Point(8, 16)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.ReadOnly = True
        Me.txtInformation.Size = New System.Drawing.Size(633, 21)
        Me.txtInformation.TabIndex = 0
        Me.txtInformation.Text = "Order Entry"
        Me.ToolTipOrderEntry.SetToolTip(Me.txtInformation, "Information Status")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblNoOfProducts)
        Me.GroupBox2.Controls.Add(Me.CmdDOSPrint)
        Me.GroupBox2.Controls.Add(Me.CmdCancel)
        Me.GroupBox2.Controls.Add(Me.CmdPrint)
        Me.GroupBox2.Controls.Add(Me.CmdFind)
        Me.GroupBox2.Controls.Add(Me.CmdSave)
        Me.GroupBox2.Controls.Add(Me.CmdDelete)
        Me.GroupBox2.Controls.Add(Me.CmdEdit)
        Me.GroupBox2.Controls.Add(Me.CmdAdd)
        Me.GroupBox2.Controls.Add(Me.txtInformation)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 597)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1012, 48)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        '
        'lblChqNo
        '
        Me.lblChqNo.AutoSize = True
        Me.lblChqNo.Location = New System.Drawing.Point(449, 68)
        Me.lblChqNo.Name = "lblChqNo"
        Me.lblChqNo.Size = New System.Drawing.Size(61, 13)
        Me.lblChqNo.TabIndex = 19
        Me.lblChqNo.Text = "Cheque No"
        '
        'GrpMain
        '
        Me.GrpMain.Controls.Add(Me.TxtCreditDays)
        Me.GrpMain.Controls.Add(Me.LblCreditDays)
        Me.GrpMain.Controls.Add(Me.cmbStnTypeTaxForm)
        Me.GrpMain.Controls.Add(Me.lblStnTypeTaxForm)
        Me.GrpMain.Controls.Add(Me.cmbProdCatg)
        Me.GrpMain.Controls.Add(Me.cmbPfCustInst)
        Me.GrpMain.Controls.Add(Me.cmbCustLocName)
        Me.GrpMain.Controls.Add(Me.cmbCustLocCode)
        Me.GrpMain.Controls.Add(Me.lblChqAmt)
        Me.GrpMain.Controls.Add(Me.txtchqAmt)
        Me.GrpMain.Controls.Add(Me.txtCashDisc)
        Me.GrpMain.Controls.Add(Me.chkCashDisc)
        Me.GrpMain.Controls.Add(Me.lblPfCustInst)
        Me.GrpMain.Controls.Add(Me.lblChqNo)
        Me.GrpMain.Controls.Add(Me.TxtChqNo)
        Me.GrpMain.Controls.Add(Me.Label2)
        Me.GrpMain.Controls.Add(Me.CmbStatus)
        Me.GrpMain.Controls.Add(Me.CmdGetProducts)
        Me.GrpMain.Controls.Add(Me.chkSpecialPrice)
        Me.GrpMain.Controls.Add(Me.chkOctroi)
        Me.GrpMain.Controls.Add(Me.lblProdCatg)
        Me.GrpMain.Controls.Add(Me.lblDestination)
        Me.GrpMain.Controls.Add(Me.DtpRefDate)
        Me.GrpMain.Controls.Add(Me.DtpOrderDate)
        Me.GrpMain.Controls.Add(Me.lblRefNoDate)
        Me.GrpMain.Controls.Add(Me.txtRefNo)
        Me.GrpMain.Controls.Add(Me.txtOrderNo)
        Me.GrpMain.Controls.Add(Me.lblDocNoDate)
        Me.GrpMain.Location = New System.Drawing.Point(4, 4)
        Me.GrpMain.Name = "GrpMain"
        Me.GrpMain.Size = New System.Drawing.Size(993, 93)
        Me.GrpMain.TabIndex = 0
        Me.GrpMain.TabStop = False
        '
        'cmbStnTypeTaxForm
        '
        Me.cmbStnTypeTaxForm.AllowDrop = True
        Me.cmbStnTypeTaxForm.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbStnTypeTaxForm.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbStnTypeTaxForm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStnTypeTaxForm.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbStnTypeTaxForm.FormattingEnabled = True
        Me.cmbStnTypeTaxForm.Location = New System.Drawing.Point(95, 64)
        Me.cmbStnTypeTaxForm.Name = "cmbStnTypeTaxForm"
        Me.cmbStnTypeTaxForm.Size = New System.Drawing.Size(108, 21)
        Me.cmbStnTypeTaxForm.TabIndex = 16
        '
        'lblStnTypeTaxForm
        '
        Me.lblStnTypeTaxForm.AutoSize = True
        Me.lblStnTypeTaxForm.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStnTypeTaxForm.Location = New System.Drawing.Point(4, 68)
        Me.lblStnTypeTaxForm.Name = "lblStnTypeTaxForm"
        Me.lblStnTypeTaxForm.Size = New System.Drawing.Size(102, 13)
        Me.lblStnTypeTaxForm.TabIndex = 15
        Me.lblStnTypeTaxForm.Text = "STN Type/Tax Form"
        '
        'cmbProdCatg
        '
        Me.cmbProdCatg.AllowDrop = True
        Me.cmbProdCatg.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbProdCatg.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbProdCatg.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProdCatg.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbProdCatg.FormattingEnabled = True
        Me.cmbProdCatg.Location = New System.Drawing.Point(654, 37)
        Me.cmbProdCatg.Name = "cmbProdCatg"
        Me.cmbProdCatg.Size = New System.Drawing.Size(158, 21)
        Me.cmbProdCatg.TabIndex = 12
        '
        'cmbPfCustInst
        '
        Me.cmbPfCustInst.AllowDrop = True
        Me.cmbPfCustInst.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbPfCustInst.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbPfCustInst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPfCustInst.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPfCustInst.FormattingEnabled = True
        Me.cmbPfCustInst.Location = New System.Drawing.Point(266, 64)
        Me.cmbPfCustInst.Name = "cmbPfCustInst"
        Me.cmbPfCustInst.Size = New System.Drawing.Size(181, 21)
        Me.cmbPfCustInst.TabIndex = 18
        '
        'cmbCustLocName
        '
        Me.cmbCustLocName.AllowDrop = True
        Me.cmbCustLocName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbCustLocName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbCustLocName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmbCustLocName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCustLocName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCustLocName.FormattingEnabled = True
        Me.cmbCustLocName.Location = New System.Drawing.Point(207, 37)
        Me.cmbCustLocName.Name = "cmbCustLocName"
        Me.cmbCustLocName.Size = New System.Drawing.Size(367, 21)
        Me.cmbCustLocName.TabIndex = 10
        '
        'cmbCustLocCode
        '
        Me.cmbCustLocCode.AllowDrop = True
        Me.cmbCustLocCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbCustLocCode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbCustLocCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmbCustLocCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCustLocCode.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCustLocCode.FormattingEnabled = True
        Me.cmbCustLocCode.Location = New System.Drawing.Point(95, 37)
        Me.cmbCustLocCode.Name = "cmbCustLocCode"
        Me.cmbCustLocCode.Size = New System.Drawing.Size(108, 21)
        Me.cmbCustLocCode.TabIndex = 9
        '
        'lblPfCustInst
        '
        Me.lblPfCustInst.AutoSize = True
        Me.lblPfCustInst.Location = New System.Drawing.Point(206, 68)
        Me.lblPfCustInst.Name = "lblPfCustInst"
        Me.lblPfCustInst.Size = New System.Drawing.Size(100, 13)
        Me.lblPfCustInst.TabIndex = 17
        Me.lblPfCustInst.Text = "PF. Cust/ Institution"
        '
        'TxtChqNo
        '
        Me.TxtChqNo.BackColor = System.Drawing.SystemColors.Window
        Me.TxtChqNo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtChqNo.Location = New System.Drawing.Point(513, 64)
        Me.TxtChqNo.MaxLength = 200
        Me.TxtChqNo.Name = "TxtChqNo"
        Me.TxtChqNo.Size = New System.Drawing.Size(61, 21)
        Me.TxtChqNo.TabIndex = 20
        Me.TxtChqNo.Text = "99999999"
        Me.ToolTipOrderEntry.SetToolTip(Me.TxtChqNo, "Reference No")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(576, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Order Status"
        '
        'CmbStatus
        '
        Me.CmbStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbStatus.Items.AddRange(New Object() {"Pending", "Partly Executed", "Executed", "Cancelled"})
        Me.CmbStatus.Location = New System.Drawing.Point(654, 11)
        Me.CmbStatus.Name = "CmbStatus"
        Me.CmbStatus.Size = New System.Drawing.Size(157, 21)
        Me.CmbStatus.TabIndex = 7
        Me.ToolTipOrderEntry.SetToolTip(Me.CmbStatus, "Status")
        '
        'CmdGetProducts
        '
        Me.CmdGetProducts.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdGetProducts.Location = New System.Drawing.Point(909, 36)
        Me.CmdGetProducts.Name = "CmdGetProducts"
        Me.CmdGetProducts.Size = New System.Drawing.Size(78, 23)
        Me.CmdGetProducts.TabIndex = 14
        Me.CmdGetProducts.Text = "&Get Products"
        Me.ToolTipOrderEntry.SetToolTip(Me.CmdGetProducts, "Get Products")
        '
        'chkSpecialPrice
        '
        Me.chkSpecialPrice.AutoSize = True
        Me.chkSpecialPrice.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSpecialPrice.Location = New System.Drawing.Point(816, 39)
        Me.chkSpecialPrice.Name = "chkSpecialPrice"
        Me.chkSpecialPrice.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkSpecialPrice.Size = New System.Drawing.Size(88, 17)
        Me.chkSpecialPrice.TabIndex = 13
        Me.chkSpecialPrice.Text = "Special Price"
        Me.ToolTipOrderEntry.SetToolTip(Me.chkSpecialPrice, "Special Price")
        '
        'chkOctroi
        '
        Me.chkOctroi.AutoSize = True
        Me.chkOctroi.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkOctroi.Location = New System.Drawing.Point(737, 66)
        Me.chkOctroi.Name = "chkOctroi"
        Me.chkOctroi.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkOctroi.Size = New System.Drawing.Size(54, 17)
        Me.chkOctroi.TabIndex = 23
        Me.chkOctroi.Text = "Octroi"
        Me.chkOctroi.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ToolTipOrderEntry.SetToolTip(Me.chkOctroi, "Octroi")
        '
        'lblProdCatg
        '
        Me.lblProdCatg.AutoSize = True
        Me.lblProdCatg.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProdCatg.Location = New System.Drawing.Point(576, 41)
        Me.lblProdCatg.Name = "lblProdCatg"
        Me.lblProdCatg.Size = New System.Drawing.Size(77, 13)
        Me.lblProdCatg.TabIndex = 11
        Me.lblProdCatg.Text = "Prod Category"
        '
        'lblDestination
        '
        Me.lblDestination.AutoSize = True
        Me.lblDestination.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDestination.Location = New System.Drawing.Point(4, 41)
        Me.lblDestination.Name = "lblDestination"
        Me.lblDestination.Size = New System.Drawing.Size(88, 13)
        Me.lblDestination.TabIndex = 8
        Me.lblDestination.Text = "Cust Code/Name"
        '
        'DtpRefDate
        '
        Me.DtpRefDate.CalendarMonthBackground = System.Drawing.Color.Bisque
        Me.DtpRefDate.CalendarTitleForeColor = System.Drawing.Color.Bisque
        Me.DtpRefDate.CustomFormat = ""
        Me.DtpRefDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpRefDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpRefDate.Location = New System.Drawing.Point(476, 11)
        Me.DtpRefDate.Name = "DtpRefDate"
        Me.DtpRefDate.ShowCheckBox = True
        Me.DtpRefDate.Size = New System.Drawing.Size(98, 21)
        Me.DtpRefDate.TabIndex = 5
        Me.ToolTipOrderEntry.SetToolTip(Me.DtpRefDate, "Reference Date")
        '
        'DtpOrderDate
        '
        Me.DtpOrderDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpOrderDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpOrderDate.Location = New System.Drawing.Point(207, 11)
        Me.DtpOrderDate.Name = "DtpOrderDate"
        Me.DtpOrderDate.ShowCheckBox = True
        Me.DtpOrderDate.Size = New System.Drawing.Size(95, 21)
        Me.DtpOrderDate.TabIndex = 2
        Me.ToolTipOrderEntry.SetToolTip(Me.DtpOrderDate, "Document Date")
        '
        'lblRefNoDate
        '
        Me.lblRefNoDate.AutoSize = True
        Me.lblRefNoDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRefNoDate.Location = New System.Drawing.Point(305, 15)
        Me.lblRefNoDate.Name = "lblRefNoDate"
        Me.lblRefNoDate.Size = New System.Drawing.Size(73, 13)
        Me.lblRefNoDate.TabIndex = 3
        Me.lblRefNoDate.Text = "Ref No / Date"
        '
        'txtRefNo
        '
        Me.txtRefNo.BackColor = System.Drawing.Color.White
        Me.txtRefNo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRefNo.Location = New System.Drawing.Point(384, 11)
        Me.txtRefNo.MaxLength = 200
        Me.txtRefNo.Name = "txtRefNo"
        Me.txtRefNo.Size = New System.Drawing.Size(89, 21)
        Me.txtRefNo.TabIndex = 4
        Me.ToolTipOrderEntry.SetToolTip(Me.txtRefNo, "Reference No")
        '
        'txtOrderNo
        '
        Me.txtOrderNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtOrderNo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOrderNo.Location = New System.Drawing.Point(95, 11)
        Me.txtOrderNo.Name = "txtOrderNo"
        Me.txtOrderNo.Size = New System.Drawing.Size(108, 21)
        Me.txtOrderNo.TabIndex = 1
        Me.ToolTipOrderEntry.SetToolTip(Me.txtOrderNo, "Document No")
        '
        'lblDocNoDate
        '
        Me.lblDocNoDate.AutoSize = True
        Me.lblDocNoDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDocNoDate.Location = New System.Drawing.Point(4, 15)
        Me.lblDocNoDate.Name = "lblDocNoDate"
        Me.lblDocNoDate.Size = New System.Drawing.Size(74, 13)
        Me.lblDocNoDate.TabIndex = 1
        Me.lblDocNoDate.Text = "Doc No / Date"
        '
        'cmdSchemeStatus
        '
        Me.cmdSchemeStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSchemeStatus.Location = New System.Drawing.Point(815, 9)
        Me.cmdSchemeStatus.Name = "cmdSchemeStatus"
        Me.cmdSchemeStatus.Size = New System.Drawing.Size(74, 25)
        Me.cmdSchemeStatus.TabIndex = 24
        Me.cmdSchemeStatus.Text = "Schemes"
        Me.cmdSchemeStatus.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdSchemeStatus)
        Me.GroupBox1.Controls.Add(Me.cmdStockStatus)
        Me.GroupBox1.Controls.Add(Me.txtOrderValue)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.txtRemarks)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 504)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(992, 40)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'cmdStockStatus
        '
        Me.cmdStockStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStockStatus.Location = New System.Drawing.Point(892, 10)
        Me.cmdStockStatus.Name = "cmdStockStatus"
        Me.cmdStockStatus.Size = New System.Drawing.Size(96, 25)
        Me.cmdStockStatus.TabIndex = 23
        Me.cmdStockStatus.Text = "Stock Status"
        Me.cmdStockStatus.UseVisualStyleBackColor = True
        '
        'txtOrderValue
        '
        Me.txtOrderValue.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOrderValue.Location = New System.Drawing.Point(713, 12)
        Me.txtOrderValue.Name = "txtOrderValue"
        Me.txtOrderValue.Size = New System.Drawing.Size(96, 21)
        Me.txtOrderValue.TabIndex = 3
        Me.txtOrderValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipOrderEntry.SetToolTip(Me.txtOrderValue, "Order Value")
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(634, 14)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(74, 18)
        Me.Label14.TabIndex = 2
        Me.Label14.Text = "Order Value"
        '
        'txtRemarks
        '
        Me.txtRemarks.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRemarks.Location = New System.Drawing.Point(61, 12)
        Me.txtRemarks.MaxLength = 2000
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Size = New System.Drawing.Size(570, 21)
        Me.txtRemarks.TabIndex = 0
        Me.ToolTipOrderEntry.SetToolTip(Me.txtRemarks, "Remarks")
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(3, 14)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 16)
        Me.Label13.TabIndex = 22
        Me.Label13.Text = "Remarks"
        '
        'sstabMain
        '
        Me.sstabMain.Controls.Add(Me.sstabDetails)
        Me.sstabMain.Controls.Add(Me.sstabList)
        Me.sstabMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sstabMain.Location = New System.Drawing.Point(5, 7)
        Me.sstabMain.Name = "sstabMain"
        Me.sstabMain.SelectedIndex = 0
        Me.sstabMain.Size = New System.Drawing.Size(1012, 577)
        Me.sstabMain.TabIndex = 0
        '
        'sstabDetails
        '
        Me.sstabDetails.Controls.Add(Me.dgrdOrder)
        Me.sstabDetails.Controls.Add(Me.GroupBox1)
        Me.sstabDetails.Controls.Add(Me.GrpMain)
        Me.sstabDetails.Location = New System.Drawing.Point(4, 22)
        Me.sstabDetails.Name = "sstabDetails"
        Me.sstabDetails.Size = New System.Drawing.Size(1004, 551)
        Me.sstabDetails.TabIndex = 0
        Me.sstabDetails.Text = "Details"
        '
        'dgrdOrder
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgrdOrder.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgrdOrder.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgrdOrder.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgrdOrder.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgrdOrder.Location = New System.Drawing.Point(8, 108)
        Me.dgrdOrder.Name = "dgrdOrder"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgrdOrder.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgrdOrder.Size = New System.Drawing.Size(986, 390)
        Me.dgrdOrder.TabIndex = 1
        '
        'TxtCreditDays
        '
        Me.TxtCreditDays.BackColor = System.Drawing.SystemColors.Window
        Me.TxtCreditDays.Location = New System.Drawing.Point(909, 11)
        Me.TxtCreditDays.MaxLength = 3
        Me.TxtCreditDays.Name = "TxtCreditDays"
        Me.TxtCreditDays.Size = New System.Drawing.Size(78, 20)
        Me.TxtCreditDays.TabIndex = 51
        Me.TxtCreditDays.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblCreditDays
        '
        Me.LblCreditDays.AutoSize = True
        Me.LblCreditDays.Location = New System.Drawing.Point(835, 15)
        Me.LblCreditDays.Name = "LblCreditDays"
        Me.LblCreditDays.Size = New System.Drawing.Size(61, 13)
        Me.LblCreditDays.TabIndex = 50
        Me.LblCreditDays.Text = "Credit Days"
        '
        'frmOrderEntryNew
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(1012, 661)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.sstabMain)
        Me.KeyPreview = True
        Me.Name = "frmOrderEntryNew"
        Me.Text = "Order Request"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.sstabList.ResumeLayout(False)
        CType(Me.dgrdFind, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GrpMain.ResumeLayout(False)
        Me.GrpMain.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.sstabMain.ResumeLayout(False)
        Me.sstabDetails.ResumeLayout(False)
        CType(Me.dgrdOrder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
