Partial Public Class FrmBlankCheques
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBlankCheques))
        Me.tabChequeDetails = New System.Windows.Forms.TabControl
        Me.sstabDetails = New System.Windows.Forms.TabPage
        Me.GrpMain = New System.Windows.Forms.GroupBox
        Me.cmbLob = New IBISComboBox.IBISComboBox
        Me.DtpExpDate = New System.Windows.Forms.DateTimePicker
        Me.cmbAccountCode = New IBISComboBox.IBISComboBox
        Me.fraPayinSlip = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdClearDetails = New System.Windows.Forms.Button
        Me.cmbPayinslip = New IBISComboBox.IBISComboBox
        Me.chkNewBank = New System.Windows.Forms.CheckBox
        Me.TxtRemarks = New System.Windows.Forms.TextBox
        Me.DtpChequeDate = New System.Windows.Forms.DateTimePicker
        Me.cmbBankName = New IBISComboBox.IBISComboBox
        Me.txtChequeAmount = New System.Windows.Forms.TextBox
        Me.txtAccountNo = New System.Windows.Forms.TextBox
        Me.txtBranchName = New System.Windows.Forms.TextBox
        Me.txtBankName = New System.Windows.Forms.TextBox
        Me.txtChqNo = New System.Windows.Forms.TextBox
        Me.flxChequeDetails = New AxMSFlexGridLib.AxMSFlexGrid
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbAccountName = New IBISComboBox.IBISComboBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.CndDosPrint = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdPrint = New System.Windows.Forms.Button
        Me.CmdFind = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.ToolTipBlankCheque = New System.Windows.Forms.ToolTip(Me.components)
        Me.tabChequeDetails.SuspendLayout()
        Me.sstabDetails.SuspendLayout()
        Me.GrpMain.SuspendLayout()
        Me.fraPayinSlip.SuspendLayout()
        CType(Me.flxChequeDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabChequeDetails
        '
        Me.tabChequeDetails.Controls.Add(Me.sstabDetails)
        Me.tabChequeDetails.Location = New System.Drawing.Point(6, 8)
        Me.tabChequeDetails.Name = "tabChequeDetails"
        Me.tabChequeDetails.SelectedIndex = 0
        Me.tabChequeDetails.Size = New System.Drawing.Size(883, 560)
        Me.tabChequeDetails.TabIndex = 0
        '
        'sstabDetails
        '
        Me.sstabDetails.Controls.Add(Me.GrpMain)
        Me.sstabDetails.Location = New System.Drawing.Point(4, 22)
        Me.sstabDetails.Name = "sstabDetails"
        Me.sstabDetails.Size = New System.Drawing.Size(875, 534)
        Me.sstabDetails.TabIndex = 0
        Me.sstabDetails.Text = "Details"
        '
        'GrpMain
        '
        Me.GrpMain.Controls.Add(Me.cmbLob)
        Me.GrpMain.Controls.Add(Me.DtpExpDate)
        Me.GrpMain.Controls.Add(Me.cmbAccountCode)
        Me.GrpMain.Controls.Add(Me.fraPayinSlip)
        Me.GrpMain.Controls.Add(Me.TxtRemarks)
        Me.GrpMain.Controls.Add(Me.DtpChequeDate)
        Me.GrpMain.Controls.Add(Me.cmbBankName)
        Me.GrpMain.Controls.Add(Me.txtChequeAmount)
        Me.GrpMain.Controls.Add(Me.txtAccountNo)
        Me.GrpMain.Controls.Add(Me.txtBranchName)
        Me.GrpMain.Controls.Add(Me.txtBankName)
        Me.GrpMain.Controls.Add(Me.txtChqNo)
        Me.GrpMain.Controls.Add(Me.flxChequeDetails)
        Me.GrpMain.Controls.Add(Me.Label2)
        Me.GrpMain.Controls.Add(Me.cmbAccountName)
        Me.GrpMain.Location = New System.Drawing.Point(0, 0)
        Me.GrpMain.Name = "GrpMain"
        Me.GrpMain.Size = New System.Drawing.Size(867, 528)
        Me.GrpMain.TabIndex = 0
        Me.GrpMain.TabStop = False
        '
        'cmbLob
        '
        CType(Me.cmbLob, System.Windows.Forms.ComboBox).BackColor = System.Drawing.SystemColors.Window
        Me.cmbLob.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Sunken_singolo
        Me.cmbLob.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbLob.ColumnNum = 4
        Me.cmbLob.ColumnWidth = "120;0;0;0"
        CType(Me.cmbLob, System.Windows.Forms.ListControl).DisplayMember = "Text"
        CType(Me.cmbLob, System.Windows.Forms.ComboBox).DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbLob.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbLob.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbLob.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Stile_4
        CType(Me.cmbLob, System.Windows.Forms.ComboBox).DropDownWidth = 100
        Me.cmbLob.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbLob.GridLineHorizontal = True
        Me.cmbLob.GridLineVertical = True
        Me.cmbLob.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbLob.Location = New System.Drawing.Point(27, 133)
        Me.cmbLob.ManagingFastMouseMoving = True
        Me.cmbLob.ManagingFastMouseMovingInterval = 30
        CType(Me.cmbLob, System.Windows.Forms.Control).Name = "cmbLob"
        Me.cmbLob.Size = New System.Drawing.Size(121, 21)
        CType(Me.cmbLob, System.Windows.Forms.Control).TabIndex = 4
        CType(Me.cmbLob, System.Windows.Forms.Control).Tag = ""
        Me.ToolTipBlankCheque.SetToolTip(CType(Me.cmbLob, System.Windows.Forms.Control), "Bank Name")
        CType(Me.cmbLob, System.Windows.Forms.Control).Visible = False
        '
        'DtpExpDate
        '
        Me.DtpExpDate.CustomFormat = "dd/MM/yyyy"
        Me.DtpExpDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpExpDate.Location = New System.Drawing.Point(88, 333)
        Me.DtpExpDate.Name = "DtpExpDate"
        Me.DtpExpDate.Size = New System.Drawing.Size(88, 20)
        Me.DtpExpDate.TabIndex = 7
        Me.ToolTipBlankCheque.SetToolTip(Me.DtpExpDate, "Expected Date")
        Me.DtpExpDate.Visible = False
        '
        'cmbAccountCode
        '
        CType(Me.cmbAccountCode, System.Windows.Forms.ComboBox).BackColor = System.Drawing.SystemColors.Window
        Me.cmbAccountCode.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Sunken_singolo
        Me.cmbAccountCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbAccountCode.ColumnNum = 4
        Me.cmbAccountCode.ColumnWidth = "136;0;0;0"
        CType(Me.cmbAccountCode, System.Windows.Forms.ListControl).DisplayMember = "Text"
        CType(Me.cmbAccountCode, System.Windows.Forms.ComboBox).DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbAccountCode.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbAccountCode.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbAccountCode.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Stile_4
        CType(Me.cmbAccountCode, System.Windows.Forms.ComboBox).DropDownWidth = 156
        Me.cmbAccountCode.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbAccountCode.GridLineHorizontal = True
        Me.cmbAccountCode.GridLineVertical = True
        Me.cmbAccountCode.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbAccountCode.Location = New System.Drawing.Point(127, 18)
        Me.cmbAccountCode.ManagingFastMouseMoving = True
        Me.cmbAccountCode.ManagingFastMouseMovingInterval = 30
        CType(Me.cmbAccountCode, System.Windows.Forms.Control).Name = "cmbAccountCode"
        Me.cmbAccountCode.Size = New System.Drawing.Size(136, 21)
        CType(Me.cmbAccountCode, System.Windows.Forms.Control).TabIndex = 1
        CType(Me.cmbAccountCode, System.Windows.Forms.Control).Tag = "SndTransporter.LOC_ID"
        Me.ToolTipBlankCheque.SetToolTip(CType(Me.cmbAccountCode, System.Windows.Forms.Control), "Customer Code/Name")
        '
        'fraPayinSlip
        '
        Me.fraPayinSlip.Controls.Add(Me.Label1)
        Me.fraPayinSlip.Controls.Add(Me.cmdClearDetails)
        Me.fraPayinSlip.Controls.Add(Me.cmbPayinslip)
        Me.fraPayinSlip.Controls.Add(Me.chkNewBank)
        Me.fraPayinSlip.Location = New System.Drawing.Point(8, 47)
        Me.fraPayinSlip.Name = "fraPayinSlip"
        Me.fraPayinSlip.Size = New System.Drawing.Size(507, 24)
        Me.fraPayinSlip.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(1, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 13)
        Me.Label1.TabIndex = 36
        Me.Label1.Text = "Payin-Slip Type"
        '
        'cmdClearDetails
        '
        Me.cmdClearDetails.Location = New System.Drawing.Point(344, 0)
        Me.cmdClearDetails.Name = "cmdClearDetails"
        Me.cmdClearDetails.Size = New System.Drawing.Size(84, 23)
        Me.cmdClearDetails.TabIndex = 5
        Me.cmdClearDetails.Text = "Clear Details"
        Me.ToolTipBlankCheque.SetToolTip(Me.cmdClearDetails, "Clear Details")
        '
        'cmbPayinslip
        '
        CType(Me.cmbPayinslip, System.Windows.Forms.ComboBox).BackColor = System.Drawing.SystemColors.Window
        Me.cmbPayinslip.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Sunken_singolo
        Me.cmbPayinslip.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbPayinslip.ColumnNum = 4
        Me.cmbPayinslip.ColumnWidth = "220;100;0;0"
        CType(Me.cmbPayinslip, System.Windows.Forms.ListControl).DisplayMember = "Text"
        CType(Me.cmbPayinslip, System.Windows.Forms.ComboBox).DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbPayinslip.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbPayinslip.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbPayinslip.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Stile_4
        CType(Me.cmbPayinslip, System.Windows.Forms.ComboBox).DropDownWidth = 136
        Me.cmbPayinslip.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbPayinslip.GridLineHorizontal = True
        Me.cmbPayinslip.GridLineVertical = True
        Me.cmbPayinslip.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbPayinslip.Location = New System.Drawing.Point(118, 0)
        Me.cmbPayinslip.ManagingFastMouseMoving = True
        Me.cmbPayinslip.ManagingFastMouseMovingInterval = 30
        CType(Me.cmbPayinslip, System.Windows.Forms.Control).Name = "cmbPayinslip"
        Me.cmbPayinslip.Size = New System.Drawing.Size(136, 21)
        CType(Me.cmbPayinslip, System.Windows.Forms.Control).TabIndex = 3
        CType(Me.cmbPayinslip, System.Windows.Forms.Control).Tag = "SndTransporter.LOC_ID"
        Me.ToolTipBlankCheque.SetToolTip(CType(Me.cmbPayinslip, System.Windows.Forms.Control), "Payin-Slip Type")
        '
        'chkNewBank
        '
        Me.chkNewBank.Location = New System.Drawing.Point(261, 0)
        Me.chkNewBank.Name = "chkNewBank"
        Me.chkNewBank.Size = New System.Drawing.Size(81, 24)
        Me.chkNewBank.TabIndex = 4
        Me.chkNewBank.Text = "New Bank"
        '
        'TxtRemarks
        '
        Me.TxtRemarks.Location = New System.Drawing.Point(136, 255)
        Me.TxtRemarks.Name = "TxtRemarks"
        Me.TxtRemarks.Size = New System.Drawing.Size(314, 20)
        Me.TxtRemarks.TabIndex = 14
        '
        'DtpChequeDate
        '
        Me.DtpChequeDate.CustomFormat = "dd/MM/yyyy"
        Me.DtpChequeDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpChequeDate.Location = New System.Drawing.Point(88, 296)
        Me.DtpChequeDate.Name = "DtpChequeDate"
        Me.DtpChequeDate.Size = New System.Drawing.Size(88, 20)
        Me.DtpChequeDate.TabIndex = 6
        Me.ToolTipBlankCheque.SetToolTip(Me.DtpChequeDate, "Cheque Date")
        '
        'cmbBankName
        '
        CType(Me.cmbBankName, System.Windows.Forms.ComboBox).BackColor = System.Drawing.SystemColors.Window
        Me.cmbBankName.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Sunken_singolo
        Me.cmbBankName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbBankName.ColumnNum = 4
        Me.cmbBankName.ColumnWidth = "120;0;0;0"
        CType(Me.cmbBankName, System.Windows.Forms.ListControl).DisplayMember = "Text"
        CType(Me.cmbBankName, System.Windows.Forms.ComboBox).DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbBankName.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbBankName.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbBankName.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Stile_4
        CType(Me.cmbBankName, System.Windows.Forms.ComboBox).DropDownWidth = 100
        Me.cmbBankName.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbBankName.GridLineHorizontal = True
        Me.cmbBankName.GridLineVertical = True
        Me.cmbBankName.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbBankName.Location = New System.Drawing.Point(232, 160)
        Me.cmbBankName.ManagingFastMouseMoving = True
        Me.cmbBankName.ManagingFastMouseMovingInterval = 30
        CType(Me.cmbBankName, System.Windows.Forms.Control).Name = "cmbBankName"
        Me.cmbBankName.Size = New System.Drawing.Size(272, 21)
        CType(Me.cmbBankName, System.Windows.Forms.Control).TabIndex = 8
        CType(Me.cmbBankName, System.Windows.Forms.Control).Tag = ""
        Me.ToolTipBlankCheque.SetToolTip(CType(Me.cmbBankName, System.Windows.Forms.Control), "Bank Name")
        '
        'txtChequeAmount
        '
        Me.txtChequeAmount.Location = New System.Drawing.Point(240, 296)
        Me.txtChequeAmount.MaxLength = 50
        Me.txtChequeAmount.Name = "txtChequeAmount"
        Me.txtChequeAmount.Size = New System.Drawing.Size(100, 20)
        Me.txtChequeAmount.TabIndex = 11
        Me.txtChequeAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipBlankCheque.SetToolTip(Me.txtChequeAmount, "Cheque  Amount")
        '
        'txtAccountNo
        '
        Me.txtAccountNo.Location = New System.Drawing.Point(280, 240)
        Me.txtAccountNo.MaxLength = 50
        Me.txtAccountNo.Name = "txtAccountNo"
        Me.txtAccountNo.Size = New System.Drawing.Size(112, 20)
        Me.txtAccountNo.TabIndex = 12
        Me.ToolTipBlankCheque.SetToolTip(Me.txtAccountNo, "Account No")
        '
        'txtBranchName
        '
        Me.txtBranchName.BackColor = System.Drawing.SystemColors.Window
        Me.txtBranchName.Location = New System.Drawing.Point(168, 232)
        Me.txtBranchName.Name = "txtBranchName"
        Me.txtBranchName.ReadOnly = True
        Me.txtBranchName.Size = New System.Drawing.Size(100, 20)
        Me.txtBranchName.TabIndex = 10
        Me.ToolTipBlankCheque.SetToolTip(Me.txtBranchName, "Branch Name")
        '
        'txtBankName
        '
        Me.txtBankName.Location = New System.Drawing.Point(48, 240)
        Me.txtBankName.MaxLength = 50
        Me.txtBankName.Name = "txtBankName"
        Me.txtBankName.Size = New System.Drawing.Size(100, 20)
        Me.txtBankName.TabIndex = 9
        Me.ToolTipBlankCheque.SetToolTip(Me.txtBankName, "Bank Name")
        '
        'txtChqNo
        '
        Me.txtChqNo.Location = New System.Drawing.Point(112, 160)
        Me.txtChqNo.Name = "txtChqNo"
        Me.txtChqNo.Size = New System.Drawing.Size(100, 20)
        Me.txtChqNo.TabIndex = 5
        Me.txtChqNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipBlankCheque.SetToolTip(Me.txtChqNo, "Cheque No")
        '
        'flxChequeDetails
        '
        Me.flxChequeDetails.Location = New System.Drawing.Point(8, 80)
        Me.flxChequeDetails.Name = "flxChequeDetails"
        Me.flxChequeDetails.OcxState = CType(resources.GetObject("flxChequeDetails.OcxState"), System.Windows.Forms.AxHost.State)
        Me.flxChequeDetails.Size = New System.Drawing.Size(853, 440)
        Me.flxChequeDetails.TabIndex = 13
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(118, 13)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "Customer Code / Name"
        '
        'cmbAccountName
        '
        CType(Me.cmbAccountName, System.Windows.Forms.ComboBox).BackColor = System.Drawing.SystemColors.Window
        Me.cmbAccountName.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Sunken_singolo
        Me.cmbAccountName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbAccountName.ColumnNum = 4
        Me.cmbAccountName.ColumnWidth = "276;0;0;0"
        CType(Me.cmbAccountName, System.Windows.Forms.ListControl).DisplayMember = "Text"
        CType(Me.cmbAccountName, System.Windows.Forms.ComboBox).DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbAccountName.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbAccountName.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbAccountName.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Stile_4
        CType(Me.cmbAccountName, System.Windows.Forms.ComboBox).DropDownWidth = 300
        Me.cmbAccountName.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbAccountName.GridLineHorizontal = True
        Me.cmbAccountName.GridLineVertical = True
        CType(Me.cmbAccountName, System.Windows.Forms.ComboBox).IntegralHeight = False
        Me.cmbAccountName.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbAccountName.Location = New System.Drawing.Point(268, 18)
        Me.cmbAccountName.ManagingFastMouseMoving = True
        Me.cmbAccountName.ManagingFastMouseMovingInterval = 30
        CType(Me.cmbAccountName, System.Windows.Forms.Control).Name = "cmbAccountName"
        Me.cmbAccountName.Size = New System.Drawing.Size(276, 21)
        CType(Me.cmbAccountName, System.Windows.Forms.Control).TabIndex = 2
        CType(Me.cmbAccountName, System.Windows.Forms.Control).Tag = "SndTransporter.LOC_ID"
        Me.ToolTipBlankCheque.SetToolTip(CType(Me.cmbAccountName, System.Windows.Forms.Control), "Customer Code/Name")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CndDosPrint)
        Me.GroupBox2.Controls.Add(Me.CmdCancel)
        Me.GroupBox2.Controls.Add(Me.CmdPrint)
        Me.GroupBox2.Controls.Add(Me.CmdFind)
        Me.GroupBox2.Controls.Add(Me.CmdSave)
        Me.GroupBox2.Controls.Add(Me.CmdDelete)
        Me.GroupBox2.Controls.Add(Me.CmdEdit)
        Me.GroupBox2.Controls.Add(Me.CmdAdd)
        Me.GroupBox2.Controls.Add(Me.txtInformation)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 568)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(682, 48)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        '
        'CndDosPrint
        '
        Me.CndDosPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CndDosPrint.Image = CType(resources.GetObject("CndDosPrint.Image"), System.Drawing.Image)
        Me.CndDosPrint.Location = New System.Drawing.Point(648, 16)
        Me.CndDosPrint.Name = "CndDosPrint"
        Me.CndDosPrint.Size = New System.Drawing.Size(24, 24)
        Me.CndDosPrint.TabIndex = 25
        Me.ToolTipBlankCheque.SetToolTip(Me.CndDosPrint, "Print")
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(624, 16)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 7
        Me.ToolTipBlankCheque.SetToolTip(Me.CmdCancel, "Refresh/Cancel")
        '
        'CmdPrint
        '
        Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(600, 16)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdPrint.TabIndex = 6
        Me.ToolTipBlankCheque.SetToolTip(Me.CmdPrint, "Export To Excel")
        '
        'CmdFind
        '
        Me.CmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdFind.Image = CType(resources.GetObject("CmdFind.Image"), System.Drawing.Image)
        Me.CmdFind.Location = New System.Drawing.Point(576, 16)
        Me.CmdFind.Name = "CmdFind"
        Me.CmdFind.Size = New System.Drawing.Size(24, 24)
        Me.CmdFind.TabIndex = 5
        Me.ToolTipBlankCheque.SetToolTip(Me.CmdFind, "Find")
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(552, 16)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 13
        Me.ToolTipBlankCheque.SetToolTip(Me.CmdSave, "Save")
        '
        'CmdDelete
        '
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(528, 16)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(24, 24)
        Me.CmdDelete.TabIndex = 3
        Me.ToolTipBlankCheque.SetToolTip(Me.CmdDelete, "Delete")
        '
        'CmdEdit
        '
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(504, 16)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
        Me.CmdEdit.TabIndex = 2
        Me.ToolTipBlankCheque.SetToolTip(Me.CmdEdit, "Edit")
        '
        'CmdAdd
        '
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(480, 16)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.CmdAdd.TabIndex = 1
        Me.ToolTipBlankCheque.SetToolTip(Me.CmdAdd, "Add")
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInformation.Location = New System.Drawing.Point(8, 16)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.ReadOnly = True
        Me.txtInformation.Size = New System.Drawing.Size(464, 20)
        Me.txtInformation.TabIndex = 24
        Me.txtInformation.Text = "Blank Cheque"
        '
        'FrmBlankCheques
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(895, 621)
        Me.Controls.Add(Me.tabChequeDetails)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmBlankCheques"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Blank Cheques"
        Me.tabChequeDetails.ResumeLayout(False)
        Me.sstabDetails.ResumeLayout(False)
        Me.GrpMain.ResumeLayout(False)
        Me.GrpMain.PerformLayout()
        Me.fraPayinSlip.ResumeLayout(False)
        Me.fraPayinSlip.PerformLayout()
        CType(Me.flxChequeDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
