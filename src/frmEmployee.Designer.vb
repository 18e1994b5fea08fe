<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEmployee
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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GrpMain = New System.Windows.Forms.GroupBox
        Me.lblCode = New System.Windows.Forms.Label
        Me.txtCode = New System.Windows.Forms.TextBox
        Me.lblName = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.lblDesignation = New System.Windows.Forms.Label
        Me.cmbDesignation = New System.Windows.Forms.ComboBox
        Me.lblUserRole = New System.Windows.Forms.Label
        Me.cmbUserRole = New System.Windows.Forms.ComboBox
        Me.lblDOJ = New System.Windows.Forms.Label
        Me.dtpDOJ = New System.Windows.Forms.DateTimePicker
        Me.lblHQ = New System.Windows.Forms.Label
        Me.cmbHQ = New System.Windows.Forms.ComboBox
        Me.lblPhone = New System.Windows.Forms.Label
        Me.txtPhone = New System.Windows.Forms.TextBox
        Me.lblEmail = New System.Windows.Forms.Label
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.chkActive = New System.Windows.Forms.CheckBox
        Me.dgList = New System.Windows.Forms.DataGridView
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdFind = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.GrpMain.SuspendLayout()
        CType(Me.dgList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GrpMain
        '
        Me.GrpMain.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblCode, Me.txtCode, Me.lblName, Me.txtName, Me.lblDesignation, Me.cmbDesignation, Me.lblUserRole, Me.cmbUserRole, Me.lblDOJ, Me.dtpDOJ, Me.lblHQ, Me.cmbHQ, Me.lblPhone, Me.txtPhone, Me.lblEmail, Me.txtEmail, Me.chkActive})
        Me.GrpMain.Location = New System.Drawing.Point(8, 4)
        Me.GrpMain.Name = "GrpMain"
        Me.GrpMain.Size = New System.Drawing.Size(616, 140)
        Me.GrpMain.TabStop = False
        '
        'Labels and fields, two columns
        '
        Me.lblCode.Location = New System.Drawing.Point(10, 20) : Me.lblCode.Size = New System.Drawing.Size(90, 18) : Me.lblCode.Name = "lblCode" : Me.lblCode.Text = "Code"
        Me.txtCode.Location = New System.Drawing.Point(104, 18) : Me.txtCode.Size = New System.Drawing.Size(100, 20) : Me.txtCode.Name = "txtCode" : Me.txtCode.MaxLength = 10 : Me.txtCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper : Me.txtCode.TabIndex = 0
        Me.lblName.Location = New System.Drawing.Point(10, 46) : Me.lblName.Size = New System.Drawing.Size(90, 18) : Me.lblName.Name = "lblName" : Me.lblName.Text = "Name"
        Me.txtName.Location = New System.Drawing.Point(104, 44) : Me.txtName.Size = New System.Drawing.Size(200, 20) : Me.txtName.Name = "txtName" : Me.txtName.MaxLength = 50 : Me.txtName.TabIndex = 1
        Me.lblDesignation.Location = New System.Drawing.Point(10, 72) : Me.lblDesignation.Size = New System.Drawing.Size(90, 18) : Me.lblDesignation.Name = "lblDesignation" : Me.lblDesignation.Text = "Designation"
        Me.cmbDesignation.Location = New System.Drawing.Point(104, 70) : Me.cmbDesignation.Size = New System.Drawing.Size(200, 21) : Me.cmbDesignation.Name = "cmbDesignation" : Me.cmbDesignation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList : Me.cmbDesignation.TabIndex = 2
        Me.lblUserRole.Location = New System.Drawing.Point(10, 98) : Me.lblUserRole.Size = New System.Drawing.Size(90, 18) : Me.lblUserRole.Name = "lblUserRole" : Me.lblUserRole.Text = "User Role"
        Me.cmbUserRole.Location = New System.Drawing.Point(104, 96) : Me.cmbUserRole.Size = New System.Drawing.Size(200, 21) : Me.cmbUserRole.Name = "cmbUserRole" : Me.cmbUserRole.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList : Me.cmbUserRole.TabIndex = 3
        Me.lblDOJ.Location = New System.Drawing.Point(320, 20) : Me.lblDOJ.Size = New System.Drawing.Size(90, 18) : Me.lblDOJ.Name = "lblDOJ" : Me.lblDOJ.Text = "Date of Joining"
        Me.dtpDOJ.Location = New System.Drawing.Point(414, 18) : Me.dtpDOJ.Size = New System.Drawing.Size(100, 20) : Me.dtpDOJ.Name = "dtpDOJ" : Me.dtpDOJ.Format = System.Windows.Forms.DateTimePickerFormat.Custom : Me.dtpDOJ.CustomFormat = "dd/MM/yyyy" : Me.dtpDOJ.TabIndex = 4
        Me.lblHQ.Location = New System.Drawing.Point(320, 46) : Me.lblHQ.Size = New System.Drawing.Size(90, 18) : Me.lblHQ.Name = "lblHQ" : Me.lblHQ.Text = "HQ"
        Me.cmbHQ.Location = New System.Drawing.Point(414, 44) : Me.cmbHQ.Size = New System.Drawing.Size(190, 21) : Me.cmbHQ.Name = "cmbHQ" : Me.cmbHQ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList : Me.cmbHQ.TabIndex = 5
        Me.lblPhone.Location = New System.Drawing.Point(320, 72) : Me.lblPhone.Size = New System.Drawing.Size(90, 18) : Me.lblPhone.Name = "lblPhone" : Me.lblPhone.Text = "Contact No"
        Me.txtPhone.Location = New System.Drawing.Point(414, 70) : Me.txtPhone.Size = New System.Drawing.Size(190, 20) : Me.txtPhone.Name = "txtPhone" : Me.txtPhone.MaxLength = 20 : Me.txtPhone.TabIndex = 6
        Me.lblEmail.Location = New System.Drawing.Point(320, 98) : Me.lblEmail.Size = New System.Drawing.Size(90, 18) : Me.lblEmail.Name = "lblEmail" : Me.lblEmail.Text = "Email Id"
        Me.txtEmail.Location = New System.Drawing.Point(414, 96) : Me.txtEmail.Size = New System.Drawing.Size(190, 20) : Me.txtEmail.Name = "txtEmail" : Me.txtEmail.MaxLength = 50 : Me.txtEmail.TabIndex = 7
        Me.chkActive.Location = New System.Drawing.Point(104, 118) : Me.chkActive.Size = New System.Drawing.Size(100, 18) : Me.chkActive.Name = "chkActive" : Me.chkActive.Text = "Active" : Me.chkActive.Checked = True : Me.chkActive.TabIndex = 8
        '
        'dgList
        '
        Me.dgList.AllowUserToAddRows = False
        Me.dgList.AllowUserToDeleteRows = False
        Me.dgList.ReadOnly = True
        Me.dgList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgList.Location = New System.Drawing.Point(8, 150)
        Me.dgList.Name = "dgList"
        Me.dgList.Size = New System.Drawing.Size(616, 250)
        Me.dgList.TabIndex = 9
        '
        'txtInformation
        '
        Me.txtInformation.Location = New System.Drawing.Point(8, 410)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.ReadOnly = True
        Me.txtInformation.Size = New System.Drawing.Size(120, 20)
        Me.txtInformation.TabStop = False
        '
        'Buttons
        '
        Me.CmdAdd.Location = New System.Drawing.Point(150, 406) : Me.CmdAdd.Size = New System.Drawing.Size(80, 26) : Me.CmdAdd.Name = "CmdAdd" : Me.CmdAdd.Text = "&Add"
        Me.CmdEdit.Location = New System.Drawing.Point(244, 406) : Me.CmdEdit.Size = New System.Drawing.Size(80, 26) : Me.CmdEdit.Name = "CmdEdit" : Me.CmdEdit.Text = "&Edit"
        Me.CmdSave.Location = New System.Drawing.Point(338, 406) : Me.CmdSave.Size = New System.Drawing.Size(80, 26) : Me.CmdSave.Name = "CmdSave" : Me.CmdSave.Text = "&Save"
        Me.CmdFind.Location = New System.Drawing.Point(432, 406) : Me.CmdFind.Size = New System.Drawing.Size(80, 26) : Me.CmdFind.Name = "CmdFind" : Me.CmdFind.Text = "&Find"
        Me.CmdCancel.Location = New System.Drawing.Point(526, 406) : Me.CmdCancel.Size = New System.Drawing.Size(80, 26) : Me.CmdCancel.Name = "CmdCancel" : Me.CmdCancel.Text = "&Cancel"
        '
        'frmEmployee
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(632, 440)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.GrpMain, Me.dgList, Me.txtInformation, Me.CmdAdd, Me.CmdEdit, Me.CmdSave, Me.CmdFind, Me.CmdCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmEmployee"
        Me.Text = "Employee Master"
        Me.GrpMain.ResumeLayout(False)
        Me.GrpMain.PerformLayout()
        CType(Me.dgList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents GrpMain As System.Windows.Forms.GroupBox
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblDesignation As System.Windows.Forms.Label
    Friend WithEvents cmbDesignation As System.Windows.Forms.ComboBox
    Friend WithEvents lblUserRole As System.Windows.Forms.Label
    Friend WithEvents cmbUserRole As System.Windows.Forms.ComboBox
    Friend WithEvents lblDOJ As System.Windows.Forms.Label
    Friend WithEvents dtpDOJ As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblHQ As System.Windows.Forms.Label
    Friend WithEvents cmbHQ As System.Windows.Forms.ComboBox
    Friend WithEvents lblPhone As System.Windows.Forms.Label
    Friend WithEvents txtPhone As System.Windows.Forms.TextBox
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents chkActive As System.Windows.Forms.CheckBox
    Friend WithEvents dgList As System.Windows.Forms.DataGridView
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
End Class
