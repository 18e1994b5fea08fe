<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTransporter
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents sstabDetails As System.Windows.Forms.TabPage
    Friend WithEvents GrpMain As System.Windows.Forms.GroupBox
    Friend WithEvents ibisProdCategory As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents sstabList As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdPrint As System.Windows.Forms.Button
    Friend WithEvents CmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents icmbState_ID As IBISComboBox.IBISComboBox
    Friend WithEvents txtTransporter_Name As System.Windows.Forms.TextBox
    Friend WithEvents txtTransporter_ID As System.Windows.Forms.TextBox
    Friend WithEvents txtPerson As System.Windows.Forms.TextBox
    Friend WithEvents txtCity As System.Windows.Forms.TextBox
    Friend WithEvents txtAdd2 As System.Windows.Forms.TextBox
    Friend WithEvents txtAdd1 As System.Windows.Forms.TextBox
    Friend WithEvents txtPin As System.Windows.Forms.TextBox
    Friend WithEvents txtTel_No As System.Windows.Forms.TextBox
    Friend WithEvents txtEmail_ID As System.Windows.Forms.TextBox
    Friend WithEvents txtURL As System.Windows.Forms.TextBox
    Friend WithEvents txtFax_No As System.Windows.Forms.TextBox
    Friend WithEvents flxTransporter As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents tabTransporter As System.Windows.Forms.TabControl
    Friend WithEvents TxtGSTNO As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ToolTipTransporter As System.Windows.Forms.ToolTip

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmTransporter))
        Me.tabTransporter = New System.Windows.Forms.TabControl
        Me.sstabDetails = New System.Windows.Forms.TabPage
        Me.GrpMain = New System.Windows.Forms.GroupBox
        Me.TxtGSTNO = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtURL = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtFax_No = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtEmail_ID = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtTel_No = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtPin = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtCity = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtAdd2 = New System.Windows.Forms.TextBox
        Me.txtAdd1 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtPerson = New System.Windows.Forms.TextBox
        Me.ibisProdCategory = New System.Windows.Forms.Label
        Me.icmbState_ID = New IBISComboBox.IBISComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtTransporter_Name = New System.Windows.Forms.TextBox
        Me.txtTransporter_ID = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.sstabList = New System.Windows.Forms.TabPage
        Me.flxTransporter = New AxMSFlexGridLib.AxMSFlexGrid
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdPrint = New System.Windows.Forms.Button
        Me.CmdFind = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.ToolTipTransporter = New System.Windows.Forms.ToolTip(Me.components)
        Me.tabTransporter.SuspendLayout()
        Me.sstabDetails.SuspendLayout()
        Me.GrpMain.SuspendLayout()
        Me.sstabList.SuspendLayout()
        CType(Me.flxTransporter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabTransporter
        '
        Me.tabTransporter.Controls.Add(Me.sstabDetails)
        Me.tabTransporter.Controls.Add(Me.sstabList)
        Me.tabTransporter.Location = New System.Drawing.Point(8, 8)
        Me.tabTransporter.Name = "tabTransporter"
        Me.tabTransporter.SelectedIndex = 0
        Me.tabTransporter.Size = New System.Drawing.Size(683, 560)
        Me.tabTransporter.TabIndex = 1
        '
        'sstabDetails
        '
        Me.sstabDetails.Controls.Add(Me.GrpMain)
        Me.sstabDetails.Location = New System.Drawing.Point(4, 22)
        Me.sstabDetails.Name = "sstabDetails"
        Me.sstabDetails.Size = New System.Drawing.Size(675, 534)
        Me.sstabDetails.TabIndex = 0
        Me.sstabDetails.Text = "Details"
        '
        'GrpMain
        '
        Me.GrpMain.Controls.Add(Me.TxtGSTNO)
        Me.GrpMain.Controls.Add(Me.Label11)
        Me.GrpMain.Controls.Add(Me.txtURL)
        Me.GrpMain.Controls.Add(Me.Label9)
        Me.GrpMain.Controls.Add(Me.txtFax_No)
        Me.GrpMain.Controls.Add(Me.Label10)
        Me.GrpMain.Controls.Add(Me.txtEmail_ID)
        Me.GrpMain.Controls.Add(Me.Label8)
        Me.GrpMain.Controls.Add(Me.txtTel_No)
        Me.GrpMain.Controls.Add(Me.Label7)
        Me.GrpMain.Controls.Add(Me.txtPin)
        Me.GrpMain.Controls.Add(Me.Label6)
        Me.GrpMain.Controls.Add(Me.txtCity)
        Me.GrpMain.Controls.Add(Me.Label2)
        Me.GrpMain.Controls.Add(Me.Label4)
        Me.GrpMain.Controls.Add(Me.txtAdd2)
        Me.GrpMain.Controls.Add(Me.txtAdd1)
        Me.GrpMain.Controls.Add(Me.Label5)
        Me.GrpMain.Controls.Add(Me.txtPerson)
        Me.GrpMain.Controls.Add(Me.ibisProdCategory)
        Me.GrpMain.Controls.Add(Me.icmbState_ID)
        Me.GrpMain.Controls.Add(Me.Label3)
        Me.GrpMain.Controls.Add(Me.txtTransporter_Name)
        Me.GrpMain.Controls.Add(Me.txtTransporter_ID)
        Me.GrpMain.Controls.Add(Me.Label1)
        Me.GrpMain.Location = New System.Drawing.Point(0, 0)
        Me.GrpMain.Name = "GrpMain"
        Me.GrpMain.Size = New System.Drawing.Size(672, 528)
        Me.GrpMain.TabIndex = 0
        Me.GrpMain.TabStop = False
        '
        'TxtGSTNO
        '
        Me.TxtGSTNO.BackColor = System.Drawing.Color.Bisque
        Me.TxtGSTNO.Location = New System.Drawing.Point(136, 330)
        Me.TxtGSTNO.MaxLength = 50
        Me.TxtGSTNO.Name = "TxtGSTNO"
        Me.TxtGSTNO.Size = New System.Drawing.Size(216, 20)
        Me.TxtGSTNO.TabIndex = 34
        Me.TxtGSTNO.Tag = "SndTransporter.PIN"
        Me.ToolTipTransporter.SetToolTip(Me.TxtGSTNO, "Pin Code")
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(16, 334)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(107, 13)
        Me.Label11.TabIndex = 33
        Me.Label11.Text = "GST/Registration No"
        '
        'txtURL
        '
        Me.txtURL.Location = New System.Drawing.Point(416, 304)
        Me.txtURL.MaxLength = 50
        Me.txtURL.Name = "txtURL"
        Me.txtURL.Size = New System.Drawing.Size(208, 20)
        Me.txtURL.TabIndex = 13
        Me.txtURL.Tag = "SndTransporter.URL"
        Me.ToolTipTransporter.SetToolTip(Me.txtURL, "URL/Home Page/Web Page")
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(368, 304)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(29, 13)
        Me.Label9.TabIndex = 32
        Me.Label9.Text = "URL"
        '
        'txtFax_No
        '
        Me.txtFax_No.Location = New System.Drawing.Point(416, 280)
        Me.txtFax_No.MaxLength = 50
        Me.txtFax_No.Name = "txtFax_No"
        Me.txtFax_No.Size = New System.Drawing.Size(208, 20)
        Me.txtFax_No.TabIndex = 11
        Me.txtFax_No.Tag = "SndTransporter.FAX_NO"
        Me.ToolTipTransporter.SetToolTip(Me.txtFax_No, "Fax No.")
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(368, 280)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(24, 13)
        Me.Label10.TabIndex = 30
        Me.Label10.Text = "Fax"
        '
        'txtEmail_ID
        '
        Me.txtEmail_ID.Location = New System.Drawing.Point(136, 304)
        Me.txtEmail_ID.MaxLength = 50
        Me.txtEmail_ID.Name = "txtEmail_ID"
        Me.txtEmail_ID.Size = New System.Drawing.Size(216, 20)
        Me.txtEmail_ID.TabIndex = 12
        Me.ToolTipTransporter.SetToolTip(Me.txtEmail_ID, "Email ID ")
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(16, 312)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(32, 13)
        Me.Label8.TabIndex = 28
        Me.Label8.Text = "Email"
        '
        'txtTel_No
        '
        Me.txtTel_No.Location = New System.Drawing.Point(136, 280)
        Me.txtTel_No.MaxLength = 50
        Me.txtTel_No.Name = "txtTel_No"
        Me.txtTel_No.Size = New System.Drawing.Size(216, 20)
        Me.txtTel_No.TabIndex = 10
        Me.txtTel_No.Tag = "SndTransporter.TEL_NO"
        Me.ToolTipTransporter.SetToolTip(Me.txtTel_No, "Telephone No.")
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(16, 288)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(39, 13)
        Me.Label7.TabIndex = 26
        Me.Label7.Text = "Tel No"
        '
        'txtPin
        '
        Me.txtPin.Location = New System.Drawing.Point(416, 232)
        Me.txtPin.MaxLength = 10
        Me.txtPin.Name = "txtPin"
        Me.txtPin.Size = New System.Drawing.Size(208, 20)
        Me.txtPin.TabIndex = 8
        Me.txtPin.Tag = "SndTransporter.PIN"
        Me.ToolTipTransporter.SetToolTip(Me.txtPin, "Pin Code")
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(368, 232)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(22, 13)
        Me.Label6.TabIndex = 24
        Me.Label6.Text = "Pin"
        '
        'txtCity
        '
        Me.txtCity.Location = New System.Drawing.Point(136, 232)
        Me.txtCity.MaxLength = 50
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(216, 20)
        Me.txtCity.TabIndex = 7
        Me.txtCity.Tag = "SndTransporter.CITY"
        Me.ToolTipTransporter.SetToolTip(Me.txtCity, "City")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 264)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 13)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "State"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 240)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(24, 13)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "City"
        '
        'txtAdd2
        '
        Me.txtAdd2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtAdd2.Location = New System.Drawing.Point(136, 208)
        Me.txtAdd2.MaxLength = 25
        Me.txtAdd2.Name = "txtAdd2"
        Me.txtAdd2.Size = New System.Drawing.Size(488, 20)
        Me.txtAdd2.TabIndex = 6
        Me.txtAdd2.Tag = "SndTransporter.ADD2"
        Me.ToolTipTransporter.SetToolTip(Me.txtAdd2, "Address2")
        '
        'txtAdd1
        '
        Me.txtAdd1.Location = New System.Drawing.Point(136, 184)
        Me.txtAdd1.MaxLength = 25
        Me.txtAdd1.Name = "txtAdd1"
        Me.txtAdd1.Size = New System.Drawing.Size(488, 20)
        Me.txtAdd1.TabIndex = 5
        Me.txtAdd1.Tag = "SndTransporter.ADD1"
        Me.ToolTipTransporter.SetToolTip(Me.txtAdd1, "Address1")
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(16, 192)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(45, 13)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "Address"
        '
        'txtPerson
        '
        Me.txtPerson.Location = New System.Drawing.Point(136, 160)
        Me.txtPerson.MaxLength = 50
        Me.txtPerson.Name = "txtPerson"
        Me.txtPerson.Size = New System.Drawing.Size(488, 20)
        Me.txtPerson.TabIndex = 4
        Me.txtPerson.Tag = "SndTransporter.PERSON"
        Me.ToolTipTransporter.SetToolTip(Me.txtPerson, "Contact Person")
        '
        'ibisProdCategory
        '
        Me.ibisProdCategory.AutoSize = True
        Me.ibisProdCategory.Location = New System.Drawing.Point(240, 136)
        Me.ibisProdCategory.Name = "ibisProdCategory"
        Me.ibisProdCategory.Size = New System.Drawing.Size(35, 13)
        Me.ibisProdCategory.TabIndex = 16
        Me.ibisProdCategory.Text = "Name"
        '
        'icmbState_ID
        '
        Me.icmbState_ID.BackColor = System.Drawing.Color.Bisque
        Me.icmbState_ID.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.NoBordo
        Me.icmbState_ID.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbState_ID.ColumnNum = 4
        Me.icmbState_ID.ColumnWidth = "220;0;0;0"
        Me.icmbState_ID.DisplayMember = "Text"
        Me.icmbState_ID.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbState_ID.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbState_ID.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbState_ID.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.ComboStyleDropDownList
        Me.icmbState_ID.DropDownWidth = 200
        Me.icmbState_ID.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbState_ID.GridLineHorizontal = True
        Me.icmbState_ID.GridLineVertical = True
        Me.icmbState_ID.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manual
        Me.icmbState_ID.Location = New System.Drawing.Point(136, 256)
        Me.icmbState_ID.ManagingFastMouseMoving = True
        Me.icmbState_ID.ManagingFastMouseMovingInterval = 30
        Me.icmbState_ID.Name = "icmbState_ID"
        Me.icmbState_ID.Size = New System.Drawing.Size(216, 21)
        Me.icmbState_ID.TabIndex = 9
        Me.icmbState_ID.Tag = "SndTransporter.LOC_ID"
        Me.ToolTipTransporter.SetToolTip(Me.icmbState_ID, "State")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 160)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Contact Person"
        '
        'txtTransporter_Name
        '
        Me.txtTransporter_Name.BackColor = System.Drawing.Color.Bisque
        Me.txtTransporter_Name.Location = New System.Drawing.Point(288, 136)
        Me.txtTransporter_Name.MaxLength = 50
        Me.txtTransporter_Name.Name = "txtTransporter_Name"
        Me.txtTransporter_Name.Size = New System.Drawing.Size(336, 20)
        Me.txtTransporter_Name.TabIndex = 3
        Me.txtTransporter_Name.Tag = "SndTransporter.TRANSPORTER_NAME"
        Me.ToolTipTransporter.SetToolTip(Me.txtTransporter_Name, "Transporter Name ")
        '
        'txtTransporter_ID
        '
        Me.txtTransporter_ID.BackColor = System.Drawing.Color.Bisque
        Me.txtTransporter_ID.Location = New System.Drawing.Point(136, 136)
        Me.txtTransporter_ID.Name = "txtTransporter_ID"
        Me.txtTransporter_ID.Size = New System.Drawing.Size(82, 20)
        Me.txtTransporter_ID.TabIndex = 2
        Me.txtTransporter_ID.Tag = "SndTransporter.TRANSPORTER_ID"
        Me.ToolTipTransporter.SetToolTip(Me.txtTransporter_ID, "Transporter Code")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 136)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Transporter Code"
        '
        'sstabList
        '
        Me.sstabList.Controls.Add(Me.flxTransporter)
        Me.sstabList.Location = New System.Drawing.Point(4, 22)
        Me.sstabList.Name = "sstabList"
        Me.sstabList.Size = New System.Drawing.Size(675, 534)
        Me.sstabList.TabIndex = 1
        Me.sstabList.Text = "List"
        Me.sstabList.Visible = False
        '
        'flxTransporter
        '
        Me.flxTransporter.Location = New System.Drawing.Point(7, 7)
        Me.flxTransporter.Name = "flxTransporter"
        Me.flxTransporter.OcxState = CType(resources.GetObject("flxTransporter.OcxState"), System.Windows.Forms.AxHost.State)
        Me.flxTransporter.Size = New System.Drawing.Size(662, 539)
        Me.flxTransporter.TabIndex = 2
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
        Me.GroupBox2.Location = New System.Drawing.Point(8, 568)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(683, 48)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(648, 16)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 7
        Me.ToolTipTransporter.SetToolTip(Me.CmdCancel, "Refresh/Cancel")
        '
        'CmdPrint
        '
        Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(624, 16)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdPrint.TabIndex = 6
        Me.ToolTipTransporter.SetToolTip(Me.CmdPrint, "Export To Excel")
        '
        'CmdFind
        '
        Me.CmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdFind.Image = CType(resources.GetObject("CmdFind.Image"), System.Drawing.Image)
        Me.CmdFind.Location = New System.Drawing.Point(600, 16)
        Me.CmdFind.Name = "CmdFind"
        Me.CmdFind.Size = New System.Drawing.Size(24, 24)
        Me.CmdFind.TabIndex = 5
        Me.ToolTipTransporter.SetToolTip(Me.CmdFind, "Find")
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(576, 16)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 4
        Me.ToolTipTransporter.SetToolTip(Me.CmdSave, "Save")
        '
        'CmdDelete
        '
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(552, 16)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(24, 24)
        Me.CmdDelete.TabIndex = 3
        Me.ToolTipTransporter.SetToolTip(Me.CmdDelete, "Delete")
        '
        'CmdEdit
        '
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(528, 16)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
        Me.CmdEdit.TabIndex = 2
        Me.ToolTipTransporter.SetToolTip(Me.CmdEdit, "Edit")
        '
        'CmdAdd
        '
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(504, 16)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.CmdAdd.TabIndex = 1
        Me.ToolTipTransporter.SetToolTip(Me.CmdAdd, "Add")
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInformation.Location = New System.Drawing.Point(8, 16)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.ReadOnly = True
        Me.txtInformation.Size = New System.Drawing.Size(488, 20)
        Me.txtInformation.TabIndex = 24
        Me.txtInformation.Text = "Transporter"
        '
        'FrmTransporter
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(696, 621)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.tabTransporter)
        Me.KeyPreview = True
        Me.Name = "FrmTransporter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Transporter Master"
        Me.tabTransporter.ResumeLayout(False)
        Me.sstabDetails.ResumeLayout(False)
        Me.GrpMain.ResumeLayout(False)
        Me.GrpMain.PerformLayout()
        Me.sstabList.ResumeLayout(False)
        CType(Me.flxTransporter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
