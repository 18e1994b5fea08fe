<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmJournalEntry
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmJournalEntry))
        Me.GrpButtons = New System.Windows.Forms.GroupBox
        Me.CmdDosPrint = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdPrint = New System.Windows.Forms.Button
        Me.CmdFind = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.ssTabMain = New System.Windows.Forms.TabControl
        Me.ssTabDetails = New System.Windows.Forms.TabPage
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtSubDeductions = New System.Windows.Forms.TextBox
        Me.txtSubAmount = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtRemarks = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.cmbAccountCode = New IBISComboBox.IBISComboBox
        Me.CmbLob = New IBISComboBox.IBISComboBox
        Me.cmdArap = New System.Windows.Forms.Button
        Me.txtAmount = New System.Windows.Forms.TextBox
        Me.txtDeductions = New System.Windows.Forms.TextBox
        Me.cmbAccountName = New IBISComboBox.IBISComboBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.DtpDocumentDate = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtDocumentNumber = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ssTabList = New System.Windows.Forms.TabPage
        Me.cmdView = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.dtpToDT = New System.Windows.Forms.DateTimePicker
        Me.dtpFromDT = New System.Windows.Forms.DateTimePicker
        Me.FlxJournal = New AxMSFlexGridLib.AxMSFlexGrid
        Me.flxJournalList = New AxMSFlexGridLib.AxMSFlexGrid
        Me.GrpButtons.SuspendLayout()
        Me.ssTabMain.SuspendLayout()
        Me.ssTabDetails.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.ssTabList.SuspendLayout()
        CType(Me.FlxJournal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flxJournalList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GrpButtons
        '
        Me.GrpButtons.Controls.Add(Me.CmdDosPrint)
        Me.GrpButtons.Controls.Add(Me.CmdCancel)
        Me.GrpButtons.Controls.Add(Me.CmdPrint)
        Me.GrpButtons.Controls.Add(Me.CmdFind)
        Me.GrpButtons.Controls.Add(Me.CmdSave)
        Me.GrpButtons.Controls.Add(Me.CmdDelete)
        Me.GrpButtons.Controls.Add(Me.CmdEdit)
        Me.GrpButtons.Controls.Add(Me.CmdAdd)
        Me.GrpButtons.Controls.Add(Me.txtInformation)
        Me.GrpButtons.Location = New System.Drawing.Point(9, 589)
        Me.GrpButtons.Name = "GrpButtons"
        Me.GrpButtons.Size = New System.Drawing.Size(997, 48)
        Me.GrpButtons.TabIndex = 3
        Me.GrpButtons.TabStop = False
        '
        'CmdDosPrint
        '
        Me.CmdDosPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDosPrint.Image = CType(resources.GetObject("CmdDosPrint.Image"), System.Drawing.Image)
        Me.CmdDosPrint.Location = New System.Drawing.Point(951, 16)
        Me.CmdDosPrint.Name = "CmdDosPrint"
        Me.CmdDosPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdDosPrint.TabIndex = 25
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(926, 16)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 7
        '
        'CmdPrint
        '
        Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(902, 16)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdPrint.TabIndex = 6
        '
        'CmdFind
        '
        Me.CmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdFind.Image = CType(resources.GetObject("CmdFind.Image"), System.Drawing.Image)
        Me.CmdFind.Location = New System.Drawing.Point(878, 16)
        Me.CmdFind.Name = "CmdFind"
        Me.CmdFind.Size = New System.Drawing.Size(24, 24)
        Me.CmdFind.TabIndex = 5
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(854, 16)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 4
        '
        'CmdDelete
        '
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(830, 16)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(24, 24)
        Me.CmdDelete.TabIndex = 3
        '
        'CmdEdit
        '
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(804, 16)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
        Me.CmdEdit.TabIndex = 2
        Me.CmdEdit.Visible = False
        '
        'CmdAdd
        '
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(779, 16)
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
        Me.txtInformation.Size = New System.Drawing.Size(765, 20)
        Me.txtInformation.TabIndex = 24
        '
        'ssTabMain
        '
        Me.ssTabMain.Controls.Add(Me.ssTabDetails)
        Me.ssTabMain.Controls.Add(Me.ssTabList)
        Me.ssTabMain.Location = New System.Drawing.Point(9, 12)
        Me.ssTabMain.Name = "ssTabMain"
        Me.ssTabMain.SelectedIndex = 0
        Me.ssTabMain.Size = New System.Drawing.Size(1003, 571)
        Me.ssTabMain.TabIndex = 10
        '
        'ssTabDetails
        '
        Me.ssTabDetails.BackColor = System.Drawing.Color.Transparent
        Me.ssTabDetails.Controls.Add(Me.Label3)
        Me.ssTabDetails.Controls.Add(Me.txtSubDeductions)
        Me.ssTabDetails.Controls.Add(Me.txtSubAmount)
        Me.ssTabDetails.Controls.Add(Me.GroupBox2)
        Me.ssTabDetails.Controls.Add(Me.GroupBox3)
        Me.ssTabDetails.Controls.Add(Me.GroupBox1)
        Me.ssTabDetails.Location = New System.Drawing.Point(4, 22)
        Me.ssTabDetails.Name = "ssTabDetails"
        Me.ssTabDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.ssTabDetails.Size = New System.Drawing.Size(995, 545)
        Me.ssTabDetails.TabIndex = 0
        Me.ssTabDetails.Text = "Details"
        Me.ssTabDetails.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(734, 466)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Total   Rs."
        '
        'txtSubDeductions
        '
        Me.txtSubDeductions.Location = New System.Drawing.Point(892, 463)
        Me.txtSubDeductions.Name = "txtSubDeductions"
        Me.txtSubDeductions.Size = New System.Drawing.Size(90, 20)
        Me.txtSubDeductions.TabIndex = 13
        '
        'txtSubAmount
        '
        Me.txtSubAmount.Location = New System.Drawing.Point(796, 463)
        Me.txtSubAmount.Name = "txtSubAmount"
        Me.txtSubAmount.Size = New System.Drawing.Size(90, 20)
        Me.txtSubAmount.TabIndex = 12
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtRemarks)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 484)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(979, 55)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        '
        'txtRemarks
        '
        Me.txtRemarks.BackColor = System.Drawing.Color.Bisque
        Me.txtRemarks.Location = New System.Drawing.Point(65, 15)
        Me.txtRemarks.MaxLength = 2000
        Me.txtRemarks.Multiline = True
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRemarks.Size = New System.Drawing.Size(900, 31)
        Me.txtRemarks.TabIndex = 25
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(7, 18)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 16)
        Me.Label13.TabIndex = 26
        Me.Label13.Text = "Remarks :"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cmbAccountCode)
        Me.GroupBox3.Controls.Add(Me.CmbLob)
        Me.GroupBox3.Controls.Add(Me.cmdArap)
        Me.GroupBox3.Controls.Add(Me.txtAmount)
        Me.GroupBox3.Controls.Add(Me.txtDeductions)
        Me.GroupBox3.Controls.Add(Me.cmbAccountName)
        Me.GroupBox3.Controls.Add(Me.FlxJournal)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 60)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(979, 397)
        Me.GroupBox3.TabIndex = 10
        Me.GroupBox3.TabStop = False
        '
        'cmbAccountCode
        '
        Me.cmbAccountCode.BackColor = System.Drawing.Color.Bisque
        Me.cmbAccountCode.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.cmbAccountCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbAccountCode.ColumnNum = 4
        Me.cmbAccountCode.ColumnWidth = "280;0;0;0"
        Me.cmbAccountCode.DisplayMember = "Text"
        Me.cmbAccountCode.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbAccountCode.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbAccountCode.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbAccountCode.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbAccountCode.DropDownWidth = 122
        Me.cmbAccountCode.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbAccountCode.GridLineHorizontal = True
        Me.cmbAccountCode.GridLineVertical = True
        Me.cmbAccountCode.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manual
        Me.cmbAccountCode.Location = New System.Drawing.Point(204, 190)
        Me.cmbAccountCode.ManagingFastMouseMoving = True
        Me.cmbAccountCode.ManagingFastMouseMovingInterval = 30
        Me.cmbAccountCode.Name = "cmbAccountCode"
        Me.cmbAccountCode.Size = New System.Drawing.Size(122, 21)
        Me.cmbAccountCode.TabIndex = 14
        Me.cmbAccountCode.Visible = False
        '
        'CmbLob
        '
        Me.CmbLob.BackColor = System.Drawing.Color.Bisque
        Me.CmbLob.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.CmbLob.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbLob.ColumnNum = 4
        Me.CmbLob.ColumnWidth = "125;50;0;0"
        Me.CmbLob.DisplayMember = "Text"
        Me.CmbLob.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbLob.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbLob.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbLob.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.CmbLob.DropDownWidth = 125
        Me.CmbLob.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbLob.GridLineHorizontal = True
        Me.CmbLob.GridLineVertical = True
        Me.CmbLob.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manual
        Me.CmbLob.Location = New System.Drawing.Point(75, 190)
        Me.CmbLob.ManagingFastMouseMoving = True
        Me.CmbLob.ManagingFastMouseMovingInterval = 30
        Me.CmbLob.Name = "CmbLob"
        Me.CmbLob.Size = New System.Drawing.Size(123, 21)
        Me.CmbLob.TabIndex = 13
        Me.CmbLob.Visible = False
        '
        'cmdArap
        '
        Me.cmdArap.Location = New System.Drawing.Point(747, 187)
        Me.cmdArap.Name = "cmdArap"
        Me.cmdArap.Size = New System.Drawing.Size(30, 23)
        Me.cmdArap.TabIndex = 18
        Me.cmdArap.Text = "--"
        Me.cmdArap.Visible = False
        '
        'txtAmount
        '
        Me.txtAmount.BackColor = System.Drawing.Color.Bisque
        Me.txtAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAmount.Location = New System.Drawing.Point(515, 190)
        Me.txtAmount.MaxLength = 10
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(90, 20)
        Me.txtAmount.TabIndex = 16
        Me.txtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAmount.Visible = False
        '
        'txtDeductions
        '
        Me.txtDeductions.BackColor = System.Drawing.Color.Bisque
        Me.txtDeductions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDeductions.Location = New System.Drawing.Point(619, 190)
        Me.txtDeductions.MaxLength = 9
        Me.txtDeductions.Name = "txtDeductions"
        Me.txtDeductions.Size = New System.Drawing.Size(58, 20)
        Me.txtDeductions.TabIndex = 17
        Me.txtDeductions.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDeductions.Visible = False
        '
        'cmbAccountName
        '
        Me.cmbAccountName.BackColor = System.Drawing.Color.Bisque
        Me.cmbAccountName.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.cmbAccountName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbAccountName.ColumnNum = 4
        Me.cmbAccountName.ColumnWidth = "166;0;0;0"
        Me.cmbAccountName.DisplayMember = "Text"
        Me.cmbAccountName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbAccountName.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbAccountName.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbAccountName.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbAccountName.DropDownWidth = 186
        Me.cmbAccountName.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbAccountName.GridLineHorizontal = True
        Me.cmbAccountName.GridLineVertical = True
        Me.cmbAccountName.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manual
        Me.cmbAccountName.Location = New System.Drawing.Point(332, 189)
        Me.cmbAccountName.ManagingFastMouseMoving = True
        Me.cmbAccountName.ManagingFastMouseMovingInterval = 30
        Me.cmbAccountName.Name = "cmbAccountName"
        Me.cmbAccountName.Size = New System.Drawing.Size(166, 21)
        Me.cmbAccountName.TabIndex = 15
        Me.cmbAccountName.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.DtpDocumentDate)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtDocumentNumber)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(979, 51)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        '
        'DtpDocumentDate
        '
        Me.DtpDocumentDate.AllowDrop = True
        Me.DtpDocumentDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpDocumentDate.Location = New System.Drawing.Point(248, 19)
        Me.DtpDocumentDate.Name = "DtpDocumentDate"
        Me.DtpDocumentDate.ShowCheckBox = True
        Me.DtpDocumentDate.Size = New System.Drawing.Size(100, 20)
        Me.DtpDocumentDate.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(233, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(12, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "/"
        '
        'txtDocumentNumber
        '
        Me.txtDocumentNumber.BackColor = System.Drawing.Color.Bisque
        Me.txtDocumentNumber.Location = New System.Drawing.Point(120, 19)
        Me.txtDocumentNumber.Name = "txtDocumentNumber"
        Me.txtDocumentNumber.Size = New System.Drawing.Size(111, 20)
        Me.txtDocumentNumber.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(107, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Voucher No. / Date :"
        '
        'ssTabList
        '
        Me.ssTabList.BackColor = System.Drawing.SystemColors.Control
        Me.ssTabList.Controls.Add(Me.cmdView)
        Me.ssTabList.Controls.Add(Me.Label5)
        Me.ssTabList.Controls.Add(Me.Label4)
        Me.ssTabList.Controls.Add(Me.dtpToDT)
        Me.ssTabList.Controls.Add(Me.dtpFromDT)
        Me.ssTabList.Controls.Add(Me.flxJournalList)
        Me.ssTabList.Location = New System.Drawing.Point(4, 22)
        Me.ssTabList.Name = "ssTabList"
        Me.ssTabList.Padding = New System.Windows.Forms.Padding(3)
        Me.ssTabList.Size = New System.Drawing.Size(995, 545)
        Me.ssTabList.TabIndex = 1
        Me.ssTabList.Text = "List"
        '
        'cmdView
        '
        Me.cmdView.Location = New System.Drawing.Point(357, 12)
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Size = New System.Drawing.Size(75, 23)
        Me.cmdView.TabIndex = 5
        Me.cmdView.Text = "View"
        Me.cmdView.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 17)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(62, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "From Date :"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(179, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "To Date :"
        '
        'dtpToDT
        '
        Me.dtpToDT.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpToDT.Location = New System.Drawing.Point(237, 13)
        Me.dtpToDT.Name = "dtpToDT"
        Me.dtpToDT.ShowCheckBox = True
        Me.dtpToDT.Size = New System.Drawing.Size(101, 20)
        Me.dtpToDT.TabIndex = 2
        Me.dtpToDT.Value = New Date(2013, 8, 21, 0, 0, 0, 0)
        '
        'dtpFromDT
        '
        Me.dtpFromDT.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFromDT.Location = New System.Drawing.Point(70, 13)
        Me.dtpFromDT.Name = "dtpFromDT"
        Me.dtpFromDT.ShowCheckBox = True
        Me.dtpFromDT.Size = New System.Drawing.Size(101, 20)
        Me.dtpFromDT.TabIndex = 1
        Me.dtpFromDT.Value = New Date(2013, 8, 21, 0, 0, 0, 0)
        '
        'FlxJournal
        '
        Me.FlxJournal.Location = New System.Drawing.Point(7, 16)
        Me.FlxJournal.Name = "FlxJournal"
        Me.FlxJournal.OcxState = CType(resources.GetObject("FlxJournal.OcxState"), System.Windows.Forms.AxHost.State)
        Me.FlxJournal.Size = New System.Drawing.Size(966, 375)
        Me.FlxJournal.TabIndex = 0
        '
        'flxJournalList
        '
        Me.flxJournalList.Location = New System.Drawing.Point(6, 39)
        Me.flxJournalList.Name = "flxJournalList"
        Me.flxJournalList.OcxState = CType(resources.GetObject("flxJournalList.OcxState"), System.Windows.Forms.AxHost.State)
        Me.flxJournalList.Size = New System.Drawing.Size(983, 500)
        Me.flxJournalList.TabIndex = 0
        '
        'FrmJournalEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 685)
        Me.Controls.Add(Me.ssTabMain)
        Me.Controls.Add(Me.GrpButtons)
        Me.KeyPreview = True
        Me.Name = "FrmJournalEntry"
        Me.Text = "Journal Voucher"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GrpButtons.ResumeLayout(False)
        Me.GrpButtons.PerformLayout()
        Me.ssTabMain.ResumeLayout(False)
        Me.ssTabDetails.ResumeLayout(False)
        Me.ssTabDetails.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ssTabList.ResumeLayout(False)
        Me.ssTabList.PerformLayout()
        CType(Me.FlxJournal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flxJournalList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GrpButtons As System.Windows.Forms.GroupBox
    Friend WithEvents CmdDosPrint As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdPrint As System.Windows.Forms.Button
    Friend WithEvents CmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents ssTabMain As System.Windows.Forms.TabControl
    Friend WithEvents ssTabDetails As System.Windows.Forms.TabPage
    Friend WithEvents ssTabList As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DtpDocumentDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDocumentNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSubDeductions As System.Windows.Forms.TextBox
    Friend WithEvents txtSubAmount As System.Windows.Forms.TextBox
    Friend WithEvents FlxJournal As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents flxJournalList As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents CmbLob As IBISComboBox.IBISComboBox
    Friend WithEvents cmdArap As System.Windows.Forms.Button
    Friend WithEvents txtAmount As System.Windows.Forms.TextBox
    Friend WithEvents txtDeductions As System.Windows.Forms.TextBox
    Friend WithEvents cmbAccountName As IBISComboBox.IBISComboBox
    Friend WithEvents cmbAccountCode As IBISComboBox.IBISComboBox
    Friend WithEvents dtpFromDT As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpToDT As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdView As System.Windows.Forms.Button
End Class
