Partial Class FrmCRDE_InstNew
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCRDE_InstNew))
        Me.tbCNDN = New System.Windows.Forms.TabControl
        Me.tbDetails = New System.Windows.Forms.TabPage
        Me.txtRemark = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.dgElement = New System.Windows.Forms.DataGridView
        Me.cmdCalculate = New System.Windows.Forms.Button
        Me.dgrdView = New System.Windows.Forms.DataGridView
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.dtPartyDate = New System.Windows.Forms.DateTimePicker
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtPartyNo = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtPartName = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.rdbEntry = New System.Windows.Forms.RadioButton
        Me.rdbQuotation = New System.Windows.Forms.RadioButton
        Me.txtInvFQty = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.txtInvQty = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtSPPrice = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtBalanceQty = New System.Windows.Forms.TextBox
        Me.CmbInvoice = New System.Windows.Forms.ComboBox
        Me.cmdGetInvoice = New System.Windows.Forms.Button
        Me.cmdGetBatch = New System.Windows.Forms.Button
        Me.CmbBatch = New System.Windows.Forms.ComboBox
        Me.cmbRefNo = New System.Windows.Forms.ComboBox
        Me.CmbProdCode = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.CmbProdName = New System.Windows.Forms.ComboBox
        Me.CmbDoctors = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmdAddProduct = New System.Windows.Forms.Button
        Me.lblInvocie = New System.Windows.Forms.Label
        Me.GrpMain = New System.Windows.Forms.GroupBox
        Me.cmbCustCode = New IBISComboBox.IBISComboBox
        Me.CmbCustName = New IBISComboBox.IBISComboBox
        Me.lblDestination = New System.Windows.Forms.Label
        Me.DtpRefDate = New System.Windows.Forms.DateTimePicker
        Me.DtpDocDate = New System.Windows.Forms.DateTimePicker
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtRefNo = New System.Windows.Forms.TextBox
        Me.txtDocNo = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.tbView = New System.Windows.Forms.TabPage
        Me.cmdViewData = New System.Windows.Forms.Button
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.dtpToDateView = New System.Windows.Forms.DateTimePicker
        Me.dtpFromdate = New System.Windows.Forms.DateTimePicker
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.dgFind = New System.Windows.Forms.DataGridView
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.CmdDosPrint = New System.Windows.Forms.Button
        Me.cmdTaxDetails = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdPrint = New System.Windows.Forms.Button
        Me.cmdFind = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.tbCNDN.SuspendLayout()
        Me.tbDetails.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.dgElement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.GrpMain.SuspendLayout()
        Me.tbView.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.dgFind, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbCNDN
        '
        Me.tbCNDN.Controls.Add(Me.tbDetails)
        Me.tbCNDN.Controls.Add(Me.tbView)
        Me.tbCNDN.Location = New System.Drawing.Point(6, 7)
        Me.tbCNDN.Name = "tbCNDN"
        Me.tbCNDN.SelectedIndex = 0
        Me.tbCNDN.Size = New System.Drawing.Size(1045, 557)
        Me.tbCNDN.TabIndex = 1
        '
        'tbDetails
        '
        Me.tbDetails.BackColor = System.Drawing.SystemColors.Control
        Me.tbDetails.Controls.Add(Me.txtRemark)
        Me.tbDetails.Controls.Add(Me.Label13)
        Me.tbDetails.Controls.Add(Me.Panel2)
        Me.tbDetails.Controls.Add(Me.Panel1)
        Me.tbDetails.Controls.Add(Me.GrpMain)
        Me.tbDetails.Location = New System.Drawing.Point(4, 22)
        Me.tbDetails.Name = "tbDetails"
        Me.tbDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.tbDetails.Size = New System.Drawing.Size(1037, 531)
        Me.tbDetails.TabIndex = 0
        Me.tbDetails.Text = "Details"
        '
        'txtRemark
        '
        Me.txtRemark.BackColor = System.Drawing.Color.Bisque
        Me.txtRemark.Location = New System.Drawing.Point(80, 497)
        Me.txtRemark.Name = "txtRemark"
        Me.txtRemark.Size = New System.Drawing.Size(636, 20)
        Me.txtRemark.TabIndex = 0
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(10, 500)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(75, 17)
        Me.Label13.TabIndex = 62
        Me.Label13.Text = "Remarks :"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.dgElement)
        Me.Panel2.Controls.Add(Me.cmdCalculate)
        Me.Panel2.Controls.Add(Me.dgrdView)
        Me.Panel2.Location = New System.Drawing.Point(10, 157)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1014, 330)
        Me.Panel2.TabIndex = 61
        '
        'dgElement
        '
        Me.dgElement.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgElement.Location = New System.Drawing.Point(5, 162)
        Me.dgElement.Name = "dgElement"
        Me.dgElement.Size = New System.Drawing.Size(427, 158)
        Me.dgElement.TabIndex = 71
        '
        'cmdCalculate
        '
        Me.cmdCalculate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCalculate.Location = New System.Drawing.Point(853, 162)
        Me.cmdCalculate.Name = "cmdCalculate"
        Me.cmdCalculate.Size = New System.Drawing.Size(149, 22)
        Me.cmdCalculate.TabIndex = 0
        Me.cmdCalculate.Text = "Calculate"
        Me.cmdCalculate.UseVisualStyleBackColor = True
        '
        'dgrdView
        '
        Me.dgrdView.AllowUserToAddRows = False
        Me.dgrdView.AllowUserToDeleteRows = False
        Me.dgrdView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdView.Location = New System.Drawing.Point(5, 7)
        Me.dgrdView.Name = "dgrdView"
        Me.dgrdView.Size = New System.Drawing.Size(999, 148)
        Me.dgrdView.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.dtPartyDate)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.txtPartyNo)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.txtPartName)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.rdbEntry)
        Me.Panel1.Controls.Add(Me.rdbQuotation)
        Me.Panel1.Controls.Add(Me.txtInvFQty)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.TextBox2)
        Me.Panel1.Controls.Add(Me.TextBox1)
        Me.Panel1.Controls.Add(Me.txtInvQty)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.txtSPPrice)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.txtBalanceQty)
        Me.Panel1.Controls.Add(Me.CmbInvoice)
        Me.Panel1.Controls.Add(Me.cmdGetInvoice)
        Me.Panel1.Controls.Add(Me.cmdGetBatch)
        Me.Panel1.Controls.Add(Me.CmbBatch)
        Me.Panel1.Controls.Add(Me.cmbRefNo)
        Me.Panel1.Controls.Add(Me.CmbProdCode)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.CmbProdName)
        Me.Panel1.Controls.Add(Me.CmbDoctors)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.cmdAddProduct)
        Me.Panel1.Controls.Add(Me.lblInvocie)
        Me.Panel1.Location = New System.Drawing.Point(9, 50)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1016, 100)
        Me.Panel1.TabIndex = 60
        '
        'dtPartyDate
        '
        Me.dtPartyDate.CalendarMonthBackground = System.Drawing.Color.Bisque
        Me.dtPartyDate.CalendarTitleForeColor = System.Drawing.Color.Bisque
        Me.dtPartyDate.CustomFormat = ""
        Me.dtPartyDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtPartyDate.Location = New System.Drawing.Point(581, 69)
        Me.dtPartyDate.Name = "dtPartyDate"
        Me.dtPartyDate.Size = New System.Drawing.Size(91, 20)
        Me.dtPartyDate.TabIndex = 12
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(508, 70)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(67, 16)
        Me.Label14.TabIndex = 79
        Me.Label14.Text = "Party Date  :"
        '
        'txtPartyNo
        '
        Me.txtPartyNo.BackColor = System.Drawing.SystemColors.Window
        Me.txtPartyNo.Location = New System.Drawing.Point(379, 68)
        Me.txtPartyNo.MaxLength = 200
        Me.txtPartyNo.Name = "txtPartyNo"
        Me.txtPartyNo.Size = New System.Drawing.Size(128, 20)
        Me.txtPartyNo.TabIndex = 11
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(304, 70)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(76, 16)
        Me.Label12.TabIndex = 77
        Me.Label12.Text = "Party No :"
        '
        'txtPartName
        '
        Me.txtPartName.BackColor = System.Drawing.SystemColors.Window
        Me.txtPartName.Location = New System.Drawing.Point(155, 68)
        Me.txtPartName.MaxLength = 200
        Me.txtPartName.Name = "txtPartName"
        Me.txtPartName.Size = New System.Drawing.Size(146, 20)
        Me.txtPartName.TabIndex = 10
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(86, 72)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(68, 13)
        Me.Label11.TabIndex = 75
        Me.Label11.Text = "Party Name :"
        '
        'rdbEntry
        '
        Me.rdbEntry.Location = New System.Drawing.Point(6, 70)
        Me.rdbEntry.Name = "rdbEntry"
        Me.rdbEntry.Size = New System.Drawing.Size(77, 17)
        Me.rdbEntry.TabIndex = 9
        Me.rdbEntry.Text = "Entry        :"
        Me.rdbEntry.UseVisualStyleBackColor = True
        '
        'rdbQuotation
        '
        Me.rdbQuotation.Checked = True
        Me.rdbQuotation.Location = New System.Drawing.Point(6, 41)
        Me.rdbQuotation.Name = "rdbQuotation"
        Me.rdbQuotation.Size = New System.Drawing.Size(77, 17)
        Me.rdbQuotation.TabIndex = 6
        Me.rdbQuotation.TabStop = True
        Me.rdbQuotation.Text = "Quotation :"
        Me.rdbQuotation.UseVisualStyleBackColor = True
        '
        'txtInvFQty
        '
        Me.txtInvFQty.BackColor = System.Drawing.SystemColors.Window
        Me.txtInvFQty.Location = New System.Drawing.Point(957, 10)
        Me.txtInvFQty.Name = "txtInvFQty"
        Me.txtInvFQty.ReadOnly = True
        Me.txtInvFQty.Size = New System.Drawing.Size(46, 20)
        Me.txtInvFQty.TabIndex = 73
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(900, 13)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(57, 15)
        Me.Label10.TabIndex = 72
        Me.Label10.Text = "Inv FQty :"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(797, 13)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(47, 15)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Inv Qty :"
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.Color.Bisque
        Me.TextBox2.Location = New System.Drawing.Point(988, 38)
        Me.TextBox2.MaxLength = 5
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(10, 20)
        Me.TextBox2.TabIndex = 41
        Me.TextBox2.Visible = False
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.Bisque
        Me.TextBox1.Location = New System.Drawing.Point(988, 38)
        Me.TextBox1.MaxLength = 5
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(10, 20)
        Me.TextBox1.TabIndex = 40
        Me.TextBox1.Visible = False
        '
        'txtInvQty
        '
        Me.txtInvQty.BackColor = System.Drawing.SystemColors.Window
        Me.txtInvQty.Location = New System.Drawing.Point(846, 10)
        Me.txtInvQty.Name = "txtInvQty"
        Me.txtInvQty.ReadOnly = True
        Me.txtInvQty.Size = New System.Drawing.Size(53, 20)
        Me.txtInvQty.TabIndex = 7
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(674, 71)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 15)
        Me.Label8.TabIndex = 69
        Me.Label8.Text = "SP Price :"
        '
        'txtSPPrice
        '
        Me.txtSPPrice.BackColor = System.Drawing.Color.Bisque
        Me.txtSPPrice.Location = New System.Drawing.Point(732, 68)
        Me.txtSPPrice.Name = "txtSPPrice"
        Me.txtSPPrice.Size = New System.Drawing.Size(50, 20)
        Me.txtSPPrice.TabIndex = 13
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(-1, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 13)
        Me.Label2.TabIndex = 51
        Me.Label2.Text = "Prod Code/Name:"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(791, 71)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(45, 15)
        Me.Label9.TabIndex = 26
        Me.Label9.Text = "Cr Qty :"
        '
        'txtBalanceQty
        '
        Me.txtBalanceQty.BackColor = System.Drawing.Color.Bisque
        Me.txtBalanceQty.Location = New System.Drawing.Point(842, 68)
        Me.txtBalanceQty.Name = "txtBalanceQty"
        Me.txtBalanceQty.Size = New System.Drawing.Size(46, 20)
        Me.txtBalanceQty.TabIndex = 14
        '
        'CmbInvoice
        '
        Me.CmbInvoice.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CmbInvoice.BackColor = System.Drawing.Color.Bisque
        Me.CmbInvoice.FormattingEnabled = True
        Me.CmbInvoice.Location = New System.Drawing.Point(687, 10)
        Me.CmbInvoice.Name = "CmbInvoice"
        Me.CmbInvoice.Size = New System.Drawing.Size(109, 21)
        Me.CmbInvoice.TabIndex = 5
        '
        'cmdGetInvoice
        '
        Me.cmdGetInvoice.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGetInvoice.Location = New System.Drawing.Point(610, 9)
        Me.cmdGetInvoice.Name = "cmdGetInvoice"
        Me.cmdGetInvoice.Size = New System.Drawing.Size(26, 22)
        Me.cmdGetInvoice.TabIndex = 4
        Me.cmdGetInvoice.Text = ".."
        Me.cmdGetInvoice.UseVisualStyleBackColor = True
        '
        'cmdGetBatch
        '
        Me.cmdGetBatch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGetBatch.Location = New System.Drawing.Point(409, 9)
        Me.cmdGetBatch.Name = "cmdGetBatch"
        Me.cmdGetBatch.Size = New System.Drawing.Size(27, 22)
        Me.cmdGetBatch.TabIndex = 2
        Me.cmdGetBatch.Text = ".."
        Me.cmdGetBatch.UseVisualStyleBackColor = True
        '
        'CmbBatch
        '
        Me.CmbBatch.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CmbBatch.BackColor = System.Drawing.Color.Bisque
        Me.CmbBatch.FormattingEnabled = True
        Me.CmbBatch.Location = New System.Drawing.Point(498, 10)
        Me.CmbBatch.Name = "CmbBatch"
        Me.CmbBatch.Size = New System.Drawing.Size(108, 21)
        Me.CmbBatch.TabIndex = 3
        '
        'cmbRefNo
        '
        Me.cmbRefNo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbRefNo.BackColor = System.Drawing.Color.Bisque
        Me.cmbRefNo.FormattingEnabled = True
        Me.cmbRefNo.Location = New System.Drawing.Point(379, 39)
        Me.cmbRefNo.Name = "cmbRefNo"
        Me.cmbRefNo.Size = New System.Drawing.Size(128, 21)
        Me.cmbRefNo.TabIndex = 8
        '
        'CmbProdCode
        '
        Me.CmbProdCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CmbProdCode.BackColor = System.Drawing.Color.Bisque
        Me.CmbProdCode.FormattingEnabled = True
        Me.CmbProdCode.Location = New System.Drawing.Point(93, 10)
        Me.CmbProdCode.Name = "CmbProdCode"
        Me.CmbProdCode.Size = New System.Drawing.Size(102, 21)
        Me.CmbProdCode.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(304, 43)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(76, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Quotation No :"
        '
        'CmbProdName
        '
        Me.CmbProdName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CmbProdName.BackColor = System.Drawing.Color.Bisque
        Me.CmbProdName.FormattingEnabled = True
        Me.CmbProdName.Location = New System.Drawing.Point(200, 10)
        Me.CmbProdName.Name = "CmbProdName"
        Me.CmbProdName.Size = New System.Drawing.Size(205, 21)
        Me.CmbProdName.TabIndex = 1
        '
        'CmbDoctors
        '
        Me.CmbDoctors.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CmbDoctors.BackColor = System.Drawing.Color.Bisque
        Me.CmbDoctors.FormattingEnabled = True
        Me.CmbDoctors.Location = New System.Drawing.Point(155, 39)
        Me.CmbDoctors.Name = "CmbDoctors"
        Me.CmbDoctors.Size = New System.Drawing.Size(146, 21)
        Me.CmbDoctors.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(86, 43)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Doctor        :"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(437, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 13)
        Me.Label5.TabIndex = 61
        Me.Label5.Text = "Batch No :"
        '
        'cmdAddProduct
        '
        Me.cmdAddProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddProduct.Location = New System.Drawing.Point(894, 67)
        Me.cmdAddProduct.Name = "cmdAddProduct"
        Me.cmdAddProduct.Size = New System.Drawing.Size(81, 22)
        Me.cmdAddProduct.TabIndex = 15
        Me.cmdAddProduct.Text = "&Add to List"
        Me.cmdAddProduct.UseVisualStyleBackColor = True
        '
        'lblInvocie
        '
        Me.lblInvocie.Location = New System.Drawing.Point(636, 12)
        Me.lblInvocie.Name = "lblInvocie"
        Me.lblInvocie.Size = New System.Drawing.Size(49, 17)
        Me.lblInvocie.TabIndex = 4
        Me.lblInvocie.Text = "Invoice :"
        '
        'GrpMain
        '
        Me.GrpMain.Controls.Add(Me.cmbCustCode)
        Me.GrpMain.Controls.Add(Me.CmbCustName)
        Me.GrpMain.Controls.Add(Me.lblDestination)
        Me.GrpMain.Controls.Add(Me.DtpRefDate)
        Me.GrpMain.Controls.Add(Me.DtpDocDate)
        Me.GrpMain.Controls.Add(Me.Label3)
        Me.GrpMain.Controls.Add(Me.txtRefNo)
        Me.GrpMain.Controls.Add(Me.txtDocNo)
        Me.GrpMain.Controls.Add(Me.Label1)
        Me.GrpMain.Location = New System.Drawing.Point(8, 2)
        Me.GrpMain.Name = "GrpMain"
        Me.GrpMain.Size = New System.Drawing.Size(1023, 42)
        Me.GrpMain.TabIndex = 0
        Me.GrpMain.TabStop = False
        '
        'cmbCustCode
        '
        Me.cmbCustCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbCustCode.BackColor = System.Drawing.Color.Bisque
        Me.cmbCustCode.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Flat
        Me.cmbCustCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbCustCode.ColumnNum = 5
        Me.cmbCustCode.ColumnWidth = "111;0;0;0;0"
        Me.cmbCustCode.DisplayMember = "Text"
        Me.cmbCustCode.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbCustCode.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbCustCode.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbCustCode.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.CS_DROPDOWNLIST
        Me.cmbCustCode.DropDownWidth = 131
        Me.cmbCustCode.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbCustCode.GridLineHorizontal = True
        Me.cmbCustCode.GridLineVertical = True
        Me.cmbCustCode.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbCustCode.Location = New System.Drawing.Point(666, 14)
        Me.cmbCustCode.ManagingFastMouseMoving = True
        Me.cmbCustCode.ManagingFastMouseMovingInterval = 30
        Me.cmbCustCode.Name = "cmbCustCode"
        Me.cmbCustCode.Size = New System.Drawing.Size(111, 21)
        Me.cmbCustCode.TabIndex = 2
        '
        'CmbCustName
        '
        Me.CmbCustName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CmbCustName.BackColor = System.Drawing.Color.Bisque
        Me.CmbCustName.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Flat
        Me.CmbCustName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbCustName.ColumnNum = 5
        Me.CmbCustName.ColumnWidth = "218;0;0;0;0"
        Me.CmbCustName.DisplayMember = "Text"
        Me.CmbCustName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbCustName.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbCustName.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbCustName.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.CS_DROPDOWNLIST
        Me.CmbCustName.DropDownWidth = 218
        Me.CmbCustName.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbCustName.GridLineHorizontal = True
        Me.CmbCustName.GridLineVertical = True
        Me.CmbCustName.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.CmbCustName.Location = New System.Drawing.Point(783, 14)
        Me.CmbCustName.ManagingFastMouseMoving = True
        Me.CmbCustName.ManagingFastMouseMovingInterval = 30
        Me.CmbCustName.Name = "CmbCustName"
        Me.CmbCustName.Size = New System.Drawing.Size(218, 21)
        Me.CmbCustName.TabIndex = 3
        '
        'lblDestination
        '
        Me.lblDestination.AutoSize = True
        Me.lblDestination.Location = New System.Drawing.Point(571, 17)
        Me.lblDestination.Name = "lblDestination"
        Me.lblDestination.Size = New System.Drawing.Size(89, 13)
        Me.lblDestination.TabIndex = 6
        Me.lblDestination.Text = "Cust Code/Name"
        '
        'DtpRefDate
        '
        Me.DtpRefDate.CalendarMonthBackground = System.Drawing.Color.Bisque
        Me.DtpRefDate.CalendarTitleForeColor = System.Drawing.Color.Bisque
        Me.DtpRefDate.CustomFormat = ""
        Me.DtpRefDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpRefDate.Location = New System.Drawing.Point(467, 14)
        Me.DtpRefDate.Name = "DtpRefDate"
        Me.DtpRefDate.ShowCheckBox = True
        Me.DtpRefDate.Size = New System.Drawing.Size(98, 20)
        Me.DtpRefDate.TabIndex = 1
        '
        'DtpDocDate
        '
        Me.DtpDocDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpDocDate.Location = New System.Drawing.Point(200, 13)
        Me.DtpDocDate.Name = "DtpDocDate"
        Me.DtpDocDate.ShowCheckBox = True
        Me.DtpDocDate.Size = New System.Drawing.Size(95, 20)
        Me.DtpDocDate.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(303, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Ref No / Date"
        '
        'txtRefNo
        '
        Me.txtRefNo.BackColor = System.Drawing.Color.White
        Me.txtRefNo.Location = New System.Drawing.Point(379, 14)
        Me.txtRefNo.MaxLength = 200
        Me.txtRefNo.Name = "txtRefNo"
        Me.txtRefNo.Size = New System.Drawing.Size(82, 20)
        Me.txtRefNo.TabIndex = 0
        '
        'txtDocNo
        '
        Me.txtDocNo.BackColor = System.Drawing.Color.Bisque
        Me.txtDocNo.Location = New System.Drawing.Point(83, 13)
        Me.txtDocNo.Name = "txtDocNo"
        Me.txtDocNo.Size = New System.Drawing.Size(111, 20)
        Me.txtDocNo.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Doc No / Date"
        '
        'tbView
        '
        Me.tbView.BackColor = System.Drawing.SystemColors.Control
        Me.tbView.Controls.Add(Me.cmdViewData)
        Me.tbView.Controls.Add(Me.Label15)
        Me.tbView.Controls.Add(Me.Label16)
        Me.tbView.Controls.Add(Me.dtpToDateView)
        Me.tbView.Controls.Add(Me.dtpFromdate)
        Me.tbView.Controls.Add(Me.GroupBox4)
        Me.tbView.Location = New System.Drawing.Point(4, 22)
        Me.tbView.Name = "tbView"
        Me.tbView.Padding = New System.Windows.Forms.Padding(3)
        Me.tbView.Size = New System.Drawing.Size(1037, 531)
        Me.tbView.TabIndex = 1
        Me.tbView.Text = "List"
        '
        'cmdViewData
        '
        Me.cmdViewData.Location = New System.Drawing.Point(341, 8)
        Me.cmdViewData.Name = "cmdViewData"
        Me.cmdViewData.Size = New System.Drawing.Size(58, 22)
        Me.cmdViewData.TabIndex = 28
        Me.cmdViewData.Text = "View"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(185, 13)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(52, 13)
        Me.Label15.TabIndex = 27
        Me.Label15.Text = "To Date :"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(18, 12)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(62, 13)
        Me.Label16.TabIndex = 26
        Me.Label16.Text = "From Date :"
        '
        'dtpToDateView
        '
        Me.dtpToDateView.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpToDateView.Location = New System.Drawing.Point(240, 9)
        Me.dtpToDateView.Name = "dtpToDateView"
        Me.dtpToDateView.ShowCheckBox = True
        Me.dtpToDateView.Size = New System.Drawing.Size(95, 20)
        Me.dtpToDateView.TabIndex = 25
        '
        'dtpFromdate
        '
        Me.dtpFromdate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpFromdate.Location = New System.Drawing.Point(84, 9)
        Me.dtpFromdate.Name = "dtpFromdate"
        Me.dtpFromdate.ShowCheckBox = True
        Me.dtpFromdate.Size = New System.Drawing.Size(95, 20)
        Me.dtpFromdate.TabIndex = 24
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.dgFind)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 35)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(1018, 490)
        Me.GroupBox4.TabIndex = 23
        Me.GroupBox4.TabStop = False
        '
        'dgFind
        '
        Me.dgFind.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgFind.Location = New System.Drawing.Point(9, 19)
        Me.dgFind.Name = "dgFind"
        Me.dgFind.Size = New System.Drawing.Size(1000, 460)
        Me.dgFind.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CmdDosPrint)
        Me.GroupBox2.Controls.Add(Me.cmdTaxDetails)
        Me.GroupBox2.Controls.Add(Me.CmdCancel)
        Me.GroupBox2.Controls.Add(Me.CmdPrint)
        Me.GroupBox2.Controls.Add(Me.cmdFind)
        Me.GroupBox2.Controls.Add(Me.CmdSave)
        Me.GroupBox2.Controls.Add(Me.cmdAdd)
        Me.GroupBox2.Controls.Add(Me.txtInformation)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 564)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1041, 44)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        '
        'CmdDosPrint
        '
        Me.CmdDosPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDosPrint.Image = CType(resources.GetObject("CmdDosPrint.Image"), System.Drawing.Image)
        Me.CmdDosPrint.Location = New System.Drawing.Point(994, 16)
        Me.CmdDosPrint.Name = "CmdDosPrint"
        Me.CmdDosPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdDosPrint.TabIndex = 41
        '
        'cmdTaxDetails
        '
        Me.cmdTaxDetails.Location = New System.Drawing.Point(728, 16)
        Me.cmdTaxDetails.Name = "cmdTaxDetails"
        Me.cmdTaxDetails.Size = New System.Drawing.Size(96, 23)
        Me.cmdTaxDetails.TabIndex = 39
        Me.cmdTaxDetails.Text = "Tax Details"
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(970, 16)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 7
        '
        'CmdPrint
        '
        Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(946, 16)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdPrint.TabIndex = 6
        '
        'cmdFind
        '
        Me.cmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFind.Image = CType(resources.GetObject("cmdFind.Image"), System.Drawing.Image)
        Me.cmdFind.Location = New System.Drawing.Point(922, 16)
        Me.cmdFind.Name = "cmdFind"
        Me.cmdFind.Size = New System.Drawing.Size(24, 24)
        Me.cmdFind.TabIndex = 2
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(898, 16)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 0
        '
        'cmdAdd
        '
        Me.cmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAdd.Image = CType(resources.GetObject("cmdAdd.Image"), System.Drawing.Image)
        Me.cmdAdd.Location = New System.Drawing.Point(874, 16)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.cmdAdd.TabIndex = 1
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInformation.Location = New System.Drawing.Point(8, 16)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.Size = New System.Drawing.Size(712, 20)
        Me.txtInformation.TabIndex = 24
        '
        'FrmCRDE_InstNew
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1060, 614)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.tbCNDN)
        Me.KeyPreview = True
        Me.Name = "FrmCRDE_InstNew"
        Me.Text = "Credit Note for Institution "
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tbCNDN.ResumeLayout(False)
        Me.tbDetails.ResumeLayout(False)
        Me.tbDetails.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.dgElement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GrpMain.ResumeLayout(False)
        Me.GrpMain.PerformLayout()
        Me.tbView.ResumeLayout(False)
        Me.tbView.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.dgFind, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
