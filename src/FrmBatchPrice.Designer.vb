<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBatchPrice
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBatchPrice))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.chkIsUCP = New System.Windows.Forms.CheckBox
        Me.cmbLocation = New IBISComboBox.IBISComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbProdCode = New IBISComboBox.IBISComboBox
        Me.txtBatchNo = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.cmbmanuf_name = New IBISComboBox.IBISComboBox
        Me.dtpExpDate = New System.Windows.Forms.DateTimePicker
        Me.Label4 = New System.Windows.Forms.Label
        Me.dtpMfgDate = New System.Windows.Forms.DateTimePicker
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmdView = New System.Windows.Forms.Button
        Me.txtOldBatchNo = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbprod_name = New IBISComboBox.IBISComboBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.dgRate = New System.Windows.Forms.DataGridView
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.grpBatch = New System.Windows.Forms.GroupBox
        Me.CmdClear = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.dgvBatch = New System.Windows.Forms.DataGridView
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.dgRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.grpBatch.SuspendLayout()
        CType(Me.dgvBatch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.chkIsUCP)
        Me.Panel1.Controls.Add(Me.cmbLocation)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.cmbProdCode)
        Me.Panel1.Controls.Add(Me.txtBatchNo)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.cmbmanuf_name)
        Me.Panel1.Controls.Add(Me.dtpExpDate)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.dtpMfgDate)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.cmdView)
        Me.Panel1.Controls.Add(Me.txtOldBatchNo)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.cmbprod_name)
        Me.Panel1.Location = New System.Drawing.Point(8, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1008, 128)
        Me.Panel1.TabIndex = 0
        '
        'chkIsUCP
        '
        Me.chkIsUCP.AutoSize = True
        Me.chkIsUCP.Location = New System.Drawing.Point(425, 99)
        Me.chkIsUCP.Name = "chkIsUCP"
        Me.chkIsUCP.Size = New System.Drawing.Size(48, 17)
        Me.chkIsUCP.TabIndex = 52
        Me.chkIsUCP.Text = "UCP"
        Me.chkIsUCP.UseVisualStyleBackColor = True
        '
        'cmbLocation
        '
        Me.cmbLocation.BackColor = System.Drawing.SystemColors.Window
        Me.cmbLocation.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.FlatPopup
        Me.cmbLocation.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbLocation.ColumnNum = 5
        Me.cmbLocation.ColumnWidth = "300;0;100;0;0"
        Me.cmbLocation.DisplayMember = "Text"
        Me.cmbLocation.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbLocation.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbLocation.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbLocation.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbLocation.DropDownWidth = 400
        Me.cmbLocation.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbLocation.GridLineHorizontal = True
        Me.cmbLocation.GridLineVertical = True
        Me.cmbLocation.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.TuttiDatiDB
        Me.cmbLocation.Location = New System.Drawing.Point(331, 37)
        Me.cmbLocation.ManagingFastMouseMoving = True
        Me.cmbLocation.ManagingFastMouseMovingInterval = 30
        Me.cmbLocation.Name = "cmbLocation"
        Me.cmbLocation.Size = New System.Drawing.Size(225, 21)
        Me.cmbLocation.TabIndex = 51
        Me.cmbLocation.Tag = ""
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(279, 39)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 13)
        Me.Label6.TabIndex = 50
        Me.Label6.Text = "Location"
        '
        'cmbProdCode
        '
        Me.cmbProdCode.BackColor = System.Drawing.SystemColors.Window
        Me.cmbProdCode.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.FlatPopup
        Me.cmbProdCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbProdCode.ColumnNum = 5
        Me.cmbProdCode.ColumnWidth = "300;0;100;0;0"
        Me.cmbProdCode.DisplayMember = "Text"
        Me.cmbProdCode.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbProdCode.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbProdCode.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbProdCode.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbProdCode.DropDownWidth = 400
        Me.cmbProdCode.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbProdCode.GridLineHorizontal = True
        Me.cmbProdCode.GridLineVertical = True
        Me.cmbProdCode.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.TuttiDatiDB
        Me.cmbProdCode.Location = New System.Drawing.Point(120, 6)
        Me.cmbProdCode.ManagingFastMouseMoving = True
        Me.cmbProdCode.ManagingFastMouseMovingInterval = 30
        Me.cmbProdCode.Name = "cmbProdCode"
        Me.cmbProdCode.Size = New System.Drawing.Size(156, 21)
        Me.cmbProdCode.TabIndex = 49
        Me.cmbProdCode.Tag = ""
        '
        'txtBatchNo
        '
        Me.txtBatchNo.Location = New System.Drawing.Point(120, 66)
        Me.txtBatchNo.Name = "txtBatchNo"
        Me.txtBatchNo.Size = New System.Drawing.Size(156, 20)
        Me.txtBatchNo.TabIndex = 48
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 67)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 13)
        Me.Label5.TabIndex = 47
        Me.Label5.Text = "Batch No"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(3, 100)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 16)
        Me.Label10.TabIndex = 46
        Me.Label10.Text = "Mfg Name"
        '
        'cmbmanuf_name
        '
        Me.cmbmanuf_name.BackColor = System.Drawing.SystemColors.Window
        Me.cmbmanuf_name.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.FlatPopup
        Me.cmbmanuf_name.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbmanuf_name.ColumnNum = 4
        Me.cmbmanuf_name.ColumnWidth = "220;0;0;0"
        Me.cmbmanuf_name.DisplayMember = "Text"
        Me.cmbmanuf_name.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbmanuf_name.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbmanuf_name.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbmanuf_name.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbmanuf_name.DropDownWidth = 260
        Me.cmbmanuf_name.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbmanuf_name.GridLineHorizontal = True
        Me.cmbmanuf_name.GridLineVertical = True
        Me.cmbmanuf_name.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.TuttiDatiDB
        Me.cmbmanuf_name.Location = New System.Drawing.Point(120, 96)
        Me.cmbmanuf_name.ManagingFastMouseMoving = True
        Me.cmbmanuf_name.ManagingFastMouseMovingInterval = 30
        Me.cmbmanuf_name.Name = "cmbmanuf_name"
        Me.cmbmanuf_name.Size = New System.Drawing.Size(293, 21)
        Me.cmbmanuf_name.TabIndex = 45
        Me.cmbmanuf_name.Tag = "SndTransporter.LOC_ID"
        '
        'dtpExpDate
        '
        Me.dtpExpDate.CustomFormat = "MM/yyyy"
        Me.dtpExpDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpExpDate.Location = New System.Drawing.Point(474, 66)
        Me.dtpExpDate.Name = "dtpExpDate"
        Me.dtpExpDate.Size = New System.Drawing.Size(82, 20)
        Me.dtpExpDate.TabIndex = 44
        Me.dtpExpDate.Value = New Date(2011, 7, 15, 0, 0, 0, 0)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(420, 70)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 13)
        Me.Label4.TabIndex = 43
        Me.Label4.Text = "Exp Date"
        '
        'dtpMfgDate
        '
        Me.dtpMfgDate.CustomFormat = "MM/yyyy"
        Me.dtpMfgDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpMfgDate.Location = New System.Drawing.Point(331, 66)
        Me.dtpMfgDate.Name = "dtpMfgDate"
        Me.dtpMfgDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.dtpMfgDate.Size = New System.Drawing.Size(82, 20)
        Me.dtpMfgDate.TabIndex = 42
        Me.dtpMfgDate.Value = New Date(2011, 7, 1, 0, 0, 0, 0)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(279, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 13)
        Me.Label3.TabIndex = 41
        Me.Label3.Text = "Mfg Date"
        '
        'cmdView
        '
        Me.cmdView.Location = New System.Drawing.Point(561, 37)
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Size = New System.Drawing.Size(75, 22)
        Me.cmdView.TabIndex = 40
        Me.cmdView.Text = "&View"
        Me.cmdView.UseVisualStyleBackColor = True
        '
        'txtOldBatchNo
        '
        Me.txtOldBatchNo.Location = New System.Drawing.Point(120, 37)
        Me.txtOldBatchNo.Name = "txtOldBatchNo"
        Me.txtOldBatchNo.Size = New System.Drawing.Size(156, 20)
        Me.txtOldBatchNo.TabIndex = 39
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 13)
        Me.Label1.TabIndex = 38
        Me.Label1.Text = "Existing Batch No"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(111, 13)
        Me.Label2.TabIndex = 36
        Me.Label2.Text = "Product Code / Name"
        '
        'cmbprod_name
        '
        Me.cmbprod_name.BackColor = System.Drawing.SystemColors.Window
        Me.cmbprod_name.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.FlatPopup
        Me.cmbprod_name.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbprod_name.ColumnNum = 5
        Me.cmbprod_name.ColumnWidth = "300;0;100;0;0"
        Me.cmbprod_name.DisplayMember = "Text"
        Me.cmbprod_name.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbprod_name.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbprod_name.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbprod_name.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbprod_name.DropDownWidth = 400
        Me.cmbprod_name.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbprod_name.GridLineHorizontal = True
        Me.cmbprod_name.GridLineVertical = True
        Me.cmbprod_name.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.TuttiDatiDB
        Me.cmbprod_name.Location = New System.Drawing.Point(282, 6)
        Me.cmbprod_name.ManagingFastMouseMoving = True
        Me.cmbprod_name.ManagingFastMouseMovingInterval = 30
        Me.cmbprod_name.Name = "cmbprod_name"
        Me.cmbprod_name.Size = New System.Drawing.Size(353, 21)
        Me.cmbprod_name.TabIndex = 35
        Me.cmbprod_name.Tag = ""
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.grpBatch)
        Me.Panel2.Controls.Add(Me.dgRate)
        Me.Panel2.Location = New System.Drawing.Point(8, 145)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1008, 441)
        Me.Panel2.TabIndex = 1
        '
        'dgRate
        '
        Me.dgRate.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgRate.Location = New System.Drawing.Point(6, 7)
        Me.dgRate.Name = "dgRate"
        Me.dgRate.Size = New System.Drawing.Size(994, 425)
        Me.dgRate.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CmdEdit)
        Me.GroupBox2.Controls.Add(Me.CmdCancel)
        Me.GroupBox2.Controls.Add(Me.CmdSave)
        Me.GroupBox2.Controls.Add(Me.txtInformation)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 592)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1012, 48)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        '
        'CmdEdit
        '
        Me.CmdEdit.Enabled = False
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(933, 16)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
        Me.CmdEdit.TabIndex = 25
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(984, 16)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 7
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(957, 16)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(28, 24)
        Me.CmdSave.TabIndex = 13
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInformation.Location = New System.Drawing.Point(8, 16)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.ReadOnly = True
        Me.txtInformation.Size = New System.Drawing.Size(919, 20)
        Me.txtInformation.TabIndex = 24
        Me.txtInformation.Text = "Batch Rate"
        '
        'grpBatch
        '
        Me.grpBatch.Controls.Add(Me.CmdClear)
        Me.grpBatch.Controls.Add(Me.cmdOk)
        Me.grpBatch.Controls.Add(Me.dgvBatch)
        Me.grpBatch.Location = New System.Drawing.Point(287, 140)
        Me.grpBatch.Name = "grpBatch"
        Me.grpBatch.Size = New System.Drawing.Size(433, 159)
        Me.grpBatch.TabIndex = 65
        Me.grpBatch.TabStop = False
        Me.grpBatch.Text = "Batch Details"
        Me.grpBatch.Visible = False
        '
        'CmdClear
        '
        Me.CmdClear.Location = New System.Drawing.Point(211, 130)
        Me.CmdClear.Name = "CmdClear"
        Me.CmdClear.Size = New System.Drawing.Size(75, 23)
        Me.CmdClear.TabIndex = 1
        Me.CmdClear.Text = "Cancel"
        Me.CmdClear.UseVisualStyleBackColor = True
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(108, 130)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(75, 23)
        Me.cmdOk.TabIndex = 1
        Me.cmdOk.Text = "Ok"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'dgvBatch
        '
        Me.dgvBatch.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvBatch.Location = New System.Drawing.Point(6, 16)
        Me.dgvBatch.Name = "dgvBatch"
        Me.dgvBatch.Size = New System.Drawing.Size(421, 111)
        Me.dgvBatch.TabIndex = 0
        '
        'FrmBatchPrice
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 685)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "FrmBatchPrice"
        Me.Tag = "FrmBatchPrice"
        Me.Text = "Batch Price"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.dgRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grpBatch.ResumeLayout(False)
        CType(Me.dgvBatch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbprod_name As IBISComboBox.IBISComboBox
    Friend WithEvents txtOldBatchNo As System.Windows.Forms.TextBox
    Friend WithEvents cmdView As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dtpExpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents dtpMfgDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmbmanuf_name As IBISComboBox.IBISComboBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents dgRate As System.Windows.Forms.DataGridView
    Friend WithEvents txtBatchNo As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbProdCode As IBISComboBox.IBISComboBox
    Friend WithEvents cmbLocation As IBISComboBox.IBISComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents chkIsUCP As System.Windows.Forms.CheckBox
    Friend WithEvents grpBatch As System.Windows.Forms.GroupBox
    Friend WithEvents CmdClear As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents dgvBatch As System.Windows.Forms.DataGridView
End Class
