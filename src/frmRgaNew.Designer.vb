Partial Class frmRgaNew
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRgaNew))
        Me.sstabMain = New System.Windows.Forms.TabControl()
        Me.sstabDetails = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.dgrdDetails = New System.Windows.Forms.DataGridView()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtInvoiceNo = New System.Windows.Forms.TextBox()
        Me.cmbReason = New System.Windows.Forms.ComboBox()
        Me.dtpInvoiceDate = New System.Windows.Forms.DateTimePicker()
        Me.CmdViewInvoice = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtMfgExpDate = New System.Windows.Forms.TextBox()
        Me.cmdGetBatch = New System.Windows.Forms.Button()
        Me.cmbInvNo = New System.Windows.Forms.ComboBox()
        Me.cmdGetDetails = New System.Windows.Forms.Button()
        Me.txtCartonDetNo = New System.Windows.Forms.TextBox()
        Me.lblCartonDetNo = New System.Windows.Forms.Label()
        Me.txtCartonDetRefNo = New System.Windows.Forms.TextBox()
        Me.lblCartonDetRefNo = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtInvDate = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmdAddDetails = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtPrice = New System.Windows.Forms.TextBox()
        Me.TxtMrp = New System.Windows.Forms.TextBox()
        Me.lblRetQty = New System.Windows.Forms.Label()
        Me.lblRetFree = New System.Windows.Forms.Label()
        Me.TxtRetFree = New System.Windows.Forms.TextBox()
        Me.TxtRetQty = New System.Windows.Forms.TextBox()
        Me.lblInvFree = New System.Windows.Forms.Label()
        Me.TxtInvFree = New System.Windows.Forms.TextBox()
        Me.lblInvQty = New System.Windows.Forms.Label()
        Me.TxtInvQty = New System.Windows.Forms.TextBox()
        Me.lblInvoice = New System.Windows.Forms.Label()
        Me.lblBatch = New System.Windows.Forms.Label()
        Me.cmbProdName = New System.Windows.Forms.ComboBox()
        Me.CmbProdCode = New System.Windows.Forms.ComboBox()
        Me.lblProdCode = New System.Windows.Forms.Label()
        Me.cmdCreditNote = New System.Windows.Forms.Button()
        Me.LblStatus = New System.Windows.Forms.Label()
        Me.grpBatch = New System.Windows.Forms.GroupBox()
        Me.dgvBatch = New System.Windows.Forms.DataGridView()
        Me.cmdBatchOk = New System.Windows.Forms.Button()
        Me.lblExpToDate = New System.Windows.Forms.Label()
        Me.lblExpFromDate = New System.Windows.Forms.Label()
        Me.cmdViewBatches = New System.Windows.Forms.Button()
        Me.dtpExpToDate = New System.Windows.Forms.DateTimePicker()
        Me.dtpExpFromDate = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtBatch = New System.Windows.Forms.TextBox()
        Me.cmbBatch = New System.Windows.Forms.ComboBox()
        Me.grpInvoice = New System.Windows.Forms.GroupBox()
        Me.dgrdInvDetails = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cmdInvCancel = New System.Windows.Forms.Button()
        Me.cmdInvOk = New System.Windows.Forms.Button()
        Me.lblInvoiceToDate = New System.Windows.Forms.Label()
        Me.lblInvFromDate = New System.Windows.Forms.Label()
        Me.dtpInvoiceToDate = New System.Windows.Forms.DateTimePicker()
        Me.dtpInvoiceFromDate = New System.Windows.Forms.DateTimePicker()
        Me.GrpFooter = New System.Windows.Forms.GroupBox()
        Me.txtRgaValue = New System.Windows.Forms.TextBox()
        Me.lblRgaValue = New System.Windows.Forms.Label()
        Me.txtRemarks = New System.Windows.Forms.TextBox()
        Me.lblRemarks = New System.Windows.Forms.Label()
        Me.GrpHdr = New System.Windows.Forms.GroupBox()
        Me.chkCST = New System.Windows.Forms.CheckBox()
        Me.cmbCustName = New System.Windows.Forms.ComboBox()
        Me.CmbCustCode = New System.Windows.Forms.ComboBox()
        Me.txtCartonNo = New System.Windows.Forms.TextBox()
        Me.txtCartonRefNo = New System.Windows.Forms.TextBox()
        Me.lblCartonNo = New System.Windows.Forms.Label()
        Me.lblCartonRefNo = New System.Windows.Forms.Label()
        Me.lblApproval = New System.Windows.Forms.Label()
        Me.DtpLRDate = New System.Windows.Forms.DateTimePicker()
        Me.lblLrNoDate = New System.Windows.Forms.Label()
        Me.txtLRNo = New System.Windows.Forms.TextBox()
        Me.lblCustCodeName = New System.Windows.Forms.Label()
        Me.DtpRefDate = New System.Windows.Forms.DateTimePicker()
        Me.DtpRGADate = New System.Windows.Forms.DateTimePicker()
        Me.lblRefNoDate = New System.Windows.Forms.Label()
        Me.TxtRefNo = New System.Windows.Forms.TextBox()
        Me.txtRgaNo = New System.Windows.Forms.TextBox()
        Me.lblRGANoDate = New System.Windows.Forms.Label()
        Me.TxtStatus = New System.Windows.Forms.TextBox()
        Me.sstabList = New System.Windows.Forms.TabPage()
        Me.dgrdList = New System.Windows.Forms.DataGridView()
        Me.cmdViewRGA = New System.Windows.Forms.Button()
        Me.lblToDate = New System.Windows.Forms.Label()
        Me.lblFromDate = New System.Windows.Forms.Label()
        Me.dtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.dtpFromDate = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CmdDosPrint = New System.Windows.Forms.Button()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.CmdFind = New System.Windows.Forms.Button()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CmdDelete = New System.Windows.Forms.Button()
        Me.CmdEdit = New System.Windows.Forms.Button()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.txtInformation = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtReturnQty = New System.Windows.Forms.TextBox()
        Me.sstabMain.SuspendLayout
        Me.sstabDetails.SuspendLayout
        Me.GroupBox1.SuspendLayout
        CType(Me.dgrdDetails,System.ComponentModel.ISupportInitialize).BeginInit
        Me.grpBatch.SuspendLayout
        CType(Me.dgvBatch,System.ComponentModel.ISupportInitialize).BeginInit
        Me.grpInvoice.SuspendLayout
        CType(Me.dgrdInvDetails,System.ComponentModel.ISupportInitialize).BeginInit
        Me.GrpFooter.SuspendLayout
        Me.GrpHdr.SuspendLayout
        Me.sstabList.SuspendLayout
        CType(Me.dgrdList,System.ComponentModel.ISupportInitialize).BeginInit
        Me.GroupBox2.SuspendLayout
        Me.SuspendLayout
        '
        'sstabMain
        '
        Me.sstabMain.Controls.Add(Me.sstabDetails)
        Me.sstabMain.Controls.Add(Me.sstabList)
        Me.sstabMain.Location = New System.Drawing.Point(7, 6)
        Me.sstabMain.Name = "sstabMain"
        Me.sstabMain.SelectedIndex = 0
        Me.sstabMain.Size = New System.Drawing.Size(1012, 585)
        Me.sstabMain.TabIndex = 0
        '
        'sstabDetails
        '
        Me.sstabDetails.Controls.Add(Me.GroupBox1)
        Me.sstabDetails.Controls.Add(Me.GrpFooter)
        Me.sstabDetails.Controls.Add(Me.GrpHdr)
        Me.sstabDetails.Location = New System.Drawing.Point(4, 22)
        Me.sstabDetails.Name = "sstabDetails"
        Me.sstabDetails.Size = New System.Drawing.Size(1004, 559)
        Me.sstabDetails.TabIndex = 0
        Me.sstabDetails.Text = "Details"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtReturnQty)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.dgrdDetails)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txtInvoiceNo)
        Me.GroupBox1.Controls.Add(Me.cmbReason)
        Me.GroupBox1.Controls.Add(Me.dtpInvoiceDate)
        Me.GroupBox1.Controls.Add(Me.CmdViewInvoice)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtMfgExpDate)
        Me.GroupBox1.Controls.Add(Me.cmdGetBatch)
        Me.GroupBox1.Controls.Add(Me.cmbInvNo)
        Me.GroupBox1.Controls.Add(Me.cmdGetDetails)
        Me.GroupBox1.Controls.Add(Me.txtCartonDetNo)
        Me.GroupBox1.Controls.Add(Me.lblCartonDetNo)
        Me.GroupBox1.Controls.Add(Me.txtCartonDetRefNo)
        Me.GroupBox1.Controls.Add(Me.lblCartonDetRefNo)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtInvDate)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cmdAddDetails)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TxtPrice)
        Me.GroupBox1.Controls.Add(Me.TxtMrp)
        Me.GroupBox1.Controls.Add(Me.lblRetQty)
        Me.GroupBox1.Controls.Add(Me.lblRetFree)
        Me.GroupBox1.Controls.Add(Me.TxtRetFree)
        Me.GroupBox1.Controls.Add(Me.TxtRetQty)
        Me.GroupBox1.Controls.Add(Me.lblInvFree)
        Me.GroupBox1.Controls.Add(Me.TxtInvFree)
        Me.GroupBox1.Controls.Add(Me.lblInvQty)
        Me.GroupBox1.Controls.Add(Me.TxtInvQty)
        Me.GroupBox1.Controls.Add(Me.lblInvoice)
        Me.GroupBox1.Controls.Add(Me.lblBatch)
        Me.GroupBox1.Controls.Add(Me.cmbProdName)
        Me.GroupBox1.Controls.Add(Me.CmbProdCode)
        Me.GroupBox1.Controls.Add(Me.lblProdCode)
        Me.GroupBox1.Controls.Add(Me.cmdCreditNote)
        Me.GroupBox1.Controls.Add(Me.LblStatus)
        Me.GroupBox1.Controls.Add(Me.grpBatch)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtBatch)
        Me.GroupBox1.Controls.Add(Me.cmbBatch)
        Me.GroupBox1.Controls.Add(Me.grpInvoice)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 56)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(993, 456)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = false
        '
        'dgrdDetails
        '
        Me.dgrdDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdDetails.Location = New System.Drawing.Point(7, 89)
        Me.dgrdDetails.Name = "dgrdDetails"
        Me.dgrdDetails.ReadOnly = true
        Me.dgrdDetails.Size = New System.Drawing.Size(978, 329)
        Me.dgrdDetails.TabIndex = 7
        Me.dgrdDetails.TabStop = false
        '
        'Label7
        '
        Me.Label7.AutoSize = true
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label7.Location = New System.Drawing.Point(7, 13)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(50, 13)
        Me.Label7.TabIndex = 38
        Me.Label7.Text = "Reason :"
        '
        'txtInvoiceNo
        '
        Me.txtInvoiceNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.txtInvoiceNo.Location = New System.Drawing.Point(121, 62)
        Me.txtInvoiceNo.MaxLength = 50
        Me.txtInvoiceNo.Name = "txtInvoiceNo"
        Me.txtInvoiceNo.Size = New System.Drawing.Size(96, 20)
        Me.txtInvoiceNo.TabIndex = 8
        '
        'cmbReason
        '
        Me.cmbReason.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbReason.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbReason.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.cmbReason.FormattingEnabled = true
        Me.cmbReason.Location = New System.Drawing.Point(121, 10)
        Me.cmbReason.Name = "cmbReason"
        Me.cmbReason.Size = New System.Drawing.Size(209, 21)
        Me.cmbReason.TabIndex = 10
        '
        'dtpInvoiceDate
        '
        Me.dtpInvoiceDate.CustomFormat = ""
        Me.dtpInvoiceDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpInvoiceDate.Location = New System.Drawing.Point(220, 62)
        Me.dtpInvoiceDate.Name = "dtpInvoiceDate"
        Me.dtpInvoiceDate.ShowCheckBox = true
        Me.dtpInvoiceDate.Size = New System.Drawing.Size(110, 20)
        Me.dtpInvoiceDate.TabIndex = 9
        '
        'CmdViewInvoice
        '
        Me.CmdViewInvoice.Location = New System.Drawing.Point(337, 61)
        Me.CmdViewInvoice.Name = "CmdViewInvoice"
        Me.CmdViewInvoice.Size = New System.Drawing.Size(246, 22)
        Me.CmdViewInvoice.TabIndex = 11
        Me.CmdViewInvoice.Text = "Full Invoice Return"
        Me.CmdViewInvoice.UseVisualStyleBackColor = true
        '
        'Label6
        '
        Me.Label6.AutoSize = true
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label6.Location = New System.Drawing.Point(7, 68)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(93, 13)
        Me.Label6.TabIndex = 37
        Me.Label6.Text = "Invoice No./Date:"
        '
        'txtMfgExpDate
        '
        Me.txtMfgExpDate.BackColor = System.Drawing.SystemColors.Window
        Me.txtMfgExpDate.Location = New System.Drawing.Point(671, 37)
        Me.txtMfgExpDate.MaxLength = 50
        Me.txtMfgExpDate.Name = "txtMfgExpDate"
        Me.txtMfgExpDate.ReadOnly = true
        Me.txtMfgExpDate.Size = New System.Drawing.Size(160, 20)
        Me.txtMfgExpDate.TabIndex = 7
        '
        'cmdGetBatch
        '
        Me.cmdGetBatch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdGetBatch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cmdGetBatch.Location = New System.Drawing.Point(916, 9)
        Me.cmdGetBatch.Name = "cmdGetBatch"
        Me.cmdGetBatch.Size = New System.Drawing.Size(26, 23)
        Me.cmdGetBatch.TabIndex = 2
        Me.cmdGetBatch.Text = "..."
        Me.cmdGetBatch.Visible = false
        '
        'cmbInvNo
        '
        Me.cmbInvNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.cmbInvNo.FormattingEnabled = true
        Me.cmbInvNo.Location = New System.Drawing.Point(121, 99)
        Me.cmbInvNo.Name = "cmbInvNo"
        Me.cmbInvNo.Size = New System.Drawing.Size(112, 21)
        Me.cmbInvNo.TabIndex = 7
        '
        'cmdGetDetails
        '
        Me.cmdGetDetails.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdGetDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cmdGetDetails.Location = New System.Drawing.Point(549, 36)
        Me.cmdGetDetails.Name = "cmdGetDetails"
        Me.cmdGetDetails.Size = New System.Drawing.Size(116, 22)
        Me.cmdGetDetails.TabIndex = 6
        Me.cmdGetDetails.Text = "Get Invoices"
        '
        'txtCartonDetNo
        '
        Me.txtCartonDetNo.BackColor = System.Drawing.Color.Bisque
        Me.txtCartonDetNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCartonDetNo.Location = New System.Drawing.Point(905, 96)
        Me.txtCartonDetNo.MaxLength = 9
        Me.txtCartonDetNo.Name = "txtCartonDetNo"
        Me.txtCartonDetNo.Size = New System.Drawing.Size(80, 20)
        Me.txtCartonDetNo.TabIndex = 27
        Me.txtCartonDetNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCartonDetNo
        '
        Me.lblCartonDetNo.AutoSize = true
        Me.lblCartonDetNo.Location = New System.Drawing.Point(837, 98)
        Me.lblCartonDetNo.Name = "lblCartonDetNo"
        Me.lblCartonDetNo.Size = New System.Drawing.Size(61, 13)
        Me.lblCartonDetNo.TabIndex = 26
        Me.lblCartonDetNo.Text = "No. Of PC :"
        '
        'txtCartonDetRefNo
        '
        Me.txtCartonDetRefNo.BackColor = System.Drawing.Color.Bisque
        Me.txtCartonDetRefNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCartonDetRefNo.Location = New System.Drawing.Point(710, 96)
        Me.txtCartonDetRefNo.MaxLength = 9
        Me.txtCartonDetRefNo.Name = "txtCartonDetRefNo"
        Me.txtCartonDetRefNo.Size = New System.Drawing.Size(121, 20)
        Me.txtCartonDetRefNo.TabIndex = 25
        Me.txtCartonDetRefNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCartonDetRefNo
        '
        Me.lblCartonDetRefNo.AutoSize = true
        Me.lblCartonDetRefNo.Location = New System.Drawing.Point(641, 98)
        Me.lblCartonDetRefNo.Name = "lblCartonDetRefNo"
        Me.lblCartonDetRefNo.Size = New System.Drawing.Size(64, 13)
        Me.lblCartonDetRefNo.TabIndex = 24
        Me.lblCartonDetRefNo.Text = "PC Ref No :"
        '
        'Label5
        '
        Me.Label5.AutoSize = true
        Me.Label5.Location = New System.Drawing.Point(641, 101)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(47, 13)
        Me.Label5.TabIndex = 22
        Me.Label5.Text = "Reason:"
        '
        'txtInvDate
        '
        Me.txtInvDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.txtInvDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtInvDate.Location = New System.Drawing.Point(121, 96)
        Me.txtInvDate.Name = "txtInvDate"
        Me.txtInvDate.Size = New System.Drawing.Size(112, 20)
        Me.txtInvDate.TabIndex = 9
        Me.txtInvDate.Text = "ABCF12345"
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 98)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Invoice Date:"
        '
        'cmdAddDetails
        '
        Me.cmdAddDetails.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAddDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cmdAddDetails.Location = New System.Drawing.Point(837, 97)
        Me.cmdAddDetails.Name = "cmdAddDetails"
        Me.cmdAddDetails.Size = New System.Drawing.Size(148, 24)
        Me.cmdAddDetails.TabIndex = 28
        Me.cmdAddDetails.Text = "Add Details"
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label2.Location = New System.Drawing.Point(531, 98)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 13)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Price:"
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label1.Location = New System.Drawing.Point(531, 101)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 13)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "MRP:"
        '
        'TxtPrice
        '
        Me.TxtPrice.BackColor = System.Drawing.Color.Bisque
        Me.TxtPrice.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPrice.Location = New System.Drawing.Point(565, 96)
        Me.TxtPrice.MaxLength = 9
        Me.TxtPrice.Name = "TxtPrice"
        Me.TxtPrice.Size = New System.Drawing.Size(70, 20)
        Me.TxtPrice.TabIndex = 21
        Me.TxtPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtMrp
        '
        Me.TxtMrp.BackColor = System.Drawing.Color.Bisque
        Me.TxtMrp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMrp.Location = New System.Drawing.Point(565, 99)
        Me.TxtMrp.MaxLength = 9
        Me.TxtMrp.Name = "TxtMrp"
        Me.TxtMrp.Size = New System.Drawing.Size(70, 20)
        Me.TxtMrp.TabIndex = 19
        Me.TxtMrp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRetQty
        '
        Me.lblRetQty.AutoSize = true
        Me.lblRetQty.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblRetQty.Location = New System.Drawing.Point(379, 101)
        Me.lblRetQty.Name = "lblRetQty"
        Me.lblRetQty.Size = New System.Drawing.Size(49, 13)
        Me.lblRetQty.TabIndex = 14
        Me.lblRetQty.Text = "Rtn Qty:"
        '
        'lblRetFree
        '
        Me.lblRetFree.AutoSize = true
        Me.lblRetFree.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblRetFree.Location = New System.Drawing.Point(379, 98)
        Me.lblRetFree.Name = "lblRetFree"
        Me.lblRetFree.Size = New System.Drawing.Size(74, 13)
        Me.lblRetFree.TabIndex = 16
        Me.lblRetFree.Text = "Rtn Free Qty:"
        '
        'TxtRetFree
        '
        Me.TxtRetFree.BackColor = System.Drawing.Color.Bisque
        Me.TxtRetFree.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtRetFree.Location = New System.Drawing.Point(454, 96)
        Me.TxtRetFree.MaxLength = 9
        Me.TxtRetFree.Name = "TxtRetFree"
        Me.TxtRetFree.Size = New System.Drawing.Size(73, 20)
        Me.TxtRetFree.TabIndex = 17
        Me.TxtRetFree.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtRetQty
        '
        Me.TxtRetQty.BackColor = System.Drawing.Color.Bisque
        Me.TxtRetQty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtRetQty.Location = New System.Drawing.Point(454, 99)
        Me.TxtRetQty.MaxLength = 9
        Me.TxtRetQty.Name = "TxtRetQty"
        Me.TxtRetQty.Size = New System.Drawing.Size(73, 20)
        Me.TxtRetQty.TabIndex = 15
        Me.TxtRetQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblInvFree
        '
        Me.lblInvFree.AutoSize = true
        Me.lblInvFree.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblInvFree.Location = New System.Drawing.Point(239, 98)
        Me.lblInvFree.Name = "lblInvFree"
        Me.lblInvFree.Size = New System.Drawing.Size(53, 13)
        Me.lblInvFree.TabIndex = 12
        Me.lblInvFree.Text = "INV Free:"
        '
        'TxtInvFree
        '
        Me.TxtInvFree.BackColor = System.Drawing.Color.Bisque
        Me.TxtInvFree.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtInvFree.Location = New System.Drawing.Point(293, 96)
        Me.TxtInvFree.MaxLength = 9
        Me.TxtInvFree.Name = "TxtInvFree"
        Me.TxtInvFree.Size = New System.Drawing.Size(80, 20)
        Me.TxtInvFree.TabIndex = 13
        Me.TxtInvFree.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblInvQty
        '
        Me.lblInvQty.AutoSize = true
        Me.lblInvQty.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblInvQty.Location = New System.Drawing.Point(239, 101)
        Me.lblInvQty.Name = "lblInvQty"
        Me.lblInvQty.Size = New System.Drawing.Size(49, 13)
        Me.lblInvQty.TabIndex = 10
        Me.lblInvQty.Text = "INV Qty:"
        '
        'TxtInvQty
        '
        Me.TxtInvQty.BackColor = System.Drawing.Color.Bisque
        Me.TxtInvQty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtInvQty.Location = New System.Drawing.Point(293, 99)
        Me.TxtInvQty.MaxLength = 9
        Me.TxtInvQty.Name = "TxtInvQty"
        Me.TxtInvQty.Size = New System.Drawing.Size(80, 20)
        Me.TxtInvQty.TabIndex = 11
        Me.TxtInvQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblInvoice
        '
        Me.lblInvoice.AutoSize = true
        Me.lblInvoice.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblInvoice.Location = New System.Drawing.Point(6, 101)
        Me.lblInvoice.Name = "lblInvoice"
        Me.lblInvoice.Size = New System.Drawing.Size(62, 13)
        Me.lblInvoice.TabIndex = 6
        Me.lblInvoice.Text = "Invoice No:"
        '
        'lblBatch
        '
        Me.lblBatch.AutoSize = true
        Me.lblBatch.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblBatch.Location = New System.Drawing.Point(7, 41)
        Me.lblBatch.Name = "lblBatch"
        Me.lblBatch.Size = New System.Drawing.Size(54, 13)
        Me.lblBatch.TabIndex = 3
        Me.lblBatch.Text = "Batch No:"
        '
        'cmbProdName
        '
        Me.cmbProdName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbProdName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbProdName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.cmbProdName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProdName.FormattingEnabled = true
        Me.cmbProdName.Location = New System.Drawing.Point(549, 10)
        Me.cmbProdName.Name = "cmbProdName"
        Me.cmbProdName.Size = New System.Drawing.Size(364, 21)
        Me.cmbProdName.TabIndex = 1
        '
        'CmbProdCode
        '
        Me.CmbProdCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CmbProdCode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbProdCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.CmbProdCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbProdCode.FormattingEnabled = true
        Me.CmbProdCode.Location = New System.Drawing.Point(450, 10)
        Me.CmbProdCode.Name = "CmbProdCode"
        Me.CmbProdCode.Size = New System.Drawing.Size(96, 21)
        Me.CmbProdCode.TabIndex = 0
        '
        'lblProdCode
        '
        Me.lblProdCode.AutoSize = true
        Me.lblProdCode.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblProdCode.Location = New System.Drawing.Point(335, 13)
        Me.lblProdCode.Name = "lblProdCode"
        Me.lblProdCode.Size = New System.Drawing.Size(107, 13)
        Me.lblProdCode.TabIndex = 0
        Me.lblProdCode.Text = "Product Code/Name:"
        '
        'cmdCreditNote
        '
        Me.cmdCreditNote.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCreditNote.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cmdCreditNote.Location = New System.Drawing.Point(824, 428)
        Me.cmdCreditNote.Name = "cmdCreditNote"
        Me.cmdCreditNote.Size = New System.Drawing.Size(160, 24)
        Me.cmdCreditNote.TabIndex = 33
        Me.cmdCreditNote.Text = "Convert To Credit &Note"
        Me.cmdCreditNote.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'LblStatus
        '
        Me.LblStatus.Font = New System.Drawing.Font("Verdana", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.LblStatus.ForeColor = System.Drawing.Color.Red
        Me.LblStatus.Location = New System.Drawing.Point(5, 433)
        Me.LblStatus.Name = "LblStatus"
        Me.LblStatus.Size = New System.Drawing.Size(790, 16)
        Me.LblStatus.TabIndex = 32
        Me.LblStatus.Text = "This RGA has been already Cancelled."
        Me.LblStatus.Visible = false
        '
        'grpBatch
        '
        Me.grpBatch.Controls.Add(Me.dgvBatch)
        Me.grpBatch.Controls.Add(Me.cmdBatchOk)
        Me.grpBatch.Controls.Add(Me.lblExpToDate)
        Me.grpBatch.Controls.Add(Me.lblExpFromDate)
        Me.grpBatch.Controls.Add(Me.cmdViewBatches)
        Me.grpBatch.Controls.Add(Me.dtpExpToDate)
        Me.grpBatch.Controls.Add(Me.dtpExpFromDate)
        Me.grpBatch.Location = New System.Drawing.Point(12, 119)
        Me.grpBatch.Name = "grpBatch"
        Me.grpBatch.Size = New System.Drawing.Size(463, 254)
        Me.grpBatch.TabIndex = 30
        Me.grpBatch.TabStop = false
        Me.grpBatch.Text = "Batch Details"
        Me.grpBatch.Visible = false
        '
        'dgvBatch
        '
        Me.dgvBatch.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvBatch.Location = New System.Drawing.Point(8, 41)
        Me.dgvBatch.Name = "dgvBatch"
        Me.dgvBatch.ReadOnly = true
        Me.dgvBatch.Size = New System.Drawing.Size(449, 168)
        Me.dgvBatch.TabIndex = 5
        '
        'cmdBatchOk
        '
        Me.cmdBatchOk.Location = New System.Drawing.Point(187, 224)
        Me.cmdBatchOk.Name = "cmdBatchOk"
        Me.cmdBatchOk.Size = New System.Drawing.Size(86, 24)
        Me.cmdBatchOk.TabIndex = 6
        Me.cmdBatchOk.Text = "&Ok"
        Me.cmdBatchOk.UseVisualStyleBackColor = true
        '
        'lblExpToDate
        '
        Me.lblExpToDate.AutoSize = true
        Me.lblExpToDate.Location = New System.Drawing.Point(196, 17)
        Me.lblExpToDate.Name = "lblExpToDate"
        Me.lblExpToDate.Size = New System.Drawing.Size(77, 13)
        Me.lblExpToDate.TabIndex = 2
        Me.lblExpToDate.Text = "Expiry To Date"
        '
        'lblExpFromDate
        '
        Me.lblExpFromDate.AutoSize = true
        Me.lblExpFromDate.Location = New System.Drawing.Point(10, 18)
        Me.lblExpFromDate.Name = "lblExpFromDate"
        Me.lblExpFromDate.Size = New System.Drawing.Size(87, 13)
        Me.lblExpFromDate.TabIndex = 0
        Me.lblExpFromDate.Text = "Expiry From Date"
        '
        'cmdViewBatches
        '
        Me.cmdViewBatches.Location = New System.Drawing.Point(370, 14)
        Me.cmdViewBatches.Name = "cmdViewBatches"
        Me.cmdViewBatches.Size = New System.Drawing.Size(72, 21)
        Me.cmdViewBatches.TabIndex = 4
        Me.cmdViewBatches.Text = "&View"
        Me.cmdViewBatches.UseVisualStyleBackColor = true
        '
        'dtpExpToDate
        '
        Me.dtpExpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpExpToDate.Location = New System.Drawing.Point(277, 14)
        Me.dtpExpToDate.Name = "dtpExpToDate"
        Me.dtpExpToDate.Size = New System.Drawing.Size(86, 20)
        Me.dtpExpToDate.TabIndex = 3
        '
        'dtpExpFromDate
        '
        Me.dtpExpFromDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpExpFromDate.Location = New System.Drawing.Point(104, 14)
        Me.dtpExpFromDate.Name = "dtpExpFromDate"
        Me.dtpExpFromDate.Size = New System.Drawing.Size(88, 20)
        Me.dtpExpFromDate.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(908, 97)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(16, 16)
        Me.Label3.TabIndex = 26
        Me.Label3.Visible = false
        '
        'txtBatch
        '
        Me.txtBatch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.txtBatch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBatch.Location = New System.Drawing.Point(121, 37)
        Me.txtBatch.Name = "txtBatch"
        Me.txtBatch.Size = New System.Drawing.Size(209, 20)
        Me.txtBatch.TabIndex = 4
        '
        'cmbBatch
        '
        Me.cmbBatch.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbBatch.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbBatch.FormattingEnabled = true
        Me.cmbBatch.Location = New System.Drawing.Point(121, 36)
        Me.cmbBatch.Name = "cmbBatch"
        Me.cmbBatch.Size = New System.Drawing.Size(209, 21)
        Me.cmbBatch.TabIndex = 5
        Me.cmbBatch.Visible = false
        '
        'grpInvoice
        '
        Me.grpInvoice.Controls.Add(Me.dgrdInvDetails)
        Me.grpInvoice.Controls.Add(Me.cmdInvCancel)
        Me.grpInvoice.Controls.Add(Me.cmdInvOk)
        Me.grpInvoice.Controls.Add(Me.lblInvoiceToDate)
        Me.grpInvoice.Controls.Add(Me.lblInvFromDate)
        Me.grpInvoice.Controls.Add(Me.dtpInvoiceToDate)
        Me.grpInvoice.Controls.Add(Me.dtpInvoiceFromDate)
        Me.grpInvoice.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.grpInvoice.Location = New System.Drawing.Point(6, 89)
        Me.grpInvoice.Name = "grpInvoice"
        Me.grpInvoice.Size = New System.Drawing.Size(979, 360)
        Me.grpInvoice.TabIndex = 6
        Me.grpInvoice.TabStop = false
        Me.grpInvoice.Text = "Invoice Details"
        Me.grpInvoice.Visible = false
        '
        'dgrdInvDetails
        '
        Me.dgrdInvDetails.AllowUserToAddRows = false
        Me.dgrdInvDetails.AllowUserToDeleteRows = false
        Me.dgrdInvDetails.AllowUserToOrderColumns = true
        Me.dgrdInvDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdInvDetails.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1})
        Me.dgrdInvDetails.Location = New System.Drawing.Point(7, 19)
        Me.dgrdInvDetails.Name = "dgrdInvDetails"
        Me.dgrdInvDetails.Size = New System.Drawing.Size(963, 310)
        Me.dgrdInvDetails.TabIndex = 7
        '
        'Column1
        '
        Me.Column1.HeaderText = "Column1"
        Me.Column1.Name = "Column1"
        '
        'cmdInvCancel
        '
        Me.cmdInvCancel.Location = New System.Drawing.Point(454, 350)
        Me.cmdInvCancel.Name = "cmdInvCancel"
        Me.cmdInvCancel.Size = New System.Drawing.Size(86, 24)
        Me.cmdInvCancel.TabIndex = 9
        Me.cmdInvCancel.Text = "&Cancel"
        Me.cmdInvCancel.UseVisualStyleBackColor = true
        '
        'cmdInvOk
        '
        Me.cmdInvOk.Location = New System.Drawing.Point(362, 350)
        Me.cmdInvOk.Name = "cmdInvOk"
        Me.cmdInvOk.Size = New System.Drawing.Size(86, 24)
        Me.cmdInvOk.TabIndex = 8
        Me.cmdInvOk.Text = "&Ok"
        Me.cmdInvOk.UseVisualStyleBackColor = true
        '
        'lblInvoiceToDate
        '
        Me.lblInvoiceToDate.AutoSize = true
        Me.lblInvoiceToDate.Location = New System.Drawing.Point(563, 116)
        Me.lblInvoiceToDate.Name = "lblInvoiceToDate"
        Me.lblInvoiceToDate.Size = New System.Drawing.Size(84, 13)
        Me.lblInvoiceToDate.TabIndex = 2
        Me.lblInvoiceToDate.Text = "Invoice To Date"
        '
        'lblInvFromDate
        '
        Me.lblInvFromDate.AutoSize = true
        Me.lblInvFromDate.Location = New System.Drawing.Point(373, 117)
        Me.lblInvFromDate.Name = "lblInvFromDate"
        Me.lblInvFromDate.Size = New System.Drawing.Size(94, 13)
        Me.lblInvFromDate.TabIndex = 0
        Me.lblInvFromDate.Text = "Invoice From Date"
        '
        'dtpInvoiceToDate
        '
        Me.dtpInvoiceToDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpInvoiceToDate.Location = New System.Drawing.Point(649, 113)
        Me.dtpInvoiceToDate.Name = "dtpInvoiceToDate"
        Me.dtpInvoiceToDate.Size = New System.Drawing.Size(86, 20)
        Me.dtpInvoiceToDate.TabIndex = 3
        '
        'dtpInvoiceFromDate
        '
        Me.dtpInvoiceFromDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpInvoiceFromDate.Location = New System.Drawing.Point(471, 113)
        Me.dtpInvoiceFromDate.Name = "dtpInvoiceFromDate"
        Me.dtpInvoiceFromDate.Size = New System.Drawing.Size(88, 20)
        Me.dtpInvoiceFromDate.TabIndex = 1
        '
        'GrpFooter
        '
        Me.GrpFooter.Controls.Add(Me.txtRgaValue)
        Me.GrpFooter.Controls.Add(Me.lblRgaValue)
        Me.GrpFooter.Controls.Add(Me.txtRemarks)
        Me.GrpFooter.Controls.Add(Me.lblRemarks)
        Me.GrpFooter.Location = New System.Drawing.Point(4, 513)
        Me.GrpFooter.Name = "GrpFooter"
        Me.GrpFooter.Size = New System.Drawing.Size(992, 40)
        Me.GrpFooter.TabIndex = 3
        Me.GrpFooter.TabStop = false
        '
        'txtRgaValue
        '
        Me.txtRgaValue.Location = New System.Drawing.Point(848, 14)
        Me.txtRgaValue.Name = "txtRgaValue"
        Me.txtRgaValue.Size = New System.Drawing.Size(128, 20)
        Me.txtRgaValue.TabIndex = 2
        Me.txtRgaValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRgaValue
        '
        Me.lblRgaValue.Location = New System.Drawing.Point(768, 16)
        Me.lblRgaValue.Name = "lblRgaValue"
        Me.lblRgaValue.Size = New System.Drawing.Size(72, 16)
        Me.lblRgaValue.TabIndex = 2
        Me.lblRgaValue.Text = "RGA Value"
        '
        'txtRemarks
        '
        Me.txtRemarks.Location = New System.Drawing.Point(77, 12)
        Me.txtRemarks.MaxLength = 2000
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Size = New System.Drawing.Size(683, 20)
        Me.txtRemarks.TabIndex = 1
        '
        'lblRemarks
        '
        Me.lblRemarks.Location = New System.Drawing.Point(14, 14)
        Me.lblRemarks.Name = "lblRemarks"
        Me.lblRemarks.Size = New System.Drawing.Size(56, 16)
        Me.lblRemarks.TabIndex = 0
        Me.lblRemarks.Text = "Remarks"
        '
        'GrpHdr
        '
        Me.GrpHdr.Controls.Add(Me.chkCST)
        Me.GrpHdr.Controls.Add(Me.cmbCustName)
        Me.GrpHdr.Controls.Add(Me.CmbCustCode)
        Me.GrpHdr.Controls.Add(Me.txtCartonNo)
        Me.GrpHdr.Controls.Add(Me.txtCartonRefNo)
        Me.GrpHdr.Controls.Add(Me.lblCartonNo)
        Me.GrpHdr.Controls.Add(Me.lblCartonRefNo)
        Me.GrpHdr.Controls.Add(Me.lblApproval)
        Me.GrpHdr.Controls.Add(Me.DtpLRDate)
        Me.GrpHdr.Controls.Add(Me.lblLrNoDate)
        Me.GrpHdr.Controls.Add(Me.txtLRNo)
        Me.GrpHdr.Controls.Add(Me.lblCustCodeName)
        Me.GrpHdr.Controls.Add(Me.DtpRefDate)
        Me.GrpHdr.Controls.Add(Me.DtpRGADate)
        Me.GrpHdr.Controls.Add(Me.lblRefNoDate)
        Me.GrpHdr.Controls.Add(Me.TxtRefNo)
        Me.GrpHdr.Controls.Add(Me.txtRgaNo)
        Me.GrpHdr.Controls.Add(Me.lblRGANoDate)
        Me.GrpHdr.Controls.Add(Me.TxtStatus)
        Me.GrpHdr.Location = New System.Drawing.Point(4, -1)
        Me.GrpHdr.Name = "GrpHdr"
        Me.GrpHdr.Size = New System.Drawing.Size(995, 57)
        Me.GrpHdr.TabIndex = 0
        Me.GrpHdr.TabStop = false
        '
        'chkCST
        '
        Me.chkCST.AutoSize = true
        Me.chkCST.Location = New System.Drawing.Point(459, 34)
        Me.chkCST.Name = "chkCST"
        Me.chkCST.Size = New System.Drawing.Size(50, 17)
        Me.chkCST.TabIndex = 11
        Me.chkCST.Text = "CST "
        Me.chkCST.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkCST.UseVisualStyleBackColor = true
        Me.chkCST.Visible = false
        '
        'cmbCustName
        '
        Me.cmbCustName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbCustName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbCustName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.cmbCustName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCustName.FormattingEnabled = true
        Me.cmbCustName.Location = New System.Drawing.Point(220, 33)
        Me.cmbCustName.Name = "cmbCustName"
        Me.cmbCustName.Size = New System.Drawing.Size(234, 21)
        Me.cmbCustName.TabIndex = 10
        '
        'CmbCustCode
        '
        Me.CmbCustCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CmbCustCode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbCustCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.CmbCustCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCustCode.FormattingEnabled = true
        Me.CmbCustCode.Location = New System.Drawing.Point(122, 33)
        Me.CmbCustCode.Name = "CmbCustCode"
        Me.CmbCustCode.Size = New System.Drawing.Size(95, 21)
        Me.CmbCustCode.TabIndex = 9
        '
        'txtCartonNo
        '
        Me.txtCartonNo.BackColor = System.Drawing.SystemColors.Window
        Me.txtCartonNo.Location = New System.Drawing.Point(876, 11)
        Me.txtCartonNo.MaxLength = 50
        Me.txtCartonNo.Name = "txtCartonNo"
        Me.txtCartonNo.Size = New System.Drawing.Size(112, 20)
        Me.txtCartonNo.TabIndex = 7
        Me.txtCartonNo.Visible = false
        '
        'txtCartonRefNo
        '
        Me.txtCartonRefNo.BackColor = System.Drawing.SystemColors.Window
        Me.txtCartonRefNo.Location = New System.Drawing.Point(876, 34)
        Me.txtCartonRefNo.MaxLength = 50
        Me.txtCartonRefNo.Name = "txtCartonRefNo"
        Me.txtCartonRefNo.Size = New System.Drawing.Size(112, 20)
        Me.txtCartonRefNo.TabIndex = 15
        Me.txtCartonRefNo.Visible = false
        '
        'lblCartonNo
        '
        Me.lblCartonNo.AutoSize = true
        Me.lblCartonNo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblCartonNo.Location = New System.Drawing.Point(816, 14)
        Me.lblCartonNo.Name = "lblCartonNo"
        Me.lblCartonNo.Size = New System.Drawing.Size(59, 13)
        Me.lblCartonNo.TabIndex = 15
        Me.lblCartonNo.Text = "No. Of PC:"
        Me.lblCartonNo.Visible = false
        '
        'lblCartonRefNo
        '
        Me.lblCartonRefNo.AutoSize = true
        Me.lblCartonRefNo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblCartonRefNo.Location = New System.Drawing.Point(816, 37)
        Me.lblCartonRefNo.Name = "lblCartonRefNo"
        Me.lblCartonRefNo.Size = New System.Drawing.Size(60, 13)
        Me.lblCartonRefNo.TabIndex = 7
        Me.lblCartonRefNo.Text = "PC Ref No:"
        Me.lblCartonRefNo.Visible = false
        '
        'lblApproval
        '
        Me.lblApproval.AutoSize = true
        Me.lblApproval.Location = New System.Drawing.Point(276, 36)
        Me.lblApproval.Name = "lblApproval"
        Me.lblApproval.Size = New System.Drawing.Size(53, 13)
        Me.lblApproval.TabIndex = 3
        Me.lblApproval.Text = "Approved"
        Me.lblApproval.Visible = false
        '
        'DtpLRDate
        '
        Me.DtpLRDate.CustomFormat = ""
        Me.DtpLRDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpLRDate.Location = New System.Drawing.Point(718, 33)
        Me.DtpLRDate.Name = "DtpLRDate"
        Me.DtpLRDate.ShowCheckBox = true
        Me.DtpLRDate.Size = New System.Drawing.Size(95, 20)
        Me.DtpLRDate.TabIndex = 14
        '
        'lblLrNoDate
        '
        Me.lblLrNoDate.AutoSize = true
        Me.lblLrNoDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblLrNoDate.Location = New System.Drawing.Point(506, 36)
        Me.lblLrNoDate.Name = "lblLrNoDate"
        Me.lblLrNoDate.Size = New System.Drawing.Size(72, 13)
        Me.lblLrNoDate.TabIndex = 12
        Me.lblLrNoDate.Text = "LR No / Date:"
        '
        'txtLRNo
        '
        Me.txtLRNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.txtLRNo.Location = New System.Drawing.Point(586, 33)
        Me.txtLRNo.MaxLength = 50
        Me.txtLRNo.Name = "txtLRNo"
        Me.txtLRNo.Size = New System.Drawing.Size(128, 20)
        Me.txtLRNo.TabIndex = 13
        '
        'lblCustCodeName
        '
        Me.lblCustCodeName.AutoSize = true
        Me.lblCustCodeName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblCustCodeName.Location = New System.Drawing.Point(2, 37)
        Me.lblCustCodeName.Name = "lblCustCodeName"
        Me.lblCustCodeName.Size = New System.Drawing.Size(122, 13)
        Me.lblCustCodeName.TabIndex = 10
        Me.lblCustCodeName.Text = "Customer Code / Name:"
        '
        'DtpRefDate
        '
        Me.DtpRefDate.CustomFormat = ""
        Me.DtpRefDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpRefDate.Location = New System.Drawing.Point(718, 10)
        Me.DtpRefDate.Name = "DtpRefDate"
        Me.DtpRefDate.ShowCheckBox = true
        Me.DtpRefDate.Size = New System.Drawing.Size(96, 20)
        Me.DtpRefDate.TabIndex = 6
        '
        'DtpRGADate
        '
        Me.DtpRGADate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpRGADate.Location = New System.Drawing.Point(220, 11)
        Me.DtpRGADate.Name = "DtpRGADate"
        Me.DtpRGADate.ShowCheckBox = true
        Me.DtpRGADate.Size = New System.Drawing.Size(109, 20)
        Me.DtpRGADate.TabIndex = 2
        '
        'lblRefNoDate
        '
        Me.lblRefNoDate.AutoSize = true
        Me.lblRefNoDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblRefNoDate.Location = New System.Drawing.Point(506, 14)
        Me.lblRefNoDate.Name = "lblRefNoDate"
        Me.lblRefNoDate.Size = New System.Drawing.Size(77, 13)
        Me.lblRefNoDate.TabIndex = 4
        Me.lblRefNoDate.Text = "Ref No / Date:"
        '
        'TxtRefNo
        '
        Me.TxtRefNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.TxtRefNo.Location = New System.Drawing.Point(586, 11)
        Me.TxtRefNo.MaxLength = 200
        Me.TxtRefNo.Name = "TxtRefNo"
        Me.TxtRefNo.Size = New System.Drawing.Size(128, 20)
        Me.TxtRefNo.TabIndex = 5
        '
        'txtRgaNo
        '
        Me.txtRgaNo.Location = New System.Drawing.Point(122, 11)
        Me.txtRgaNo.Name = "txtRgaNo"
        Me.txtRgaNo.Size = New System.Drawing.Size(95, 20)
        Me.txtRgaNo.TabIndex = 1
        '
        'lblRGANoDate
        '
        Me.lblRGANoDate.AutoSize = true
        Me.lblRGANoDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblRGANoDate.Location = New System.Drawing.Point(4, 15)
        Me.lblRGANoDate.Name = "lblRGANoDate"
        Me.lblRGANoDate.Size = New System.Drawing.Size(81, 13)
        Me.lblRGANoDate.TabIndex = 0
        Me.lblRGANoDate.Text = "RGA No / Date:"
        '
        'TxtStatus
        '
        Me.TxtStatus.Location = New System.Drawing.Point(337, 33)
        Me.TxtStatus.Name = "TxtStatus"
        Me.TxtStatus.Size = New System.Drawing.Size(40, 20)
        Me.TxtStatus.TabIndex = 4
        Me.TxtStatus.Visible = false
        '
        'sstabList
        '
        Me.sstabList.Controls.Add(Me.dgrdList)
        Me.sstabList.Controls.Add(Me.cmdViewRGA)
        Me.sstabList.Controls.Add(Me.lblToDate)
        Me.sstabList.Controls.Add(Me.lblFromDate)
        Me.sstabList.Controls.Add(Me.dtpToDate)
        Me.sstabList.Controls.Add(Me.dtpFromDate)
        Me.sstabList.Location = New System.Drawing.Point(4, 22)
        Me.sstabList.Name = "sstabList"
        Me.sstabList.Size = New System.Drawing.Size(1004, 559)
        Me.sstabList.TabIndex = 1
        Me.sstabList.Text = "List"
        Me.sstabList.Visible = false
        '
        'dgrdList
        '
        Me.dgrdList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdList.Location = New System.Drawing.Point(6, 34)
        Me.dgrdList.Name = "dgrdList"
        Me.dgrdList.ReadOnly = true
        Me.dgrdList.Size = New System.Drawing.Size(992, 510)
        Me.dgrdList.TabIndex = 32
        '
        'cmdViewRGA
        '
        Me.cmdViewRGA.Location = New System.Drawing.Point(334, 5)
        Me.cmdViewRGA.Name = "cmdViewRGA"
        Me.cmdViewRGA.Size = New System.Drawing.Size(58, 22)
        Me.cmdViewRGA.TabIndex = 12
        Me.cmdViewRGA.Text = "View"
        '
        'lblToDate
        '
        Me.lblToDate.AutoSize = true
        Me.lblToDate.Location = New System.Drawing.Point(178, 10)
        Me.lblToDate.Name = "lblToDate"
        Me.lblToDate.Size = New System.Drawing.Size(52, 13)
        Me.lblToDate.TabIndex = 7
        Me.lblToDate.Text = "To Date :"
        '
        'lblFromDate
        '
        Me.lblFromDate.AutoSize = true
        Me.lblFromDate.Location = New System.Drawing.Point(9, 10)
        Me.lblFromDate.Name = "lblFromDate"
        Me.lblFromDate.Size = New System.Drawing.Size(62, 13)
        Me.lblFromDate.TabIndex = 6
        Me.lblFromDate.Text = "From Date :"
        '
        'dtpToDate
        '
        Me.dtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpToDate.Location = New System.Drawing.Point(233, 6)
        Me.dtpToDate.Name = "dtpToDate"
        Me.dtpToDate.ShowCheckBox = true
        Me.dtpToDate.Size = New System.Drawing.Size(95, 20)
        Me.dtpToDate.TabIndex = 5
        '
        'dtpFromDate
        '
        Me.dtpFromDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpFromDate.Location = New System.Drawing.Point(77, 6)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.ShowCheckBox = true
        Me.dtpFromDate.Size = New System.Drawing.Size(95, 20)
        Me.dtpFromDate.TabIndex = 4
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CmdDosPrint)
        Me.GroupBox2.Controls.Add(Me.CmdCancel)
        Me.GroupBox2.Controls.Add(Me.CmdFind)
        Me.GroupBox2.Controls.Add(Me.CmdSave)
        Me.GroupBox2.Controls.Add(Me.CmdDelete)
        Me.GroupBox2.Controls.Add(Me.CmdEdit)
        Me.GroupBox2.Controls.Add(Me.CmdAdd)
        Me.GroupBox2.Controls.Add(Me.txtInformation)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 591)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1012, 44)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = false
        '
        'CmdDosPrint
        '
        Me.CmdDosPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.CmdDosPrint.Image = CType(resources.GetObject("CmdDosPrint.Image"),System.Drawing.Image)
        Me.CmdDosPrint.Location = New System.Drawing.Point(985, 14)
        Me.CmdDosPrint.Name = "CmdDosPrint"
        Me.CmdDosPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdDosPrint.TabIndex = 31
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"),System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(962, 14)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 30
        '
        'CmdFind
        '
        Me.CmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.CmdFind.Image = CType(resources.GetObject("CmdFind.Image"),System.Drawing.Image)
        Me.CmdFind.Location = New System.Drawing.Point(938, 14)
        Me.CmdFind.Name = "CmdFind"
        Me.CmdFind.Size = New System.Drawing.Size(24, 24)
        Me.CmdFind.TabIndex = 28
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"),System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(914, 14)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 27
        '
        'CmdDelete
        '
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"),System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(890, 14)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(24, 24)
        Me.CmdDelete.TabIndex = 26
        '
        'CmdEdit
        '
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"),System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(867, 14)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
        Me.CmdEdit.TabIndex = 25
        '
        'CmdAdd
        '
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"),System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(844, 14)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.CmdAdd.TabIndex = 24
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtInformation.Location = New System.Drawing.Point(8, 16)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.ReadOnly = true
        Me.txtInformation.Size = New System.Drawing.Size(832, 20)
        Me.txtInformation.TabIndex = 35
        Me.txtInformation.Text = "Return Good Advice"
        '
        'Label8
        '
        Me.Label8.AutoSize = true
        Me.Label8.Location = New System.Drawing.Point(338, 40)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 13)
        Me.Label8.TabIndex = 39
        Me.Label8.Text = "Return Qty :"
        '
        'txtReturnQty
        '
        Me.txtReturnQty.Location = New System.Drawing.Point(450, 36)
        Me.txtReturnQty.Name = "txtReturnQty"
        Me.txtReturnQty.Size = New System.Drawing.Size(96, 20)
        Me.txtReturnQty.TabIndex = 40
        Me.txtReturnQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'frmRgaNew
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(1024, 661)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.sstabMain)
        Me.KeyPreview = true
        Me.Name = "frmRgaNew"
        Me.Text = "Return Goods Advice"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.sstabMain.ResumeLayout(false)
        Me.sstabDetails.ResumeLayout(false)
        Me.GroupBox1.ResumeLayout(false)
        Me.GroupBox1.PerformLayout
        CType(Me.dgrdDetails,System.ComponentModel.ISupportInitialize).EndInit
        Me.grpBatch.ResumeLayout(false)
        Me.grpBatch.PerformLayout
        CType(Me.dgvBatch,System.ComponentModel.ISupportInitialize).EndInit
        Me.grpInvoice.ResumeLayout(false)
        Me.grpInvoice.PerformLayout
        CType(Me.dgrdInvDetails,System.ComponentModel.ISupportInitialize).EndInit
        Me.GrpFooter.ResumeLayout(false)
        Me.GrpFooter.PerformLayout
        Me.GrpHdr.ResumeLayout(false)
        Me.GrpHdr.PerformLayout
        Me.sstabList.ResumeLayout(false)
        Me.sstabList.PerformLayout
        CType(Me.dgrdList,System.ComponentModel.ISupportInitialize).EndInit
        Me.GroupBox2.ResumeLayout(false)
        Me.GroupBox2.PerformLayout
        Me.ResumeLayout(false)

End Sub
End Class
