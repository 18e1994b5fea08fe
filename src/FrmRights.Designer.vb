<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRights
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblFormName = New System.Windows.Forms.Label()
        Me.cmbFormName = New IBISComboBox.IBISComboBox()
        Me.LstDivision = New System.Windows.Forms.ListBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.LstLocation = New System.Windows.Forms.ListBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.LstRights = New System.Windows.Forms.ListBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.LstUSer = New System.Windows.Forms.ListBox()
        Me.cmdUpdate = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmdUpdate)
        Me.Panel1.Controls.Add(Me.GroupBox4)
        Me.Panel1.Controls.Add(Me.GroupBox3)
        Me.Panel1.Controls.Add(Me.GroupBox2)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.cmbFormName)
        Me.Panel1.Controls.Add(Me.lblFormName)
        Me.Panel1.Location = New System.Drawing.Point(6, 6)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(646, 448)
        Me.Panel1.TabIndex = 0
        '
        'lblFormName
        '
        Me.lblFormName.AutoSize = True
        Me.lblFormName.Location = New System.Drawing.Point(12, 10)
        Me.lblFormName.Name = "lblFormName"
        Me.lblFormName.Size = New System.Drawing.Size(61, 13)
        Me.lblFormName.TabIndex = 0
        Me.lblFormName.Text = "Form Name"
        '
        'cmbFormName
        '
        Me.cmbFormName.BackColor = System.Drawing.Color.Bisque
        Me.cmbFormName.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Nessuno
        Me.cmbFormName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbFormName.ColumnNum = 4
        Me.cmbFormName.ColumnWidth = "130;60;0;0"
        Me.cmbFormName.DisplayMember = "Text"
        Me.cmbFormName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbFormName.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbFormName.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbFormName.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Dropdown
        Me.cmbFormName.DropDownWidth = 210
        Me.cmbFormName.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbFormName.GridLineHorizontal = True
        Me.cmbFormName.GridLineVertical = True
        Me.cmbFormName.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ArrivoDalDB
        Me.cmbFormName.Location = New System.Drawing.Point(79, 6)
        Me.cmbFormName.ManagingFastMouseMoving = True
        Me.cmbFormName.ManagingFastMouseMovingInterval = 30
        Me.cmbFormName.Name = "cmbFormName"
        Me.cmbFormName.Size = New System.Drawing.Size(335, 21)
        Me.cmbFormName.TabIndex = 4
        Me.cmbFormName.Tag = ""
        '
        'LstDivision
        '
        Me.LstDivision.FormattingEnabled = True
        Me.LstDivision.Location = New System.Drawing.Point(6, 19)
        Me.LstDivision.Name = "LstDivision"
        Me.LstDivision.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.LstDivision.Size = New System.Drawing.Size(182, 173)
        Me.LstDivision.TabIndex = 5
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LstDivision)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 37)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(195, 198)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Division"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.LstLocation)
        Me.GroupBox2.Location = New System.Drawing.Point(218, 37)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(194, 197)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Locations"
        '
        'LstLocation
        '
        Me.LstLocation.FormattingEnabled = True
        Me.LstLocation.Location = New System.Drawing.Point(8, 17)
        Me.LstLocation.Name = "LstLocation"
        Me.LstLocation.Size = New System.Drawing.Size(180, 173)
        Me.LstLocation.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.LstRights)
        Me.GroupBox3.Location = New System.Drawing.Point(15, 241)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(195, 197)
        Me.GroupBox3.TabIndex = 9
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Rights"
        '
        'LstRights
        '
        Me.LstRights.FormattingEnabled = True
        Me.LstRights.Location = New System.Drawing.Point(8, 17)
        Me.LstRights.Name = "LstRights"
        Me.LstRights.Size = New System.Drawing.Size(180, 173)
        Me.LstRights.TabIndex = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.LstUSer)
        Me.GroupBox4.Location = New System.Drawing.Point(420, 37)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(194, 197)
        Me.GroupBox4.TabIndex = 10
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Users"
        '
        'LstUSer
        '
        Me.LstUSer.FormattingEnabled = True
        Me.LstUSer.Location = New System.Drawing.Point(8, 17)
        Me.LstUSer.Name = "LstUSer"
        Me.LstUSer.Size = New System.Drawing.Size(180, 173)
        Me.LstUSer.TabIndex = 0
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Location = New System.Drawing.Point(218, 413)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(131, 25)
        Me.cmdUpdate.TabIndex = 11
        Me.cmdUpdate.Text = "Update Rights"
        Me.cmdUpdate.UseVisualStyleBackColor = True
        '
        'FrmRights
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(656, 462)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "FrmRights"
        Me.Text = "Master/Transaction Rights"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblFormName As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LstDivision As System.Windows.Forms.ListBox
    Friend WithEvents cmbFormName As IBISComboBox.IBISComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents LstLocation As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents LstRights As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents LstUSer As System.Windows.Forms.ListBox
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
End Class
