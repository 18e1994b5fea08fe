Partial Class FrmOrderProcess
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmOrderProcess))
        Me.Grp = New System.Windows.Forms.GroupBox
        Me.TxtVehicleNo = New System.Windows.Forms.TextBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.CmdAttach = New System.Windows.Forms.Button
        Me.CmdCommission = New System.Windows.Forms.Button
        Me.CmdInvAdjs = New System.Windows.Forms.Button
        Me.cmdPrePrint = New System.Windows.Forms.Button
        Me.ChkPrintAll = New System.Windows.Forms.CheckBox
        Me.BtnRev = New System.Windows.Forms.Button
        Me.CmdSaveTextFile = New System.Windows.Forms.Button
        Me.CmdPrint = New System.Windows.Forms.Button
        Me.BtnSave = New System.Windows.Forms.Button
        Me.cmdAttachDBNote = New System.Windows.Forms.Button
        Me.CmdInvDtls = New System.Windows.Forms.Button
        Me.BtnBankDtl = New System.Windows.Forms.Button
        Me.CmdProformaInvoice = New System.Windows.Forms.Button
        Me.GrpStnExcise = New System.Windows.Forms.GroupBox
        Me.CmdExciseCancel = New System.Windows.Forms.Button
        Me.cmdExciseOK = New System.Windows.Forms.Button
        Me.optStnExcise = New System.Windows.Forms.RadioButton
        Me.optProfomaInv = New System.Windows.Forms.RadioButton
        Me.cmbcustCode = New IBISComboBox.IBISComboBox
        Me.txtCSTDiscount = New System.Windows.Forms.TextBox
        Me.cmbRoadPermit = New IBISComboBox.IBISComboBox
        Me.txtCashDiscPer = New System.Windows.Forms.TextBox
        Me.GrpProformaInv = New System.Windows.Forms.GroupBox
        Me.CmdPrInvCancel = New System.Windows.Forms.Button
        Me.cmdPrInvOk = New System.Windows.Forms.Button
        Me.optPrintProformaInv = New System.Windows.Forms.RadioButton
        Me.optSaveProformaInv = New System.Windows.Forms.RadioButton
        Me.Label9 = New System.Windows.Forms.Label
        Me.DtpTo = New System.Windows.Forms.DateTimePicker
        Me.Label8 = New System.Windows.Forms.Label
        Me.DtpFrom = New System.Windows.Forms.DateTimePicker
        Me.TxtRoadPermit = New System.Windows.Forms.TextBox
        Me.TxtFreight = New System.Windows.Forms.TextBox
        Me.TxtCashDisc = New System.Windows.Forms.TextBox
        Me.CmbTransport = New IBISComboBox.IBISComboBox
        Me.TxtShiper = New System.Windows.Forms.TextBox
        Me.DtpLr = New System.Windows.Forms.DateTimePicker
        Me.TxtLrNo = New System.Windows.Forms.TextBox
        Me.CmbLob = New IBISComboBox.IBISComboBox
        Me.CmbCustName = New IBISComboBox.IBISComboBox
        Me.lblcust = New System.Windows.Forms.Label
        Me.optPendingDC = New System.Windows.Forms.RadioButton
        Me.optAllDCInv = New System.Windows.Forms.RadioButton
        Me.TxtNoOfInv = New System.Windows.Forms.TextBox
        Me.cmbCustType = New IBISComboBox.IBISComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Lbl = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.CmdView = New System.Windows.Forms.Button
        Me.FgrInvoice = New AxMSFlexGridLib.AxMSFlexGrid
        Me.BtnUpdateIssue = New System.Windows.Forms.Button
        Me.grpReverseInvoice = New System.Windows.Forms.GroupBox
        Me.cmdRevInvCancel = New System.Windows.Forms.Button
        Me.cmdRevInvOK = New System.Windows.Forms.Button
        Me.cmbReason = New IBISComboBox.IBISComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.PanelBankDtl = New System.Windows.Forms.Panel
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdOk = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.TxtRemarks = New System.Windows.Forms.TextBox
        Me.txtInsurancetext = New System.Windows.Forms.TextBox
        Me.CmdNew = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.chkInsurance_covered = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtbank_ac = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkDocThroBank = New System.Windows.Forms.CheckBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.icmbBank_Name = New IBISComboBox.IBISComboBox
        Me.icmbBank_Branch = New IBISComboBox.IBISComboBox
        Me.TxtBank_name = New System.Windows.Forms.TextBox
        Me.TxtBank_Branch = New System.Windows.Forms.TextBox
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.TxtShippers = New System.Windows.Forms.TextBox
        Me.txtDocFreight = New System.Windows.Forms.TextBox
        Me.GrdProductDetails = New AxMSFlexGridLib.AxMSFlexGrid
        Me.GrdAdjusted = New AxMSFlexGridLib.AxMSFlexGrid
        Me.GrdTaxDetails = New AxMSFlexGridLib.AxMSFlexGrid
        Me.GrpProductRateDet = New System.Windows.Forms.GroupBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.CmdSaveClose = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.LblInvStnNo = New System.Windows.Forms.Label
        Me.LblInvNo = New System.Windows.Forms.Label
        Me.LblInvSTNDate = New System.Windows.Forms.Label
        Me.LblInvDate = New System.Windows.Forms.Label
        Me.LblCustLocName = New System.Windows.Forms.Label
        Me.LblCustomer = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.LblShippers = New System.Windows.Forms.Label
        Me.LblHeading = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.CmdClose = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.SaveDailog = New System.Windows.Forms.SaveFileDialog
        Me.tabOrderProcess = New System.Windows.Forms.TabControl
        Me.tpInvoice = New System.Windows.Forms.TabPage
        Me.Button1 = New System.Windows.Forms.Button
        Me.tpProduct = New System.Windows.Forms.TabPage
        Me.TabCommission = New System.Windows.Forms.TabPage
        Me.CmdCommissionClear = New System.Windows.Forms.Button
        Me.CmdCommissionSave = New System.Windows.Forms.Button
        Me.cmdCommissionClose = New System.Windows.Forms.Button
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.dgrdOrderList = New System.Windows.Forms.DataGridView
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.dgrdInvoice = New System.Windows.Forms.DataGridView
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.TxtInvNo = New System.Windows.Forms.TextBox
        Me.dtInvoiceDate = New System.Windows.Forms.DateTimePicker
        Me.Label19 = New System.Windows.Forms.Label
        Me.cmbCommissionType = New System.Windows.Forms.ComboBox
        Me.dtLinkDate = New System.Windows.Forms.DateTimePicker
        Me.cmbPartyName = New System.Windows.Forms.ComboBox
        Me.CmdCommissionView = New System.Windows.Forms.Button
        Me.Label18 = New System.Windows.Forms.Label
        Me.grpIssueDt = New System.Windows.Forms.GroupBox
        Me.CmdIssueCancel = New System.Windows.Forms.Button
        Me.CmdIssueOk = New System.Windows.Forms.Button
        Me.DtpDispatchDate = New System.Windows.Forms.DateTimePicker
        Me.DtpIssueDate = New System.Windows.Forms.DateTimePicker
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Grp.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GrpStnExcise.SuspendLayout()
        Me.GrpProformaInv.SuspendLayout()
        CType(Me.FgrInvoice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpReverseInvoice.SuspendLayout()
        Me.PanelBankDtl.SuspendLayout()
        CType(Me.GrdProductDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrdAdjusted, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrdTaxDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpProductRateDet.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tabOrderProcess.SuspendLayout()
        Me.tpInvoice.SuspendLayout()
        Me.tpProduct.SuspendLayout()
        Me.TabCommission.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.dgrdOrderList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.dgrdInvoice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.grpIssueDt.SuspendLayout()
        Me.SuspendLayout()
        '
        'Grp
        '
        Me.Grp.Controls.Add(Me.TxtVehicleNo)
        Me.Grp.Controls.Add(Me.GroupBox3)
        Me.Grp.Controls.Add(Me.GrpStnExcise)
        Me.Grp.Controls.Add(Me.cmbcustCode)
        Me.Grp.Controls.Add(Me.txtCSTDiscount)
        Me.Grp.Controls.Add(Me.cmbRoadPermit)
        Me.Grp.Controls.Add(Me.txtCashDiscPer)
        Me.Grp.Controls.Add(Me.GrpProformaInv)
        Me.Grp.Controls.Add(Me.Label9)
        Me.Grp.Controls.Add(Me.DtpTo)
        Me.Grp.Controls.Add(Me.Label8)
        Me.Grp.Controls.Add(Me.DtpFrom)
        Me.Grp.Controls.Add(Me.TxtRoadPermit)
        Me.Grp.Controls.Add(Me.TxtFreight)
        Me.Grp.Controls.Add(Me.TxtCashDisc)
        Me.Grp.Controls.Add(Me.CmbTransport)
        Me.Grp.Controls.Add(Me.TxtShiper)
        Me.Grp.Controls.Add(Me.DtpLr)
        Me.Grp.Controls.Add(Me.TxtLrNo)
        Me.Grp.Controls.Add(Me.CmbLob)
        Me.Grp.Controls.Add(Me.CmbCustName)
        Me.Grp.Controls.Add(Me.lblcust)
        Me.Grp.Controls.Add(Me.optPendingDC)
        Me.Grp.Controls.Add(Me.optAllDCInv)
        Me.Grp.Controls.Add(Me.TxtNoOfInv)
        Me.Grp.Controls.Add(Me.cmbCustType)
        Me.Grp.Controls.Add(Me.Label4)
        Me.Grp.Controls.Add(Me.Lbl)
        Me.Grp.Controls.Add(Me.Label1)
        Me.Grp.Controls.Add(Me.CmdView)
        Me.Grp.Controls.Add(Me.FgrInvoice)
        Me.Grp.Controls.Add(Me.BtnUpdateIssue)
        Me.Grp.Location = New System.Drawing.Point(6, 6)
        Me.Grp.Name = "Grp"
        Me.Grp.Size = New System.Drawing.Size(1000, 609)
        Me.Grp.TabIndex = 0
        Me.Grp.TabStop = False
        Me.Grp.Text = "Order Process"
        '
        'TxtVehicleNo
        '
        Me.TxtVehicleNo.BackColor = System.Drawing.Color.Bisque
        Me.TxtVehicleNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtVehicleNo.Location = New System.Drawing.Point(823, 124)
        Me.TxtVehicleNo.MaxLength = 100
        Me.TxtVehicleNo.Name = "TxtVehicleNo"
        Me.TxtVehicleNo.Size = New System.Drawing.Size(55, 20)
        Me.TxtVehicleNo.TabIndex = 104
        Me.TxtVehicleNo.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CmdAttach)
        Me.GroupBox3.Controls.Add(Me.CmdCommission)
        Me.GroupBox3.Controls.Add(Me.CmdInvAdjs)
        Me.GroupBox3.Controls.Add(Me.cmdPrePrint)
        Me.GroupBox3.Controls.Add(Me.ChkPrintAll)
        Me.GroupBox3.Controls.Add(Me.BtnRev)
        Me.GroupBox3.Controls.Add(Me.CmdSaveTextFile)
        Me.GroupBox3.Controls.Add(Me.CmdPrint)
        Me.GroupBox3.Controls.Add(Me.BtnSave)
        Me.GroupBox3.Controls.Add(Me.cmdAttachDBNote)
        Me.GroupBox3.Controls.Add(Me.CmdInvDtls)
        Me.GroupBox3.Controls.Add(Me.BtnBankDtl)
        Me.GroupBox3.Controls.Add(Me.CmdProformaInvoice)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 521)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(981, 82)
        Me.GroupBox3.TabIndex = 103
        Me.GroupBox3.TabStop = False
        '
        'CmdAttach
        '
        Me.CmdAttach.Enabled = False
        Me.CmdAttach.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAttach.Location = New System.Drawing.Point(651, 45)
        Me.CmdAttach.Name = "CmdAttach"
        Me.CmdAttach.Size = New System.Drawing.Size(152, 26)
        Me.CmdAttach.TabIndex = 86
        Me.CmdAttach.Text = "Attachment"
        Me.ToolTip.SetToolTip(Me.CmdAttach, "Attachment")
        '
        'CmdCommission
        '
        Me.CmdCommission.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCommission.Location = New System.Drawing.Point(808, 13)
        Me.CmdCommission.Name = "CmdCommission"
        Me.CmdCommission.Size = New System.Drawing.Size(152, 26)
        Me.CmdCommission.TabIndex = 95
        Me.CmdCommission.Text = "Commission"
        '
        'CmdInvAdjs
        '
        Me.CmdInvAdjs.Enabled = False
        Me.CmdInvAdjs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdInvAdjs.Location = New System.Drawing.Point(651, 45)
        Me.CmdInvAdjs.Name = "CmdInvAdjs"
        Me.CmdInvAdjs.Size = New System.Drawing.Size(152, 26)
        Me.CmdInvAdjs.TabIndex = 84
        Me.CmdInvAdjs.Text = "Adjustments"
        Me.ToolTip.SetToolTip(Me.CmdInvAdjs, "Adjustment")
        '
        'cmdPrePrint
        '
        Me.cmdPrePrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrePrint.Location = New System.Drawing.Point(224, 13)
        Me.cmdPrePrint.Name = "cmdPrePrint"
        Me.cmdPrePrint.Size = New System.Drawing.Size(145, 26)
        Me.cmdPrePrint.TabIndex = 94
        Me.cmdPrePrint.Text = "Pre-Print Invoice"
        Me.ToolTip.SetToolTip(Me.cmdPrePrint, "Preprinted Invoice")
        '
        'ChkPrintAll
        '
        Me.ChkPrintAll.Location = New System.Drawing.Point(8, 18)
        Me.ChkPrintAll.Name = "ChkPrintAll"
        Me.ChkPrintAll.Size = New System.Drawing.Size(62, 16)
        Me.ChkPrintAll.TabIndex = 91
        Me.ChkPrintAll.Text = "Print All"
        '
        'BtnRev
        '
        Me.BtnRev.Enabled = False
        Me.BtnRev.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRev.Location = New System.Drawing.Point(651, 13)
        Me.BtnRev.Name = "BtnRev"
        Me.BtnRev.Size = New System.Drawing.Size(152, 26)
        Me.BtnRev.TabIndex = 90
        Me.BtnRev.Text = "Reverse Invoice"
        Me.ToolTip.SetToolTip(Me.BtnRev, "Click to Reverse selected invoice.")
        '
        'CmdSaveTextFile
        '
        Me.CmdSaveTextFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSaveTextFile.Location = New System.Drawing.Point(440, 12)
        Me.CmdSaveTextFile.Name = "CmdSaveTextFile"
        Me.CmdSaveTextFile.Size = New System.Drawing.Size(145, 26)
        Me.CmdSaveTextFile.TabIndex = 92
        Me.CmdSaveTextFile.Text = "Save Text File"
        Me.ToolTip.SetToolTip(Me.CmdSaveTextFile, "Click to save information.")
        Me.CmdSaveTextFile.Visible = False
        '
        'CmdPrint
        '
        Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrint.Location = New System.Drawing.Point(71, 14)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(145, 26)
        Me.CmdPrint.TabIndex = 88
        Me.CmdPrint.Text = "Print Invoice"
        Me.ToolTip.SetToolTip(Me.CmdPrint, "Click to save information.")
        '
        'BtnSave
        '
        Me.BtnSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnSave.Location = New System.Drawing.Point(224, 45)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(145, 26)
        Me.BtnSave.TabIndex = 87
        Me.BtnSave.Text = "Update LR Details"
        Me.ToolTip.SetToolTip(Me.BtnSave, "Click to save information.")
        '
        'cmdAttachDBNote
        '
        Me.cmdAttachDBNote.Enabled = False
        Me.cmdAttachDBNote.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAttachDBNote.Location = New System.Drawing.Point(807, 45)
        Me.cmdAttachDBNote.Name = "cmdAttachDBNote"
        Me.cmdAttachDBNote.Size = New System.Drawing.Size(152, 26)
        Me.cmdAttachDBNote.TabIndex = 96
        Me.cmdAttachDBNote.Text = "Attach Debit/FRC Note"
        '
        'CmdInvDtls
        '
        Me.CmdInvDtls.Enabled = False
        Me.CmdInvDtls.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdInvDtls.Location = New System.Drawing.Point(440, 45)
        Me.CmdInvDtls.Name = "CmdInvDtls"
        Me.CmdInvDtls.Size = New System.Drawing.Size(145, 26)
        Me.CmdInvDtls.TabIndex = 85
        Me.CmdInvDtls.Text = "Product & Rate Details"
        '
        'BtnBankDtl
        '
        Me.BtnBankDtl.Enabled = False
        Me.BtnBankDtl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnBankDtl.Location = New System.Drawing.Point(71, 45)
        Me.BtnBankDtl.Name = "BtnBankDtl"
        Me.BtnBankDtl.Size = New System.Drawing.Size(145, 26)
        Me.BtnBankDtl.TabIndex = 89
        Me.BtnBankDtl.Text = "Bank Details"
        Me.ToolTip.SetToolTip(Me.BtnBankDtl, "Click to add Bank Details")
        '
        'CmdProformaInvoice
        '
        Me.CmdProformaInvoice.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdProformaInvoice.Location = New System.Drawing.Point(72, 15)
        Me.CmdProformaInvoice.Name = "CmdProformaInvoice"
        Me.CmdProformaInvoice.Size = New System.Drawing.Size(145, 26)
        Me.CmdProformaInvoice.TabIndex = 93
        Me.CmdProformaInvoice.Text = "Proforma Invoice"
        Me.CmdProformaInvoice.Visible = False
        '
        'GrpStnExcise
        '
        Me.GrpStnExcise.Controls.Add(Me.CmdExciseCancel)
        Me.GrpStnExcise.Controls.Add(Me.cmdExciseOK)
        Me.GrpStnExcise.Controls.Add(Me.optStnExcise)
        Me.GrpStnExcise.Controls.Add(Me.optProfomaInv)
        Me.GrpStnExcise.Location = New System.Drawing.Point(445, 421)
        Me.GrpStnExcise.Name = "GrpStnExcise"
        Me.GrpStnExcise.Size = New System.Drawing.Size(261, 90)
        Me.GrpStnExcise.TabIndex = 98
        Me.GrpStnExcise.TabStop = False
        Me.GrpStnExcise.Visible = False
        '
        'CmdExciseCancel
        '
        Me.CmdExciseCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdExciseCancel.Location = New System.Drawing.Point(131, 57)
        Me.CmdExciseCancel.Name = "CmdExciseCancel"
        Me.CmdExciseCancel.Size = New System.Drawing.Size(54, 22)
        Me.CmdExciseCancel.TabIndex = 3
        Me.CmdExciseCancel.Text = "Cancel"
        '
        'cmdExciseOK
        '
        Me.cmdExciseOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExciseOK.Location = New System.Drawing.Point(73, 57)
        Me.cmdExciseOK.Name = "cmdExciseOK"
        Me.cmdExciseOK.Size = New System.Drawing.Size(42, 22)
        Me.cmdExciseOK.TabIndex = 2
        Me.cmdExciseOK.Text = "Ok"
        '
        'optStnExcise
        '
        Me.optStnExcise.Location = New System.Drawing.Point(147, 22)
        Me.optStnExcise.Name = "optStnExcise"
        Me.optStnExcise.Size = New System.Drawing.Size(117, 24)
        Me.optStnExcise.TabIndex = 1
        Me.optStnExcise.Text = "Print STN Excise "
        '
        'optProfomaInv
        '
        Me.optProfomaInv.Location = New System.Drawing.Point(5, 21)
        Me.optProfomaInv.Name = "optProfomaInv"
        Me.optProfomaInv.Size = New System.Drawing.Size(137, 24)
        Me.optProfomaInv.TabIndex = 0
        Me.optProfomaInv.Text = "Print ProFoma Invoice "
        '
        'cmbcustCode
        '
        Me.cmbcustCode.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Classico
        Me.cmbcustCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbcustCode.ColumnNum = 4
        Me.cmbcustCode.ColumnWidth = "145;0;0;0"
        Me.cmbcustCode.DisplayMember = "Text"
        Me.cmbcustCode.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbcustCode.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbcustCode.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbcustCode.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbcustCode.DropDownWidth = 145
        Me.cmbcustCode.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbcustCode.GridLineHorizontal = True
        Me.cmbcustCode.GridLineVertical = True
        Me.cmbcustCode.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbcustCode.Location = New System.Drawing.Point(412, 42)
        Me.cmbcustCode.ManagingFastMouseMoving = True
        Me.cmbcustCode.ManagingFastMouseMovingInterval = 30
        Me.cmbcustCode.Name = "cmbcustCode"
        Me.cmbcustCode.Size = New System.Drawing.Size(148, 21)
        Me.cmbcustCode.TabIndex = 7
        Me.ToolTip.SetToolTip(Me.cmbcustCode, "Customer Name")
        '
        'txtCSTDiscount
        '
        Me.txtCSTDiscount.BackColor = System.Drawing.Color.Bisque
        Me.txtCSTDiscount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCSTDiscount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCSTDiscount.Location = New System.Drawing.Point(693, 184)
        Me.txtCSTDiscount.Name = "txtCSTDiscount"
        Me.txtCSTDiscount.Size = New System.Drawing.Size(50, 20)
        Me.txtCSTDiscount.TabIndex = 18
        Me.txtCSTDiscount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCSTDiscount.Visible = False
        '
        'cmbRoadPermit
        '
        Me.cmbRoadPermit.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmbRoadPermit.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Classico
        Me.cmbRoadPermit.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbRoadPermit.ColumnNum = 4
        Me.cmbRoadPermit.ColumnWidth = "250;50;0;0"
        Me.cmbRoadPermit.DisplayMember = "Text"
        Me.cmbRoadPermit.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbRoadPermit.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbRoadPermit.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbRoadPermit.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbRoadPermit.DropDownWidth = 250
        Me.cmbRoadPermit.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRoadPermit.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbRoadPermit.GridLineHorizontal = True
        Me.cmbRoadPermit.GridLineVertical = True
        Me.cmbRoadPermit.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbRoadPermit.Location = New System.Drawing.Point(650, 124)
        Me.cmbRoadPermit.ManagingFastMouseMoving = True
        Me.cmbRoadPermit.ManagingFastMouseMovingInterval = 30
        Me.cmbRoadPermit.MaxLength = 60
        Me.cmbRoadPermit.Name = "cmbRoadPermit"
        Me.cmbRoadPermit.Size = New System.Drawing.Size(167, 20)
        Me.cmbRoadPermit.TabIndex = 17
        Me.ToolTip.SetToolTip(Me.cmbRoadPermit, "Transporter Names")
        Me.cmbRoadPermit.Visible = False
        '
        'txtCashDiscPer
        '
        Me.txtCashDiscPer.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtCashDiscPer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCashDiscPer.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCashDiscPer.Location = New System.Drawing.Point(554, 126)
        Me.txtCashDiscPer.MaxLength = 12
        Me.txtCashDiscPer.Name = "txtCashDiscPer"
        Me.txtCashDiscPer.Size = New System.Drawing.Size(42, 19)
        Me.txtCashDiscPer.TabIndex = 14
        Me.txtCashDiscPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip.SetToolTip(Me.txtCashDiscPer, "Cash Discount Per")
        Me.txtCashDiscPer.Visible = False
        '
        'GrpProformaInv
        '
        Me.GrpProformaInv.Controls.Add(Me.CmdPrInvCancel)
        Me.GrpProformaInv.Controls.Add(Me.cmdPrInvOk)
        Me.GrpProformaInv.Controls.Add(Me.optPrintProformaInv)
        Me.GrpProformaInv.Controls.Add(Me.optSaveProformaInv)
        Me.GrpProformaInv.Location = New System.Drawing.Point(570, 306)
        Me.GrpProformaInv.Name = "GrpProformaInv"
        Me.GrpProformaInv.Size = New System.Drawing.Size(210, 106)
        Me.GrpProformaInv.TabIndex = 35
        Me.GrpProformaInv.TabStop = False
        Me.GrpProformaInv.Visible = False
        '
        'CmdPrInvCancel
        '
        Me.CmdPrInvCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrInvCancel.Location = New System.Drawing.Point(108, 66)
        Me.CmdPrInvCancel.Name = "CmdPrInvCancel"
        Me.CmdPrInvCancel.Size = New System.Drawing.Size(54, 22)
        Me.CmdPrInvCancel.TabIndex = 3
        Me.CmdPrInvCancel.Text = "Cancel"
        '
        'cmdPrInvOk
        '
        Me.cmdPrInvOk.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrInvOk.Location = New System.Drawing.Point(58, 66)
        Me.cmdPrInvOk.Name = "cmdPrInvOk"
        Me.cmdPrInvOk.Size = New System.Drawing.Size(42, 22)
        Me.cmdPrInvOk.TabIndex = 2
        Me.cmdPrInvOk.Text = "Ok"
        '
        'optPrintProformaInv
        '
        Me.optPrintProformaInv.Location = New System.Drawing.Point(116, 24)
        Me.optPrintProformaInv.Name = "optPrintProformaInv"
        Me.optPrintProformaInv.Size = New System.Drawing.Size(88, 24)
        Me.optPrintProformaInv.TabIndex = 1
        Me.optPrintProformaInv.Text = "Print Invoice"
        '
        'optSaveProformaInv
        '
        Me.optSaveProformaInv.Location = New System.Drawing.Point(8, 24)
        Me.optSaveProformaInv.Name = "optSaveProformaInv"
        Me.optSaveProformaInv.Size = New System.Drawing.Size(98, 24)
        Me.optSaveProformaInv.TabIndex = 0
        Me.optSaveProformaInv.Text = "Save Text File"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(659, 20)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(21, 16)
        Me.Label9.TabIndex = 34
        Me.Label9.Text = "To"
        '
        'DtpTo
        '
        Me.DtpTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpTo.Location = New System.Drawing.Point(683, 18)
        Me.DtpTo.Name = "DtpTo"
        Me.DtpTo.Size = New System.Drawing.Size(88, 20)
        Me.DtpTo.TabIndex = 4
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(500, 22)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(60, 16)
        Me.Label8.TabIndex = 32
        Me.Label8.Text = "From Date"
        '
        'DtpFrom
        '
        Me.DtpFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpFrom.Location = New System.Drawing.Point(565, 18)
        Me.DtpFrom.Name = "DtpFrom"
        Me.DtpFrom.Size = New System.Drawing.Size(88, 20)
        Me.DtpFrom.TabIndex = 3
        '
        'TxtRoadPermit
        '
        Me.TxtRoadPermit.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtRoadPermit.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtRoadPermit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRoadPermit.Location = New System.Drawing.Point(602, 124)
        Me.TxtRoadPermit.MaxLength = 25
        Me.TxtRoadPermit.Name = "TxtRoadPermit"
        Me.TxtRoadPermit.Size = New System.Drawing.Size(42, 20)
        Me.TxtRoadPermit.TabIndex = 16
        Me.ToolTip.SetToolTip(Me.TxtRoadPermit, "Road Permit No")
        Me.TxtRoadPermit.Visible = False
        '
        'TxtFreight
        '
        Me.TxtFreight.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtFreight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtFreight.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFreight.Location = New System.Drawing.Point(506, 127)
        Me.TxtFreight.MaxLength = 12
        Me.TxtFreight.Name = "TxtFreight"
        Me.TxtFreight.Size = New System.Drawing.Size(42, 19)
        Me.TxtFreight.TabIndex = 13
        Me.TxtFreight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip.SetToolTip(Me.TxtFreight, "Freight")
        Me.TxtFreight.Visible = False
        '
        'TxtCashDisc
        '
        Me.TxtCashDisc.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtCashDisc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCashDisc.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCashDisc.Location = New System.Drawing.Point(458, 128)
        Me.TxtCashDisc.MaxLength = 12
        Me.TxtCashDisc.Name = "TxtCashDisc"
        Me.TxtCashDisc.Size = New System.Drawing.Size(42, 19)
        Me.TxtCashDisc.TabIndex = 15
        Me.TxtCashDisc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip.SetToolTip(Me.TxtCashDisc, "Cash Discount")
        Me.TxtCashDisc.Visible = False
        '
        'CmbTransport
        '
        Me.CmbTransport.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CmbTransport.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Classico
        Me.CmbTransport.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbTransport.ColumnNum = 4
        Me.CmbTransport.ColumnWidth = "250;50;0;0"
        Me.CmbTransport.DisplayMember = "Text"
        Me.CmbTransport.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbTransport.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbTransport.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbTransport.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.CmbTransport.DropDownWidth = 250
        Me.CmbTransport.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbTransport.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbTransport.GridLineHorizontal = True
        Me.CmbTransport.GridLineVertical = True
        Me.CmbTransport.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.CmbTransport.Location = New System.Drawing.Point(283, 127)
        Me.CmbTransport.ManagingFastMouseMoving = True
        Me.CmbTransport.ManagingFastMouseMovingInterval = 30
        Me.CmbTransport.MaxLength = 60
        Me.CmbTransport.Name = "CmbTransport"
        Me.CmbTransport.Size = New System.Drawing.Size(167, 20)
        Me.CmbTransport.TabIndex = 12
        Me.ToolTip.SetToolTip(Me.CmbTransport, "Transporter Names")
        Me.CmbTransport.Visible = False
        '
        'TxtShiper
        '
        Me.TxtShiper.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtShiper.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtShiper.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtShiper.Location = New System.Drawing.Point(224, 127)
        Me.TxtShiper.MaxLength = 5
        Me.TxtShiper.Name = "TxtShiper"
        Me.TxtShiper.Size = New System.Drawing.Size(42, 19)
        Me.TxtShiper.TabIndex = 11
        Me.TxtShiper.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip.SetToolTip(Me.TxtShiper, "Shippers")
        Me.TxtShiper.Visible = False
        '
        'DtpLr
        '
        Me.DtpLr.CalendarMonthBackground = System.Drawing.Color.White
        Me.DtpLr.CalendarTitleForeColor = System.Drawing.Color.White
        Me.DtpLr.Checked = False
        Me.DtpLr.CustomFormat = "dd/mm/yyyy"
        Me.DtpLr.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpLr.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpLr.Location = New System.Drawing.Point(132, 126)
        Me.DtpLr.Name = "DtpLr"
        Me.DtpLr.ShowCheckBox = True
        Me.DtpLr.Size = New System.Drawing.Size(86, 19)
        Me.DtpLr.TabIndex = 10
        Me.ToolTip.SetToolTip(Me.DtpLr, "LR_Date")
        Me.DtpLr.Value = New Date(2007, 1, 10, 0, 0, 0, 0)
        Me.DtpLr.Visible = False
        '
        'TxtLrNo
        '
        Me.TxtLrNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtLrNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtLrNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLrNo.Location = New System.Drawing.Point(83, 125)
        Me.TxtLrNo.MaxLength = 25
        Me.TxtLrNo.Name = "TxtLrNo"
        Me.TxtLrNo.Size = New System.Drawing.Size(42, 19)
        Me.TxtLrNo.TabIndex = 9
        Me.TxtLrNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip.SetToolTip(Me.TxtLrNo, "LRNo")
        Me.TxtLrNo.Visible = False
        '
        'CmbLob
        '
        Me.CmbLob.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Classico
        Me.CmbLob.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbLob.ColumnNum = 4
        Me.CmbLob.ColumnWidth = "121;0;0;0"
        Me.CmbLob.DisplayMember = "Text"
        Me.CmbLob.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbLob.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbLob.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbLob.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.CmbLob.DropDownWidth = 121
        Me.CmbLob.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbLob.GridLineHorizontal = True
        Me.CmbLob.GridLineVertical = True
        Me.CmbLob.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.CmbLob.Location = New System.Drawing.Point(132, 18)
        Me.CmbLob.ManagingFastMouseMoving = True
        Me.CmbLob.ManagingFastMouseMovingInterval = 30
        Me.CmbLob.Name = "CmbLob"
        Me.CmbLob.Size = New System.Drawing.Size(140, 21)
        Me.CmbLob.TabIndex = 1
        Me.ToolTip.SetToolTip(Me.CmbLob, "Team")
        '
        'CmbCustName
        '
        Me.CmbCustName.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Classico
        Me.CmbCustName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbCustName.ColumnNum = 4
        Me.CmbCustName.ColumnWidth = "330;0;0;0"
        Me.CmbCustName.DisplayMember = "Text"
        Me.CmbCustName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbCustName.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbCustName.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbCustName.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.CmbCustName.DropDownWidth = 350
        Me.CmbCustName.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbCustName.GridLineHorizontal = True
        Me.CmbCustName.GridLineVertical = True
        Me.CmbCustName.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.CmbCustName.Location = New System.Drawing.Point(565, 43)
        Me.CmbCustName.ManagingFastMouseMoving = True
        Me.CmbCustName.ManagingFastMouseMovingInterval = 30
        Me.CmbCustName.Name = "CmbCustName"
        Me.CmbCustName.Size = New System.Drawing.Size(339, 21)
        Me.CmbCustName.TabIndex = 8
        Me.ToolTip.SetToolTip(Me.CmbCustName, "Customer Name")
        '
        'lblcust
        '
        Me.lblcust.Location = New System.Drawing.Point(280, 46)
        Me.lblcust.Name = "lblcust"
        Me.lblcust.Size = New System.Drawing.Size(130, 16)
        Me.lblcust.TabIndex = 17
        Me.lblcust.Text = "Customer Name"
        '
        'optPendingDC
        '
        Me.optPendingDC.Location = New System.Drawing.Point(828, 20)
        Me.optPendingDC.Name = "optPendingDC"
        Me.optPendingDC.Size = New System.Drawing.Size(148, 17)
        Me.optPendingDC.TabIndex = 6
        Me.optPendingDC.Text = "Pending for LR Updation"
        Me.ToolTip.SetToolTip(Me.optPendingDC, "View Pending Entries")
        '
        'optAllDCInv
        '
        Me.optAllDCInv.Checked = True
        Me.optAllDCInv.Location = New System.Drawing.Point(780, 20)
        Me.optAllDCInv.Name = "optAllDCInv"
        Me.optAllDCInv.Size = New System.Drawing.Size(42, 19)
        Me.optAllDCInv.TabIndex = 5
        Me.optAllDCInv.TabStop = True
        Me.optAllDCInv.Text = "All"
        Me.ToolTip.SetToolTip(Me.optAllDCInv, "View All Entries")
        '
        'TxtNoOfInv
        '
        Me.TxtNoOfInv.Location = New System.Drawing.Point(412, 18)
        Me.TxtNoOfInv.MaxLength = 4
        Me.TxtNoOfInv.Name = "TxtNoOfInv"
        Me.TxtNoOfInv.Size = New System.Drawing.Size(88, 20)
        Me.TxtNoOfInv.TabIndex = 2
        Me.ToolTip.SetToolTip(Me.TxtNoOfInv, "Last (Number of Invoices):")
        '
        'cmbCustType
        '
        Me.cmbCustType.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Classico
        Me.cmbCustType.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbCustType.ColumnNum = 4
        Me.cmbCustType.ColumnWidth = "100;67;0;0"
        Me.cmbCustType.DisplayMember = "Text"
        Me.cmbCustType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbCustType.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbCustType.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbCustType.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbCustType.DropDownWidth = 100
        Me.cmbCustType.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbCustType.GridLineHorizontal = True
        Me.cmbCustType.GridLineVertical = True
        Me.cmbCustType.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbCustType.Location = New System.Drawing.Point(131, 42)
        Me.cmbCustType.ManagingFastMouseMoving = True
        Me.cmbCustType.ManagingFastMouseMovingInterval = 30
        Me.cmbCustType.Name = "cmbCustType"
        Me.cmbCustType.Size = New System.Drawing.Size(141, 21)
        Me.cmbCustType.TabIndex = 4
        Me.ToolTip.SetToolTip(Me.cmbCustType, "Cust Type/ ID / Name :")
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(280, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(137, 16)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Last (Number of Invoices)"
        '
        'Lbl
        '
        Me.Lbl.Location = New System.Drawing.Point(18, 43)
        Me.Lbl.Name = "Lbl"
        Me.Lbl.Size = New System.Drawing.Size(130, 16)
        Me.Lbl.TabIndex = 1
        Me.Lbl.Text = "Customer Type"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(18, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(130, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Team "
        '
        'CmdView
        '
        Me.CmdView.Enabled = False
        Me.CmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdView.Location = New System.Drawing.Point(907, 41)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.Size = New System.Drawing.Size(90, 26)
        Me.CmdView.TabIndex = 8
        Me.CmdView.Text = "View STNs"
        '
        'FgrInvoice
        '
        Me.FgrInvoice.Location = New System.Drawing.Point(2, 70)
        Me.FgrInvoice.Name = "FgrInvoice"
        Me.FgrInvoice.OcxState = CType(resources.GetObject("FgrInvoice.OcxState"), System.Windows.Forms.AxHost.State)
        Me.FgrInvoice.Size = New System.Drawing.Size(997, 446)
        Me.FgrInvoice.TabIndex = 16
        Me.ToolTip.SetToolTip(Me.FgrInvoice, "STNs")
        '
        'BtnUpdateIssue
        '
        Me.BtnUpdateIssue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnUpdateIssue.Location = New System.Drawing.Point(78, 212)
        Me.BtnUpdateIssue.Name = "BtnUpdateIssue"
        Me.BtnUpdateIssue.Size = New System.Drawing.Size(103, 26)
        Me.BtnUpdateIssue.TabIndex = 102
        Me.BtnUpdateIssue.Text = "Update Issue"
        Me.BtnUpdateIssue.UseMnemonic = False
        Me.BtnUpdateIssue.UseVisualStyleBackColor = True
        Me.BtnUpdateIssue.Visible = False
        '
        'grpReverseInvoice
        '
        Me.grpReverseInvoice.Controls.Add(Me.cmdRevInvCancel)
        Me.grpReverseInvoice.Controls.Add(Me.cmdRevInvOK)
        Me.grpReverseInvoice.Controls.Add(Me.cmbReason)
        Me.grpReverseInvoice.Controls.Add(Me.Label12)
        Me.grpReverseInvoice.Location = New System.Drawing.Point(338, 156)
        Me.grpReverseInvoice.Name = "grpReverseInvoice"
        Me.grpReverseInvoice.Size = New System.Drawing.Size(312, 100)
        Me.grpReverseInvoice.TabIndex = 94
        Me.grpReverseInvoice.TabStop = False
        Me.grpReverseInvoice.Text = "Reverse Invoice"
        Me.grpReverseInvoice.Visible = False
        '
        'cmdRevInvCancel
        '
        Me.cmdRevInvCancel.Location = New System.Drawing.Point(128, 71)
        Me.cmdRevInvCancel.Name = "cmdRevInvCancel"
        Me.cmdRevInvCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdRevInvCancel.TabIndex = 11
        Me.cmdRevInvCancel.Text = "Cancel"
        Me.cmdRevInvCancel.UseVisualStyleBackColor = True
        '
        'cmdRevInvOK
        '
        Me.cmdRevInvOK.Location = New System.Drawing.Point(20, 71)
        Me.cmdRevInvOK.Name = "cmdRevInvOK"
        Me.cmdRevInvOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdRevInvOK.TabIndex = 10
        Me.cmdRevInvOK.Text = "OK"
        Me.cmdRevInvOK.UseVisualStyleBackColor = True
        '
        'cmbReason
        '
        Me.cmbReason.BackColor = System.Drawing.Color.Bisque
        Me.cmbReason.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Classico
        Me.cmbReason.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbReason.ColumnNum = 4
        Me.cmbReason.ColumnWidth = "304;0;0;0"
        Me.cmbReason.DisplayMember = "Text"
        Me.cmbReason.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbReason.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbReason.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbReason.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbReason.DropDownWidth = 250
        Me.cmbReason.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbReason.GridLineHorizontal = True
        Me.cmbReason.GridLineVertical = True
        Me.cmbReason.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbReason.Location = New System.Drawing.Point(17, 40)
        Me.cmbReason.ManagingFastMouseMoving = True
        Me.cmbReason.ManagingFastMouseMovingInterval = 30
        Me.cmbReason.Name = "cmbReason"
        Me.cmbReason.Size = New System.Drawing.Size(271, 21)
        Me.cmbReason.TabIndex = 9
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(9, 21)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(169, 13)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Please select a reason for reversal"
        '
        'PanelBankDtl
        '
        Me.PanelBankDtl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelBankDtl.Controls.Add(Me.CmdCancel)
        Me.PanelBankDtl.Controls.Add(Me.CmdOk)
        Me.PanelBankDtl.Controls.Add(Me.GroupBox2)
        Me.PanelBankDtl.Controls.Add(Me.TxtRemarks)
        Me.PanelBankDtl.Controls.Add(Me.txtInsurancetext)
        Me.PanelBankDtl.Controls.Add(Me.CmdNew)
        Me.PanelBankDtl.Controls.Add(Me.Label6)
        Me.PanelBankDtl.Controls.Add(Me.chkInsurance_covered)
        Me.PanelBankDtl.Controls.Add(Me.Label5)
        Me.PanelBankDtl.Controls.Add(Me.Label3)
        Me.PanelBankDtl.Controls.Add(Me.txtbank_ac)
        Me.PanelBankDtl.Controls.Add(Me.Label2)
        Me.PanelBankDtl.Controls.Add(Me.chkDocThroBank)
        Me.PanelBankDtl.Controls.Add(Me.Label7)
        Me.PanelBankDtl.Controls.Add(Me.icmbBank_Name)
        Me.PanelBankDtl.Controls.Add(Me.icmbBank_Branch)
        Me.PanelBankDtl.Controls.Add(Me.TxtBank_name)
        Me.PanelBankDtl.Controls.Add(Me.TxtBank_Branch)
        Me.PanelBankDtl.Location = New System.Drawing.Point(21, 259)
        Me.PanelBankDtl.Name = "PanelBankDtl"
        Me.PanelBankDtl.Size = New System.Drawing.Size(428, 256)
        Me.PanelBankDtl.TabIndex = 27
        Me.PanelBankDtl.Visible = False
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Location = New System.Drawing.Point(235, 215)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(62, 28)
        Me.CmdCancel.TabIndex = 80
        Me.CmdCancel.Text = "&CANCEL"
        Me.ToolTip.SetToolTip(Me.CmdCancel, "Click to save information.")
        '
        'CmdOk
        '
        Me.CmdOk.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdOk.Location = New System.Drawing.Point(148, 215)
        Me.CmdOk.Name = "CmdOk"
        Me.CmdOk.Size = New System.Drawing.Size(56, 28)
        Me.CmdOk.TabIndex = 79
        Me.CmdOk.Text = "&OK"
        Me.ToolTip.SetToolTip(Me.CmdOk, "Click to save information.")
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(11, 205)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(400, 2)
        Me.GroupBox2.TabIndex = 78
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "GroupBox2"
        '
        'TxtRemarks
        '
        Me.TxtRemarks.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtRemarks.Location = New System.Drawing.Point(81, 148)
        Me.TxtRemarks.MaxLength = 100
        Me.TxtRemarks.Multiline = True
        Me.TxtRemarks.Name = "TxtRemarks"
        Me.TxtRemarks.Size = New System.Drawing.Size(335, 50)
        Me.TxtRemarks.TabIndex = 77
        '
        'txtInsurancetext
        '
        Me.txtInsurancetext.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtInsurancetext.Enabled = False
        Me.txtInsurancetext.Location = New System.Drawing.Point(135, 118)
        Me.txtInsurancetext.MaxLength = 60
        Me.txtInsurancetext.Name = "txtInsurancetext"
        Me.txtInsurancetext.Size = New System.Drawing.Size(280, 20)
        Me.txtInsurancetext.TabIndex = 76
        '
        'CmdNew
        '
        Me.CmdNew.Enabled = False
        Me.CmdNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdNew.Location = New System.Drawing.Point(370, 64)
        Me.CmdNew.Name = "CmdNew"
        Me.CmdNew.Size = New System.Drawing.Size(46, 47)
        Me.CmdNew.TabIndex = 74
        Me.CmdNew.Text = "&New"
        Me.ToolTip.SetToolTip(Me.CmdNew, "Click to save information.")
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(9, 148)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 16)
        Me.Label6.TabIndex = 72
        Me.Label6.Text = "Remark"
        '
        'chkInsurance_covered
        '
        Me.chkInsurance_covered.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkInsurance_covered.Location = New System.Drawing.Point(9, 120)
        Me.chkInsurance_covered.Name = "chkInsurance_covered"
        Me.chkInsurance_covered.Size = New System.Drawing.Size(120, 16)
        Me.chkInsurance_covered.TabIndex = 71
        Me.chkInsurance_covered.Text = "Insurance Covered"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(9, 92)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 16)
        Me.Label5.TabIndex = 70
        Me.Label5.Text = "Branch Name"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(9, 66)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 16)
        Me.Label3.TabIndex = 69
        Me.Label3.Text = "Bank Name"
        '
        'txtbank_ac
        '
        Me.txtbank_ac.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtbank_ac.Enabled = False
        Me.txtbank_ac.Location = New System.Drawing.Point(216, 36)
        Me.txtbank_ac.Name = "txtbank_ac"
        Me.txtbank_ac.Size = New System.Drawing.Size(199, 20)
        Me.txtbank_ac.TabIndex = 68
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(165, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 16)
        Me.Label2.TabIndex = 67
        Me.Label2.Text = "Bank A/c"
        '
        'chkDocThroBank
        '
        Me.chkDocThroBank.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDocThroBank.Location = New System.Drawing.Point(9, 38)
        Me.chkDocThroBank.Name = "chkDocThroBank"
        Me.chkDocThroBank.Size = New System.Drawing.Size(150, 16)
        Me.chkDocThroBank.TabIndex = 66
        Me.chkDocThroBank.Text = "Document Through Bank"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Gray
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(8, 5)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(408, 22)
        Me.Label7.TabIndex = 27
        Me.Label7.Text = "Bank Details"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'icmbBank_Name
        '
        Me.icmbBank_Name.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.icmbBank_Name.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Classico
        Me.icmbBank_Name.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbBank_Name.ColumnNum = 4
        Me.icmbBank_Name.ColumnWidth = "279;0;0;0"
        Me.icmbBank_Name.DisplayMember = "Text"
        Me.icmbBank_Name.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbBank_Name.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbBank_Name.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbBank_Name.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDown
        Me.icmbBank_Name.DropDownWidth = 279
        Me.icmbBank_Name.Enabled = False
        Me.icmbBank_Name.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbBank_Name.GridLineHorizontal = True
        Me.icmbBank_Name.GridLineVertical = True
        Me.icmbBank_Name.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.icmbBank_Name.Location = New System.Drawing.Point(81, 64)
        Me.icmbBank_Name.ManagingFastMouseMoving = True
        Me.icmbBank_Name.ManagingFastMouseMovingInterval = 30
        Me.icmbBank_Name.Name = "icmbBank_Name"
        Me.icmbBank_Name.Size = New System.Drawing.Size(285, 21)
        Me.icmbBank_Name.TabIndex = 73
        Me.ToolTip.SetToolTip(Me.icmbBank_Name, "Transporter Names")
        '
        'icmbBank_Branch
        '
        Me.icmbBank_Branch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.icmbBank_Branch.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Classico
        Me.icmbBank_Branch.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbBank_Branch.ColumnNum = 4
        Me.icmbBank_Branch.ColumnWidth = "279;0;0;0"
        Me.icmbBank_Branch.DisplayMember = "Text"
        Me.icmbBank_Branch.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbBank_Branch.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbBank_Branch.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbBank_Branch.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDown
        Me.icmbBank_Branch.DropDownWidth = 279
        Me.icmbBank_Branch.Enabled = False
        Me.icmbBank_Branch.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbBank_Branch.GridLineHorizontal = True
        Me.icmbBank_Branch.GridLineVertical = True
        Me.icmbBank_Branch.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.icmbBank_Branch.Location = New System.Drawing.Point(81, 90)
        Me.icmbBank_Branch.ManagingFastMouseMoving = True
        Me.icmbBank_Branch.ManagingFastMouseMovingInterval = 30
        Me.icmbBank_Branch.Name = "icmbBank_Branch"
        Me.icmbBank_Branch.Size = New System.Drawing.Size(285, 21)
        Me.icmbBank_Branch.TabIndex = 75
        Me.ToolTip.SetToolTip(Me.icmbBank_Branch, "Transporter Names")
        '
        'TxtBank_name
        '
        Me.TxtBank_name.Enabled = False
        Me.TxtBank_name.Location = New System.Drawing.Point(82, 64)
        Me.TxtBank_name.MaxLength = 60
        Me.TxtBank_name.Name = "TxtBank_name"
        Me.TxtBank_name.Size = New System.Drawing.Size(284, 20)
        Me.TxtBank_name.TabIndex = 81
        Me.TxtBank_name.Visible = False
        '
        'TxtBank_Branch
        '
        Me.TxtBank_Branch.Enabled = False
        Me.TxtBank_Branch.Location = New System.Drawing.Point(82, 90)
        Me.TxtBank_Branch.MaxLength = 60
        Me.TxtBank_Branch.Name = "TxtBank_Branch"
        Me.TxtBank_Branch.Size = New System.Drawing.Size(284, 20)
        Me.TxtBank_Branch.TabIndex = 82
        Me.TxtBank_Branch.Visible = False
        '
        'TxtShippers
        '
        Me.TxtShippers.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtShippers.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtShippers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtShippers.Location = New System.Drawing.Point(489, 308)
        Me.TxtShippers.MaxLength = 15
        Me.TxtShippers.Name = "TxtShippers"
        Me.TxtShippers.Size = New System.Drawing.Size(42, 20)
        Me.TxtShippers.TabIndex = 35
        Me.TxtShippers.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip.SetToolTip(Me.TxtShippers, "Road Permit No")
        Me.TxtShippers.Visible = False
        '
        'txtDocFreight
        '
        Me.txtDocFreight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDocFreight.Location = New System.Drawing.Point(69, 586)
        Me.txtDocFreight.MaxLength = 10
        Me.txtDocFreight.Name = "txtDocFreight"
        Me.txtDocFreight.Size = New System.Drawing.Size(85, 20)
        Me.txtDocFreight.TabIndex = 38
        Me.txtDocFreight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip.SetToolTip(Me.txtDocFreight, "Freight")
        '
        'GrdProductDetails
        '
        Me.GrdProductDetails.Location = New System.Drawing.Point(7, 77)
        Me.GrdProductDetails.Name = "GrdProductDetails"
        Me.GrdProductDetails.OcxState = CType(resources.GetObject("GrdProductDetails.OcxState"), System.Windows.Forms.AxHost.State)
        Me.GrdProductDetails.Size = New System.Drawing.Size(993, 281)
        Me.GrdProductDetails.TabIndex = 17
        Me.ToolTip.SetToolTip(Me.GrdProductDetails, "STNs")
        '
        'GrdAdjusted
        '
        Me.GrdAdjusted.Location = New System.Drawing.Point(10, 363)
        Me.GrdAdjusted.Name = "GrdAdjusted"
        Me.GrdAdjusted.OcxState = CType(resources.GetObject("GrdAdjusted.OcxState"), System.Windows.Forms.AxHost.State)
        Me.GrdAdjusted.Size = New System.Drawing.Size(470, 215)
        Me.GrdAdjusted.TabIndex = 34
        Me.ToolTip.SetToolTip(Me.GrdAdjusted, "STNs")
        '
        'GrdTaxDetails
        '
        Me.GrdTaxDetails.Location = New System.Drawing.Point(530, 364)
        Me.GrdTaxDetails.Name = "GrdTaxDetails"
        Me.GrdTaxDetails.OcxState = CType(resources.GetObject("GrdTaxDetails.OcxState"), System.Windows.Forms.AxHost.State)
        Me.GrdTaxDetails.Size = New System.Drawing.Size(470, 212)
        Me.GrdTaxDetails.TabIndex = 28
        Me.ToolTip.SetToolTip(Me.GrdTaxDetails, "STNs")
        '
        'GrpProductRateDet
        '
        Me.GrpProductRateDet.Controls.Add(Me.txtDocFreight)
        Me.GrpProductRateDet.Controls.Add(Me.Label14)
        Me.GrpProductRateDet.Controls.Add(Me.CmdSaveClose)
        Me.GrpProductRateDet.Controls.Add(Me.TxtShippers)
        Me.GrpProductRateDet.Controls.Add(Me.GrdProductDetails)
        Me.GrpProductRateDet.Controls.Add(Me.GrdAdjusted)
        Me.GrpProductRateDet.Controls.Add(Me.GroupBox1)
        Me.GrpProductRateDet.Controls.Add(Me.LblHeading)
        Me.GrpProductRateDet.Controls.Add(Me.Label11)
        Me.GrpProductRateDet.Controls.Add(Me.CmdClose)
        Me.GrpProductRateDet.Controls.Add(Me.Label10)
        Me.GrpProductRateDet.Controls.Add(Me.GrdTaxDetails)
        Me.GrpProductRateDet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrpProductRateDet.Location = New System.Drawing.Point(5, 7)
        Me.GrpProductRateDet.Name = "GrpProductRateDet"
        Me.GrpProductRateDet.Size = New System.Drawing.Size(1012, 622)
        Me.GrpProductRateDet.TabIndex = 14
        Me.GrpProductRateDet.TabStop = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(13, 590)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(54, 13)
        Me.Label14.TabIndex = 37
        Me.Label14.Text = "Freight :"
        '
        'CmdSaveClose
        '
        Me.CmdSaveClose.Location = New System.Drawing.Point(772, 589)
        Me.CmdSaveClose.Name = "CmdSaveClose"
        Me.CmdSaveClose.Size = New System.Drawing.Size(108, 24)
        Me.CmdSaveClose.TabIndex = 36
        Me.CmdSaveClose.Text = "&Save && Close"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LblInvStnNo)
        Me.GroupBox1.Controls.Add(Me.LblInvNo)
        Me.GroupBox1.Controls.Add(Me.LblInvSTNDate)
        Me.GroupBox1.Controls.Add(Me.LblInvDate)
        Me.GroupBox1.Controls.Add(Me.LblCustLocName)
        Me.GroupBox1.Controls.Add(Me.LblCustomer)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.LblShippers)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 34)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(997, 39)
        Me.GroupBox1.TabIndex = 33
        Me.GroupBox1.TabStop = False
        '
        'LblInvStnNo
        '
        Me.LblInvStnNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblInvStnNo.Location = New System.Drawing.Point(9, 13)
        Me.LblInvStnNo.Name = "LblInvStnNo"
        Me.LblInvStnNo.Size = New System.Drawing.Size(69, 18)
        Me.LblInvStnNo.TabIndex = 19
        Me.LblInvStnNo.Text = "Invoice No"
        '
        'LblInvNo
        '
        Me.LblInvNo.AutoSize = True
        Me.LblInvNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblInvNo.Location = New System.Drawing.Point(87, 12)
        Me.LblInvNo.Name = "LblInvNo"
        Me.LblInvNo.Size = New System.Drawing.Size(0, 13)
        Me.LblInvNo.TabIndex = 21
        '
        'LblInvSTNDate
        '
        Me.LblInvSTNDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblInvSTNDate.Location = New System.Drawing.Point(206, 13)
        Me.LblInvSTNDate.Name = "LblInvSTNDate"
        Me.LblInvSTNDate.Size = New System.Drawing.Size(84, 18)
        Me.LblInvSTNDate.TabIndex = 20
        Me.LblInvSTNDate.Text = "Invoice Date"
        '
        'LblInvDate
        '
        Me.LblInvDate.AutoSize = True
        Me.LblInvDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblInvDate.Location = New System.Drawing.Point(296, 12)
        Me.LblInvDate.Name = "LblInvDate"
        Me.LblInvDate.Size = New System.Drawing.Size(0, 13)
        Me.LblInvDate.TabIndex = 22
        '
        'LblCustLocName
        '
        Me.LblCustLocName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCustLocName.Location = New System.Drawing.Point(400, 13)
        Me.LblCustLocName.Name = "LblCustLocName"
        Me.LblCustLocName.Size = New System.Drawing.Size(98, 18)
        Me.LblCustLocName.TabIndex = 23
        Me.LblCustLocName.Text = "Customer Name"
        '
        'LblCustomer
        '
        Me.LblCustomer.AutoSize = True
        Me.LblCustomer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCustomer.Location = New System.Drawing.Point(498, 12)
        Me.LblCustomer.Name = "LblCustomer"
        Me.LblCustomer.Size = New System.Drawing.Size(0, 13)
        Me.LblCustomer.TabIndex = 24
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(816, 13)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 18)
        Me.Label13.TabIndex = 25
        Me.Label13.Text = "Shippers"
        '
        'LblShippers
        '
        Me.LblShippers.AutoSize = True
        Me.LblShippers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblShippers.Location = New System.Drawing.Point(874, 12)
        Me.LblShippers.Name = "LblShippers"
        Me.LblShippers.Size = New System.Drawing.Size(0, 13)
        Me.LblShippers.TabIndex = 27
        '
        'LblHeading
        '
        Me.LblHeading.BackColor = System.Drawing.Color.Transparent
        Me.LblHeading.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblHeading.ForeColor = System.Drawing.Color.Black
        Me.LblHeading.Location = New System.Drawing.Point(326, 11)
        Me.LblHeading.Name = "LblHeading"
        Me.LblHeading.Size = New System.Drawing.Size(408, 22)
        Me.LblHeading.TabIndex = 32
        Me.LblHeading.Text = "Sales Invoice"
        Me.LblHeading.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label11.Location = New System.Drawing.Point(38, 444)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(98, 18)
        Me.Label11.TabIndex = 30
        Me.Label11.Text = "Product Details"
        Me.Label11.Visible = False
        '
        'CmdClose
        '
        Me.CmdClose.Location = New System.Drawing.Point(886, 589)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(78, 24)
        Me.CmdClose.TabIndex = 26
        Me.CmdClose.Text = "&Close"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label10.Location = New System.Drawing.Point(182, 474)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(98, 18)
        Me.Label10.TabIndex = 29
        Me.Label10.Text = "Tax Details"
        Me.Label10.Visible = False
        '
        'tabOrderProcess
        '
        Me.tabOrderProcess.Controls.Add(Me.tpInvoice)
        Me.tabOrderProcess.Controls.Add(Me.tpProduct)
        Me.tabOrderProcess.Controls.Add(Me.TabCommission)
        Me.tabOrderProcess.ItemSize = New System.Drawing.Size(82, 18)
        Me.tabOrderProcess.Location = New System.Drawing.Point(2, 2)
        Me.tabOrderProcess.Name = "tabOrderProcess"
        Me.tabOrderProcess.SelectedIndex = 0
        Me.tabOrderProcess.Size = New System.Drawing.Size(1016, 648)
        Me.tabOrderProcess.TabIndex = 95
        '
        'tpInvoice
        '
        Me.tpInvoice.Controls.Add(Me.Button1)
        Me.tpInvoice.Controls.Add(Me.PanelBankDtl)
        Me.tpInvoice.Controls.Add(Me.grpReverseInvoice)
        Me.tpInvoice.Controls.Add(Me.Grp)
        Me.tpInvoice.Location = New System.Drawing.Point(4, 22)
        Me.tpInvoice.Name = "tpInvoice"
        Me.tpInvoice.Padding = New System.Windows.Forms.Padding(3)
        Me.tpInvoice.Size = New System.Drawing.Size(1008, 622)
        Me.tpInvoice.TabIndex = 0
        Me.tpInvoice.Text = "Invoice Details"
        Me.tpInvoice.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(455, 314)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(103, 26)
        Me.Button1.TabIndex = 102
        Me.Button1.Text = "Update Issue"
        Me.Button1.UseMnemonic = False
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'tpProduct
        '
        Me.tpProduct.Controls.Add(Me.GrpProductRateDet)
        Me.tpProduct.Location = New System.Drawing.Point(4, 22)
        Me.tpProduct.Name = "tpProduct"
        Me.tpProduct.Padding = New System.Windows.Forms.Padding(3)
        Me.tpProduct.Size = New System.Drawing.Size(1008, 622)
        Me.tpProduct.TabIndex = 1
        Me.tpProduct.Text = "Product And Rate Details"
        Me.tpProduct.UseVisualStyleBackColor = True
        '
        'TabCommission
        '
        Me.TabCommission.BackColor = System.Drawing.SystemColors.Control
        Me.TabCommission.Controls.Add(Me.CmdCommissionClear)
        Me.TabCommission.Controls.Add(Me.CmdCommissionSave)
        Me.TabCommission.Controls.Add(Me.cmdCommissionClose)
        Me.TabCommission.Controls.Add(Me.GroupBox6)
        Me.TabCommission.Controls.Add(Me.GroupBox4)
        Me.TabCommission.Controls.Add(Me.GroupBox5)
        Me.TabCommission.Location = New System.Drawing.Point(4, 22)
        Me.TabCommission.Name = "TabCommission"
        Me.TabCommission.Padding = New System.Windows.Forms.Padding(3)
        Me.TabCommission.Size = New System.Drawing.Size(1008, 622)
        Me.TabCommission.TabIndex = 2
        Me.TabCommission.Text = "Commission"
        '
        'CmdCommissionClear
        '
        Me.CmdCommissionClear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCommissionClear.Location = New System.Drawing.Point(805, 557)
        Me.CmdCommissionClear.Name = "CmdCommissionClear"
        Me.CmdCommissionClear.Size = New System.Drawing.Size(80, 24)
        Me.CmdCommissionClear.TabIndex = 11
        Me.CmdCommissionClear.Text = "Clear"
        Me.CmdCommissionClear.UseVisualStyleBackColor = True
        '
        'CmdCommissionSave
        '
        Me.CmdCommissionSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCommissionSave.Location = New System.Drawing.Point(719, 557)
        Me.CmdCommissionSave.Name = "CmdCommissionSave"
        Me.CmdCommissionSave.Size = New System.Drawing.Size(80, 24)
        Me.CmdCommissionSave.TabIndex = 11
        Me.CmdCommissionSave.Text = "Save"
        Me.CmdCommissionSave.UseVisualStyleBackColor = True
        '
        'cmdCommissionClose
        '
        Me.cmdCommissionClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCommissionClose.Location = New System.Drawing.Point(891, 557)
        Me.cmdCommissionClose.Name = "cmdCommissionClose"
        Me.cmdCommissionClose.Size = New System.Drawing.Size(80, 24)
        Me.cmdCommissionClose.TabIndex = 10
        Me.cmdCommissionClose.Text = "Close"
        Me.cmdCommissionClose.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.dgrdOrderList)
        Me.GroupBox6.Location = New System.Drawing.Point(467, 63)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(526, 480)
        Me.GroupBox6.TabIndex = 9
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Order Commission Details"
        '
        'dgrdOrderList
        '
        Me.dgrdOrderList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdOrderList.Location = New System.Drawing.Point(9, 18)
        Me.dgrdOrderList.Name = "dgrdOrderList"
        Me.dgrdOrderList.Size = New System.Drawing.Size(510, 453)
        Me.dgrdOrderList.TabIndex = 3
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.dgrdInvoice)
        Me.GroupBox4.Location = New System.Drawing.Point(24, 63)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(437, 480)
        Me.GroupBox4.TabIndex = 8
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Invoice Details"
        '
        'dgrdInvoice
        '
        Me.dgrdInvoice.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdInvoice.Location = New System.Drawing.Point(6, 19)
        Me.dgrdInvoice.Name = "dgrdInvoice"
        Me.dgrdInvoice.Size = New System.Drawing.Size(425, 455)
        Me.dgrdInvoice.TabIndex = 4
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.TxtInvNo)
        Me.GroupBox5.Controls.Add(Me.dtInvoiceDate)
        Me.GroupBox5.Controls.Add(Me.Label19)
        Me.GroupBox5.Controls.Add(Me.cmbCommissionType)
        Me.GroupBox5.Controls.Add(Me.dtLinkDate)
        Me.GroupBox5.Controls.Add(Me.cmbPartyName)
        Me.GroupBox5.Controls.Add(Me.CmdCommissionView)
        Me.GroupBox5.Controls.Add(Me.Label18)
        Me.GroupBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(24, 6)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(969, 51)
        Me.GroupBox5.TabIndex = 6
        Me.GroupBox5.TabStop = False
        '
        'TxtInvNo
        '
        Me.TxtInvNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtInvNo.Location = New System.Drawing.Point(926, 17)
        Me.TxtInvNo.Name = "TxtInvNo"
        Me.TxtInvNo.ReadOnly = True
        Me.TxtInvNo.Size = New System.Drawing.Size(21, 20)
        Me.TxtInvNo.TabIndex = 38
        Me.TxtInvNo.Visible = False
        '
        'dtInvoiceDate
        '
        Me.dtInvoiceDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtInvoiceDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtInvoiceDate.Location = New System.Drawing.Point(939, 18)
        Me.dtInvoiceDate.Name = "dtInvoiceDate"
        Me.dtInvoiceDate.Size = New System.Drawing.Size(22, 20)
        Me.dtInvoiceDate.TabIndex = 35
        Me.dtInvoiceDate.Visible = False
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(342, 17)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(45, 18)
        Me.Label19.TabIndex = 34
        Me.Label19.Text = "Date :"
        '
        'cmbCommissionType
        '
        Me.cmbCommissionType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbCommissionType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbCommissionType.BackColor = System.Drawing.Color.Bisque
        Me.cmbCommissionType.FormattingEnabled = True
        Me.cmbCommissionType.Location = New System.Drawing.Point(939, 22)
        Me.cmbCommissionType.Name = "cmbCommissionType"
        Me.cmbCommissionType.Size = New System.Drawing.Size(30, 23)
        Me.cmbCommissionType.TabIndex = 8
        Me.cmbCommissionType.Visible = False
        '
        'dtLinkDate
        '
        Me.dtLinkDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtLinkDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtLinkDate.Location = New System.Drawing.Point(390, 16)
        Me.dtLinkDate.Name = "dtLinkDate"
        Me.dtLinkDate.Size = New System.Drawing.Size(88, 20)
        Me.dtLinkDate.TabIndex = 33
        '
        'cmbPartyName
        '
        Me.cmbPartyName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbPartyName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbPartyName.BackColor = System.Drawing.Color.Bisque
        Me.cmbPartyName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPartyName.FormattingEnabled = True
        Me.cmbPartyName.Location = New System.Drawing.Point(96, 16)
        Me.cmbPartyName.Name = "cmbPartyName"
        Me.cmbPartyName.Size = New System.Drawing.Size(214, 21)
        Me.cmbPartyName.TabIndex = 1
        '
        'CmdCommissionView
        '
        Me.CmdCommissionView.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCommissionView.Location = New System.Drawing.Point(484, 14)
        Me.CmdCommissionView.Name = "CmdCommissionView"
        Me.CmdCommissionView.Size = New System.Drawing.Size(80, 24)
        Me.CmdCommissionView.TabIndex = 3
        Me.CmdCommissionView.Text = "View"
        Me.CmdCommissionView.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(12, 20)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(81, 13)
        Me.Label18.TabIndex = 6
        Me.Label18.Text = "Agent Name    :"
        '
        'grpIssueDt
        '
        Me.grpIssueDt.Controls.Add(Me.CmdIssueCancel)
        Me.grpIssueDt.Controls.Add(Me.CmdIssueOk)
        Me.grpIssueDt.Controls.Add(Me.DtpDispatchDate)
        Me.grpIssueDt.Controls.Add(Me.DtpIssueDate)
        Me.grpIssueDt.Controls.Add(Me.Label16)
        Me.grpIssueDt.Controls.Add(Me.Label15)
        Me.grpIssueDt.Location = New System.Drawing.Point(383, 284)
        Me.grpIssueDt.Name = "grpIssueDt"
        Me.grpIssueDt.Size = New System.Drawing.Size(257, 100)
        Me.grpIssueDt.TabIndex = 104
        Me.grpIssueDt.TabStop = False
        Me.grpIssueDt.Text = "Issue Details"
        Me.grpIssueDt.Visible = False
        '
        'CmdIssueCancel
        '
        Me.CmdIssueCancel.Location = New System.Drawing.Point(145, 64)
        Me.CmdIssueCancel.Name = "CmdIssueCancel"
        Me.CmdIssueCancel.Size = New System.Drawing.Size(75, 23)
        Me.CmdIssueCancel.TabIndex = 109
        Me.CmdIssueCancel.Text = "Cancel"
        Me.CmdIssueCancel.UseVisualStyleBackColor = True
        '
        'CmdIssueOk
        '
        Me.CmdIssueOk.Location = New System.Drawing.Point(35, 64)
        Me.CmdIssueOk.Name = "CmdIssueOk"
        Me.CmdIssueOk.Size = New System.Drawing.Size(75, 23)
        Me.CmdIssueOk.TabIndex = 108
        Me.CmdIssueOk.Text = "OK"
        Me.CmdIssueOk.UseVisualStyleBackColor = True
        '
        'DtpDispatchDate
        '
        Me.DtpDispatchDate.CustomFormat = "dd/MM/yyyy HH:mm:ss"
        Me.DtpDispatchDate.Enabled = False
        Me.DtpDispatchDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpDispatchDate.Location = New System.Drawing.Point(94, 38)
        Me.DtpDispatchDate.Name = "DtpDispatchDate"
        Me.DtpDispatchDate.Size = New System.Drawing.Size(140, 20)
        Me.DtpDispatchDate.TabIndex = 107
        Me.DtpDispatchDate.Value = New Date(2013, 10, 31, 12, 0, 0, 0)
        '
        'DtpIssueDate
        '
        Me.DtpIssueDate.CustomFormat = "dd/MM/yyyy HH:mm:ss"
        Me.DtpIssueDate.Enabled = False
        Me.DtpIssueDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpIssueDate.Location = New System.Drawing.Point(94, 19)
        Me.DtpIssueDate.Name = "DtpIssueDate"
        Me.DtpIssueDate.Size = New System.Drawing.Size(140, 20)
        Me.DtpIssueDate.TabIndex = 106
        Me.DtpIssueDate.Value = New Date(2013, 10, 31, 12, 0, 0, 0)
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(9, 42)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(75, 13)
        Me.Label16.TabIndex = 13
        Me.Label16.Text = "Dispatch Date"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(9, 22)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(58, 13)
        Me.Label15.TabIndex = 12
        Me.Label15.Text = "Issue Date"
        '
        'FrmOrderProcess
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1012, 666)
        Me.Controls.Add(Me.grpIssueDt)
        Me.Controls.Add(Me.tabOrderProcess)
        Me.KeyPreview = True
        Me.Name = "FrmOrderProcess"
        Me.Text = "Order Process"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Grp.ResumeLayout(False)
        Me.Grp.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GrpStnExcise.ResumeLayout(False)
        Me.GrpProformaInv.ResumeLayout(False)
        CType(Me.FgrInvoice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpReverseInvoice.ResumeLayout(False)
        Me.grpReverseInvoice.PerformLayout()
        Me.PanelBankDtl.ResumeLayout(False)
        Me.PanelBankDtl.PerformLayout()
        CType(Me.GrdProductDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrdAdjusted, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrdTaxDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpProductRateDet.ResumeLayout(False)
        Me.GrpProductRateDet.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tabOrderProcess.ResumeLayout(False)
        Me.tpInvoice.ResumeLayout(False)
        Me.tpProduct.ResumeLayout(False)
        Me.TabCommission.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        CType(Me.dgrdOrderList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.dgrdInvoice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.grpIssueDt.ResumeLayout(False)
        Me.grpIssueDt.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
