<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmChangePassword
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
        Me.lblLocName = New System.Windows.Forms.Label
        Me.lblUserName = New System.Windows.Forms.Label
        Me.lblOldPassword = New System.Windows.Forms.Label
        Me.lblNewPassword = New System.Windows.Forms.Label
        Me.cmbLoc = New IBISComboBox.IBISComboBox
        Me.cmbUser = New IBISComboBox.IBISComboBox
        Me.txtOldPwd = New System.Windows.Forms.TextBox
        Me.txtNewPWD = New System.Windows.Forms.TextBox
        Me.cmdChagePwd = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblLocName
        '
        Me.lblLocName.AutoSize = True
        Me.lblLocName.Location = New System.Drawing.Point(8, 15)
        Me.lblLocName.Name = "lblLocName"
        Me.lblLocName.Size = New System.Drawing.Size(85, 13)
        Me.lblLocName.TabIndex = 0
        Me.lblLocName.Text = "Location Name :"
        '
        'lblUserName
        '
        Me.lblUserName.AutoSize = True
        Me.lblUserName.Location = New System.Drawing.Point(8, 43)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(66, 13)
        Me.lblUserName.TabIndex = 1
        Me.lblUserName.Text = "User Name :"
        '
        'lblOldPassword
        '
        Me.lblOldPassword.AutoSize = True
        Me.lblOldPassword.Location = New System.Drawing.Point(8, 76)
        Me.lblOldPassword.Name = "lblOldPassword"
        Me.lblOldPassword.Size = New System.Drawing.Size(78, 13)
        Me.lblOldPassword.TabIndex = 2
        Me.lblOldPassword.Text = "Old Password :"
        '
        'lblNewPassword
        '
        Me.lblNewPassword.AutoSize = True
        Me.lblNewPassword.Location = New System.Drawing.Point(8, 108)
        Me.lblNewPassword.Name = "lblNewPassword"
        Me.lblNewPassword.Size = New System.Drawing.Size(84, 13)
        Me.lblNewPassword.TabIndex = 3
        Me.lblNewPassword.Text = "New Password :"
        '
        'cmbLoc
        '
        Me.cmbLoc.BackColor = System.Drawing.SystemColors.Window
        Me.cmbLoc.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Attivato
        Me.cmbLoc.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbLoc.ColumnNum = 4
        Me.cmbLoc.ColumnWidth = "220;100;0;0"
        Me.cmbLoc.DisplayMember = "Text"
        Me.cmbLoc.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbLoc.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbLoc.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbLoc.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Sizable
        Me.cmbLoc.DropDownWidth = 340
        Me.cmbLoc.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbLoc.GridLineHorizontal = True
        Me.cmbLoc.GridLineVertical = True
        Me.cmbLoc.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbLoc.Location = New System.Drawing.Point(99, 12)
        Me.cmbLoc.ManagingFastMouseMoving = True
        Me.cmbLoc.ManagingFastMouseMovingInterval = 30
        Me.cmbLoc.Name = "cmbLoc"
        Me.cmbLoc.Size = New System.Drawing.Size(250, 21)
        Me.cmbLoc.TabIndex = 4
        Me.cmbLoc.Tag = ""
        '
        'cmbUser
        '
        Me.cmbUser.BackColor = System.Drawing.SystemColors.Window
        Me.cmbUser.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Attivato
        Me.cmbUser.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbUser.ColumnNum = 4
        Me.cmbUser.ColumnWidth = "220;100;0;0"
        Me.cmbUser.DisplayMember = "Text"
        Me.cmbUser.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbUser.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbUser.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbUser.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Sizable
        Me.cmbUser.DropDownWidth = 340
        Me.cmbUser.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbUser.GridLineHorizontal = True
        Me.cmbUser.GridLineVertical = True
        Me.cmbUser.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbUser.Location = New System.Drawing.Point(99, 43)
        Me.cmbUser.ManagingFastMouseMoving = True
        Me.cmbUser.ManagingFastMouseMovingInterval = 30
        Me.cmbUser.Name = "cmbUser"
        Me.cmbUser.Size = New System.Drawing.Size(250, 21)
        Me.cmbUser.TabIndex = 5
        Me.cmbUser.Tag = "SndTransporter.LOC_ID"
        '
        'txtOldPwd
        '
        Me.txtOldPwd.Location = New System.Drawing.Point(99, 76)
        Me.txtOldPwd.MaxLength = 12
        Me.txtOldPwd.Name = "txtOldPwd"
        Me.txtOldPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtOldPwd.Size = New System.Drawing.Size(250, 20)
        Me.txtOldPwd.TabIndex = 6
        '
        'txtNewPWD
        '
        Me.txtNewPWD.Location = New System.Drawing.Point(99, 108)
        Me.txtNewPWD.MaxLength = 12
        Me.txtNewPWD.Name = "txtNewPWD"
        Me.txtNewPWD.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtNewPWD.Size = New System.Drawing.Size(250, 20)
        Me.txtNewPWD.TabIndex = 7
        '
        'cmdChagePwd
        '
        Me.cmdChagePwd.Location = New System.Drawing.Point(102, 147)
        Me.cmdChagePwd.Name = "cmdChagePwd"
        Me.cmdChagePwd.Size = New System.Drawing.Size(138, 26)
        Me.cmdChagePwd.TabIndex = 8
        Me.cmdChagePwd.Text = "&Change Password"
        Me.cmdChagePwd.UseVisualStyleBackColor = True
        '
        'FrmChangePassword
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(356, 188)
        Me.Controls.Add(Me.cmdChagePwd)
        Me.Controls.Add(Me.txtNewPWD)
        Me.Controls.Add(Me.txtOldPwd)
        Me.Controls.Add(Me.cmbUser)
        Me.Controls.Add(Me.cmbLoc)
        Me.Controls.Add(Me.lblNewPassword)
        Me.Controls.Add(Me.lblOldPassword)
        Me.Controls.Add(Me.lblUserName)
        Me.Controls.Add(Me.lblLocName)
        Me.Name = "FrmChangePassword"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Password Change"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblLocName As System.Windows.Forms.Label
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents lblOldPassword As System.Windows.Forms.Label
    Friend WithEvents lblNewPassword As System.Windows.Forms.Label
    Friend WithEvents cmbLoc As IBISComboBox.IBISComboBox
    Friend WithEvents cmbUser As IBISComboBox.IBISComboBox
    Friend WithEvents txtOldPwd As System.Windows.Forms.TextBox
    Friend WithEvents txtNewPWD As System.Windows.Forms.TextBox
    Friend WithEvents cmdChagePwd As System.Windows.Forms.Button
End Class
