<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPerformance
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPerformance))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnView = New System.Windows.Forms.Button()
        Me.cmbHQName = New IBISComboBox.IBISComboBox()
        Me.cmbHQCode = New IBISComboBox.IBISComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbZoneName = New IBISComboBox.IBISComboBox()
        Me.cmbZoneCode = New IBISComboBox.IBISComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbMonth = New IBISComboBox.IBISComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbYear = New IBISComboBox.IBISComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbLOB = New IBISComboBox.IBISComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CmdEdit = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.dgDetails = New System.Windows.Forms.DataGridView()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.dgDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.btnView)
        Me.Panel1.Controls.Add(Me.cmbHQName)
        Me.Panel1.Controls.Add(Me.cmbHQCode)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.cmbZoneName)
        Me.Panel1.Controls.Add(Me.cmbZoneCode)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.cmbMonth)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.cmbYear)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.cmbLOB)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(6, 7)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1011, 85)
        Me.Panel1.TabIndex = 0
        '
        'btnView
        '
        Me.btnView.Location = New System.Drawing.Point(446, 54)
        Me.btnView.Name = "btnView"
        Me.btnView.Size = New System.Drawing.Size(115, 23)
        Me.btnView.TabIndex = 17
        Me.btnView.Text = "&View"
        Me.btnView.UseVisualStyleBackColor = True
        '
        'cmbHQName
        '
        Me.cmbHQName.BackColor = System.Drawing.Color.Bisque
        Me.cmbHQName.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.system
        Me.cmbHQName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbHQName.ColumnNum = 4
        Me.cmbHQName.ColumnWidth = "142;0;0;0"
        Me.cmbHQName.DisplayMember = "Text"
        Me.cmbHQName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbHQName.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbHQName.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbHQName.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Combo
        Me.cmbHQName.DropDownWidth = 162
        Me.cmbHQName.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbHQName.GridLineHorizontal = True
        Me.cmbHQName.GridLineVertical = True
        Me.cmbHQName.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Stringa
        Me.cmbHQName.Location = New System.Drawing.Point(251, 55)
        Me.cmbHQName.ManagingFastMouseMoving = True
        Me.cmbHQName.ManagingFastMouseMovingInterval = 30
        Me.cmbHQName.Name = "cmbHQName"
        Me.cmbHQName.Size = New System.Drawing.Size(190, 21)
        Me.cmbHQName.TabIndex = 16
        '
        'cmbHQCode
        '
        Me.cmbHQCode.BackColor = System.Drawing.Color.Bisque
        Me.cmbHQCode.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.system
        Me.cmbHQCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbHQCode.ColumnNum = 4
        Me.cmbHQCode.ColumnWidth = "142;0;0;0"
        Me.cmbHQCode.DisplayMember = "Text"
        Me.cmbHQCode.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbHQCode.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbHQCode.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbHQCode.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Combo
        Me.cmbHQCode.DropDownWidth = 162
        Me.cmbHQCode.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbHQCode.GridLineHorizontal = True
        Me.cmbHQCode.GridLineVertical = True
        Me.cmbHQCode.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Stringa
        Me.cmbHQCode.Location = New System.Drawing.Point(114, 55)
        Me.cmbHQCode.ManagingFastMouseMoving = True
        Me.cmbHQCode.ManagingFastMouseMovingInterval = 30
        Me.cmbHQCode.Name = "cmbHQCode"
        Me.cmbHQCode.Size = New System.Drawing.Size(131, 21)
        Me.cmbHQCode.TabIndex = 15
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(5, 57)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 13)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "HQ Code / Name :"
        '
        'cmbZoneName
        '
        Me.cmbZoneName.BackColor = System.Drawing.Color.Bisque
        Me.cmbZoneName.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.system
        Me.cmbZoneName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbZoneName.ColumnNum = 4
        Me.cmbZoneName.ColumnWidth = "142;0;0;0"
        Me.cmbZoneName.DisplayMember = "Text"
        Me.cmbZoneName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbZoneName.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbZoneName.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbZoneName.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Combo
        Me.cmbZoneName.DropDownWidth = 162
        Me.cmbZoneName.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbZoneName.GridLineHorizontal = True
        Me.cmbZoneName.GridLineVertical = True
        Me.cmbZoneName.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Stringa
        Me.cmbZoneName.Location = New System.Drawing.Point(251, 30)
        Me.cmbZoneName.ManagingFastMouseMoving = True
        Me.cmbZoneName.ManagingFastMouseMovingInterval = 30
        Me.cmbZoneName.Name = "cmbZoneName"
        Me.cmbZoneName.Size = New System.Drawing.Size(190, 21)
        Me.cmbZoneName.TabIndex = 13
        '
        'cmbZoneCode
        '
        Me.cmbZoneCode.BackColor = System.Drawing.Color.Bisque
        Me.cmbZoneCode.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.system
        Me.cmbZoneCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbZoneCode.ColumnNum = 4
        Me.cmbZoneCode.ColumnWidth = "142;0;0;0"
        Me.cmbZoneCode.DisplayMember = "Text"
        Me.cmbZoneCode.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbZoneCode.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbZoneCode.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbZoneCode.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Combo
        Me.cmbZoneCode.DropDownWidth = 162
        Me.cmbZoneCode.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbZoneCode.GridLineHorizontal = True
        Me.cmbZoneCode.GridLineVertical = True
        Me.cmbZoneCode.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Stringa
        Me.cmbZoneCode.Location = New System.Drawing.Point(114, 30)
        Me.cmbZoneCode.ManagingFastMouseMoving = True
        Me.cmbZoneCode.ManagingFastMouseMovingInterval = 30
        Me.cmbZoneCode.Name = "cmbZoneCode"
        Me.cmbZoneCode.Size = New System.Drawing.Size(131, 21)
        Me.cmbZoneCode.TabIndex = 11
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(5, 32)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(105, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Zone Code / Name :"
        '
        'cmbMonth
        '
        Me.cmbMonth.BackColor = System.Drawing.Color.Bisque
        Me.cmbMonth.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.system
        Me.cmbMonth.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbMonth.ColumnNum = 4
        Me.cmbMonth.ColumnWidth = "142;0;0;0"
        Me.cmbMonth.DisplayMember = "Text"
        Me.cmbMonth.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbMonth.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbMonth.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbMonth.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Combo
        Me.cmbMonth.DropDownWidth = 162
        Me.cmbMonth.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbMonth.GridLineHorizontal = True
        Me.cmbMonth.GridLineVertical = True
        Me.cmbMonth.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Stringa
        Me.cmbMonth.Location = New System.Drawing.Point(442, 5)
        Me.cmbMonth.ManagingFastMouseMoving = True
        Me.cmbMonth.ManagingFastMouseMovingInterval = 30
        Me.cmbMonth.Name = "cmbMonth"
        Me.cmbMonth.Size = New System.Drawing.Size(119, 21)
        Me.cmbMonth.TabIndex = 9
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(398, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Month :"
        '
        'cmbYear
        '
        Me.cmbYear.BackColor = System.Drawing.Color.Bisque
        Me.cmbYear.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.system
        Me.cmbYear.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbYear.ColumnNum = 4
        Me.cmbYear.ColumnWidth = "142;0;0;0"
        Me.cmbYear.DisplayMember = "Text"
        Me.cmbYear.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbYear.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbYear.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbYear.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Combo
        Me.cmbYear.DropDownWidth = 162
        Me.cmbYear.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbYear.GridLineHorizontal = True
        Me.cmbYear.GridLineVertical = True
        Me.cmbYear.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Stringa
        Me.cmbYear.Location = New System.Drawing.Point(292, 5)
        Me.cmbYear.ManagingFastMouseMoving = True
        Me.cmbYear.ManagingFastMouseMovingInterval = 30
        Me.cmbYear.Name = "cmbYear"
        Me.cmbYear.Size = New System.Drawing.Size(100, 21)
        Me.cmbYear.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(251, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Year :"
        '
        'cmbLOB
        '
        Me.cmbLOB.BackColor = System.Drawing.Color.Bisque
        Me.cmbLOB.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.system
        Me.cmbLOB.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbLOB.ColumnNum = 4
        Me.cmbLOB.ColumnWidth = "142;0;0;0"
        Me.cmbLOB.DisplayMember = "Text"
        Me.cmbLOB.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbLOB.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbLOB.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbLOB.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Combo
        Me.cmbLOB.DropDownWidth = 162
        Me.cmbLOB.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbLOB.GridLineHorizontal = True
        Me.cmbLOB.GridLineVertical = True
        Me.cmbLOB.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Stringa
        Me.cmbLOB.Location = New System.Drawing.Point(114, 5)
        Me.cmbLOB.ManagingFastMouseMoving = True
        Me.cmbLOB.ManagingFastMouseMovingInterval = 30
        Me.cmbLOB.Name = "cmbLOB"
        Me.cmbLOB.Size = New System.Drawing.Size(131, 21)
        Me.cmbLOB.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Division :"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CmdCancel)
        Me.GroupBox1.Controls.Add(Me.CmdSave)
        Me.GroupBox1.Controls.Add(Me.CmdEdit)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 585)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1011, 47)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(977, 13)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 14
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(954, 13)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 11
        '
        'CmdEdit
        '
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(930, 13)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
        Me.CmdEdit.TabIndex = 9
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(4, 15)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(920, 20)
        Me.TextBox1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.dgDetails)
        Me.Panel2.Location = New System.Drawing.Point(6, 97)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1011, 486)
        Me.Panel2.TabIndex = 3
        '
        'dgDetails
        '
        Me.dgDetails.AllowUserToAddRows = False
        Me.dgDetails.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Navy
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.White
        Me.dgDetails.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgDetails.Location = New System.Drawing.Point(6, 6)
        Me.dgDetails.Name = "dgDetails"
        Me.dgDetails.Size = New System.Drawing.Size(997, 471)
        Me.dgDetails.TabIndex = 0
        '
        'FrmPerformance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 661)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "FrmPerformance"
        Me.Text = "Performance Analysis"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.dgDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbLOB As IBISComboBox.IBISComboBox
    Friend WithEvents cmbMonth As IBISComboBox.IBISComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbYear As IBISComboBox.IBISComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnView As System.Windows.Forms.Button
    Friend WithEvents cmbHQName As IBISComboBox.IBISComboBox
    Friend WithEvents cmbHQCode As IBISComboBox.IBISComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbZoneName As IBISComboBox.IBISComboBox
    Friend WithEvents cmbZoneCode As IBISComboBox.IBISComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dgDetails As System.Windows.Forms.DataGridView
End Class
