Partial Class FrmBankBook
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

    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdPrint As System.Windows.Forms.Button
    Friend WithEvents CmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents sstabDetails As System.Windows.Forms.TabPage
    Friend WithEvents GrpMain As System.Windows.Forms.GroupBox
    Friend WithEvents sstabList As System.Windows.Forms.TabPage
    Friend WithEvents tabBankBook As System.Windows.Forms.TabControl
    Friend WithEvents txtBANKADD2 As System.Windows.Forms.TextBox
    Friend WithEvents txtBANKADD1 As System.Windows.Forms.TextBox
    Friend WithEvents txtAccountNo As System.Windows.Forms.TextBox
    Friend WithEvents cmbLocation As IBISComboBox.IBISComboBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents flxBankBookList As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents cmbBankAccountType As IBISComboBox.IBISComboBox
    Friend WithEvents cmdAccount As System.Windows.Forms.Button
    Friend WithEvents txtBankcode As System.Windows.Forms.TextBox
    Friend WithEvents lblAccountNo As System.Windows.Forms.Label
    Friend WithEvents lblBANKADD1 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblAccountTYpe As System.Windows.Forms.Label
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents CmbAccount As IBISComboBox.IBISComboBox
    Friend WithEvents CmdDosPrint As System.Windows.Forms.Button
    Friend WithEvents ToolTipBank As System.Windows.Forms.ToolTip
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBankBook))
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
        Me.tabBankBook = New System.Windows.Forms.TabControl
        Me.sstabDetails = New System.Windows.Forms.TabPage
        Me.GrpMain = New System.Windows.Forms.GroupBox
        Me.CmbAccount = New IBISComboBox.IBISComboBox
        Me.txtBankcode = New System.Windows.Forms.TextBox
        Me.cmdAccount = New System.Windows.Forms.Button
        Me.cmbBankAccountType = New IBISComboBox.IBISComboBox
        Me.lblAccountNo = New System.Windows.Forms.Label
        Me.txtBANKADD2 = New System.Windows.Forms.TextBox
        Me.txtBANKADD1 = New System.Windows.Forms.TextBox
        Me.lblBANKADD1 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtAccountNo = New System.Windows.Forms.TextBox
        Me.lblName = New System.Windows.Forms.Label
        Me.cmbLocation = New IBISComboBox.IBISComboBox
        Me.lblAccountTYpe = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.txtCode = New System.Windows.Forms.TextBox
        Me.lblCode = New System.Windows.Forms.Label
        Me.sstabList = New System.Windows.Forms.TabPage
        Me.flxBankBookList = New AxMSFlexGridLib.AxMSFlexGrid
        Me.ToolTipBank = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox2.SuspendLayout()
        Me.tabBankBook.SuspendLayout()
        Me.sstabDetails.SuspendLayout()
        Me.GrpMain.SuspendLayout()
        Me.sstabList.SuspendLayout()
        CType(Me.flxBankBookList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.GroupBox2.Size = New System.Drawing.Size(688, 48)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        '
        'CmdDosPrint
        '
        Me.CmdDosPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDosPrint.Image = CType(resources.GetObject("CmdDosPrint.Image"), System.Drawing.Image)
        Me.CmdDosPrint.Location = New System.Drawing.Point(656, 16)
        Me.CmdDosPrint.Name = "CmdDosPrint"
        Me.CmdDosPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdDosPrint.TabIndex = 25
        Me.ToolTipBank.SetToolTip(Me.CmdDosPrint, "Print")
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(632, 16)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 7
        Me.ToolTipBank.SetToolTip(Me.CmdCancel, "Refresh/Cancel")
        '
        'CmdPrint
        '
        Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(608, 16)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdPrint.TabIndex = 6
        Me.ToolTipBank.SetToolTip(Me.CmdPrint, "Export To Excel")
        '
        'CmdFind
        '
        Me.CmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdFind.Image = CType(resources.GetObject("CmdFind.Image"), System.Drawing.Image)
        Me.CmdFind.Location = New System.Drawing.Point(584, 16)
        Me.CmdFind.Name = "CmdFind"
        Me.CmdFind.Size = New System.Drawing.Size(24, 24)
        Me.CmdFind.TabIndex = 5
        Me.ToolTipBank.SetToolTip(Me.CmdFind, "Find")
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(560, 16)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 4
        Me.ToolTipBank.SetToolTip(Me.CmdSave, "Save")
        '
        'CmdDelete
        '
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(536, 16)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(24, 24)
        Me.CmdDelete.TabIndex = 3
        Me.ToolTipBank.SetToolTip(Me.CmdDelete, "Delete")
        '
        'CmdEdit
        '
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(512, 16)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
        Me.CmdEdit.TabIndex = 2
        Me.ToolTipBank.SetToolTip(Me.CmdEdit, "Edit")
        '
        'CmdAdd
        '
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(488, 16)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.CmdAdd.TabIndex = 1
        Me.ToolTipBank.SetToolTip(Me.CmdAdd, "Add")
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInformation.Location = New System.Drawing.Point(8, 16)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.ReadOnly = True
        Me.txtInformation.Size = New System.Drawing.Size(472, 20)
        Me.txtInformation.TabIndex = 24
        Me.txtInformation.Text = "Bank Book"
        '
        'tabBankBook
        '
        Me.tabBankBook.Controls.Add(Me.sstabDetails)
        Me.tabBankBook.Controls.Add(Me.sstabList)
        Me.tabBankBook.Location = New System.Drawing.Point(6, 8)
        Me.tabBankBook.Name = "tabBankBook"
        Me.tabBankBook.SelectedIndex = 0
        Me.tabBankBook.Size = New System.Drawing.Size(690, 560)
        Me.tabBankBook.TabIndex = 3
        '
        'sstabDetails
        '
        Me.sstabDetails.Controls.Add(Me.GrpMain)
        Me.sstabDetails.Location = New System.Drawing.Point(4, 22)
        Me.sstabDetails.Name = "sstabDetails"
        Me.sstabDetails.Size = New System.Drawing.Size(682, 534)
        Me.sstabDetails.TabIndex = 0
        Me.sstabDetails.Text = "Details"
        '
        'GrpMain
        '
        Me.GrpMain.Controls.Add(Me.CmbAccount)
        Me.GrpMain.Controls.Add(Me.txtBankcode)
        Me.GrpMain.Controls.Add(Me.cmdAccount)
        Me.GrpMain.Controls.Add(Me.cmbBankAccountType)
        Me.GrpMain.Controls.Add(Me.lblAccountNo)
        Me.GrpMain.Controls.Add(Me.txtBANKADD2)
        Me.GrpMain.Controls.Add(Me.txtBANKADD1)
        Me.GrpMain.Controls.Add(Me.lblBANKADD1)
        Me.GrpMain.Controls.Add(Me.Label1)
        Me.GrpMain.Controls.Add(Me.txtAccountNo)
        Me.GrpMain.Controls.Add(Me.lblName)
        Me.GrpMain.Controls.Add(Me.cmbLocation)
        Me.GrpMain.Controls.Add(Me.lblAccountTYpe)
        Me.GrpMain.Controls.Add(Me.txtName)
        Me.GrpMain.Controls.Add(Me.txtCode)
        Me.GrpMain.Controls.Add(Me.lblCode)
        Me.GrpMain.Location = New System.Drawing.Point(0, 0)
        Me.GrpMain.Name = "GrpMain"
        Me.GrpMain.Size = New System.Drawing.Size(678, 528)
        Me.GrpMain.TabIndex = 0
        Me.GrpMain.TabStop = False
        '
        'CmbAccount
        '
        Me.CmbAccount.BackColor = System.Drawing.SystemColors.Window
        Me.CmbAccount.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.FixedInside
        Me.CmbAccount.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbAccount.ColumnNum = 4
        Me.CmbAccount.ColumnWidth = "220;100;0;0"
        Me.CmbAccount.DisplayMember = "Text"
        Me.CmbAccount.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbAccount.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbAccount.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbAccount.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDown
        Me.CmbAccount.DropDownWidth = 340
        Me.CmbAccount.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbAccount.GridLineHorizontal = True
        Me.CmbAccount.GridLineVertical = True
        Me.CmbAccount.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manual
        Me.CmbAccount.Location = New System.Drawing.Point(416, 392)
        Me.CmbAccount.ManagingFastMouseMoving = True
        Me.CmbAccount.ManagingFastMouseMovingInterval = 30
        Me.CmbAccount.Name = "CmbAccount"
        Me.CmbAccount.Size = New System.Drawing.Size(144, 21)
        Me.CmbAccount.TabIndex = 35
        Me.CmbAccount.Tag = "SndTransporter.LOC_ID"
        '
        'txtBankcode
        '
        Me.txtBankcode.Location = New System.Drawing.Point(456, 320)
        Me.txtBankcode.Name = "txtBankcode"
        Me.txtBankcode.Size = New System.Drawing.Size(100, 20)
        Me.txtBankcode.TabIndex = 34
        Me.ToolTipBank.SetToolTip(Me.txtBankcode, "Enter Bank Code")
        Me.txtBankcode.Visible = False
        '
        'cmdAccount
        '
        Me.cmdAccount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAccount.Location = New System.Drawing.Point(384, 392)
        Me.cmdAccount.Name = "cmdAccount"
        Me.cmdAccount.Size = New System.Drawing.Size(24, 24)
        Me.cmdAccount.TabIndex = 7
        Me.cmdAccount.Text = "---"
        Me.cmdAccount.Visible = False
        '
        'cmbBankAccountType
        '
        Me.cmbBankAccountType.BackColor = System.Drawing.Color.Bisque
        Me.cmbBankAccountType.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.FixedInside
        Me.cmbBankAccountType.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbBankAccountType.ColumnNum = 4
        Me.cmbBankAccountType.ColumnWidth = "220;0;0;0"
        Me.cmbBankAccountType.DisplayMember = "Text"
        Me.cmbBankAccountType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbBankAccountType.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbBankAccountType.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbBankAccountType.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbBankAccountType.DropDownWidth = 150
        Me.cmbBankAccountType.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbBankAccountType.GridLineHorizontal = True
        Me.cmbBankAccountType.GridLineVertical = True
        Me.cmbBankAccountType.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manual
        Me.cmbBankAccountType.Location = New System.Drawing.Point(120, 200)
        Me.cmbBankAccountType.ManagingFastMouseMoving = True
        Me.cmbBankAccountType.ManagingFastMouseMovingInterval = 30
        Me.cmbBankAccountType.Name = "cmbBankAccountType"
        Me.cmbBankAccountType.Size = New System.Drawing.Size(144, 21)
        Me.cmbBankAccountType.TabIndex = 4
        Me.cmbBankAccountType.Tag = "SndTransporter.LOC_ID"
        Me.ToolTipBank.SetToolTip(Me.cmbBankAccountType, "Bank Account Type")
        '
        'lblAccountNo
        '
        Me.lblAccountNo.AutoSize = True
        Me.lblAccountNo.Location = New System.Drawing.Point(272, 200)
        Me.lblAccountNo.Name = "lblAccountNo"
        Me.lblAccountNo.Size = New System.Drawing.Size(92, 13)
        Me.lblAccountNo.TabIndex = 33
        Me.lblAccountNo.Text = "Bank Account No"
        '
        'txtBANKADD2
        '
        Me.txtBANKADD2.Location = New System.Drawing.Point(120, 272)
        Me.txtBANKADD2.MaxLength = 50
        Me.txtBANKADD2.Name = "txtBANKADD2"
        Me.txtBANKADD2.Size = New System.Drawing.Size(400, 20)
        Me.txtBANKADD2.TabIndex = 9
        Me.ToolTipBank.SetToolTip(Me.txtBANKADD2, "Bank Address Line 2")
        '
        'txtBANKADD1
        '
        Me.txtBANKADD1.Location = New System.Drawing.Point(120, 248)
        Me.txtBANKADD1.MaxLength = 50
        Me.txtBANKADD1.Name = "txtBANKADD1"
        Me.txtBANKADD1.Size = New System.Drawing.Size(400, 20)
        Me.txtBANKADD1.TabIndex = 8
        Me.txtBANKADD1.Tag = "SndTransporter.TEL_NO"
        Me.ToolTipBank.SetToolTip(Me.txtBANKADD1, "Bank Address Line 1")
        '
        'lblBANKADD1
        '
        Me.lblBANKADD1.AutoSize = True
        Me.lblBANKADD1.Location = New System.Drawing.Point(16, 248)
        Me.lblBANKADD1.Name = "lblBANKADD1"
        Me.lblBANKADD1.Size = New System.Drawing.Size(73, 13)
        Me.lblBANKADD1.TabIndex = 26
        Me.lblBANKADD1.Text = "Bank Address"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 224)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Location"
        '
        'txtAccountNo
        '
        Me.txtAccountNo.BackColor = System.Drawing.SystemColors.Window
        Me.txtAccountNo.Location = New System.Drawing.Point(368, 200)
        Me.txtAccountNo.MaxLength = 20
        Me.txtAccountNo.Name = "txtAccountNo"
        Me.txtAccountNo.Size = New System.Drawing.Size(152, 20)
        Me.txtAccountNo.TabIndex = 5
        Me.txtAccountNo.Tag = "SndTransporter.PERSON"
        Me.ToolTipBank.SetToolTip(Me.txtAccountNo, "Bank Account number ")
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(16, 176)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(35, 13)
        Me.lblName.TabIndex = 16
        Me.lblName.Text = "Name"
        '
        'cmbLocation
        '
        Me.cmbLocation.BackColor = System.Drawing.Color.Bisque
        Me.cmbLocation.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.FixedInside
        Me.cmbLocation.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbLocation.ColumnNum = 4
        Me.cmbLocation.ColumnWidth = "220;100;0;0"
        Me.cmbLocation.DisplayMember = "Text"
        Me.cmbLocation.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbLocation.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbLocation.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbLocation.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbLocation.DropDownWidth = 340
        Me.cmbLocation.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbLocation.GridLineHorizontal = True
        Me.cmbLocation.GridLineVertical = True
        Me.cmbLocation.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manual
        Me.cmbLocation.Location = New System.Drawing.Point(120, 224)
        Me.cmbLocation.ManagingFastMouseMoving = True
        Me.cmbLocation.ManagingFastMouseMovingInterval = 30
        Me.cmbLocation.Name = "cmbLocation"
        Me.cmbLocation.Size = New System.Drawing.Size(400, 21)
        Me.cmbLocation.TabIndex = 6
        Me.cmbLocation.Tag = "SndTransporter.LOC_ID"
        Me.ToolTipBank.SetToolTip(Me.cmbLocation, "Location")
        '
        'lblAccountTYpe
        '
        Me.lblAccountTYpe.AutoSize = True
        Me.lblAccountTYpe.Location = New System.Drawing.Point(16, 200)
        Me.lblAccountTYpe.Name = "lblAccountTYpe"
        Me.lblAccountTYpe.Size = New System.Drawing.Size(102, 13)
        Me.lblAccountTYpe.TabIndex = 4
        Me.lblAccountTYpe.Text = "Bank Account Type"
        '
        'txtName
        '
        Me.txtName.BackColor = System.Drawing.Color.Bisque
        Me.txtName.Location = New System.Drawing.Point(120, 176)
        Me.txtName.MaxLength = 200
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(400, 20)
        Me.txtName.TabIndex = 3
        Me.txtName.Tag = ""
        Me.ToolTipBank.SetToolTip(Me.txtName, "Name")
        '
        'txtCode
        '
        Me.txtCode.BackColor = System.Drawing.Color.Bisque
        Me.txtCode.Location = New System.Drawing.Point(120, 152)
        Me.txtCode.MaxLength = 10
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(82, 20)
        Me.txtCode.TabIndex = 2
        Me.txtCode.Tag = "SndTransporter.TRANSPORTER_ID"
        Me.ToolTipBank.SetToolTip(Me.txtCode, "Unique Code")
        '
        'lblCode
        '
        Me.lblCode.AutoSize = True
        Me.lblCode.Location = New System.Drawing.Point(16, 152)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(32, 13)
        Me.lblCode.TabIndex = 0
        Me.lblCode.Text = "Code"
        '
        'sstabList
        '
        Me.sstabList.Controls.Add(Me.flxBankBookList)
        Me.sstabList.Location = New System.Drawing.Point(4, 22)
        Me.sstabList.Name = "sstabList"
        Me.sstabList.Size = New System.Drawing.Size(682, 534)
        Me.sstabList.TabIndex = 1
        Me.sstabList.Text = "List"
        Me.sstabList.Visible = False
        '
        'flxBankBookList
        '
        Me.flxBankBookList.Location = New System.Drawing.Point(7, 5)
        Me.flxBankBookList.Name = "flxBankBookList"
        Me.flxBankBookList.OcxState = CType(resources.GetObject("flxBankBookList.OcxState"), System.Windows.Forms.AxHost.State)
        Me.flxBankBookList.Size = New System.Drawing.Size(995, 539)
        Me.flxBankBookList.TabIndex = 2
        Me.ToolTipBank.SetToolTip(Me.flxBankBookList, "BankBook List")
        '
        'FrmBankBook
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(704, 621)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.tabBankBook)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmBankBook"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Bank Book"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.tabBankBook.ResumeLayout(False)
        Me.sstabDetails.ResumeLayout(False)
        Me.GrpMain.ResumeLayout(False)
        Me.GrpMain.PerformLayout()
        Me.sstabList.ResumeLayout(False)
        CType(Me.flxBankBookList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
