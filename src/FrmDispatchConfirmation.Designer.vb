<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDispatchConfirmation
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDispatchConfirmation))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.tbMain = New System.Windows.Forms.TabControl
        Me.tbdispatch = New System.Windows.Forms.TabPage
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.dgrdDispatch = New System.Windows.Forms.DataGridView
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.chkGatePassNo = New System.Windows.Forms.CheckBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.cmbLob = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbDocType = New System.Windows.Forms.ComboBox
        Me.chkShowAll = New System.Windows.Forms.CheckBox
        Me.lblGatePass = New System.Windows.Forms.Label
        Me.TxtNewGatePassNo = New System.Windows.Forms.TextBox
        Me.CmdGenerateGatePassNo = New System.Windows.Forms.Button
        Me.dtpUpToDate = New System.Windows.Forms.DateTimePicker
        Me.dtpFromDate = New System.Windows.Forms.DateTimePicker
        Me.cmdView = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbLocation = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.tbInvoiceDetails = New System.Windows.Forms.TabPage
        Me.CmdExit = New System.Windows.Forms.Button
        Me.CmdClose = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.TxtNewGatePassNo_1 = New System.Windows.Forms.TextBox
        Me.TxtExistsGatePassNo = New System.Windows.Forms.TextBox
        Me.CmdSaveGetPassNo = New System.Windows.Forms.Button
        Me.TxtLRDate = New System.Windows.Forms.TextBox
        Me.TxtLrNo = New System.Windows.Forms.TextBox
        Me.TxtInvoiceDate = New System.Windows.Forms.TextBox
        Me.TxtInvoiceNo = New System.Windows.Forms.TextBox
        Me.TxtCustName = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblCustName = New System.Windows.Forms.Label
        Me.CmdGenerateGatePassNo_1 = New System.Windows.Forms.Button
        Me.dgrdInvDetails = New System.Windows.Forms.DataGridView
        Me.GroupBox2.SuspendLayout()
        Me.tbMain.SuspendLayout()
        Me.tbdispatch.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.dgrdDispatch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.tbInvoiceDetails.SuspendLayout()
        CType(Me.dgrdInvDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CmdCancel)
        Me.GroupBox2.Controls.Add(Me.CmdSave)
        Me.GroupBox2.Controls.Add(Me.CmdEdit)
        Me.GroupBox2.Controls.Add(Me.txtInformation)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 487)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(935, 47)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(902, 11)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(27, 27)
        Me.CmdCancel.TabIndex = 28
        '
        'CmdSave
        '
        Me.CmdSave.Enabled = False
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(873, 11)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(27, 27)
        Me.CmdSave.TabIndex = 0
        '
        'CmdEdit
        '
        Me.CmdEdit.Enabled = False
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(844, 11)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(27, 27)
        Me.CmdEdit.TabIndex = 26
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInformation.Location = New System.Drawing.Point(7, 16)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.ReadOnly = True
        Me.txtInformation.Size = New System.Drawing.Size(609, 20)
        Me.txtInformation.TabIndex = 25
        Me.txtInformation.Text = "Dispatch Confirmation"
        '
        'tbMain
        '
        Me.tbMain.Controls.Add(Me.tbdispatch)
        Me.tbMain.Controls.Add(Me.tbInvoiceDetails)
        Me.tbMain.Location = New System.Drawing.Point(12, 9)
        Me.tbMain.Name = "tbMain"
        Me.tbMain.SelectedIndex = 0
        Me.tbMain.Size = New System.Drawing.Size(961, 566)
        Me.tbMain.TabIndex = 5
        '
        'tbdispatch
        '
        Me.tbdispatch.BackColor = System.Drawing.SystemColors.Control
        Me.tbdispatch.Controls.Add(Me.GroupBox3)
        Me.tbdispatch.Controls.Add(Me.GroupBox2)
        Me.tbdispatch.Controls.Add(Me.GroupBox4)
        Me.tbdispatch.Location = New System.Drawing.Point(4, 22)
        Me.tbdispatch.Name = "tbdispatch"
        Me.tbdispatch.Padding = New System.Windows.Forms.Padding(3)
        Me.tbdispatch.Size = New System.Drawing.Size(953, 540)
        Me.tbdispatch.TabIndex = 0
        Me.tbdispatch.Text = "Dispatch"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.dgrdDispatch)
        Me.GroupBox3.Location = New System.Drawing.Point(7, 88)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(940, 391)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        '
        'dgrdDispatch
        '
        Me.dgrdDispatch.AllowUserToAddRows = False
        Me.dgrdDispatch.AllowUserToDeleteRows = False
        Me.dgrdDispatch.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdDispatch.Location = New System.Drawing.Point(6, 14)
        Me.dgrdDispatch.Name = "dgrdDispatch"
        Me.dgrdDispatch.Size = New System.Drawing.Size(928, 368)
        Me.dgrdDispatch.TabIndex = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.chkGatePassNo)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.cmbLob)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.cmbDocType)
        Me.GroupBox4.Controls.Add(Me.chkShowAll)
        Me.GroupBox4.Controls.Add(Me.lblGatePass)
        Me.GroupBox4.Controls.Add(Me.TxtNewGatePassNo)
        Me.GroupBox4.Controls.Add(Me.CmdGenerateGatePassNo)
        Me.GroupBox4.Controls.Add(Me.dtpUpToDate)
        Me.GroupBox4.Controls.Add(Me.dtpFromDate)
        Me.GroupBox4.Controls.Add(Me.cmdView)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.cmbLocation)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(939, 81)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        '
        'chkGatePassNo
        '
        Me.chkGatePassNo.AutoSize = True
        Me.chkGatePassNo.Location = New System.Drawing.Point(477, 46)
        Me.chkGatePassNo.Name = "chkGatePassNo"
        Me.chkGatePassNo.Size = New System.Drawing.Size(107, 17)
        Me.chkGatePassNo.TabIndex = 53
        Me.chkGatePassNo.Text = "For GatePass No"
        Me.chkGatePassNo.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(405, 19)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(44, 13)
        Me.Label13.TabIndex = 52
        Me.Label13.Text = "Division"
        '
        'cmbLob
        '
        Me.cmbLob.BackColor = System.Drawing.Color.Bisque
        Me.cmbLob.FormattingEnabled = True
        Me.cmbLob.Location = New System.Drawing.Point(455, 15)
        Me.cmbLob.Name = "cmbLob"
        Me.cmbLob.Size = New System.Drawing.Size(131, 21)
        Me.cmbLob.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(592, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 13)
        Me.Label3.TabIndex = 50
        Me.Label3.Text = "Document Type"
        '
        'cmbDocType
        '
        Me.cmbDocType.BackColor = System.Drawing.Color.Bisque
        Me.cmbDocType.FormattingEnabled = True
        Me.cmbDocType.Location = New System.Drawing.Point(681, 15)
        Me.cmbDocType.Name = "cmbDocType"
        Me.cmbDocType.Size = New System.Drawing.Size(150, 21)
        Me.cmbDocType.TabIndex = 2
        '
        'chkShowAll
        '
        Me.chkShowAll.AutoSize = True
        Me.chkShowAll.Location = New System.Drawing.Point(837, 17)
        Me.chkShowAll.Name = "chkShowAll"
        Me.chkShowAll.Size = New System.Drawing.Size(67, 17)
        Me.chkShowAll.TabIndex = 3
        Me.chkShowAll.Text = "Show All"
        Me.chkShowAll.UseVisualStyleBackColor = True
        '
        'lblGatePass
        '
        Me.lblGatePass.AutoSize = True
        Me.lblGatePass.Location = New System.Drawing.Point(593, 48)
        Me.lblGatePass.Name = "lblGatePass"
        Me.lblGatePass.Size = New System.Drawing.Size(73, 13)
        Me.lblGatePass.TabIndex = 45
        Me.lblGatePass.Text = "Gate Pass No"
        '
        'TxtNewGatePassNo
        '
        Me.TxtNewGatePassNo.Location = New System.Drawing.Point(682, 44)
        Me.TxtNewGatePassNo.Name = "TxtNewGatePassNo"
        Me.TxtNewGatePassNo.ReadOnly = True
        Me.TxtNewGatePassNo.Size = New System.Drawing.Size(149, 20)
        Me.TxtNewGatePassNo.TabIndex = 43
        '
        'CmdGenerateGatePassNo
        '
        Me.CmdGenerateGatePassNo.Enabled = False
        Me.CmdGenerateGatePassNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdGenerateGatePassNo.Location = New System.Drawing.Point(837, 34)
        Me.CmdGenerateGatePassNo.Name = "CmdGenerateGatePassNo"
        Me.CmdGenerateGatePassNo.Size = New System.Drawing.Size(96, 41)
        Me.CmdGenerateGatePassNo.TabIndex = 41
        Me.CmdGenerateGatePassNo.Text = "Generate GatePass No"
        Me.CmdGenerateGatePassNo.UseVisualStyleBackColor = True
        '
        'dtpUpToDate
        '
        Me.dtpUpToDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpUpToDate.Location = New System.Drawing.Point(219, 44)
        Me.dtpUpToDate.Name = "dtpUpToDate"
        Me.dtpUpToDate.Size = New System.Drawing.Size(96, 20)
        Me.dtpUpToDate.TabIndex = 5
        Me.dtpUpToDate.Value = New Date(2007, 3, 8, 0, 0, 0, 0)
        '
        'dtpFromDate
        '
        Me.dtpFromDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFromDate.Location = New System.Drawing.Point(67, 44)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.Size = New System.Drawing.Size(97, 20)
        Me.dtpFromDate.TabIndex = 4
        Me.dtpFromDate.Value = New Date(2007, 3, 8, 0, 0, 0, 0)
        '
        'cmdView
        '
        Me.cmdView.Enabled = False
        Me.cmdView.Location = New System.Drawing.Point(323, 43)
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Size = New System.Drawing.Size(75, 23)
        Me.cmdView.TabIndex = 6
        Me.cmdView.Text = "View"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(172, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 37
        Me.Label2.Text = "To Date"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 13)
        Me.Label5.TabIndex = 36
        Me.Label5.Text = "From Date"
        '
        'cmbLocation
        '
        Me.cmbLocation.BackColor = System.Drawing.Color.Bisque
        Me.cmbLocation.FormattingEnabled = True
        Me.cmbLocation.Location = New System.Drawing.Point(66, 15)
        Me.cmbLocation.Name = "cmbLocation"
        Me.cmbLocation.Size = New System.Drawing.Size(333, 21)
        Me.cmbLocation.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Location"
        '
        'tbInvoiceDetails
        '
        Me.tbInvoiceDetails.BackColor = System.Drawing.SystemColors.Control
        Me.tbInvoiceDetails.Controls.Add(Me.CmdExit)
        Me.tbInvoiceDetails.Controls.Add(Me.CmdClose)
        Me.tbInvoiceDetails.Controls.Add(Me.Label11)
        Me.tbInvoiceDetails.Controls.Add(Me.Label10)
        Me.tbInvoiceDetails.Controls.Add(Me.TxtNewGatePassNo_1)
        Me.tbInvoiceDetails.Controls.Add(Me.TxtExistsGatePassNo)
        Me.tbInvoiceDetails.Controls.Add(Me.CmdSaveGetPassNo)
        Me.tbInvoiceDetails.Controls.Add(Me.TxtLRDate)
        Me.tbInvoiceDetails.Controls.Add(Me.TxtLrNo)
        Me.tbInvoiceDetails.Controls.Add(Me.TxtInvoiceDate)
        Me.tbInvoiceDetails.Controls.Add(Me.TxtInvoiceNo)
        Me.tbInvoiceDetails.Controls.Add(Me.TxtCustName)
        Me.tbInvoiceDetails.Controls.Add(Me.Label9)
        Me.tbInvoiceDetails.Controls.Add(Me.Label8)
        Me.tbInvoiceDetails.Controls.Add(Me.Label4)
        Me.tbInvoiceDetails.Controls.Add(Me.Label7)
        Me.tbInvoiceDetails.Controls.Add(Me.Label6)
        Me.tbInvoiceDetails.Controls.Add(Me.lblCustName)
        Me.tbInvoiceDetails.Controls.Add(Me.CmdGenerateGatePassNo_1)
        Me.tbInvoiceDetails.Controls.Add(Me.dgrdInvDetails)
        Me.tbInvoiceDetails.Location = New System.Drawing.Point(4, 22)
        Me.tbInvoiceDetails.Name = "tbInvoiceDetails"
        Me.tbInvoiceDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.tbInvoiceDetails.Size = New System.Drawing.Size(953, 540)
        Me.tbInvoiceDetails.TabIndex = 1
        Me.tbInvoiceDetails.Text = "Invoice"
        '
        'CmdExit
        '
        Me.CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdExit.Location = New System.Drawing.Point(535, 88)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(77, 23)
        Me.CmdExit.TabIndex = 39
        Me.CmdExit.Text = " Exit"
        Me.CmdExit.UseVisualStyleBackColor = True
        '
        'CmdClose
        '
        Me.CmdClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdClose.Location = New System.Drawing.Point(624, 564)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(94, 23)
        Me.CmdClose.TabIndex = 37
        Me.CmdClose.Text = "Ca&ncel"
        Me.CmdClose.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(278, 91)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(98, 13)
        Me.Label11.TabIndex = 36
        Me.Label11.Text = "New Gate Pass No"
        Me.Label11.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 93)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(112, 13)
        Me.Label10.TabIndex = 35
        Me.Label10.Text = "Existing Gate Pass No"
        Me.Label10.Visible = False
        '
        'TxtNewGatePassNo_1
        '
        Me.TxtNewGatePassNo_1.Location = New System.Drawing.Point(379, 88)
        Me.TxtNewGatePassNo_1.Name = "TxtNewGatePassNo_1"
        Me.TxtNewGatePassNo_1.ReadOnly = True
        Me.TxtNewGatePassNo_1.Size = New System.Drawing.Size(150, 20)
        Me.TxtNewGatePassNo_1.TabIndex = 34
        Me.TxtNewGatePassNo_1.Visible = False
        '
        'TxtExistsGatePassNo
        '
        Me.TxtExistsGatePassNo.Location = New System.Drawing.Point(130, 90)
        Me.TxtExistsGatePassNo.Name = "TxtExistsGatePassNo"
        Me.TxtExistsGatePassNo.ReadOnly = True
        Me.TxtExistsGatePassNo.Size = New System.Drawing.Size(127, 20)
        Me.TxtExistsGatePassNo.TabIndex = 33
        Me.TxtExistsGatePassNo.Visible = False
        '
        'CmdSaveGetPassNo
        '
        Me.CmdSaveGetPassNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSaveGetPassNo.Location = New System.Drawing.Point(517, 564)
        Me.CmdSaveGetPassNo.Name = "CmdSaveGetPassNo"
        Me.CmdSaveGetPassNo.Size = New System.Drawing.Size(94, 23)
        Me.CmdSaveGetPassNo.TabIndex = 32
        Me.CmdSaveGetPassNo.Text = "Save"
        Me.CmdSaveGetPassNo.UseVisualStyleBackColor = True
        '
        'TxtLRDate
        '
        Me.TxtLRDate.Location = New System.Drawing.Point(379, 62)
        Me.TxtLRDate.Name = "TxtLRDate"
        Me.TxtLRDate.ReadOnly = True
        Me.TxtLRDate.Size = New System.Drawing.Size(150, 20)
        Me.TxtLRDate.TabIndex = 31
        '
        'TxtLrNo
        '
        Me.TxtLrNo.Location = New System.Drawing.Point(100, 64)
        Me.TxtLrNo.Name = "TxtLrNo"
        Me.TxtLrNo.ReadOnly = True
        Me.TxtLrNo.Size = New System.Drawing.Size(157, 20)
        Me.TxtLrNo.TabIndex = 30
        '
        'TxtInvoiceDate
        '
        Me.TxtInvoiceDate.Location = New System.Drawing.Point(379, 36)
        Me.TxtInvoiceDate.Name = "TxtInvoiceDate"
        Me.TxtInvoiceDate.ReadOnly = True
        Me.TxtInvoiceDate.Size = New System.Drawing.Size(150, 20)
        Me.TxtInvoiceDate.TabIndex = 29
        '
        'TxtInvoiceNo
        '
        Me.TxtInvoiceNo.Location = New System.Drawing.Point(100, 38)
        Me.TxtInvoiceNo.Name = "TxtInvoiceNo"
        Me.TxtInvoiceNo.ReadOnly = True
        Me.TxtInvoiceNo.Size = New System.Drawing.Size(157, 20)
        Me.TxtInvoiceNo.TabIndex = 28
        '
        'TxtCustName
        '
        Me.TxtCustName.Location = New System.Drawing.Point(100, 12)
        Me.TxtCustName.Name = "TxtCustName"
        Me.TxtCustName.ReadOnly = True
        Me.TxtCustName.Size = New System.Drawing.Size(429, 20)
        Me.TxtCustName.TabIndex = 27
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 119)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(85, 13)
        Me.Label9.TabIndex = 26
        Me.Label9.Text = "Product Details :"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(280, 67)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(42, 13)
        Me.Label8.TabIndex = 25
        Me.Label8.Text = "Lr Date"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 67)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(33, 13)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "Lr No"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 39)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(59, 13)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "Invoice No"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(278, 41)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(68, 13)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "Invoice Date"
        '
        'lblCustName
        '
        Me.lblCustName.AutoSize = True
        Me.lblCustName.Location = New System.Drawing.Point(12, 14)
        Me.lblCustName.Name = "lblCustName"
        Me.lblCustName.Size = New System.Drawing.Size(82, 13)
        Me.lblCustName.TabIndex = 21
        Me.lblCustName.Text = "Customer Name"
        '
        'CmdGenerateGatePassNo_1
        '
        Me.CmdGenerateGatePassNo_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdGenerateGatePassNo_1.Location = New System.Drawing.Point(535, 62)
        Me.CmdGenerateGatePassNo_1.Name = "CmdGenerateGatePassNo_1"
        Me.CmdGenerateGatePassNo_1.Size = New System.Drawing.Size(168, 23)
        Me.CmdGenerateGatePassNo_1.TabIndex = 20
        Me.CmdGenerateGatePassNo_1.Text = "Generate GatePass No"
        Me.CmdGenerateGatePassNo_1.UseVisualStyleBackColor = True
        Me.CmdGenerateGatePassNo_1.Visible = False
        '
        'dgrdInvDetails
        '
        Me.dgrdInvDetails.AllowUserToAddRows = False
        Me.dgrdInvDetails.AllowUserToDeleteRows = False
        Me.dgrdInvDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdInvDetails.Location = New System.Drawing.Point(12, 147)
        Me.dgrdInvDetails.Name = "dgrdInvDetails"
        Me.dgrdInvDetails.Size = New System.Drawing.Size(935, 411)
        Me.dgrdInvDetails.TabIndex = 19
        '
        'FrmDispatchConfirmation
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(985, 584)
        Me.Controls.Add(Me.tbMain)
        Me.Name = "FrmDispatchConfirmation"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Dispatch Confirmation"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.tbMain.ResumeLayout(False)
        Me.tbdispatch.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.dgrdDispatch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.tbInvoiceDetails.ResumeLayout(False)
        Me.tbInvoiceDetails.PerformLayout()
        CType(Me.dgrdInvDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents tbMain As System.Windows.Forms.TabControl
    Friend WithEvents tbdispatch As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents dgrdDispatch As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lblGatePass As System.Windows.Forms.Label
    Friend WithEvents TxtNewGatePassNo As System.Windows.Forms.TextBox
    Friend WithEvents CmdGenerateGatePassNo As System.Windows.Forms.Button
    Friend WithEvents dtpUpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmdView As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbLocation As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbInvoiceDetails As System.Windows.Forms.TabPage
    Friend WithEvents CmdClose As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtNewGatePassNo_1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtExistsGatePassNo As System.Windows.Forms.TextBox
    Friend WithEvents CmdSaveGetPassNo As System.Windows.Forms.Button
    Friend WithEvents TxtLRDate As System.Windows.Forms.TextBox
    Friend WithEvents TxtLrNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtInvoiceDate As System.Windows.Forms.TextBox
    Friend WithEvents TxtInvoiceNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtCustName As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblCustName As System.Windows.Forms.Label
    Friend WithEvents CmdGenerateGatePassNo_1 As System.Windows.Forms.Button
    Friend WithEvents dgrdInvDetails As System.Windows.Forms.DataGridView
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmbLob As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbDocType As System.Windows.Forms.ComboBox
    Friend WithEvents chkShowAll As System.Windows.Forms.CheckBox
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents chkGatePassNo As System.Windows.Forms.CheckBox
End Class
