<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPDCheques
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPDCheques))
        Me.ssTabMain = New System.Windows.Forms.TabControl()
        Me.ssTabDetails = New System.Windows.Forms.TabPage()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.txtRemarks = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.FlxList = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.dtpPayinslipDate = New System.Windows.Forms.DateTimePicker()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtPayinSlipNo = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.icmbCustCode = New IBISComboBox.IBISComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDocumentNumber = New System.Windows.Forms.TextBox()
        Me.icmbBranch = New IBISComboBox.IBISComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.icmbBank = New IBISComboBox.IBISComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkNewBank = New System.Windows.Forms.CheckBox()
        Me.txtAmount = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.dtpChqDate = New System.Windows.Forms.DateTimePicker()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtchqNo = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.icmbPayinslip = New IBISComboBox.IBISComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.icmbBankBook = New IBISComboBox.IBISComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdView = New System.Windows.Forms.Button()
        Me.icmbcustName = New IBISComboBox.IBISComboBox()
        Me.lblCustName = New System.Windows.Forms.Label()
        Me.txtBank = New System.Windows.Forms.TextBox()
        Me.txtBranch = New System.Windows.Forms.TextBox()
        Me.ssTabList = New System.Windows.Forms.TabPage()
        Me.lblSearchCriteria = New System.Windows.Forms.Label()
        Me.lblSearch = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.FlxPDCList = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.CmdPrint = New System.Windows.Forms.Button()
        Me.CmdFind = New System.Windows.Forms.Button()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CmdDelete = New System.Windows.Forms.Button()
        Me.CmdEdit = New System.Windows.Forms.Button()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.txtInformation = New System.Windows.Forms.TextBox()
        Me.txtBalAmount = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtAdjAmount = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtChqAmount = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ssTabMain.SuspendLayout()
        Me.ssTabDetails.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.FlxList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.ssTabList.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.FlxPDCList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ssTabMain
        '
        Me.ssTabMain.Controls.Add(Me.ssTabDetails)
        Me.ssTabMain.Controls.Add(Me.ssTabList)
        Me.ssTabMain.Location = New System.Drawing.Point(8, 10)
        Me.ssTabMain.Name = "ssTabMain"
        Me.ssTabMain.SelectedIndex = 0
        Me.ssTabMain.Size = New System.Drawing.Size(1004, 557)
        Me.ssTabMain.TabIndex = 0
        '
        'ssTabDetails
        '
        Me.ssTabDetails.BackColor = System.Drawing.SystemColors.Control
        Me.ssTabDetails.Controls.Add(Me.Panel4)
        Me.ssTabDetails.Controls.Add(Me.Panel2)
        Me.ssTabDetails.Controls.Add(Me.Panel1)
        Me.ssTabDetails.Location = New System.Drawing.Point(4, 22)
        Me.ssTabDetails.Name = "ssTabDetails"
        Me.ssTabDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.ssTabDetails.Size = New System.Drawing.Size(996, 531)
        Me.ssTabDetails.TabIndex = 0
        Me.ssTabDetails.Text = "Details"
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.txtBalAmount)
        Me.Panel4.Controls.Add(Me.Label14)
        Me.Panel4.Controls.Add(Me.txtAdjAmount)
        Me.Panel4.Controls.Add(Me.Label13)
        Me.Panel4.Controls.Add(Me.txtChqAmount)
        Me.Panel4.Controls.Add(Me.Label12)
        Me.Panel4.Controls.Add(Me.txtRemarks)
        Me.Panel4.Controls.Add(Me.Label9)
        Me.Panel4.Location = New System.Drawing.Point(7, 490)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(982, 35)
        Me.Panel4.TabIndex = 2
        '
        'txtRemarks
        '
        Me.txtRemarks.Location = New System.Drawing.Point(59, 4)
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Size = New System.Drawing.Size(501, 20)
        Me.txtRemarks.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(2, 5)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(55, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Remarks :"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.FlxList)
        Me.Panel2.Location = New System.Drawing.Point(8, 132)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(981, 352)
        Me.Panel2.TabIndex = 1
        '
        'FlxList
        '
        Me.FlxList.Location = New System.Drawing.Point(3, 6)
        Me.FlxList.Name = "FlxList"
        Me.FlxList.OcxState = CType(resources.GetObject("FlxList.OcxState"), System.Windows.Forms.AxHost.State)
        Me.FlxList.Size = New System.Drawing.Size(973, 337)
        Me.FlxList.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.dtpPayinslipDate)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.txtPayinSlipNo)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.icmbCustCode)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.txtDocumentNumber)
        Me.Panel1.Controls.Add(Me.icmbBranch)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.icmbBank)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.chkNewBank)
        Me.Panel1.Controls.Add(Me.txtAmount)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.dtpChqDate)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.txtchqNo)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.icmbPayinslip)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.icmbBankBook)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.cmdView)
        Me.Panel1.Controls.Add(Me.icmbcustName)
        Me.Panel1.Controls.Add(Me.lblCustName)
        Me.Panel1.Controls.Add(Me.txtBank)
        Me.Panel1.Controls.Add(Me.txtBranch)
        Me.Panel1.Location = New System.Drawing.Point(7, 6)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(982, 119)
        Me.Panel1.TabIndex = 0
        '
        'dtpPayinslipDate
        '
        Me.dtpPayinslipDate.Checked = False
        Me.dtpPayinslipDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpPayinslipDate.Location = New System.Drawing.Point(873, 34)
        Me.dtpPayinslipDate.Name = "dtpPayinslipDate"
        Me.dtpPayinslipDate.ShowCheckBox = True
        Me.dtpPayinslipDate.Size = New System.Drawing.Size(99, 20)
        Me.dtpPayinslipDate.TabIndex = 13
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(857, 37)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(12, 13)
        Me.Label11.TabIndex = 30
        Me.Label11.Text = "/"
        '
        'txtPayinSlipNo
        '
        Me.txtPayinSlipNo.BackColor = System.Drawing.SystemColors.Window
        Me.txtPayinSlipNo.Location = New System.Drawing.Point(765, 35)
        Me.txtPayinSlipNo.MaxLength = 200
        Me.txtPayinSlipNo.Name = "txtPayinSlipNo"
        Me.txtPayinSlipNo.Size = New System.Drawing.Size(90, 20)
        Me.txtPayinSlipNo.TabIndex = 12
        Me.txtPayinSlipNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(649, 37)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(114, 13)
        Me.Label10.TabIndex = 28
        Me.Label10.Text = "Payin - slip No / Date :"
        '
        'icmbCustCode
        '
        Me.icmbCustCode.BackColor = System.Drawing.Color.Bisque
        Me.icmbCustCode.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.[Default]
        Me.icmbCustCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbCustCode.ColumnNum = 4
        Me.icmbCustCode.ColumnWidth = "300;0;150;0"
        Me.icmbCustCode.DisplayMember = "Text"
        Me.icmbCustCode.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbCustCode.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbCustCode.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbCustCode.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.icmbCustCode.DropDownWidth = 536
        Me.icmbCustCode.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbCustCode.GridLineHorizontal = True
        Me.icmbCustCode.GridLineVertical = True
        Me.icmbCustCode.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.icmbCustCode.Location = New System.Drawing.Point(136, 5)
        Me.icmbCustCode.ManagingFastMouseMoving = True
        Me.icmbCustCode.ManagingFastMouseMovingInterval = 30
        Me.icmbCustCode.Name = "icmbCustCode"
        Me.icmbCustCode.Size = New System.Drawing.Size(140, 21)
        Me.icmbCustCode.TabIndex = 27
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(281, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(12, 13)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "/"
        '
        'txtDocumentNumber
        '
        Me.txtDocumentNumber.Location = New System.Drawing.Point(768, 84)
        Me.txtDocumentNumber.Name = "txtDocumentNumber"
        Me.txtDocumentNumber.Size = New System.Drawing.Size(96, 20)
        Me.txtDocumentNumber.TabIndex = 25
        Me.txtDocumentNumber.Visible = False
        '
        'icmbBranch
        '
        Me.icmbBranch.BackColor = System.Drawing.Color.Bisque
        Me.icmbBranch.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.[Default]
        Me.icmbBranch.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbBranch.ColumnNum = 4
        Me.icmbBranch.ColumnWidth = "259;100;0;0"
        Me.icmbBranch.DisplayMember = "Text"
        Me.icmbBranch.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbBranch.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbBranch.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbBranch.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.icmbBranch.DropDownWidth = 231
        Me.icmbBranch.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbBranch.GridLineHorizontal = True
        Me.icmbBranch.GridLineVertical = True
        Me.icmbBranch.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.icmbBranch.Location = New System.Drawing.Point(517, 87)
        Me.icmbBranch.ManagingFastMouseMoving = True
        Me.icmbBranch.ManagingFastMouseMovingInterval = 30
        Me.icmbBranch.Name = "icmbBranch"
        Me.icmbBranch.Size = New System.Drawing.Size(125, 21)
        Me.icmbBranch.TabIndex = 22
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(441, 91)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(47, 13)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "Branch :"
        '
        'icmbBank
        '
        Me.icmbBank.BackColor = System.Drawing.Color.Bisque
        Me.icmbBank.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.[Default]
        Me.icmbBank.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbBank.ColumnNum = 4
        Me.icmbBank.ColumnWidth = "259;100;0;0"
        Me.icmbBank.DisplayMember = "Text"
        Me.icmbBank.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbBank.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbBank.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbBank.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.icmbBank.DropDownWidth = 299
        Me.icmbBank.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbBank.GridLineHorizontal = True
        Me.icmbBank.GridLineVertical = True
        Me.icmbBank.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.icmbBank.Location = New System.Drawing.Point(136, 87)
        Me.icmbBank.ManagingFastMouseMoving = True
        Me.icmbBank.ManagingFastMouseMovingInterval = 30
        Me.icmbBank.Name = "icmbBank"
        Me.icmbBank.Size = New System.Drawing.Size(299, 21)
        Me.icmbBank.TabIndex = 20
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 91)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(89, 13)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "Drawn On Bank :"
        '
        'chkNewBank
        '
        Me.chkNewBank.AutoSize = True
        Me.chkNewBank.Location = New System.Drawing.Point(653, 63)
        Me.chkNewBank.Name = "chkNewBank"
        Me.chkNewBank.Size = New System.Drawing.Size(76, 17)
        Me.chkNewBank.TabIndex = 18
        Me.chkNewBank.Text = "New Bank"
        Me.chkNewBank.UseVisualStyleBackColor = True
        '
        'txtAmount
        '
        Me.txtAmount.BackColor = System.Drawing.Color.Bisque
        Me.txtAmount.Location = New System.Drawing.Point(517, 61)
        Me.txtAmount.MaxLength = 200
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(125, 20)
        Me.txtAmount.TabIndex = 17
        Me.txtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(438, 64)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(76, 13)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Total Amount :"
        '
        'dtpChqDate
        '
        Me.dtpChqDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpChqDate.Location = New System.Drawing.Point(298, 60)
        Me.dtpChqDate.Name = "dtpChqDate"
        Me.dtpChqDate.ShowCheckBox = True
        Me.dtpChqDate.Size = New System.Drawing.Size(137, 20)
        Me.dtpChqDate.TabIndex = 15
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(281, 63)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(12, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "/"
        '
        'txtchqNo
        '
        Me.txtchqNo.BackColor = System.Drawing.Color.Bisque
        Me.txtchqNo.Location = New System.Drawing.Point(136, 60)
        Me.txtchqNo.Name = "txtchqNo"
        Me.txtchqNo.Size = New System.Drawing.Size(140, 20)
        Me.txtchqNo.TabIndex = 14
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 63)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Cheque No. / Date :"
        '
        'icmbPayinslip
        '
        Me.icmbPayinslip.BackColor = System.Drawing.Color.Bisque
        Me.icmbPayinslip.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.[Default]
        Me.icmbPayinslip.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbPayinslip.ColumnNum = 4
        Me.icmbPayinslip.ColumnWidth = "259;100;0;0"
        Me.icmbPayinslip.DisplayMember = "Text"
        Me.icmbPayinslip.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbPayinslip.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbPayinslip.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbPayinslip.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.icmbPayinslip.DropDownWidth = 231
        Me.icmbPayinslip.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbPayinslip.GridLineHorizontal = True
        Me.icmbPayinslip.GridLineVertical = True
        Me.icmbPayinslip.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.icmbPayinslip.Location = New System.Drawing.Point(517, 32)
        Me.icmbPayinslip.ManagingFastMouseMoving = True
        Me.icmbPayinslip.ManagingFastMouseMovingInterval = 30
        Me.icmbPayinslip.Name = "icmbPayinslip"
        Me.icmbPayinslip.Size = New System.Drawing.Size(125, 21)
        Me.icmbPayinslip.TabIndex = 11
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(441, 34)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Payin - slip :"
        '
        'icmbBankBook
        '
        Me.icmbBankBook.BackColor = System.Drawing.SystemColors.Window
        Me.icmbBankBook.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.[Default]
        Me.icmbBankBook.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbBankBook.ColumnNum = 4
        Me.icmbBankBook.ColumnWidth = "259;0;0;0"
        Me.icmbBankBook.DisplayMember = "Text"
        Me.icmbBankBook.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbBankBook.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbBankBook.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbBankBook.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.icmbBankBook.DropDownWidth = 299
        Me.icmbBankBook.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbBankBook.GridLineHorizontal = True
        Me.icmbBankBook.GridLineVertical = True
        Me.icmbBankBook.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.icmbBankBook.Location = New System.Drawing.Point(136, 32)
        Me.icmbBankBook.ManagingFastMouseMoving = True
        Me.icmbBankBook.ManagingFastMouseMovingInterval = 30
        Me.icmbBankBook.Name = "icmbBankBook"
        Me.icmbBankBook.Size = New System.Drawing.Size(298, 21)
        Me.icmbBankBook.TabIndex = 9
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Bank book :"
        '
        'cmdView
        '
        Me.cmdView.Location = New System.Drawing.Point(682, 5)
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Size = New System.Drawing.Size(66, 23)
        Me.cmdView.TabIndex = 7
        Me.cmdView.Text = "&View"
        Me.cmdView.UseVisualStyleBackColor = True
        '
        'icmbcustName
        '
        Me.icmbcustName.BackColor = System.Drawing.Color.Bisque
        Me.icmbcustName.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.[Default]
        Me.icmbcustName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbcustName.ColumnNum = 4
        Me.icmbcustName.ColumnWidth = "300;0;150;0"
        Me.icmbcustName.DisplayMember = "Text"
        Me.icmbcustName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbcustName.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbcustName.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbcustName.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.icmbcustName.DropDownWidth = 536
        Me.icmbcustName.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbcustName.GridLineHorizontal = True
        Me.icmbcustName.GridLineVertical = True
        Me.icmbcustName.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.icmbcustName.Location = New System.Drawing.Point(298, 5)
        Me.icmbcustName.ManagingFastMouseMoving = True
        Me.icmbcustName.ManagingFastMouseMovingInterval = 30
        Me.icmbcustName.Name = "icmbcustName"
        Me.icmbcustName.Size = New System.Drawing.Size(374, 21)
        Me.icmbcustName.TabIndex = 5
        '
        'lblCustName
        '
        Me.lblCustName.AutoSize = True
        Me.lblCustName.Location = New System.Drawing.Point(6, 8)
        Me.lblCustName.Name = "lblCustName"
        Me.lblCustName.Size = New System.Drawing.Size(124, 13)
        Me.lblCustName.TabIndex = 0
        Me.lblCustName.Text = "Customer Code / Name :"
        '
        'txtBank
        '
        Me.txtBank.BackColor = System.Drawing.Color.Bisque
        Me.txtBank.Location = New System.Drawing.Point(136, 87)
        Me.txtBank.Name = "txtBank"
        Me.txtBank.Size = New System.Drawing.Size(298, 20)
        Me.txtBank.TabIndex = 23
        '
        'txtBranch
        '
        Me.txtBranch.BackColor = System.Drawing.Color.Bisque
        Me.txtBranch.Location = New System.Drawing.Point(518, 88)
        Me.txtBranch.Name = "txtBranch"
        Me.txtBranch.Size = New System.Drawing.Size(124, 20)
        Me.txtBranch.TabIndex = 24
        '
        'ssTabList
        '
        Me.ssTabList.BackColor = System.Drawing.SystemColors.Control
        Me.ssTabList.Controls.Add(Me.lblSearchCriteria)
        Me.ssTabList.Controls.Add(Me.lblSearch)
        Me.ssTabList.Controls.Add(Me.Panel3)
        Me.ssTabList.Location = New System.Drawing.Point(4, 22)
        Me.ssTabList.Name = "ssTabList"
        Me.ssTabList.Padding = New System.Windows.Forms.Padding(3)
        Me.ssTabList.Size = New System.Drawing.Size(996, 531)
        Me.ssTabList.TabIndex = 1
        Me.ssTabList.Text = "List"
        '
        'lblSearchCriteria
        '
        Me.lblSearchCriteria.AutoSize = True
        Me.lblSearchCriteria.Location = New System.Drawing.Point(96, 8)
        Me.lblSearchCriteria.Name = "lblSearchCriteria"
        Me.lblSearchCriteria.Size = New System.Drawing.Size(0, 13)
        Me.lblSearchCriteria.TabIndex = 6
        Me.lblSearchCriteria.Visible = False
        '
        'lblSearch
        '
        Me.lblSearch.AutoSize = True
        Me.lblSearch.Location = New System.Drawing.Point(11, 8)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(79, 13)
        Me.lblSearch.TabIndex = 5
        Me.lblSearch.Text = "Searching For :"
        Me.lblSearch.Visible = False
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.FlxPDCList)
        Me.Panel3.Location = New System.Drawing.Point(8, 31)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(982, 491)
        Me.Panel3.TabIndex = 0
        '
        'FlxPDCList
        '
        Me.FlxPDCList.Location = New System.Drawing.Point(7, 7)
        Me.FlxPDCList.Name = "FlxPDCList"
        Me.FlxPDCList.OcxState = CType(resources.GetObject("FlxPDCList.OcxState"), System.Windows.Forms.AxHost.State)
        Me.FlxPDCList.Size = New System.Drawing.Size(967, 475)
        Me.FlxPDCList.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CmdCancel)
        Me.GroupBox2.Controls.Add(Me.CmdPrint)
        Me.GroupBox2.Controls.Add(Me.CmdFind)
        Me.GroupBox2.Controls.Add(Me.CmdSave)
        Me.GroupBox2.Controls.Add(Me.CmdDelete)
        Me.GroupBox2.Controls.Add(Me.CmdEdit)
        Me.GroupBox2.Controls.Add(Me.CmdAdd)
        Me.GroupBox2.Controls.Add(Me.txtInformation)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 577)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1004, 48)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(972, 12)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 7
        '
        'CmdPrint
        '
        Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(948, 12)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdPrint.TabIndex = 6
        '
        'CmdFind
        '
        Me.CmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdFind.Image = CType(resources.GetObject("CmdFind.Image"), System.Drawing.Image)
        Me.CmdFind.Location = New System.Drawing.Point(924, 12)
        Me.CmdFind.Name = "CmdFind"
        Me.CmdFind.Size = New System.Drawing.Size(24, 24)
        Me.CmdFind.TabIndex = 5
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(900, 12)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 4
        '
        'CmdDelete
        '
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(876, 12)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(24, 24)
        Me.CmdDelete.TabIndex = 3
        '
        'CmdEdit
        '
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(852, 12)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
        Me.CmdEdit.TabIndex = 2
        '
        'CmdAdd
        '
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(828, 12)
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
        Me.txtInformation.Size = New System.Drawing.Size(814, 20)
        Me.txtInformation.TabIndex = 24
        '
        'txtBalAmount
        '
        Me.txtBalAmount.BackColor = System.Drawing.Color.Bisque
        Me.txtBalAmount.Location = New System.Drawing.Point(916, 8)
        Me.txtBalAmount.MaxLength = 200
        Me.txtBalAmount.Name = "txtBalAmount"
        Me.txtBalAmount.ReadOnly = True
        Me.txtBalAmount.Size = New System.Drawing.Size(61, 20)
        Me.txtBalAmount.TabIndex = 29
        Me.txtBalAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(847, 10)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(70, 13)
        Me.Label14.TabIndex = 28
        Me.Label14.Text = "Bal. Amount :"
        '
        'txtAdjAmount
        '
        Me.txtAdjAmount.BackColor = System.Drawing.Color.Bisque
        Me.txtAdjAmount.Location = New System.Drawing.Point(778, 7)
        Me.txtAdjAmount.MaxLength = 200
        Me.txtAdjAmount.Name = "txtAdjAmount"
        Me.txtAdjAmount.ReadOnly = True
        Me.txtAdjAmount.Size = New System.Drawing.Size(67, 20)
        Me.txtAdjAmount.TabIndex = 27
        Me.txtAdjAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(709, 9)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(70, 13)
        Me.Label13.TabIndex = 26
        Me.Label13.Text = "Adj. Amount :"
        '
        'txtChqAmount
        '
        Me.txtChqAmount.BackColor = System.Drawing.Color.Bisque
        Me.txtChqAmount.Location = New System.Drawing.Point(642, 6)
        Me.txtChqAmount.MaxLength = 200
        Me.txtChqAmount.Name = "txtChqAmount"
        Me.txtChqAmount.ReadOnly = True
        Me.txtChqAmount.Size = New System.Drawing.Size(67, 20)
        Me.txtChqAmount.TabIndex = 25
        Me.txtChqAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(566, 9)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(76, 13)
        Me.Label12.TabIndex = 24
        Me.Label12.Text = "Total Amount :"
        '
        'FrmPDCheques
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 661)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.ssTabMain)
        Me.KeyPreview = True
        Me.Name = "FrmPDCheques"
        Me.Text = "Post Dated Cheques"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ssTabMain.ResumeLayout(False)
        Me.ssTabDetails.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.FlxList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ssTabList.ResumeLayout(False)
        Me.ssTabList.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        CType(Me.FlxPDCList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ssTabMain As System.Windows.Forms.TabControl
    Friend WithEvents ssTabDetails As System.Windows.Forms.TabPage
    Friend WithEvents ssTabList As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdPrint As System.Windows.Forms.Button
    Friend WithEvents CmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblCustName As System.Windows.Forms.Label
    Friend WithEvents icmbcustName As IBISComboBox.IBISComboBox
    Friend WithEvents cmdView As System.Windows.Forms.Button
    Friend WithEvents icmbBankBook As IBISComboBox.IBISComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents icmbPayinslip As IBISComboBox.IBISComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtchqNo As System.Windows.Forms.TextBox
    Friend WithEvents dtpChqDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkNewBank As System.Windows.Forms.CheckBox
    Friend WithEvents icmbBank As IBISComboBox.IBISComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents icmbBranch As IBISComboBox.IBISComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents FlxList As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents FlxPDCList As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents lblSearchCriteria As System.Windows.Forms.Label
    Friend WithEvents lblSearch As System.Windows.Forms.Label
    Friend WithEvents txtBank As System.Windows.Forms.TextBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents txtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtBranch As System.Windows.Forms.TextBox
    Friend WithEvents txtDocumentNumber As System.Windows.Forms.TextBox
    Friend WithEvents icmbCustCode As IBISComboBox.IBISComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtpPayinslipDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtPayinSlipNo As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtBalAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtAdjAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtChqAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
End Class
