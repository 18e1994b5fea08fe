Partial Class FrmBankPayments
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBankPayments))
        Me.ssTabMain = New System.Windows.Forms.TabControl
        Me.ssTabDetails = New System.Windows.Forms.TabPage
        Me.CmbLob = New IBISComboBox.IBISComboBox
        Me.cmdArap = New System.Windows.Forms.Button
        Me.txtAmount = New System.Windows.Forms.TextBox
        Me.txtDeductions = New System.Windows.Forms.TextBox
        Me.cmbAccountName = New IBISComboBox.IBISComboBox
        Me.GrpFooter = New System.Windows.Forms.GroupBox
        Me.txtDocumentAmount = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtRemarks = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.FlxBRBP = New AxMSFlexGridLib.AxMSFlexGrid
        Me.GrpMain = New System.Windows.Forms.GroupBox
        Me.cmbCustcode = New IBISComboBox.IBISComboBox
        Me.txtExchangeRate = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtTotalAmount = New System.Windows.Forms.TextBox
        Me.lblChequeReversal = New System.Windows.Forms.Label
        Me.DtpDocReversalDate = New System.Windows.Forms.DateTimePicker
        Me.DtpChequeDate = New System.Windows.Forms.DateTimePicker
        Me.txtChequeNo = New System.Windows.Forms.TextBox
        Me.lblChequeNoDate = New System.Windows.Forms.Label
        Me.cmbReceivedFrom = New IBISComboBox.IBISComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbAccount = New IBISComboBox.IBISComboBox
        Me.ibisProdCategory = New System.Windows.Forms.Label
        Me.DtpDocumentDate = New System.Windows.Forms.DateTimePicker
        Me.txtDocumentNumber = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ssTabList = New System.Windows.Forms.TabPage
        Me.FlxBRBPList = New AxMSFlexGridLib.AxMSFlexGrid
        Me.GrpButtons = New System.Windows.Forms.GroupBox
        Me.CmdDosPrint = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdPrint = New System.Windows.Forms.Button
        Me.CmdFind = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.ssTabMain.SuspendLayout()
        Me.ssTabDetails.SuspendLayout()
        Me.GrpFooter.SuspendLayout()
        CType(Me.FlxBRBP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpMain.SuspendLayout()
        Me.ssTabList.SuspendLayout()
        CType(Me.FlxBRBPList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'ssTabMain
        '
        Me.ssTabMain.Controls.Add(Me.ssTabDetails)
        Me.ssTabMain.Controls.Add(Me.ssTabList)
        Me.ssTabMain.Location = New System.Drawing.Point(4, 4)
        Me.ssTabMain.Name = "ssTabMain"
        Me.ssTabMain.SelectedIndex = 0
        Me.ssTabMain.Size = New System.Drawing.Size(1016, 584)
        Me.ssTabMain.TabIndex = 0
        '
        'ssTabDetails
        '
        Me.ssTabDetails.BackColor = System.Drawing.SystemColors.Control
        Me.ssTabDetails.Controls.Add(Me.CmbLob)
        Me.ssTabDetails.Controls.Add(Me.cmdArap)
        Me.ssTabDetails.Controls.Add(Me.txtAmount)
        Me.ssTabDetails.Controls.Add(Me.txtDeductions)
        Me.ssTabDetails.Controls.Add(Me.cmbAccountName)
        Me.ssTabDetails.Controls.Add(Me.GrpFooter)
        Me.ssTabDetails.Controls.Add(Me.FlxBRBP)
        Me.ssTabDetails.Controls.Add(Me.GrpMain)
        Me.ssTabDetails.Location = New System.Drawing.Point(4, 22)
        Me.ssTabDetails.Name = "ssTabDetails"
        Me.ssTabDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.ssTabDetails.Size = New System.Drawing.Size(1008, 558)
        Me.ssTabDetails.TabIndex = 0
        Me.ssTabDetails.Text = "Details"
        '
        'CmbLob
        '
        Me.CmbLob.BackColor = System.Drawing.Color.Bisque
        Me.CmbLob.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.CmbLob.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbLob.ColumnNum = 4
        Me.CmbLob.ColumnWidth = "125;50;0;0"
        Me.CmbLob.DisplayMember = "Text"
        Me.CmbLob.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbLob.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbLob.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbLob.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.CmbLob.DropDownWidth = 125
        Me.CmbLob.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbLob.GridLineHorizontal = True
        Me.CmbLob.GridLineVertical = True
        Me.CmbLob.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.CmbLob.Location = New System.Drawing.Point(217, 270)
        Me.CmbLob.ManagingFastMouseMoving = True
        Me.CmbLob.ManagingFastMouseMovingInterval = 30
        Me.CmbLob.Name = "CmbLob"
        Me.CmbLob.Size = New System.Drawing.Size(123, 21)
        Me.CmbLob.TabIndex = 8
        Me.CmbLob.Visible = False
        '
        'cmdArap
        '
        Me.cmdArap.Location = New System.Drawing.Point(762, 268)
        Me.cmdArap.Name = "cmdArap"
        Me.cmdArap.Size = New System.Drawing.Size(30, 23)
        Me.cmdArap.TabIndex = 12
        Me.cmdArap.Text = "--"
        Me.cmdArap.Visible = False
        '
        'txtAmount
        '
        Me.txtAmount.BackColor = System.Drawing.Color.Bisque
        Me.txtAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAmount.Location = New System.Drawing.Point(530, 271)
        Me.txtAmount.MaxLength = 15
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(90, 20)
        Me.txtAmount.TabIndex = 10
        Me.txtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAmount.Visible = False
        '
        'txtDeductions
        '
        Me.txtDeductions.BackColor = System.Drawing.Color.Bisque
        Me.txtDeductions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDeductions.Location = New System.Drawing.Point(634, 271)
        Me.txtDeductions.MaxLength = 15
        Me.txtDeductions.Name = "txtDeductions"
        Me.txtDeductions.Size = New System.Drawing.Size(58, 20)
        Me.txtDeductions.TabIndex = 11
        Me.txtDeductions.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDeductions.Visible = False
        '
        'cmbAccountName
        '
        Me.cmbAccountName.BackColor = System.Drawing.Color.Bisque
        Me.cmbAccountName.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.cmbAccountName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbAccountName.ColumnNum = 4
        Me.cmbAccountName.ColumnWidth = "280;100;0;0"
        Me.cmbAccountName.DisplayMember = "Text"
        Me.cmbAccountName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbAccountName.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbAccountName.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbAccountName.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbAccountName.DropDownWidth = 380
        Me.cmbAccountName.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbAccountName.GridLineHorizontal = True
        Me.cmbAccountName.GridLineVertical = True
        Me.cmbAccountName.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbAccountName.Location = New System.Drawing.Point(347, 270)
        Me.cmbAccountName.ManagingFastMouseMoving = True
        Me.cmbAccountName.ManagingFastMouseMovingInterval = 30
        Me.cmbAccountName.Name = "cmbAccountName"
        Me.cmbAccountName.Size = New System.Drawing.Size(166, 21)
        Me.cmbAccountName.TabIndex = 9
        Me.cmbAccountName.Visible = False
        '
        'GrpFooter
        '
        Me.GrpFooter.Controls.Add(Me.txtDocumentAmount)
        Me.GrpFooter.Controls.Add(Me.Label14)
        Me.GrpFooter.Controls.Add(Me.txtRemarks)
        Me.GrpFooter.Controls.Add(Me.Label13)
        Me.GrpFooter.Location = New System.Drawing.Point(6, 498)
        Me.GrpFooter.Name = "GrpFooter"
        Me.GrpFooter.Size = New System.Drawing.Size(992, 53)
        Me.GrpFooter.TabIndex = 3
        Me.GrpFooter.TabStop = False
        '
        'txtDocumentAmount
        '
        Me.txtDocumentAmount.BackColor = System.Drawing.Color.Bisque
        Me.txtDocumentAmount.Enabled = False
        Me.txtDocumentAmount.Location = New System.Drawing.Point(864, 13)
        Me.txtDocumentAmount.MaxLength = 200
        Me.txtDocumentAmount.Name = "txtDocumentAmount"
        Me.txtDocumentAmount.Size = New System.Drawing.Size(116, 20)
        Me.txtDocumentAmount.TabIndex = 22
        Me.txtDocumentAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(768, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(88, 16)
        Me.Label14.TabIndex = 24
        Me.Label14.Text = "Net Amount (Rs)"
        '
        'txtRemarks
        '
        Me.txtRemarks.BackColor = System.Drawing.Color.Bisque
        Me.txtRemarks.Location = New System.Drawing.Point(64, 12)
        Me.txtRemarks.MaxLength = 2000
        Me.txtRemarks.Multiline = True
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRemarks.Size = New System.Drawing.Size(698, 31)
        Me.txtRemarks.TabIndex = 21
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(9, 14)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 16)
        Me.Label13.TabIndex = 22
        Me.Label13.Text = "Remarks"
        '
        'FlxBRBP
        '
        Me.FlxBRBP.Location = New System.Drawing.Point(7, 134)
        Me.FlxBRBP.Name = "FlxBRBP"
        Me.FlxBRBP.OcxState = CType(resources.GetObject("FlxBRBP.OcxState"), System.Windows.Forms.AxHost.State)
        Me.FlxBRBP.Size = New System.Drawing.Size(995, 366)
        Me.FlxBRBP.TabIndex = 1
        '
        'GrpMain
        '
        Me.GrpMain.BackColor = System.Drawing.SystemColors.Control
        Me.GrpMain.Controls.Add(Me.cmbCustcode)
        Me.GrpMain.Controls.Add(Me.txtExchangeRate)
        Me.GrpMain.Controls.Add(Me.Label11)
        Me.GrpMain.Controls.Add(Me.txtTotalAmount)
        Me.GrpMain.Controls.Add(Me.lblChequeReversal)
        Me.GrpMain.Controls.Add(Me.DtpDocReversalDate)
        Me.GrpMain.Controls.Add(Me.DtpChequeDate)
        Me.GrpMain.Controls.Add(Me.txtChequeNo)
        Me.GrpMain.Controls.Add(Me.lblChequeNoDate)
        Me.GrpMain.Controls.Add(Me.cmbReceivedFrom)
        Me.GrpMain.Controls.Add(Me.Label2)
        Me.GrpMain.Controls.Add(Me.cmbAccount)
        Me.GrpMain.Controls.Add(Me.ibisProdCategory)
        Me.GrpMain.Controls.Add(Me.DtpDocumentDate)
        Me.GrpMain.Controls.Add(Me.txtDocumentNumber)
        Me.GrpMain.Controls.Add(Me.Label1)
        Me.GrpMain.Location = New System.Drawing.Point(7, 3)
        Me.GrpMain.Name = "GrpMain"
        Me.GrpMain.Size = New System.Drawing.Size(995, 124)
        Me.GrpMain.TabIndex = 0
        Me.GrpMain.TabStop = False
        '
        'cmbCustcode
        '
        Me.cmbCustcode.BackColor = System.Drawing.Color.Bisque
        Me.cmbCustcode.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.cmbCustcode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbCustcode.ColumnNum = 4
        Me.cmbCustcode.ColumnWidth = "107;0;0;0"
        Me.cmbCustcode.DisplayMember = "Text"
        Me.cmbCustcode.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbCustcode.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbCustcode.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbCustcode.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbCustcode.DropDownWidth = 107
        Me.cmbCustcode.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbCustcode.GridLineHorizontal = False
        Me.cmbCustcode.GridLineVertical = False
        Me.cmbCustcode.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbCustcode.Location = New System.Drawing.Point(116, 65)
        Me.cmbCustcode.ManagingFastMouseMoving = True
        Me.cmbCustcode.ManagingFastMouseMovingInterval = 30
        Me.cmbCustcode.Name = "cmbCustcode"
        Me.cmbCustcode.Size = New System.Drawing.Size(107, 21)
        Me.cmbCustcode.TabIndex = 9
        '
        'txtExchangeRate
        '
        Me.txtExchangeRate.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.txtExchangeRate.Location = New System.Drawing.Point(915, 35)
        Me.txtExchangeRate.MaxLength = 200
        Me.txtExchangeRate.Name = "txtExchangeRate"
        Me.txtExchangeRate.Size = New System.Drawing.Size(28, 20)
        Me.txtExchangeRate.TabIndex = 56
        Me.txtExchangeRate.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(337, 97)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(70, 13)
        Me.Label11.TabIndex = 28
        Me.Label11.Text = "Total Amount"
        '
        'txtTotalAmount
        '
        Me.txtTotalAmount.BackColor = System.Drawing.Color.Bisque
        Me.txtTotalAmount.Location = New System.Drawing.Point(425, 93)
        Me.txtTotalAmount.MaxLength = 200
        Me.txtTotalAmount.Name = "txtTotalAmount"
        Me.txtTotalAmount.Size = New System.Drawing.Size(103, 20)
        Me.txtTotalAmount.TabIndex = 13
        Me.txtTotalAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblChequeReversal
        '
        Me.lblChequeReversal.AutoSize = True
        Me.lblChequeReversal.Location = New System.Drawing.Point(529, 99)
        Me.lblChequeReversal.Name = "lblChequeReversal"
        Me.lblChequeReversal.Size = New System.Drawing.Size(80, 13)
        Me.lblChequeReversal.TabIndex = 30
        Me.lblChequeReversal.Text = "Chq Bounce Dt"
        Me.lblChequeReversal.Visible = False
        '
        'DtpDocReversalDate
        '
        Me.DtpDocReversalDate.CustomFormat = ""
        Me.DtpDocReversalDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpDocReversalDate.Location = New System.Drawing.Point(613, 96)
        Me.DtpDocReversalDate.Name = "DtpDocReversalDate"
        Me.DtpDocReversalDate.ShowCheckBox = True
        Me.DtpDocReversalDate.Size = New System.Drawing.Size(98, 20)
        Me.DtpDocReversalDate.TabIndex = 31
        Me.DtpDocReversalDate.Visible = False
        '
        'DtpChequeDate
        '
        Me.DtpChequeDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpChequeDate.Location = New System.Drawing.Point(227, 92)
        Me.DtpChequeDate.Name = "DtpChequeDate"
        Me.DtpChequeDate.ShowCheckBox = True
        Me.DtpChequeDate.Size = New System.Drawing.Size(100, 20)
        Me.DtpChequeDate.TabIndex = 12
        '
        'txtChequeNo
        '
        Me.txtChequeNo.BackColor = System.Drawing.Color.Bisque
        Me.txtChequeNo.Location = New System.Drawing.Point(116, 92)
        Me.txtChequeNo.Name = "txtChequeNo"
        Me.txtChequeNo.Size = New System.Drawing.Size(107, 20)
        Me.txtChequeNo.TabIndex = 11
        Me.txtChequeNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblChequeNoDate
        '
        Me.lblChequeNoDate.AutoSize = True
        Me.lblChequeNoDate.Location = New System.Drawing.Point(6, 97)
        Me.lblChequeNoDate.Name = "lblChequeNoDate"
        Me.lblChequeNoDate.Size = New System.Drawing.Size(95, 13)
        Me.lblChequeNoDate.TabIndex = 13
        Me.lblChequeNoDate.Text = "Cheque No / Date"
        '
        'cmbReceivedFrom
        '
        Me.cmbReceivedFrom.BackColor = System.Drawing.Color.Bisque
        Me.cmbReceivedFrom.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.cmbReceivedFrom.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbReceivedFrom.ColumnNum = 4
        Me.cmbReceivedFrom.ColumnWidth = "280;0;0;0"
        Me.cmbReceivedFrom.DisplayMember = "Text"
        Me.cmbReceivedFrom.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbReceivedFrom.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbReceivedFrom.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbReceivedFrom.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbReceivedFrom.DropDownWidth = 380
        Me.cmbReceivedFrom.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbReceivedFrom.GridLineHorizontal = False
        Me.cmbReceivedFrom.GridLineVertical = False
        Me.cmbReceivedFrom.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbReceivedFrom.Location = New System.Drawing.Point(227, 65)
        Me.cmbReceivedFrom.ManagingFastMouseMoving = True
        Me.cmbReceivedFrom.ManagingFastMouseMovingInterval = 30
        Me.cmbReceivedFrom.Name = "cmbReceivedFrom"
        Me.cmbReceivedFrom.Size = New System.Drawing.Size(301, 21)
        Me.cmbReceivedFrom.TabIndex = 10
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Pay To"
        '
        'cmbAccount
        '
        Me.cmbAccount.BackColor = System.Drawing.Color.Bisque
        Me.cmbAccount.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.cmbAccount.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbAccount.ColumnNum = 4
        Me.cmbAccount.ColumnWidth = "128;0;0;0"
        Me.cmbAccount.DisplayMember = "Text"
        Me.cmbAccount.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbAccount.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbAccount.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbAccount.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbAccount.DropDownWidth = 128
        Me.cmbAccount.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbAccount.GridLineHorizontal = False
        Me.cmbAccount.GridLineVertical = False
        Me.cmbAccount.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbAccount.Location = New System.Drawing.Point(116, 38)
        Me.cmbAccount.ManagingFastMouseMoving = True
        Me.cmbAccount.ManagingFastMouseMovingInterval = 30
        Me.cmbAccount.Name = "cmbAccount"
        Me.cmbAccount.Size = New System.Drawing.Size(412, 21)
        Me.cmbAccount.TabIndex = 8
        '
        'ibisProdCategory
        '
        Me.ibisProdCategory.AutoSize = True
        Me.ibisProdCategory.Location = New System.Drawing.Point(6, 42)
        Me.ibisProdCategory.Name = "ibisProdCategory"
        Me.ibisProdCategory.Size = New System.Drawing.Size(60, 13)
        Me.ibisProdCategory.TabIndex = 7
        Me.ibisProdCategory.Text = "Bank Book"
        '
        'DtpDocumentDate
        '
        Me.DtpDocumentDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpDocumentDate.Location = New System.Drawing.Point(227, 12)
        Me.DtpDocumentDate.Name = "DtpDocumentDate"
        Me.DtpDocumentDate.ShowCheckBox = True
        Me.DtpDocumentDate.Size = New System.Drawing.Size(100, 20)
        Me.DtpDocumentDate.TabIndex = 6
        '
        'txtDocumentNumber
        '
        Me.txtDocumentNumber.Location = New System.Drawing.Point(116, 12)
        Me.txtDocumentNumber.Name = "txtDocumentNumber"
        Me.txtDocumentNumber.Size = New System.Drawing.Size(107, 20)
        Me.txtDocumentNumber.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Doc No / Date"
        '
        'ssTabList
        '
        Me.ssTabList.BackColor = System.Drawing.SystemColors.Control
        Me.ssTabList.Controls.Add(Me.FlxBRBPList)
        Me.ssTabList.Location = New System.Drawing.Point(4, 22)
        Me.ssTabList.Name = "ssTabList"
        Me.ssTabList.Padding = New System.Windows.Forms.Padding(3)
        Me.ssTabList.Size = New System.Drawing.Size(1008, 558)
        Me.ssTabList.TabIndex = 1
        Me.ssTabList.Text = "List"
        '
        'FlxBRBPList
        '
        Me.FlxBRBPList.Location = New System.Drawing.Point(11, 20)
        Me.FlxBRBPList.Name = "FlxBRBPList"
        Me.FlxBRBPList.OcxState = CType(resources.GetObject("FlxBRBPList.OcxState"), System.Windows.Forms.AxHost.State)
        Me.FlxBRBPList.Size = New System.Drawing.Size(991, 532)
        Me.FlxBRBPList.TabIndex = 0
        '
        'GrpButtons
        '
        Me.GrpButtons.Controls.Add(Me.CmdDosPrint)
        Me.GrpButtons.Controls.Add(Me.CmdCancel)
        Me.GrpButtons.Controls.Add(Me.CmdPrint)
        Me.GrpButtons.Controls.Add(Me.CmdFind)
        Me.GrpButtons.Controls.Add(Me.CmdSave)
        Me.GrpButtons.Controls.Add(Me.CmdDelete)
        Me.GrpButtons.Controls.Add(Me.CmdEdit)
        Me.GrpButtons.Controls.Add(Me.CmdAdd)
        Me.GrpButtons.Controls.Add(Me.txtInformation)
        Me.GrpButtons.Location = New System.Drawing.Point(4, 590)
        Me.GrpButtons.Name = "GrpButtons"
        Me.GrpButtons.Size = New System.Drawing.Size(1016, 48)
        Me.GrpButtons.TabIndex = 2
        Me.GrpButtons.TabStop = False
        '
        'CmdDosPrint
        '
        Me.CmdDosPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDosPrint.Image = CType(resources.GetObject("CmdDosPrint.Image"), System.Drawing.Image)
        Me.CmdDosPrint.Location = New System.Drawing.Point(951, 16)
        Me.CmdDosPrint.Name = "CmdDosPrint"
        Me.CmdDosPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdDosPrint.TabIndex = 25
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(926, 16)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 7
        '
        'CmdPrint
        '
        Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(902, 16)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdPrint.TabIndex = 6
        '
        'CmdFind
        '
        Me.CmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdFind.Image = CType(resources.GetObject("CmdFind.Image"), System.Drawing.Image)
        Me.CmdFind.Location = New System.Drawing.Point(878, 16)
        Me.CmdFind.Name = "CmdFind"
        Me.CmdFind.Size = New System.Drawing.Size(24, 24)
        Me.CmdFind.TabIndex = 5
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(854, 16)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 4
        '
        'CmdDelete
        '
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(830, 16)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(24, 24)
        Me.CmdDelete.TabIndex = 3
        '
        'CmdEdit
        '
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(804, 16)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
        Me.CmdEdit.TabIndex = 2
        Me.CmdEdit.Visible = False
        '
        'CmdAdd
        '
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(779, 16)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.CmdAdd.TabIndex = 1
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInformation.Location = New System.Drawing.Point(8, 16)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.ReadOnly = True
        Me.txtInformation.Size = New System.Drawing.Size(768, 20)
        Me.txtInformation.TabIndex = 24
        Me.txtInformation.Text = "Bank Book"
        '
        'FrmBankPayments
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 685)
        Me.Controls.Add(Me.GrpButtons)
        Me.Controls.Add(Me.ssTabMain)
        Me.KeyPreview = True
        Me.Name = "FrmBankPayments"
        Me.Text = "Bank Payments"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ssTabMain.ResumeLayout(False)
        Me.ssTabDetails.ResumeLayout(False)
        Me.ssTabDetails.PerformLayout()
        Me.GrpFooter.ResumeLayout(False)
        Me.GrpFooter.PerformLayout()
        CType(Me.FlxBRBP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpMain.ResumeLayout(False)
        Me.GrpMain.PerformLayout()
        Me.ssTabList.ResumeLayout(False)
        CType(Me.FlxBRBPList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpButtons.ResumeLayout(False)
        Me.GrpButtons.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
