Partial Class FrmBankReceipts
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBankReceipts))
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
        Me.ToolTipBankReceipt = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtRemarks = New System.Windows.Forms.TextBox
        Me.cmbAccount = New IBISComboBox.IBISComboBox
        Me.DtpDocReversalDate = New System.Windows.Forms.DateTimePicker
        Me.DtpDocumentDate = New System.Windows.Forms.DateTimePicker
        Me.txtPayinslipNo = New System.Windows.Forms.TextBox
        Me.txtDocumentNumber = New System.Windows.Forms.TextBox
        Me.DtpChequeDate = New System.Windows.Forms.DateTimePicker
        Me.txtChequeNo = New System.Windows.Forms.TextBox
        Me.txtTotalAmount = New System.Windows.Forms.TextBox
        Me.txtDocumentAmount = New System.Windows.Forms.TextBox
        Me.cmbReceivedFrom = New IBISComboBox.IBISComboBox
        Me.cmbDrawnOnBank = New IBISComboBox.IBISComboBox
        Me.cmbBranchName = New IBISComboBox.IBISComboBox
        Me.cmbPayInSlip = New IBISComboBox.IBISComboBox
        Me.txtDrawnonBank = New System.Windows.Forms.TextBox
        Me.txtBranchName = New System.Windows.Forms.TextBox
        Me.txtReceivedFrom = New System.Windows.Forms.TextBox
        Me.txtExchangeRate = New System.Windows.Forms.TextBox
        Me.CmbLob = New IBISComboBox.IBISComboBox
        Me.cmdArap = New System.Windows.Forms.Button
        Me.txtAmount = New System.Windows.Forms.TextBox
        Me.txtDeductions = New System.Windows.Forms.TextBox
        Me.txtInvno = New System.Windows.Forms.TextBox
        Me.cmbAccountName = New IBISComboBox.IBISComboBox
        Me.lstBlankCheques = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
        Me.DtpPayinSlipDate = New System.Windows.Forms.DateTimePicker
        Me.flxBRBP = New AxMSFlexGridLib.AxMSFlexGrid
        Me.flxBRBPList = New AxMSFlexGridLib.AxMSFlexGrid
        Me.cmbCustCode = New IBISComboBox.IBISComboBox
        Me.TXTOVERDUEDAYS = New System.Windows.Forms.TextBox
        Me.DtpChqClearingDate = New System.Windows.Forms.DateTimePicker
        Me.DtReverseDate = New System.Windows.Forms.DateTimePicker
        Me.sstabMain = New System.Windows.Forms.TabControl
        Me.sstabDetails = New System.Windows.Forms.TabPage
        Me.GrpFooter = New System.Windows.Forms.GroupBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.GrpMain = New System.Windows.Forms.GroupBox
        Me.LblChqClearingDt = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.LblExchangeRate = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.cmdBlankCheques = New System.Windows.Forms.Button
        Me.cmdBank = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblChequeNoDate = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.ibisProdCategory = New System.Windows.Forms.Label
        Me.lblChequeReversal = New System.Windows.Forms.Label
        Me.lblSlipNo = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.sstabList = New System.Windows.Forms.TabPage
        Me.GrpBlankCheques = New System.Windows.Forms.GroupBox
        Me.cmdBCClose = New System.Windows.Forms.Button
        Me.grpReverseCheque = New System.Windows.Forms.GroupBox
        Me.RdblReverseWithDBNote = New System.Windows.Forms.RadioButton
        Me.RdblReversChq = New System.Windows.Forms.RadioButton
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmdRevChqCancel = New System.Windows.Forms.Button
        Me.cmdRevChqOK = New System.Windows.Forms.Button
        Me.cmbReason = New IBISComboBox.IBISComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.GrpButtons.SuspendLayout()
        CType(Me.flxBRBP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flxBRBPList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sstabMain.SuspendLayout()
        Me.sstabDetails.SuspendLayout()
        Me.GrpFooter.SuspendLayout()
        Me.GrpMain.SuspendLayout()
        Me.sstabList.SuspendLayout()
        Me.GrpBlankCheques.SuspendLayout()
        Me.grpReverseCheque.SuspendLayout()
        Me.SuspendLayout()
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
        Me.GrpButtons.Location = New System.Drawing.Point(6, 586)
        Me.GrpButtons.Name = "GrpButtons"
        Me.GrpButtons.Size = New System.Drawing.Size(1012, 48)
        Me.GrpButtons.TabIndex = 1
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
        Me.ToolTipBankReceipt.SetToolTip(Me.CmdDosPrint, "Print")
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(926, 16)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 7
        Me.ToolTipBankReceipt.SetToolTip(Me.CmdCancel, "Refresh/Cancel")
        '
        'CmdPrint
        '
        Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(902, 16)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdPrint.TabIndex = 6
        Me.ToolTipBankReceipt.SetToolTip(Me.CmdPrint, "Export To Excel")
        '
        'CmdFind
        '
        Me.CmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdFind.Image = CType(resources.GetObject("CmdFind.Image"), System.Drawing.Image)
        Me.CmdFind.Location = New System.Drawing.Point(878, 16)
        Me.CmdFind.Name = "CmdFind"
        Me.CmdFind.Size = New System.Drawing.Size(24, 24)
        Me.CmdFind.TabIndex = 5
        Me.ToolTipBankReceipt.SetToolTip(Me.CmdFind, "Find")
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(854, 16)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 4
        Me.ToolTipBankReceipt.SetToolTip(Me.CmdSave, "Save")
        '
        'CmdDelete
        '
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(830, 16)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(24, 24)
        Me.CmdDelete.TabIndex = 3
        Me.ToolTipBankReceipt.SetToolTip(Me.CmdDelete, "Delete")
        '
        'CmdEdit
        '
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(804, 16)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
        Me.CmdEdit.TabIndex = 2
        Me.ToolTipBankReceipt.SetToolTip(Me.CmdEdit, "Edit")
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
        Me.ToolTipBankReceipt.SetToolTip(Me.CmdAdd, "Add")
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
        Me.ToolTipBankReceipt.SetToolTip(Me.txtInformation, "Information Status")
        '
        'txtRemarks
        '
        Me.txtRemarks.BackColor = System.Drawing.Color.Bisque
        Me.txtRemarks.Location = New System.Drawing.Point(64, 12)
        Me.txtRemarks.MaxLength = 2000
        Me.txtRemarks.Multiline = True
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRemarks.Size = New System.Drawing.Size(704, 44)
        Me.txtRemarks.TabIndex = 21
        Me.ToolTipBankReceipt.SetToolTip(Me.txtRemarks, "Remarks")
        '
        'cmbAccount
        '
        Me.cmbAccount.BackColor = System.Drawing.Color.Bisque
        Me.cmbAccount.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fisso
        Me.cmbAccount.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbAccount.ColumnNum = 4
        Me.cmbAccount.ColumnWidth = "128;0;0;0"
        Me.cmbAccount.DisplayMember = "Text"
        Me.cmbAccount.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbAccount.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbAccount.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbAccount.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Autocomplete
        Me.cmbAccount.DropDownWidth = 128
        Me.cmbAccount.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbAccount.GridLineHorizontal = False
        Me.cmbAccount.GridLineVertical = False
        Me.cmbAccount.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbAccount.Location = New System.Drawing.Point(101, 38)
        Me.cmbAccount.ManagingFastMouseMoving = True
        Me.cmbAccount.ManagingFastMouseMovingInterval = 30
        Me.cmbAccount.Name = "cmbAccount"
        Me.cmbAccount.Size = New System.Drawing.Size(506, 21)
        Me.cmbAccount.TabIndex = 4
        Me.ToolTipBankReceipt.SetToolTip(Me.cmbAccount, "Bank Account Name")
        '
        'DtpDocReversalDate
        '
        Me.DtpDocReversalDate.CustomFormat = ""
        Me.DtpDocReversalDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpDocReversalDate.Location = New System.Drawing.Point(692, 13)
        Me.DtpDocReversalDate.Name = "DtpDocReversalDate"
        Me.DtpDocReversalDate.ShowCheckBox = True
        Me.DtpDocReversalDate.Size = New System.Drawing.Size(101, 20)
        Me.DtpDocReversalDate.TabIndex = 27
        Me.ToolTipBankReceipt.SetToolTip(Me.DtpDocReversalDate, "Cheque Bounce Date")
        '
        'DtpDocumentDate
        '
        Me.DtpDocumentDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpDocumentDate.Location = New System.Drawing.Point(216, 13)
        Me.DtpDocumentDate.Name = "DtpDocumentDate"
        Me.DtpDocumentDate.ShowCheckBox = True
        Me.DtpDocumentDate.Size = New System.Drawing.Size(99, 20)
        Me.DtpDocumentDate.TabIndex = 1
        Me.ToolTipBankReceipt.SetToolTip(Me.DtpDocumentDate, "Document Date")
        '
        'txtPayinslipNo
        '
        Me.txtPayinslipNo.BackColor = System.Drawing.Color.Bisque
        Me.txtPayinslipNo.Location = New System.Drawing.Point(423, 13)
        Me.txtPayinslipNo.MaxLength = 9
        Me.txtPayinslipNo.Name = "txtPayinslipNo"
        Me.txtPayinslipNo.Size = New System.Drawing.Size(79, 20)
        Me.txtPayinslipNo.TabIndex = 2
        Me.ToolTipBankReceipt.SetToolTip(Me.txtPayinslipNo, "Payin Slip No")
        '
        'txtDocumentNumber
        '
        Me.txtDocumentNumber.Location = New System.Drawing.Point(101, 12)
        Me.txtDocumentNumber.Name = "txtDocumentNumber"
        Me.txtDocumentNumber.Size = New System.Drawing.Size(111, 20)
        Me.txtDocumentNumber.TabIndex = 0
        Me.ToolTipBankReceipt.SetToolTip(Me.txtDocumentNumber, "Document No")
        '
        'DtpChequeDate
        '
        Me.DtpChequeDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpChequeDate.Location = New System.Drawing.Point(216, 90)
        Me.DtpChequeDate.Name = "DtpChequeDate"
        Me.DtpChequeDate.ShowCheckBox = True
        Me.DtpChequeDate.Size = New System.Drawing.Size(100, 20)
        Me.DtpChequeDate.TabIndex = 10
        Me.ToolTipBankReceipt.SetToolTip(Me.DtpChequeDate, "Cheque Date")
        '
        'txtChequeNo
        '
        Me.txtChequeNo.BackColor = System.Drawing.Color.Bisque
        Me.txtChequeNo.Location = New System.Drawing.Point(101, 90)
        Me.txtChequeNo.Name = "txtChequeNo"
        Me.txtChequeNo.Size = New System.Drawing.Size(111, 20)
        Me.txtChequeNo.TabIndex = 9
        Me.txtChequeNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipBankReceipt.SetToolTip(Me.txtChequeNo, "Cheque No")
        '
        'txtTotalAmount
        '
        Me.txtTotalAmount.BackColor = System.Drawing.Color.Bisque
        Me.txtTotalAmount.Location = New System.Drawing.Point(692, 114)
        Me.txtTotalAmount.MaxLength = 200
        Me.txtTotalAmount.Name = "txtTotalAmount"
        Me.txtTotalAmount.Size = New System.Drawing.Size(95, 20)
        Me.txtTotalAmount.TabIndex = 15
        Me.txtTotalAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipBankReceipt.SetToolTip(Me.txtTotalAmount, "Total Amount")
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
        Me.ToolTipBankReceipt.SetToolTip(Me.txtDocumentAmount, "Net Amount")
        '
        'cmbReceivedFrom
        '
        Me.cmbReceivedFrom.BackColor = System.Drawing.Color.Bisque
        Me.cmbReceivedFrom.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fisso
        Me.cmbReceivedFrom.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbReceivedFrom.ColumnNum = 4
        Me.cmbReceivedFrom.ColumnWidth = "280;0;0;100"
        Me.cmbReceivedFrom.DisplayMember = "Text"
        Me.cmbReceivedFrom.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbReceivedFrom.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbReceivedFrom.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbReceivedFrom.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Autocomplete
        Me.cmbReceivedFrom.DropDownWidth = 400
        Me.cmbReceivedFrom.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbReceivedFrom.GridLineHorizontal = True
        Me.cmbReceivedFrom.GridLineVertical = True
        Me.cmbReceivedFrom.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbReceivedFrom.Location = New System.Drawing.Point(216, 63)
        Me.cmbReceivedFrom.ManagingFastMouseMoving = True
        Me.cmbReceivedFrom.ManagingFastMouseMovingInterval = 30
        Me.cmbReceivedFrom.Name = "cmbReceivedFrom"
        Me.cmbReceivedFrom.Size = New System.Drawing.Size(391, 21)
        Me.cmbReceivedFrom.TabIndex = 7
        Me.ToolTipBankReceipt.SetToolTip(Me.cmbReceivedFrom, "Received From")
        '
        'cmbDrawnOnBank
        '
        Me.cmbDrawnOnBank.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fisso
        Me.cmbDrawnOnBank.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbDrawnOnBank.ColumnNum = 4
        Me.cmbDrawnOnBank.ColumnWidth = "128;0;0;0"
        Me.cmbDrawnOnBank.DisplayMember = "Text"
        Me.cmbDrawnOnBank.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbDrawnOnBank.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbDrawnOnBank.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbDrawnOnBank.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Autocomplete
        Me.cmbDrawnOnBank.DropDownWidth = 128
        Me.cmbDrawnOnBank.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbDrawnOnBank.GridLineHorizontal = False
        Me.cmbDrawnOnBank.GridLineVertical = False
        Me.cmbDrawnOnBank.Items.AddRange(New Object() {"-"})
        Me.cmbDrawnOnBank.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbDrawnOnBank.Location = New System.Drawing.Point(101, 115)
        Me.cmbDrawnOnBank.ManagingFastMouseMoving = True
        Me.cmbDrawnOnBank.ManagingFastMouseMovingInterval = 30
        Me.cmbDrawnOnBank.Name = "cmbDrawnOnBank"
        Me.cmbDrawnOnBank.Size = New System.Drawing.Size(214, 21)
        Me.cmbDrawnOnBank.TabIndex = 13
        Me.ToolTipBankReceipt.SetToolTip(Me.cmbDrawnOnBank, "Bank Drawn From")
        '
        'cmbBranchName
        '
        Me.cmbBranchName.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fisso
        Me.cmbBranchName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbBranchName.ColumnNum = 4
        Me.cmbBranchName.ColumnWidth = "128;0;0;0"
        Me.cmbBranchName.DisplayMember = "Text"
        Me.cmbBranchName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbBranchName.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbBranchName.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbBranchName.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Combo
        Me.cmbBranchName.DropDownWidth = 148
        Me.cmbBranchName.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbBranchName.GridLineHorizontal = False
        Me.cmbBranchName.GridLineVertical = False
        Me.cmbBranchName.Items.AddRange(New Object() {"-"})
        Me.cmbBranchName.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbBranchName.Location = New System.Drawing.Point(382, 115)
        Me.cmbBranchName.ManagingFastMouseMoving = True
        Me.cmbBranchName.ManagingFastMouseMovingInterval = 30
        Me.cmbBranchName.MaxLength = 100
        Me.cmbBranchName.Name = "cmbBranchName"
        Me.cmbBranchName.Size = New System.Drawing.Size(225, 21)
        Me.cmbBranchName.TabIndex = 14
        Me.ToolTipBankReceipt.SetToolTip(Me.cmbBranchName, "Branch")
        '
        'cmbPayInSlip
        '
        Me.cmbPayInSlip.BackColor = System.Drawing.Color.Bisque
        Me.cmbPayInSlip.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fisso
        Me.cmbPayInSlip.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbPayInSlip.ColumnNum = 4
        Me.cmbPayInSlip.ColumnWidth = "128;0;0;0"
        Me.cmbPayInSlip.DisplayMember = "Text"
        Me.cmbPayInSlip.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbPayInSlip.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbPayInSlip.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbPayInSlip.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Autocomplete
        Me.cmbPayInSlip.DropDownWidth = 128
        Me.cmbPayInSlip.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbPayInSlip.GridLineHorizontal = False
        Me.cmbPayInSlip.GridLineVertical = False
        Me.cmbPayInSlip.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbPayInSlip.Location = New System.Drawing.Point(383, 89)
        Me.cmbPayInSlip.ManagingFastMouseMoving = True
        Me.cmbPayInSlip.ManagingFastMouseMovingInterval = 30
        Me.cmbPayInSlip.Name = "cmbPayInSlip"
        Me.cmbPayInSlip.Size = New System.Drawing.Size(224, 21)
        Me.cmbPayInSlip.TabIndex = 11
        Me.ToolTipBankReceipt.SetToolTip(Me.cmbPayInSlip, "Payin Slip ")
        '
        'txtDrawnonBank
        '
        Me.txtDrawnonBank.Location = New System.Drawing.Point(107, 115)
        Me.txtDrawnonBank.Name = "txtDrawnonBank"
        Me.txtDrawnonBank.Size = New System.Drawing.Size(186, 20)
        Me.txtDrawnonBank.TabIndex = 22
        Me.ToolTipBankReceipt.SetToolTip(Me.txtDrawnonBank, "Document No")
        '
        'txtBranchName
        '
        Me.txtBranchName.Location = New System.Drawing.Point(384, 115)
        Me.txtBranchName.Name = "txtBranchName"
        Me.txtBranchName.Size = New System.Drawing.Size(219, 20)
        Me.txtBranchName.TabIndex = 23
        Me.ToolTipBankReceipt.SetToolTip(Me.txtBranchName, "Document No")
        '
        'txtReceivedFrom
        '
        Me.txtReceivedFrom.Location = New System.Drawing.Point(266, 64)
        Me.txtReceivedFrom.MaxLength = 200
        Me.txtReceivedFrom.Name = "txtReceivedFrom"
        Me.txtReceivedFrom.Size = New System.Drawing.Size(214, 20)
        Me.txtReceivedFrom.TabIndex = 6
        Me.ToolTipBankReceipt.SetToolTip(Me.txtReceivedFrom, "Reference No")
        '
        'txtExchangeRate
        '
        Me.txtExchangeRate.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.txtExchangeRate.Location = New System.Drawing.Point(959, 118)
        Me.txtExchangeRate.MaxLength = 200
        Me.txtExchangeRate.Name = "txtExchangeRate"
        Me.txtExchangeRate.Size = New System.Drawing.Size(28, 20)
        Me.txtExchangeRate.TabIndex = 55
        Me.ToolTipBankReceipt.SetToolTip(Me.txtExchangeRate, "Reference No")
        Me.txtExchangeRate.Visible = False
        '
        'CmbLob
        '
        Me.CmbLob.BackColor = System.Drawing.Color.Bisque
        Me.CmbLob.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fisso
        Me.CmbLob.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbLob.ColumnNum = 4
        Me.CmbLob.ColumnWidth = "125;50;0;0"
        Me.CmbLob.DisplayMember = "Text"
        Me.CmbLob.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbLob.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbLob.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbLob.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Autocomplete
        Me.CmbLob.DropDownWidth = 125
        Me.CmbLob.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbLob.GridLineHorizontal = True
        Me.CmbLob.GridLineVertical = True
        Me.CmbLob.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.CmbLob.Location = New System.Drawing.Point(51, 194)
        Me.CmbLob.ManagingFastMouseMoving = True
        Me.CmbLob.ManagingFastMouseMovingInterval = 30
        Me.CmbLob.Name = "CmbLob"
        Me.CmbLob.Size = New System.Drawing.Size(123, 21)
        Me.CmbLob.TabIndex = 2
        Me.ToolTipBankReceipt.SetToolTip(Me.CmbLob, "LOB Name")
        Me.CmbLob.Visible = False
        '
        'cmdArap
        '
        Me.cmdArap.Location = New System.Drawing.Point(596, 192)
        Me.cmdArap.Name = "cmdArap"
        Me.cmdArap.Size = New System.Drawing.Size(30, 23)
        Me.cmdArap.TabIndex = 7
        Me.cmdArap.Text = "--"
        Me.ToolTipBankReceipt.SetToolTip(Me.cmdArap, "ARAP")
        Me.cmdArap.Visible = False
        '
        'txtAmount
        '
        Me.txtAmount.BackColor = System.Drawing.Color.Bisque
        Me.txtAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAmount.Location = New System.Drawing.Point(364, 195)
        Me.txtAmount.MaxLength = 15
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(90, 20)
        Me.txtAmount.TabIndex = 4
        Me.txtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipBankReceipt.SetToolTip(Me.txtAmount, "Amount")
        Me.txtAmount.Visible = False
        '
        'txtDeductions
        '
        Me.txtDeductions.BackColor = System.Drawing.Color.Bisque
        Me.txtDeductions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDeductions.Location = New System.Drawing.Point(468, 195)
        Me.txtDeductions.MaxLength = 15
        Me.txtDeductions.Name = "txtDeductions"
        Me.txtDeductions.Size = New System.Drawing.Size(58, 20)
        Me.txtDeductions.TabIndex = 5
        Me.txtDeductions.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipBankReceipt.SetToolTip(Me.txtDeductions, "Deductions")
        Me.txtDeductions.Visible = False
        '
        'txtInvno
        '
        Me.txtInvno.BackColor = System.Drawing.Color.Bisque
        Me.txtInvno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtInvno.Location = New System.Drawing.Point(532, 195)
        Me.txtInvno.MaxLength = 10
        Me.txtInvno.Name = "txtInvno"
        Me.txtInvno.Size = New System.Drawing.Size(58, 20)
        Me.txtInvno.TabIndex = 6
        Me.txtInvno.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipBankReceipt.SetToolTip(Me.txtInvno, "Invoice No")
        Me.txtInvno.Visible = False
        '
        'cmbAccountName
        '
        Me.cmbAccountName.BackColor = System.Drawing.Color.Bisque
        Me.cmbAccountName.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fisso
        Me.cmbAccountName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbAccountName.ColumnNum = 4
        Me.cmbAccountName.ColumnWidth = "280;100;0;0"
        Me.cmbAccountName.DisplayMember = "Text"
        Me.cmbAccountName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbAccountName.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbAccountName.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbAccountName.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Autocomplete
        Me.cmbAccountName.DropDownWidth = 380
        Me.cmbAccountName.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbAccountName.GridLineHorizontal = True
        Me.cmbAccountName.GridLineVertical = True
        Me.cmbAccountName.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbAccountName.Location = New System.Drawing.Point(181, 194)
        Me.cmbAccountName.ManagingFastMouseMoving = True
        Me.cmbAccountName.ManagingFastMouseMovingInterval = 30
        Me.cmbAccountName.Name = "cmbAccountName"
        Me.cmbAccountName.Size = New System.Drawing.Size(166, 21)
        Me.cmbAccountName.TabIndex = 3
        Me.ToolTipBankReceipt.SetToolTip(Me.cmbAccountName, "Account Name")
        Me.cmbAccountName.Visible = False
        '
        'lstBlankCheques
        '
        Me.lstBlankCheques.CheckBoxes = True
        Me.lstBlankCheques.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8})
        Me.lstBlankCheques.FullRowSelect = True
        Me.lstBlankCheques.GridLines = True
        Me.lstBlankCheques.Location = New System.Drawing.Point(7, 20)
        Me.lstBlankCheques.MultiSelect = False
        Me.lstBlankCheques.Name = "lstBlankCheques"
        Me.lstBlankCheques.Size = New System.Drawing.Size(1001, 408)
        Me.lstBlankCheques.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lstBlankCheques.TabIndex = 40
        Me.ToolTipBankReceipt.SetToolTip(Me.lstBlankCheques, "Blank Cheque Details")
        Me.lstBlankCheques.UseCompatibleStateImageBehavior = False
        Me.lstBlankCheques.View = System.Windows.Forms.View.List
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Cheque No"
        Me.ColumnHeader1.Width = 100
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Doc Id"
        Me.ColumnHeader2.Width = 0
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Bank Name"
        Me.ColumnHeader3.Width = 200
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Bank Branch"
        Me.ColumnHeader4.Width = 200
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Acc No"
        Me.ColumnHeader5.Width = 100
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "PaySlip No"
        Me.ColumnHeader6.Width = 100
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Cheque Amount"
        Me.ColumnHeader7.Width = 150
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Cheque Date"
        Me.ColumnHeader8.Width = 100
        '
        'DtpPayinSlipDate
        '
        Me.DtpPayinSlipDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpPayinSlipDate.Location = New System.Drawing.Point(507, 13)
        Me.DtpPayinSlipDate.Name = "DtpPayinSlipDate"
        Me.DtpPayinSlipDate.ShowCheckBox = True
        Me.DtpPayinSlipDate.Size = New System.Drawing.Size(100, 20)
        Me.DtpPayinSlipDate.TabIndex = 3
        Me.ToolTipBankReceipt.SetToolTip(Me.DtpPayinSlipDate, "Cheque Date")
        Me.DtpPayinSlipDate.Value = New Date(2007, 3, 15, 0, 0, 0, 0)
        '
        'flxBRBP
        '
        Me.flxBRBP.Location = New System.Drawing.Point(8, 150)
        Me.flxBRBP.Name = "flxBRBP"
        Me.flxBRBP.OcxState = CType(resources.GetObject("flxBRBP.OcxState"), System.Windows.Forms.AxHost.State)
        Me.flxBRBP.Size = New System.Drawing.Size(992, 326)
        Me.flxBRBP.TabIndex = 1
        Me.ToolTipBankReceipt.SetToolTip(Me.flxBRBP, "Bank Receipt Details")
        '
        'flxBRBPList
        '
        Me.flxBRBPList.Location = New System.Drawing.Point(7, 5)
        Me.flxBRBPList.Name = "flxBRBPList"
        Me.flxBRBPList.OcxState = CType(resources.GetObject("flxBRBPList.OcxState"), System.Windows.Forms.AxHost.State)
        Me.flxBRBPList.Size = New System.Drawing.Size(995, 539)
        Me.flxBRBPList.TabIndex = 2
        Me.ToolTipBankReceipt.SetToolTip(Me.flxBRBPList, "Bank Receipt Details")
        '
        'cmbCustCode
        '
        Me.cmbCustCode.BackColor = System.Drawing.Color.Bisque
        Me.cmbCustCode.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fisso
        Me.cmbCustCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbCustCode.ColumnNum = 4
        Me.cmbCustCode.ColumnWidth = "111;0;0;0"
        Me.cmbCustCode.DisplayMember = "Text"
        Me.cmbCustCode.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbCustCode.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbCustCode.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbCustCode.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Autocomplete
        Me.cmbCustCode.DropDownWidth = 131
        Me.cmbCustCode.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbCustCode.GridLineHorizontal = True
        Me.cmbCustCode.GridLineVertical = True
        Me.cmbCustCode.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbCustCode.Location = New System.Drawing.Point(101, 64)
        Me.cmbCustCode.ManagingFastMouseMoving = True
        Me.cmbCustCode.ManagingFastMouseMovingInterval = 30
        Me.cmbCustCode.Name = "cmbCustCode"
        Me.cmbCustCode.Size = New System.Drawing.Size(111, 21)
        Me.cmbCustCode.TabIndex = 5
        Me.ToolTipBankReceipt.SetToolTip(Me.cmbCustCode, "Received From")
        '
        'TXTOVERDUEDAYS
        '
        Me.TXTOVERDUEDAYS.BackColor = System.Drawing.Color.Bisque
        Me.TXTOVERDUEDAYS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXTOVERDUEDAYS.Location = New System.Drawing.Point(692, 63)
        Me.TXTOVERDUEDAYS.MaxLength = 15
        Me.TXTOVERDUEDAYS.Name = "TXTOVERDUEDAYS"
        Me.TXTOVERDUEDAYS.Size = New System.Drawing.Size(58, 20)
        Me.TXTOVERDUEDAYS.TabIndex = 56
        Me.TXTOVERDUEDAYS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipBankReceipt.SetToolTip(Me.TXTOVERDUEDAYS, "Deductions")
        Me.TXTOVERDUEDAYS.Visible = False
        '
        'DtpChqClearingDate
        '
        Me.DtpChqClearingDate.CustomFormat = ""
        Me.DtpChqClearingDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpChqClearingDate.Location = New System.Drawing.Point(693, 39)
        Me.DtpChqClearingDate.Name = "DtpChqClearingDate"
        Me.DtpChqClearingDate.ShowCheckBox = True
        Me.DtpChqClearingDate.Size = New System.Drawing.Size(101, 20)
        Me.DtpChqClearingDate.TabIndex = 59
        Me.ToolTipBankReceipt.SetToolTip(Me.DtpChqClearingDate, "Cheque Bounce Date")
        '
        'DtReverseDate
        '
        Me.DtReverseDate.CustomFormat = ""
        Me.DtReverseDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtReverseDate.Location = New System.Drawing.Point(93, 73)
        Me.DtReverseDate.Name = "DtReverseDate"
        Me.DtReverseDate.ShowCheckBox = True
        Me.DtReverseDate.Size = New System.Drawing.Size(101, 20)
        Me.DtReverseDate.TabIndex = 29
        Me.ToolTipBankReceipt.SetToolTip(Me.DtReverseDate, "Cheque Bounce Date")
        '
        'sstabMain
        '
        Me.sstabMain.Controls.Add(Me.sstabDetails)
        Me.sstabMain.Controls.Add(Me.sstabList)
        Me.sstabMain.Location = New System.Drawing.Point(4, 4)
        Me.sstabMain.Name = "sstabMain"
        Me.sstabMain.SelectedIndex = 0
        Me.sstabMain.Size = New System.Drawing.Size(1012, 577)
        Me.sstabMain.TabIndex = 0
        '
        'sstabDetails
        '
        Me.sstabDetails.Controls.Add(Me.CmbLob)
        Me.sstabDetails.Controls.Add(Me.cmdArap)
        Me.sstabDetails.Controls.Add(Me.txtAmount)
        Me.sstabDetails.Controls.Add(Me.txtDeductions)
        Me.sstabDetails.Controls.Add(Me.txtInvno)
        Me.sstabDetails.Controls.Add(Me.cmbAccountName)
        Me.sstabDetails.Controls.Add(Me.GrpFooter)
        Me.sstabDetails.Controls.Add(Me.flxBRBP)
        Me.sstabDetails.Controls.Add(Me.GrpMain)
        Me.sstabDetails.Location = New System.Drawing.Point(4, 22)
        Me.sstabDetails.Name = "sstabDetails"
        Me.sstabDetails.Size = New System.Drawing.Size(1004, 551)
        Me.sstabDetails.TabIndex = 0
        Me.sstabDetails.Text = "Details"
        '
        'GrpFooter
        '
        Me.GrpFooter.Controls.Add(Me.txtDocumentAmount)
        Me.GrpFooter.Controls.Add(Me.Label14)
        Me.GrpFooter.Controls.Add(Me.txtRemarks)
        Me.GrpFooter.Controls.Add(Me.Label13)
        Me.GrpFooter.Location = New System.Drawing.Point(8, 484)
        Me.GrpFooter.Name = "GrpFooter"
        Me.GrpFooter.Size = New System.Drawing.Size(992, 60)
        Me.GrpFooter.TabIndex = 2
        Me.GrpFooter.TabStop = False
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(768, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(88, 16)
        Me.Label14.TabIndex = 24
        Me.Label14.Text = "Net Amount (Rs)"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(9, 14)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 16)
        Me.Label13.TabIndex = 22
        Me.Label13.Text = "Remarks"
        '
        'GrpMain
        '
        Me.GrpMain.Controls.Add(Me.DtpChqClearingDate)
        Me.GrpMain.Controls.Add(Me.LblChqClearingDt)
        Me.GrpMain.Controls.Add(Me.TXTOVERDUEDAYS)
        Me.GrpMain.Controls.Add(Me.cmbCustCode)
        Me.GrpMain.Controls.Add(Me.Label3)
        Me.GrpMain.Controls.Add(Me.DtpPayinSlipDate)
        Me.GrpMain.Controls.Add(Me.LblExchangeRate)
        Me.GrpMain.Controls.Add(Me.txtExchangeRate)
        Me.GrpMain.Controls.Add(Me.cmbReceivedFrom)
        Me.GrpMain.Controls.Add(Me.txtReceivedFrom)
        Me.GrpMain.Controls.Add(Me.cmbBranchName)
        Me.GrpMain.Controls.Add(Me.txtBranchName)
        Me.GrpMain.Controls.Add(Me.cmbDrawnOnBank)
        Me.GrpMain.Controls.Add(Me.txtDrawnonBank)
        Me.GrpMain.Controls.Add(Me.cmbPayInSlip)
        Me.GrpMain.Controls.Add(Me.Label11)
        Me.GrpMain.Controls.Add(Me.txtTotalAmount)
        Me.GrpMain.Controls.Add(Me.cmdBlankCheques)
        Me.GrpMain.Controls.Add(Me.cmdBank)
        Me.GrpMain.Controls.Add(Me.Label7)
        Me.GrpMain.Controls.Add(Me.Label6)
        Me.GrpMain.Controls.Add(Me.Label5)
        Me.GrpMain.Controls.Add(Me.DtpChequeDate)
        Me.GrpMain.Controls.Add(Me.txtChequeNo)
        Me.GrpMain.Controls.Add(Me.lblChequeNoDate)
        Me.GrpMain.Controls.Add(Me.cmbAccount)
        Me.GrpMain.Controls.Add(Me.Label2)
        Me.GrpMain.Controls.Add(Me.ibisProdCategory)
        Me.GrpMain.Controls.Add(Me.lblChequeReversal)
        Me.GrpMain.Controls.Add(Me.DtpDocReversalDate)
        Me.GrpMain.Controls.Add(Me.DtpDocumentDate)
        Me.GrpMain.Controls.Add(Me.lblSlipNo)
        Me.GrpMain.Controls.Add(Me.txtPayinslipNo)
        Me.GrpMain.Controls.Add(Me.txtDocumentNumber)
        Me.GrpMain.Controls.Add(Me.Label1)
        Me.GrpMain.Location = New System.Drawing.Point(7, 2)
        Me.GrpMain.Name = "GrpMain"
        Me.GrpMain.Size = New System.Drawing.Size(993, 142)
        Me.GrpMain.TabIndex = 0
        Me.GrpMain.TabStop = False
        '
        'LblChqClearingDt
        '
        Me.LblChqClearingDt.AutoSize = True
        Me.LblChqClearingDt.Location = New System.Drawing.Point(609, 42)
        Me.LblChqClearingDt.Name = "LblChqClearingDt"
        Me.LblChqClearingDt.Size = New System.Drawing.Size(81, 13)
        Me.LblChqClearingDt.TabIndex = 58
        Me.LblChqClearingDt.Text = "Chq Clearing Dt"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(698, 93)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Payin Slip Date"
        Me.Label3.Visible = False
        '
        'LblExchangeRate
        '
        Me.LblExchangeRate.AutoSize = True
        Me.LblExchangeRate.Location = New System.Drawing.Point(906, 72)
        Me.LblExchangeRate.Name = "LblExchangeRate"
        Me.LblExchangeRate.Size = New System.Drawing.Size(81, 13)
        Me.LblExchangeRate.TabIndex = 1
        Me.LblExchangeRate.Text = "Exchange Rate"
        Me.LblExchangeRate.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(612, 117)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(70, 13)
        Me.Label11.TabIndex = 24
        Me.Label11.Text = "Total Amount"
        '
        'cmdBlankCheques
        '
        Me.cmdBlankCheques.Location = New System.Drawing.Point(613, 65)
        Me.cmdBlankCheques.Name = "cmdBlankCheques"
        Me.cmdBlankCheques.Size = New System.Drawing.Size(62, 20)
        Me.cmdBlankCheques.TabIndex = 8
        Me.cmdBlankCheques.Text = "BC"
        '
        'cmdBank
        '
        Me.cmdBank.Location = New System.Drawing.Point(613, 90)
        Me.cmdBank.Name = "cmdBank"
        Me.cmdBank.Size = New System.Drawing.Size(62, 20)
        Me.cmdBank.TabIndex = 12
        Me.cmdBank.Text = "New"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(317, 118)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 13)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Branch"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(4, 120)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(81, 13)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "Drawn on Bank"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(317, 94)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Payin Slip"
        '
        'lblChequeNoDate
        '
        Me.lblChequeNoDate.AutoSize = True
        Me.lblChequeNoDate.Location = New System.Drawing.Point(5, 95)
        Me.lblChequeNoDate.Name = "lblChequeNoDate"
        Me.lblChequeNoDate.Size = New System.Drawing.Size(95, 13)
        Me.lblChequeNoDate.TabIndex = 10
        Me.lblChequeNoDate.Text = "Cheque No / Date"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Received From"
        '
        'ibisProdCategory
        '
        Me.ibisProdCategory.AutoSize = True
        Me.ibisProdCategory.Location = New System.Drawing.Point(6, 40)
        Me.ibisProdCategory.Name = "ibisProdCategory"
        Me.ibisProdCategory.Size = New System.Drawing.Size(60, 13)
        Me.ibisProdCategory.TabIndex = 4
        Me.ibisProdCategory.Text = "Bank Book"
        '
        'lblChequeReversal
        '
        Me.lblChequeReversal.AutoSize = True
        Me.lblChequeReversal.Location = New System.Drawing.Point(610, 15)
        Me.lblChequeReversal.Name = "lblChequeReversal"
        Me.lblChequeReversal.Size = New System.Drawing.Size(80, 13)
        Me.lblChequeReversal.TabIndex = 26
        Me.lblChequeReversal.Text = "Chq Bounce Dt"
        '
        'lblSlipNo
        '
        Me.lblSlipNo.AutoSize = True
        Me.lblSlipNo.Location = New System.Drawing.Point(315, 16)
        Me.lblSlipNo.Name = "lblSlipNo"
        Me.lblSlipNo.Size = New System.Drawing.Size(104, 13)
        Me.lblSlipNo.TabIndex = 16
        Me.lblSlipNo.Text = "Payin Slip No / Date"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Doc No / Date"
        '
        'sstabList
        '
        Me.sstabList.Controls.Add(Me.flxBRBPList)
        Me.sstabList.Location = New System.Drawing.Point(4, 22)
        Me.sstabList.Name = "sstabList"
        Me.sstabList.Size = New System.Drawing.Size(1004, 551)
        Me.sstabList.TabIndex = 1
        Me.sstabList.Text = "List"
        Me.sstabList.Visible = False
        '
        'GrpBlankCheques
        '
        Me.GrpBlankCheques.Controls.Add(Me.lstBlankCheques)
        Me.GrpBlankCheques.Controls.Add(Me.cmdBCClose)
        Me.GrpBlankCheques.Location = New System.Drawing.Point(0, 640)
        Me.GrpBlankCheques.Name = "GrpBlankCheques"
        Me.GrpBlankCheques.Size = New System.Drawing.Size(1015, 473)
        Me.GrpBlankCheques.TabIndex = 21
        Me.GrpBlankCheques.TabStop = False
        '
        'cmdBCClose
        '
        Me.cmdBCClose.Location = New System.Drawing.Point(906, 434)
        Me.cmdBCClose.Name = "cmdBCClose"
        Me.cmdBCClose.Size = New System.Drawing.Size(80, 28)
        Me.cmdBCClose.TabIndex = 39
        Me.cmdBCClose.Text = "Ok"
        '
        'grpReverseCheque
        '
        Me.grpReverseCheque.Controls.Add(Me.RdblReverseWithDBNote)
        Me.grpReverseCheque.Controls.Add(Me.RdblReversChq)
        Me.grpReverseCheque.Controls.Add(Me.Label4)
        Me.grpReverseCheque.Controls.Add(Me.DtReverseDate)
        Me.grpReverseCheque.Controls.Add(Me.cmdRevChqCancel)
        Me.grpReverseCheque.Controls.Add(Me.cmdRevChqOK)
        Me.grpReverseCheque.Controls.Add(Me.cmbReason)
        Me.grpReverseCheque.Controls.Add(Me.Label12)
        Me.grpReverseCheque.Location = New System.Drawing.Point(356, 292)
        Me.grpReverseCheque.Name = "grpReverseCheque"
        Me.grpReverseCheque.Size = New System.Drawing.Size(341, 181)
        Me.grpReverseCheque.TabIndex = 96
        Me.grpReverseCheque.TabStop = False
        Me.grpReverseCheque.Text = "Reverse Cheque"
        Me.grpReverseCheque.Visible = False
        '
        'RdblReverseWithDBNote
        '
        Me.RdblReverseWithDBNote.AutoSize = True
        Me.RdblReverseWithDBNote.Location = New System.Drawing.Point(149, 111)
        Me.RdblReverseWithDBNote.Name = "RdblReverseWithDBNote"
        Me.RdblReverseWithDBNote.Size = New System.Drawing.Size(184, 17)
        Me.RdblReverseWithDBNote.TabIndex = 31
        Me.RdblReverseWithDBNote.TabStop = True
        Me.RdblReverseWithDBNote.Text = "Cheque Reverse With Debit Note"
        Me.RdblReverseWithDBNote.UseVisualStyleBackColor = True
        '
        'RdblReversChq
        '
        Me.RdblReversChq.AutoSize = True
        Me.RdblReversChq.Location = New System.Drawing.Point(16, 111)
        Me.RdblReversChq.Name = "RdblReversChq"
        Me.RdblReversChq.Size = New System.Drawing.Size(132, 17)
        Me.RdblReversChq.TabIndex = 30
        Me.RdblReversChq.TabStop = True
        Me.RdblReversChq.Text = "Cheque Reverse  Only"
        Me.RdblReversChq.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(75, 13)
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "Reversal Date"
        '
        'cmdRevChqCancel
        '
        Me.cmdRevChqCancel.Location = New System.Drawing.Point(175, 139)
        Me.cmdRevChqCancel.Name = "cmdRevChqCancel"
        Me.cmdRevChqCancel.Size = New System.Drawing.Size(75, 25)
        Me.cmdRevChqCancel.TabIndex = 11
        Me.cmdRevChqCancel.Text = "Cancel"
        Me.cmdRevChqCancel.UseVisualStyleBackColor = True
        '
        'cmdRevChqOK
        '
        Me.cmdRevChqOK.Location = New System.Drawing.Point(79, 139)
        Me.cmdRevChqOK.Name = "cmdRevChqOK"
        Me.cmdRevChqOK.Size = New System.Drawing.Size(75, 25)
        Me.cmdRevChqOK.TabIndex = 10
        Me.cmdRevChqOK.Text = "OK"
        Me.cmdRevChqOK.UseVisualStyleBackColor = True
        '
        'cmbReason
        '
        Me.cmbReason.BackColor = System.Drawing.Color.Bisque
        Me.cmbReason.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fisso
        Me.cmbReason.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbReason.ColumnNum = 4
        Me.cmbReason.ColumnWidth = "304;0;0;0"
        Me.cmbReason.DisplayMember = "Text"
        Me.cmbReason.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbReason.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbReason.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbReason.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Autocomplete
        Me.cmbReason.DropDownWidth = 250
        Me.cmbReason.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbReason.GridLineHorizontal = True
        Me.cmbReason.GridLineVertical = True
        Me.cmbReason.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbReason.Location = New System.Drawing.Point(12, 40)
        Me.cmbReason.ManagingFastMouseMoving = True
        Me.cmbReason.ManagingFastMouseMovingInterval = 30
        Me.cmbReason.Name = "cmbReason"
        Me.cmbReason.Size = New System.Drawing.Size(321, 21)
        Me.cmbReason.TabIndex = 9
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(12, 21)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(169, 13)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Please select a reason for reversal"
        '
        'FrmBankReceipts
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1012, 685)
        Me.Controls.Add(Me.grpReverseCheque)
        Me.Controls.Add(Me.GrpBlankCheques)
        Me.Controls.Add(Me.sstabMain)
        Me.Controls.Add(Me.GrpButtons)
        Me.KeyPreview = True
        Me.Name = "FrmBankReceipts"
        Me.Text = "Bank Receipt"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GrpButtons.ResumeLayout(False)
        Me.GrpButtons.PerformLayout()
        CType(Me.flxBRBP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flxBRBPList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sstabMain.ResumeLayout(False)
        Me.sstabDetails.ResumeLayout(False)
        Me.sstabDetails.PerformLayout()
        Me.GrpFooter.ResumeLayout(False)
        Me.GrpFooter.PerformLayout()
        Me.GrpMain.ResumeLayout(False)
        Me.GrpMain.PerformLayout()
        Me.sstabList.ResumeLayout(False)
        Me.GrpBlankCheques.ResumeLayout(False)
        Me.grpReverseCheque.ResumeLayout(False)
        Me.grpReverseCheque.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
