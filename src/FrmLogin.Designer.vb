Partial Class FrmLogin
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents cmbCurrency As IBISComboBox.IBISComboBox
    Friend WithEvents lblCurrency As System.Windows.Forms.Label
    Friend WithEvents CmbCompany As IBISComboBox.IBISComboBox
    Friend WithEvents CmbLocation As IBISComboBox.IBISComboBox
    Friend WithEvents CmbTeam As IBISComboBox.IBISComboBox
    Friend WithEvents CmbUserName As IBISComboBox.IBISComboBox
    Friend WithEvents CmbAcPeriod As IBISComboBox.IBISComboBox
    Friend WithEvents DtpLogDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents LblCompName As System.Windows.Forms.Label
    Friend WithEvents LblLocation As System.Windows.Forms.Label
    Friend WithEvents LblTeam As System.Windows.Forms.Label
    Friend WithEvents LblUser As System.Windows.Forms.Label
    Friend WithEvents LblPassword As System.Windows.Forms.Label
    Friend WithEvents LblAcPeriod As System.Windows.Forms.Label
    Friend WithEvents LblLogDate As System.Windows.Forms.Label
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents CmdLogin As System.Windows.Forms.Button
    Friend WithEvents TxtPwd As System.Windows.Forms.TextBox
    Friend WithEvents PctCompLogo As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTipLogin As System.Windows.Forms.ToolTip
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PctCompLogo = New System.Windows.Forms.PictureBox()
        Me.LblCompName = New System.Windows.Forms.Label()
        Me.LblLocation = New System.Windows.Forms.Label()
        Me.LblTeam = New System.Windows.Forms.Label()
        Me.CmbCompany = New IBISComboBox.IBISComboBox()
        Me.LblUser = New System.Windows.Forms.Label()
        Me.LblPassword = New System.Windows.Forms.Label()
        Me.LblAcPeriod = New System.Windows.Forms.Label()
        Me.LblLogDate = New System.Windows.Forms.Label()
        Me.CmbLocation = New IBISComboBox.IBISComboBox()
        Me.CmbTeam = New IBISComboBox.IBISComboBox()
        Me.CmbUserName = New IBISComboBox.IBISComboBox()
        Me.CmbAcPeriod = New IBISComboBox.IBISComboBox()
        Me.DtpLogDate = New System.Windows.Forms.DateTimePicker()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.CmdLogin = New System.Windows.Forms.Button()
        Me.TxtPwd = New System.Windows.Forms.TextBox()
        Me.ToolTipLogin = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmbCurrency = New IBISComboBox.IBISComboBox()
        Me.lblCurrency = New System.Windows.Forms.Label()
        DirectCast(Me.PctCompLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PctCompLogo
        '
        Me.PctCompLogo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PctCompLogo.Location = New System.Drawing.Point(8, 6)
        Me.PctCompLogo.Name = "PctCompLogo"
        Me.PctCompLogo.Size = New System.Drawing.Size(200, 217)
        Me.PctCompLogo.TabIndex = 0
        Me.PctCompLogo.TabStop = False
        Me.ToolTipLogin.SetToolTip(Me.PctCompLogo, "Company Logo")
        '
        'LblCompName
        '
        Me.LblCompName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCompName.Location = New System.Drawing.Point(224, 16)
        Me.LblCompName.Name = "LblCompName"
        Me.LblCompName.Size = New System.Drawing.Size(112, 16)
        Me.LblCompName.TabIndex = 1
        Me.LblCompName.Text = "Company Name"
        '
        'LblLocation
        '
        Me.LblLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblLocation.Location = New System.Drawing.Point(224, 46)
        Me.LblLocation.Name = "LblLocation"
        Me.LblLocation.Size = New System.Drawing.Size(112, 16)
        Me.LblLocation.TabIndex = 2
        Me.LblLocation.Text = "Location Name"
        '
        'LblTeam
        '
        Me.LblTeam.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTeam.Location = New System.Drawing.Point(224, 72)
        Me.LblTeam.Name = "LblTeam"
        Me.LblTeam.Size = New System.Drawing.Size(112, 16)
        Me.LblTeam.TabIndex = 3
        Me.LblTeam.Text = "Team Name"
        '
        'CmbCompany
        '
        Me.CmbCompany.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.no
        Me.CmbCompany.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbCompany.ColumnNum = 4
        Me.CmbCompany.ColumnWidth = "248;0;0;0"
        Me.CmbCompany.DisplayMember = "Text"
        Me.CmbCompany.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbCompany.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbCompany.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbCompany.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.CmbCompany.DropDownWidth = 248
        Me.CmbCompany.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbCompany.GridLineHorizontal = False
        Me.CmbCompany.GridLineVertical = False
        Me.CmbCompany.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manual
        Me.CmbCompany.Location = New System.Drawing.Point(344, 16)
        Me.CmbCompany.ManagingFastMouseMoving = True
        Me.CmbCompany.ManagingFastMouseMovingInterval = 30
        Me.CmbCompany.Name = "CmbCompany"
        Me.CmbCompany.Size = New System.Drawing.Size(248, 21)
        Me.CmbCompany.TabIndex = 0
        Me.ToolTipLogin.SetToolTip(Me.CmbCompany, "Company Name")
        '
        'LblUser
        '
        Me.LblUser.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUser.Location = New System.Drawing.Point(224, 99)
        Me.LblUser.Name = "LblUser"
        Me.LblUser.Size = New System.Drawing.Size(112, 16)
        Me.LblUser.TabIndex = 5
        Me.LblUser.Text = "User Name"
        '
        'LblPassword
        '
        Me.LblPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPassword.Location = New System.Drawing.Point(224, 126)
        Me.LblPassword.Name = "LblPassword"
        Me.LblPassword.Size = New System.Drawing.Size(112, 16)
        Me.LblPassword.TabIndex = 6
        Me.LblPassword.Text = "Password"
        '
        'LblAcPeriod
        '
        Me.LblAcPeriod.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAcPeriod.Location = New System.Drawing.Point(224, 154)
        Me.LblAcPeriod.Name = "LblAcPeriod"
        Me.LblAcPeriod.Size = New System.Drawing.Size(112, 16)
        Me.LblAcPeriod.TabIndex = 7
        Me.LblAcPeriod.Text = "Account Period"
        '
        'LblLogDate
        '
        Me.LblLogDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblLogDate.Location = New System.Drawing.Point(224, 182)
        Me.LblLogDate.Name = "LblLogDate"
        Me.LblLogDate.Size = New System.Drawing.Size(112, 16)
        Me.LblLogDate.TabIndex = 8
        Me.LblLogDate.Text = "Date"
        '
        'CmbLocation
        '
        Me.CmbLocation.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.no
        Me.CmbLocation.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbLocation.ColumnNum = 4
        Me.CmbLocation.ColumnWidth = "248;0;0;0"
        Me.CmbLocation.DisplayMember = "Text"
        Me.CmbLocation.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbLocation.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbLocation.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbLocation.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.CmbLocation.DropDownWidth = 248
        Me.CmbLocation.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbLocation.GridLineHorizontal = False
        Me.CmbLocation.GridLineVertical = False
        Me.CmbLocation.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manual
        Me.CmbLocation.Location = New System.Drawing.Point(344, 42)
        Me.CmbLocation.ManagingFastMouseMoving = True
        Me.CmbLocation.ManagingFastMouseMovingInterval = 30
        Me.CmbLocation.Name = "CmbLocation"
        Me.CmbLocation.Size = New System.Drawing.Size(248, 21)
        Me.CmbLocation.TabIndex = 1
        Me.ToolTipLogin.SetToolTip(Me.CmbLocation, "LocationName")
        '
        'CmbTeam
        '
        Me.CmbTeam.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.no
        Me.CmbTeam.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbTeam.ColumnNum = 4
        Me.CmbTeam.ColumnWidth = "248;0;0;0"
        Me.CmbTeam.DisplayMember = "Text"
        Me.CmbTeam.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbTeam.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbTeam.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbTeam.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.CmbTeam.DropDownWidth = 248
        Me.CmbTeam.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbTeam.GridLineHorizontal = False
        Me.CmbTeam.GridLineVertical = False
        Me.CmbTeam.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manual
        Me.CmbTeam.Location = New System.Drawing.Point(344, 68)
        Me.CmbTeam.ManagingFastMouseMoving = True
        Me.CmbTeam.ManagingFastMouseMovingInterval = 30
        Me.CmbTeam.Name = "CmbTeam"
        Me.CmbTeam.Size = New System.Drawing.Size(248, 21)
        Me.CmbTeam.TabIndex = 2
        Me.ToolTipLogin.SetToolTip(Me.CmbTeam, "LOB Name")
        '
        'CmbUserName
        '
        Me.CmbUserName.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.no
        Me.CmbUserName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbUserName.ColumnNum = 4
        Me.CmbUserName.ColumnWidth = "248;0;0;0"
        Me.CmbUserName.DisplayMember = "Text"
        Me.CmbUserName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbUserName.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbUserName.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbUserName.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.CmbUserName.DropDownWidth = 248
        Me.CmbUserName.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbUserName.GridLineHorizontal = False
        Me.CmbUserName.GridLineVertical = False
        Me.CmbUserName.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manual
        Me.CmbUserName.Location = New System.Drawing.Point(344, 96)
        Me.CmbUserName.ManagingFastMouseMoving = True
        Me.CmbUserName.ManagingFastMouseMovingInterval = 30
        Me.CmbUserName.Name = "CmbUserName"
        Me.CmbUserName.Size = New System.Drawing.Size(248, 21)
        Me.CmbUserName.TabIndex = 3
        Me.ToolTipLogin.SetToolTip(Me.CmbUserName, "User Name")
        '
        'CmbAcPeriod
        '
        Me.CmbAcPeriod.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.no
        Me.CmbAcPeriod.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbAcPeriod.ColumnNum = 4
        Me.CmbAcPeriod.ColumnWidth = "248;0;0;0"
        Me.CmbAcPeriod.DisplayMember = "Text"
        Me.CmbAcPeriod.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbAcPeriod.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbAcPeriod.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbAcPeriod.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.CmbAcPeriod.DropDownWidth = 248
        Me.CmbAcPeriod.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbAcPeriod.GridLineHorizontal = False
        Me.CmbAcPeriod.GridLineVertical = False
        Me.CmbAcPeriod.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manual
        Me.CmbAcPeriod.Location = New System.Drawing.Point(344, 150)
        Me.CmbAcPeriod.ManagingFastMouseMoving = True
        Me.CmbAcPeriod.ManagingFastMouseMovingInterval = 30
        Me.CmbAcPeriod.Name = "CmbAcPeriod"
        Me.CmbAcPeriod.Size = New System.Drawing.Size(248, 21)
        Me.CmbAcPeriod.TabIndex = 5
        Me.ToolTipLogin.SetToolTip(Me.CmbAcPeriod, "Accounting Period")
        '
        'DtpLogDate
        '
        Me.DtpLogDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpLogDate.Location = New System.Drawing.Point(344, 178)
        Me.DtpLogDate.Name = "DtpLogDate"
        Me.DtpLogDate.Size = New System.Drawing.Size(88, 20)
        Me.DtpLogDate.TabIndex = 6
        Me.ToolTipLogin.SetToolTip(Me.DtpLogDate, "Login Date")
        '
        'CmdExit
        '
        Me.CmdExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdExit.Location = New System.Drawing.Point(432, 232)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(88, 25)
        Me.CmdExit.TabIndex = 9
        Me.CmdExit.Text = "&Exit"
        Me.ToolTipLogin.SetToolTip(Me.CmdExit, "Exit")
        '
        'CmdLogin
        '
        Me.CmdLogin.Location = New System.Drawing.Point(344, 232)
        Me.CmdLogin.Name = "CmdLogin"
        Me.CmdLogin.Size = New System.Drawing.Size(88, 25)
        Me.CmdLogin.TabIndex = 8
        Me.CmdLogin.Text = "&Login"
        Me.ToolTipLogin.SetToolTip(Me.CmdLogin, "Login")
        '
        'TxtPwd
        '
        Me.TxtPwd.Location = New System.Drawing.Point(344, 124)
        Me.TxtPwd.Name = "TxtPwd"
        Me.TxtPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtPwd.Size = New System.Drawing.Size(248, 20)
        Me.TxtPwd.TabIndex = 4
        Me.ToolTipLogin.SetToolTip(Me.TxtPwd, "Password")
        '
        'cmbCurrency
        '
        Me.cmbCurrency.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.no
        Me.cmbCurrency.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbCurrency.ColumnNum = 4
        Me.cmbCurrency.ColumnWidth = "89;0;0;0"
        Me.cmbCurrency.DisplayMember = "Text"
        Me.cmbCurrency.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbCurrency.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbCurrency.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbCurrency.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbCurrency.DropDownWidth = 109
        Me.cmbCurrency.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbCurrency.GridLineHorizontal = False
        Me.cmbCurrency.GridLineVertical = False
        Me.cmbCurrency.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manual
        Me.cmbCurrency.Location = New System.Drawing.Point(343, 204)
        Me.cmbCurrency.ManagingFastMouseMoving = True
        Me.cmbCurrency.ManagingFastMouseMovingInterval = 30
        Me.cmbCurrency.Name = "cmbCurrency"
        Me.cmbCurrency.Size = New System.Drawing.Size(89, 21)
        Me.cmbCurrency.TabIndex = 7
        Me.ToolTipLogin.SetToolTip(Me.cmbCurrency, "Currency")
        '
        'lblCurrency
        '
        Me.lblCurrency.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrency.Location = New System.Drawing.Point(223, 208)
        Me.lblCurrency.Name = "lblCurrency"
        Me.lblCurrency.Size = New System.Drawing.Size(112, 16)
        Me.lblCurrency.TabIndex = 11
        Me.lblCurrency.Text = "Currency"
        '
        'FrmLogin
        '
        Me.AcceptButton = Me.CmdLogin
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.CmdExit
        Me.ClientSize = New System.Drawing.Size(600, 265)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmbCurrency)
        Me.Controls.Add(Me.lblCurrency)
        Me.Controls.Add(Me.TxtPwd)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.CmdLogin)
        Me.Controls.Add(Me.DtpLogDate)
        Me.Controls.Add(Me.CmbAcPeriod)
        Me.Controls.Add(Me.CmbUserName)
        Me.Controls.Add(Me.CmbTeam)
        Me.Controls.Add(Me.CmbLocation)
        Me.Controls.Add(Me.LblLogDate)
        Me.Controls.Add(Me.LblAcPeriod)
        Me.Controls.Add(Me.LblPassword)
        Me.Controls.Add(Me.LblUser)
        Me.Controls.Add(Me.CmbCompany)
        Me.Controls.Add(Me.LblTeam)
        Me.Controls.Add(Me.LblLocation)
        Me.Controls.Add(Me.LblCompName)
        Me.Controls.Add(Me.PctCompLogo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmLogin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Login"
        Me.ToolTipLogin.SetToolTip(Me, "Login Information")
        DirectCast(Me.PctCompLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
