<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmSupplier
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If (Not components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tabBankBook As System.Windows.Forms.TabControl
    Friend WithEvents sstabDetails As System.Windows.Forms.TabPage
    Friend WithEvents GrpMain As System.Windows.Forms.GroupBox
    Friend WithEvents icmbstate_id As IBISComboBox.IBISComboBox
    Friend WithEvents txtphone As System.Windows.Forms.TextBox
    Friend WithEvents txtContactPerson As System.Windows.Forms.TextBox
    Friend WithEvents lblBANKADD1 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtADD1 As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblAccountTYpe As System.Windows.Forms.Label
    Friend WithEvents txtACC_SHORT As System.Windows.Forms.TextBox
    Friend WithEvents txtACC_NAME As System.Windows.Forms.TextBox
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents sstabList As System.Windows.Forms.TabPage
    Friend WithEvents flxSupplierList As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdDosPrint As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdPrint As System.Windows.Forms.Button
    Friend WithEvents CmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents txtADD2 As System.Windows.Forms.TextBox
    Friend WithEvents txtemail As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtACC_CITY As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtLST As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCST As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtdln1 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtDLN As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtACC_ID As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtGSTNo As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CmbGSTType As System.Windows.Forms.ComboBox
    Friend WithEvents ToolTipSupplier As System.Windows.Forms.ToolTip

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSupplier))
        Me.tabBankBook = New System.Windows.Forms.TabControl
        Me.sstabDetails = New System.Windows.Forms.TabPage
        Me.GrpMain = New System.Windows.Forms.GroupBox
        Me.CmbGSTType = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtGSTNo = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtACC_ID = New System.Windows.Forms.TextBox
        Me.txtdln1 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtDLN = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtLST = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtCST = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtACC_CITY = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtemail = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtADD2 = New System.Windows.Forms.TextBox
        Me.icmbstate_id = New IBISComboBox.IBISComboBox
        Me.txtphone = New System.Windows.Forms.TextBox
        Me.txtContactPerson = New System.Windows.Forms.TextBox
        Me.lblBANKADD1 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtADD1 = New System.Windows.Forms.TextBox
        Me.lblName = New System.Windows.Forms.Label
        Me.lblAccountTYpe = New System.Windows.Forms.Label
        Me.txtACC_SHORT = New System.Windows.Forms.TextBox
        Me.txtACC_NAME = New System.Windows.Forms.TextBox
        Me.lblCode = New System.Windows.Forms.Label
        Me.sstabList = New System.Windows.Forms.TabPage
        Me.flxSupplierList = New AxMSFlexGridLib.AxMSFlexGrid
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.CmdDosPrint = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdPrint = New System.Windows.Forms.Button
        Me.CmdFind = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.ToolTipSupplier = New System.Windows.Forms.ToolTip(Me.components)
        Me.tabBankBook.SuspendLayout()
        Me.sstabDetails.SuspendLayout()
        Me.GrpMain.SuspendLayout()
        Me.sstabList.SuspendLayout()
        CType(Me.flxSupplierList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabBankBook
        '
        Me.tabBankBook.Controls.Add(Me.sstabDetails)
        Me.tabBankBook.Controls.Add(Me.sstabList)
        Me.tabBankBook.Location = New System.Drawing.Point(8, 8)
        Me.tabBankBook.Name = "tabBankBook"
        Me.tabBankBook.SelectedIndex = 0
        Me.tabBankBook.Size = New System.Drawing.Size(680, 560)
        Me.tabBankBook.TabIndex = 5
        '
        'sstabDetails
        '
        Me.sstabDetails.Controls.Add(Me.GrpMain)
        Me.sstabDetails.Location = New System.Drawing.Point(4, 22)
        Me.sstabDetails.Name = "sstabDetails"
        Me.sstabDetails.Size = New System.Drawing.Size(672, 534)
        Me.sstabDetails.TabIndex = 0
        Me.sstabDetails.Text = "Details"
        '
        'GrpMain
        '
        Me.GrpMain.Controls.Add(Me.CmbGSTType)
        Me.GrpMain.Controls.Add(Me.Label9)
        Me.GrpMain.Controls.Add(Me.txtGSTNo)
        Me.GrpMain.Controls.Add(Me.Label10)
        Me.GrpMain.Controls.Add(Me.Label8)
        Me.GrpMain.Controls.Add(Me.txtACC_ID)
        Me.GrpMain.Controls.Add(Me.txtdln1)
        Me.GrpMain.Controls.Add(Me.Label6)
        Me.GrpMain.Controls.Add(Me.txtDLN)
        Me.GrpMain.Controls.Add(Me.Label7)
        Me.GrpMain.Controls.Add(Me.txtLST)
        Me.GrpMain.Controls.Add(Me.Label4)
        Me.GrpMain.Controls.Add(Me.txtCST)
        Me.GrpMain.Controls.Add(Me.Label5)
        Me.GrpMain.Controls.Add(Me.txtACC_CITY)
        Me.GrpMain.Controls.Add(Me.Label3)
        Me.GrpMain.Controls.Add(Me.txtemail)
        Me.GrpMain.Controls.Add(Me.Label2)
        Me.GrpMain.Controls.Add(Me.txtADD2)
        Me.GrpMain.Controls.Add(Me.icmbstate_id)
        Me.GrpMain.Controls.Add(Me.txtphone)
        Me.GrpMain.Controls.Add(Me.txtContactPerson)
        Me.GrpMain.Controls.Add(Me.lblBANKADD1)
        Me.GrpMain.Controls.Add(Me.Label1)
        Me.GrpMain.Controls.Add(Me.txtADD1)
        Me.GrpMain.Controls.Add(Me.lblName)
        Me.GrpMain.Controls.Add(Me.lblAccountTYpe)
        Me.GrpMain.Controls.Add(Me.txtACC_SHORT)
        Me.GrpMain.Controls.Add(Me.txtACC_NAME)
        Me.GrpMain.Controls.Add(Me.lblCode)
        Me.GrpMain.Location = New System.Drawing.Point(0, 0)
        Me.GrpMain.Name = "GrpMain"
        Me.GrpMain.Size = New System.Drawing.Size(669, 528)
        Me.GrpMain.TabIndex = 0
        Me.GrpMain.TabStop = False
        '
        'CmbGSTType
        '
        Me.CmbGSTType.BackColor = System.Drawing.SystemColors.Window
        Me.CmbGSTType.FormattingEnabled = True
        Me.CmbGSTType.Location = New System.Drawing.Point(402, 343)
        Me.CmbGSTType.Name = "CmbGSTType"
        Me.CmbGSTType.Size = New System.Drawing.Size(208, 21)
        Me.CmbGSTType.TabIndex = 46
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(342, 346)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 13)
        Me.Label9.TabIndex = 45
        Me.Label9.Text = "GST Type "
        '
        'txtGSTNo
        '
        Me.txtGSTNo.Location = New System.Drawing.Point(130, 343)
        Me.txtGSTNo.MaxLength = 50
        Me.txtGSTNo.Name = "txtGSTNo"
        Me.txtGSTNo.Size = New System.Drawing.Size(208, 20)
        Me.txtGSTNo.TabIndex = 42
        Me.ToolTipSupplier.SetToolTip(Me.txtGSTNo, "City")
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(47, 346)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(46, 13)
        Me.Label10.TabIndex = 44
        Me.Label10.Text = "GST No"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(346, 271)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(32, 13)
        Me.Label8.TabIndex = 41
        Me.Label8.Text = "State"
        '
        'txtACC_ID
        '
        Me.txtACC_ID.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtACC_ID.Location = New System.Drawing.Point(528, 104)
        Me.txtACC_ID.MaxLength = 200
        Me.txtACC_ID.Name = "txtACC_ID"
        Me.txtACC_ID.Size = New System.Drawing.Size(128, 20)
        Me.txtACC_ID.TabIndex = 40
        Me.txtACC_ID.Tag = "SndTransporter.TRANSPORTER_NAME"
        Me.txtACC_ID.Visible = False
        '
        'txtdln1
        '
        Me.txtdln1.Location = New System.Drawing.Point(402, 319)
        Me.txtdln1.MaxLength = 100
        Me.txtdln1.Name = "txtdln1"
        Me.txtdln1.Size = New System.Drawing.Size(208, 20)
        Me.txtdln1.TabIndex = 12
        Me.ToolTipSupplier.SetToolTip(Me.txtdln1, "DL No 2")
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(346, 319)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(47, 13)
        Me.Label6.TabIndex = 39
        Me.Label6.Text = "DL No 2"
        '
        'txtDLN
        '
        Me.txtDLN.Location = New System.Drawing.Point(130, 319)
        Me.txtDLN.MaxLength = 100
        Me.txtDLN.Name = "txtDLN"
        Me.txtDLN.Size = New System.Drawing.Size(208, 20)
        Me.txtDLN.TabIndex = 11
        Me.ToolTipSupplier.SetToolTip(Me.txtDLN, "DL No 1")
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(47, 319)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(47, 13)
        Me.Label7.TabIndex = 37
        Me.Label7.Text = "DL No 1"
        '
        'txtLST
        '
        Me.txtLST.Location = New System.Drawing.Point(402, 295)
        Me.txtLST.MaxLength = 100
        Me.txtLST.Name = "txtLST"
        Me.txtLST.Size = New System.Drawing.Size(208, 20)
        Me.txtLST.TabIndex = 10
        Me.ToolTipSupplier.SetToolTip(Me.txtLST, "LST")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(346, 295)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 13)
        Me.Label4.TabIndex = 35
        Me.Label4.Text = "LST"
        '
        'txtCST
        '
        Me.txtCST.Location = New System.Drawing.Point(130, 295)
        Me.txtCST.MaxLength = 100
        Me.txtCST.Name = "txtCST"
        Me.txtCST.Size = New System.Drawing.Size(208, 20)
        Me.txtCST.TabIndex = 9
        Me.ToolTipSupplier.SetToolTip(Me.txtCST, "CST")
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(47, 295)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(28, 13)
        Me.Label5.TabIndex = 33
        Me.Label5.Text = "CST"
        '
        'txtACC_CITY
        '
        Me.txtACC_CITY.Location = New System.Drawing.Point(130, 271)
        Me.txtACC_CITY.MaxLength = 50
        Me.txtACC_CITY.Name = "txtACC_CITY"
        Me.txtACC_CITY.Size = New System.Drawing.Size(208, 20)
        Me.txtACC_CITY.TabIndex = 7
        Me.ToolTipSupplier.SetToolTip(Me.txtACC_CITY, "City")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(47, 271)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(24, 13)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "City"
        '
        'txtemail
        '
        Me.txtemail.Location = New System.Drawing.Point(402, 247)
        Me.txtemail.MaxLength = 50
        Me.txtemail.Name = "txtemail"
        Me.txtemail.Size = New System.Drawing.Size(208, 20)
        Me.txtemail.TabIndex = 6
        Me.ToolTipSupplier.SetToolTip(Me.txtemail, "Email")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(346, 247)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 13)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "Email"
        '
        'txtADD2
        '
        Me.txtADD2.Location = New System.Drawing.Point(130, 199)
        Me.txtADD2.MaxLength = 50
        Me.txtADD2.Name = "txtADD2"
        Me.txtADD2.Size = New System.Drawing.Size(480, 20)
        Me.txtADD2.TabIndex = 3
        Me.txtADD2.Tag = "SndTransporter.PERSON"
        Me.ToolTipSupplier.SetToolTip(Me.txtADD2, "Address2")
        '
        'icmbstate_id
        '
        Me.icmbstate_id.BackColor = System.Drawing.SystemColors.Window
        Me.icmbstate_id.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Normal
        Me.icmbstate_id.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbstate_id.ColumnNum = 4
        Me.icmbstate_id.ColumnWidth = "220;0;0;0"
        Me.icmbstate_id.DisplayMember = "Text"
        Me.icmbstate_id.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbstate_id.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbstate_id.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbstate_id.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDown
        Me.icmbstate_id.DropDownWidth = 200
        Me.icmbstate_id.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbstate_id.GridLineHorizontal = True
        Me.icmbstate_id.GridLineVertical = True
        Me.icmbstate_id.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ComboBoxItem
        Me.icmbstate_id.Location = New System.Drawing.Point(402, 271)
        Me.icmbstate_id.ManagingFastMouseMoving = True
        Me.icmbstate_id.ManagingFastMouseMovingInterval = 30
        Me.icmbstate_id.Name = "icmbstate_id"
        Me.icmbstate_id.Size = New System.Drawing.Size(208, 21)
        Me.icmbstate_id.TabIndex = 8
        Me.icmbstate_id.Tag = "SndTransporter.LOC_ID"
        Me.ToolTipSupplier.SetToolTip(Me.icmbstate_id, "State")
        '
        'txtphone
        '
        Me.txtphone.Location = New System.Drawing.Point(130, 247)
        Me.txtphone.MaxLength = 10
        Me.txtphone.Name = "txtphone"
        Me.txtphone.Size = New System.Drawing.Size(208, 20)
        Me.txtphone.TabIndex = 5
        Me.ToolTipSupplier.SetToolTip(Me.txtphone, "Phone")
        '
        'txtContactPerson
        '
        Me.txtContactPerson.Location = New System.Drawing.Point(130, 223)
        Me.txtContactPerson.MaxLength = 50
        Me.txtContactPerson.Name = "txtContactPerson"
        Me.txtContactPerson.Size = New System.Drawing.Size(480, 20)
        Me.txtContactPerson.TabIndex = 4
        Me.txtContactPerson.Tag = "SndTransporter.TEL_NO"
        Me.ToolTipSupplier.SetToolTip(Me.txtContactPerson, "Contact Person")
        '
        'lblBANKADD1
        '
        Me.lblBANKADD1.AutoSize = True
        Me.lblBANKADD1.Location = New System.Drawing.Point(47, 247)
        Me.lblBANKADD1.Name = "lblBANKADD1"
        Me.lblBANKADD1.Size = New System.Drawing.Size(38, 13)
        Me.lblBANKADD1.TabIndex = 26
        Me.lblBANKADD1.Text = "Phone"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(47, 223)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 13)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Contact Person"
        '
        'txtADD1
        '
        Me.txtADD1.Location = New System.Drawing.Point(130, 175)
        Me.txtADD1.MaxLength = 50
        Me.txtADD1.Name = "txtADD1"
        Me.txtADD1.Size = New System.Drawing.Size(480, 20)
        Me.txtADD1.TabIndex = 2
        Me.txtADD1.Tag = "SndTransporter.PERSON"
        Me.ToolTipSupplier.SetToolTip(Me.txtADD1, "Address1")
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(47, 152)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(63, 13)
        Me.lblName.TabIndex = 16
        Me.lblName.Text = "Short Name"
        '
        'lblAccountTYpe
        '
        Me.lblAccountTYpe.AutoSize = True
        Me.lblAccountTYpe.Location = New System.Drawing.Point(47, 175)
        Me.lblAccountTYpe.Name = "lblAccountTYpe"
        Me.lblAccountTYpe.Size = New System.Drawing.Size(45, 13)
        Me.lblAccountTYpe.TabIndex = 4
        Me.lblAccountTYpe.Text = "Address"
        '
        'txtACC_SHORT
        '
        Me.txtACC_SHORT.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtACC_SHORT.Location = New System.Drawing.Point(130, 152)
        Me.txtACC_SHORT.MaxLength = 10
        Me.txtACC_SHORT.Name = "txtACC_SHORT"
        Me.txtACC_SHORT.Size = New System.Drawing.Size(128, 20)
        Me.txtACC_SHORT.TabIndex = 1
        Me.txtACC_SHORT.Tag = "SndTransporter.TRANSPORTER_NAME"
        Me.ToolTipSupplier.SetToolTip(Me.txtACC_SHORT, "Supplier Short Name")
        '
        'txtACC_NAME
        '
        Me.txtACC_NAME.Location = New System.Drawing.Point(130, 128)
        Me.txtACC_NAME.MaxLength = 100
        Me.txtACC_NAME.Name = "txtACC_NAME"
        Me.txtACC_NAME.Size = New System.Drawing.Size(480, 20)
        Me.txtACC_NAME.TabIndex = 0
        Me.txtACC_NAME.Tag = ""
        Me.ToolTipSupplier.SetToolTip(Me.txtACC_NAME, "Supplier Name")
        '
        'lblCode
        '
        Me.lblCode.AutoSize = True
        Me.lblCode.Location = New System.Drawing.Point(47, 128)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(56, 13)
        Me.lblCode.TabIndex = 0
        Me.lblCode.Text = "A/c Name"
        '
        'sstabList
        '
        Me.sstabList.Controls.Add(Me.flxSupplierList)
        Me.sstabList.Location = New System.Drawing.Point(4, 22)
        Me.sstabList.Name = "sstabList"
        Me.sstabList.Size = New System.Drawing.Size(672, 534)
        Me.sstabList.TabIndex = 1
        Me.sstabList.Text = "List"
        Me.sstabList.Visible = False
        '
        'flxSupplierList
        '
        Me.flxSupplierList.Location = New System.Drawing.Point(9, 11)
        Me.flxSupplierList.Name = "flxSupplierList"
        Me.flxSupplierList.OcxState = CType(resources.GetObject("flxSupplierList.OcxState"), System.Windows.Forms.AxHost.State)
        Me.flxSupplierList.Size = New System.Drawing.Size(652, 512)
        Me.flxSupplierList.TabIndex = 2
        Me.ToolTipSupplier.SetToolTip(Me.flxSupplierList, "Supplier List")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CmdDosPrint)
        Me.GroupBox2.Controls.Add(Me.CmdCancel)
        Me.GroupBox2.Controls.Add(Me.CmdPrint)
        Me.GroupBox2.Controls.Add(Me.CmdFind)
        Me.GroupBox2.Controls.Add(Me.CmdSave)
        Me.GroupBox2.Controls.Add(Me.CmdDelete)
        Me.GroupBox2.Controls.Add(Me.CmdEdit)
        Me.GroupBox2.Controls.Add(Me.CmdAdd)
        Me.GroupBox2.Controls.Add(Me.txtInformation)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 568)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(680, 48)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        '
        'CmdDosPrint
        '
        Me.CmdDosPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDosPrint.Image = CType(resources.GetObject("CmdDosPrint.Image"), System.Drawing.Image)
        Me.CmdDosPrint.Location = New System.Drawing.Point(648, 16)
        Me.CmdDosPrint.Name = "CmdDosPrint"
        Me.CmdDosPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdDosPrint.TabIndex = 20
        Me.ToolTipSupplier.SetToolTip(Me.CmdDosPrint, "Print")
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(624, 16)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 19
        Me.ToolTipSupplier.SetToolTip(Me.CmdCancel, "Refresh/Cancel")
        '
        'CmdPrint
        '
        Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(600, 16)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdPrint.TabIndex = 18
        Me.ToolTipSupplier.SetToolTip(Me.CmdPrint, "Export To Excel")
        '
        'CmdFind
        '
        Me.CmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdFind.Image = CType(resources.GetObject("CmdFind.Image"), System.Drawing.Image)
        Me.CmdFind.Location = New System.Drawing.Point(576, 16)
        Me.CmdFind.Name = "CmdFind"
        Me.CmdFind.Size = New System.Drawing.Size(24, 24)
        Me.CmdFind.TabIndex = 17
        Me.ToolTipSupplier.SetToolTip(Me.CmdFind, "Find")
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(552, 16)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 16
        Me.ToolTipSupplier.SetToolTip(Me.CmdSave, "Save")
        '
        'CmdDelete
        '
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(528, 16)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(24, 24)
        Me.CmdDelete.TabIndex = 15
        Me.ToolTipSupplier.SetToolTip(Me.CmdDelete, "Delete")
        '
        'CmdEdit
        '
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(504, 16)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
        Me.CmdEdit.TabIndex = 14
        Me.ToolTipSupplier.SetToolTip(Me.CmdEdit, "Edit")
        '
        'CmdAdd
        '
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(480, 16)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.CmdAdd.TabIndex = 13
        Me.ToolTipSupplier.SetToolTip(Me.CmdAdd, "Add")
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInformation.Location = New System.Drawing.Point(16, 16)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.ReadOnly = True
        Me.txtInformation.Size = New System.Drawing.Size(456, 20)
        Me.txtInformation.TabIndex = 24
        Me.txtInformation.Text = "Supplier Master"
        '
        'frmSupplier
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(696, 621)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.tabBankBook)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSupplier"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Supplier Master"
        Me.tabBankBook.ResumeLayout(False)
        Me.sstabDetails.ResumeLayout(False)
        Me.GrpMain.ResumeLayout(False)
        Me.GrpMain.PerformLayout()
        Me.sstabList.ResumeLayout(False)
        CType(Me.flxSupplierList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
