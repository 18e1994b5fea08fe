<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAdvancePayment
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAdvancePayment))
        Me.TabPayment = New System.Windows.Forms.TabControl()
        Me.tpAdvance = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtTotalAdvanceAmt = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtTotalCashDiscAmt = New System.Windows.Forms.TextBox()
        Me.TxtTotalCommAmt = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtTotalNetAmt = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtTotalSalesAmt = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.dgrdAdvPayment = New System.Windows.Forms.DataGridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ChkProductName = New System.Windows.Forms.CheckedListBox()
        Me.CMBPRODUCT = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.CMBINVOICE = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dtToDate = New System.Windows.Forms.DateTimePicker()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.dtFromDate = New System.Windows.Forms.DateTimePicker()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CmbDivision = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CmbLocation = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmdAddtolist = New System.Windows.Forms.Button()
        Me.cmbPartyName = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tpAdvancePaymentlist = New System.Windows.Forms.TabPage()
        Me.dgrdAdvPaymentDetails = New System.Windows.Forms.DataGridView()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtInformation = New System.Windows.Forms.TextBox()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.CmdFind = New System.Windows.Forms.Button()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CmdDelete = New System.Windows.Forms.Button()
        Me.CmdEdit = New System.Windows.Forms.Button()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.DtChqDate = New System.Windows.Forms.DateTimePicker()
        Me.TxtChqNo = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TabPayment.SuspendLayout()
        Me.tpAdvance.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgrdAdvPayment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.tpAdvancePaymentlist.SuspendLayout()
        CType(Me.dgrdAdvPaymentDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabPayment
        '
        Me.TabPayment.Controls.Add(Me.tpAdvance)
        Me.TabPayment.Controls.Add(Me.tpAdvancePaymentlist)
        Me.TabPayment.Location = New System.Drawing.Point(12, 12)
        Me.TabPayment.Name = "TabPayment"
        Me.TabPayment.SelectedIndex = 0
        Me.TabPayment.Size = New System.Drawing.Size(1010, 561)
        Me.TabPayment.TabIndex = 6
        '
        'tpAdvance
        '
        Me.tpAdvance.BackColor = System.Drawing.SystemColors.Control
        Me.tpAdvance.Controls.Add(Me.GroupBox2)
        Me.tpAdvance.Controls.Add(Me.GroupBox1)
        Me.tpAdvance.Location = New System.Drawing.Point(4, 22)
        Me.tpAdvance.Name = "tpAdvance"
        Me.tpAdvance.Padding = New System.Windows.Forms.Padding(3)
        Me.tpAdvance.Size = New System.Drawing.Size(1002, 535)
        Me.tpAdvance.TabIndex = 0
        Me.tpAdvance.Text = "Payment"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.TxtTotalAdvanceAmt)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.TxtTotalCashDiscAmt)
        Me.GroupBox2.Controls.Add(Me.TxtTotalCommAmt)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.TxtTotalNetAmt)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.TxtTotalSalesAmt)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.dgrdAdvPayment)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 140)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(990, 388)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Details"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(690, 365)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(56, 13)
        Me.Label16.TabIndex = 62
        Me.Label16.Text = "Adv Amt  :"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(299, 413)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 13)
        Me.Label3.TabIndex = 74
        Me.Label3.Text = "Comm Amt :"
        '
        'TxtTotalAdvanceAmt
        '
        Me.TxtTotalAdvanceAmt.BackColor = System.Drawing.Color.Bisque
        Me.TxtTotalAdvanceAmt.Location = New System.Drawing.Point(752, 361)
        Me.TxtTotalAdvanceAmt.MaxLength = 10
        Me.TxtTotalAdvanceAmt.Name = "TxtTotalAdvanceAmt"
        Me.TxtTotalAdvanceAmt.ReadOnly = True
        Me.TxtTotalAdvanceAmt.Size = New System.Drawing.Size(78, 20)
        Me.TxtTotalAdvanceAmt.TabIndex = 69
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(518, 365)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(85, 13)
        Me.Label15.TabIndex = 61
        Me.Label15.Text = "Cash Discount  :"
        '
        'TxtTotalCashDiscAmt
        '
        Me.TxtTotalCashDiscAmt.BackColor = System.Drawing.Color.Bisque
        Me.TxtTotalCashDiscAmt.Location = New System.Drawing.Point(607, 361)
        Me.TxtTotalCashDiscAmt.MaxLength = 10
        Me.TxtTotalCashDiscAmt.Name = "TxtTotalCashDiscAmt"
        Me.TxtTotalCashDiscAmt.ReadOnly = True
        Me.TxtTotalCashDiscAmt.Size = New System.Drawing.Size(77, 20)
        Me.TxtTotalCashDiscAmt.TabIndex = 67
        '
        'TxtTotalCommAmt
        '
        Me.TxtTotalCommAmt.BackColor = System.Drawing.Color.Bisque
        Me.TxtTotalCommAmt.Location = New System.Drawing.Point(436, 361)
        Me.TxtTotalCommAmt.MaxLength = 10
        Me.TxtTotalCommAmt.Name = "TxtTotalCommAmt"
        Me.TxtTotalCommAmt.ReadOnly = True
        Me.TxtTotalCommAmt.Size = New System.Drawing.Size(67, 20)
        Me.TxtTotalCommAmt.TabIndex = 73
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(338, 365)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(92, 13)
        Me.Label14.TabIndex = 60
        Me.Label14.Text = "Commission Amt  :"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(153, 413)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 13)
        Me.Label4.TabIndex = 72
        Me.Label4.Text = "Net Amt :"
        '
        'TxtTotalNetAmt
        '
        Me.TxtTotalNetAmt.BackColor = System.Drawing.Color.Bisque
        Me.TxtTotalNetAmt.Location = New System.Drawing.Point(251, 361)
        Me.TxtTotalNetAmt.MaxLength = 10
        Me.TxtTotalNetAmt.Name = "TxtTotalNetAmt"
        Me.TxtTotalNetAmt.ReadOnly = True
        Me.TxtTotalNetAmt.Size = New System.Drawing.Size(73, 20)
        Me.TxtTotalNetAmt.TabIndex = 71
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(182, 365)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(63, 13)
        Me.Label12.TabIndex = 59
        Me.Label12.Text = "Net Value  :"
        '
        'TxtTotalSalesAmt
        '
        Me.TxtTotalSalesAmt.BackColor = System.Drawing.Color.Bisque
        Me.TxtTotalSalesAmt.Location = New System.Drawing.Point(90, 361)
        Me.TxtTotalSalesAmt.MaxLength = 10
        Me.TxtTotalSalesAmt.Name = "TxtTotalSalesAmt"
        Me.TxtTotalSalesAmt.ReadOnly = True
        Me.TxtTotalSalesAmt.Size = New System.Drawing.Size(72, 20)
        Me.TxtTotalSalesAmt.TabIndex = 65
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 365)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(72, 13)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Sales Value  :"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(622, 413)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 13)
        Me.Label8.TabIndex = 70
        Me.Label8.Text = "Advance Amt :"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(452, 413)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(82, 13)
        Me.Label11.TabIndex = 68
        Me.Label11.Text = "Cash Disc Amt :"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(11, 413)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(60, 13)
        Me.Label13.TabIndex = 66
        Me.Label13.Text = "Sales Amt :"
        '
        'dgrdAdvPayment
        '
        Me.dgrdAdvPayment.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdAdvPayment.Location = New System.Drawing.Point(11, 19)
        Me.dgrdAdvPayment.Name = "dgrdAdvPayment"
        Me.dgrdAdvPayment.Size = New System.Drawing.Size(971, 333)
        Me.dgrdAdvPayment.TabIndex = 8
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.DtChqDate)
        Me.GroupBox1.Controls.Add(Me.TxtChqNo)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.ChkProductName)
        Me.GroupBox1.Controls.Add(Me.CMBPRODUCT)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.CMBINVOICE)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.dtToDate)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.dtFromDate)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.CmbDivision)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.CmbLocation)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.cmdAddtolist)
        Me.GroupBox1.Controls.Add(Me.cmbPartyName)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(990, 131)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Header"
        '
        'ChkProductName
        '
        Me.ChkProductName.BackColor = System.Drawing.Color.Bisque
        Me.ChkProductName.FormattingEnabled = True
        Me.ChkProductName.HorizontalScrollbar = True
        Me.ChkProductName.Location = New System.Drawing.Point(376, 71)
        Me.ChkProductName.Name = "ChkProductName"
        Me.ChkProductName.Size = New System.Drawing.Size(296, 49)
        Me.ChkProductName.TabIndex = 6
        '
        'CMBPRODUCT
        '
        Me.CMBPRODUCT.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CMBPRODUCT.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CMBPRODUCT.BackColor = System.Drawing.Color.Bisque
        Me.CMBPRODUCT.FormattingEnabled = True
        Me.CMBPRODUCT.Location = New System.Drawing.Point(793, 66)
        Me.CMBPRODUCT.Name = "CMBPRODUCT"
        Me.CMBPRODUCT.Size = New System.Drawing.Size(31, 21)
        Me.CMBPRODUCT.TabIndex = 19
        Me.CMBPRODUCT.Visible = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(320, 73)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(53, 13)
        Me.Label17.TabIndex = 18
        Me.Label17.Text = "Product  :"
        '
        'CMBINVOICE
        '
        Me.CMBINVOICE.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CMBINVOICE.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CMBINVOICE.BackColor = System.Drawing.Color.Bisque
        Me.CMBINVOICE.FormattingEnabled = True
        Me.CMBINVOICE.Location = New System.Drawing.Point(93, 71)
        Me.CMBINVOICE.Name = "CMBINVOICE"
        Me.CMBINVOICE.Size = New System.Drawing.Size(224, 21)
        Me.CMBINVOICE.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 13)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Invoice No      :"
        '
        'dtToDate
        '
        Me.dtToDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtToDate.Location = New System.Drawing.Point(742, 44)
        Me.dtToDate.Name = "dtToDate"
        Me.dtToDate.Size = New System.Drawing.Size(82, 20)
        Me.dtToDate.TabIndex = 4
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(678, 47)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(61, 13)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "To Date    :"
        '
        'dtFromDate
        '
        Me.dtFromDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtFromDate.Location = New System.Drawing.Point(590, 43)
        Me.dtFromDate.Name = "dtFromDate"
        Me.dtFromDate.Size = New System.Drawing.Size(82, 20)
        Me.dtFromDate.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(518, 46)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "From Date    :"
        '
        'CmbDivision
        '
        Me.CmbDivision.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CmbDivision.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbDivision.BackColor = System.Drawing.Color.Bisque
        Me.CmbDivision.FormattingEnabled = True
        Me.CmbDivision.Location = New System.Drawing.Point(376, 43)
        Me.CmbDivision.Name = "CmbDivision"
        Me.CmbDivision.Size = New System.Drawing.Size(134, 21)
        Me.CmbDivision.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(320, 47)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Division  :"
        '
        'CmbLocation
        '
        Me.CmbLocation.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CmbLocation.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbLocation.BackColor = System.Drawing.Color.Bisque
        Me.CmbLocation.FormattingEnabled = True
        Me.CmbLocation.Location = New System.Drawing.Point(92, 43)
        Me.CmbLocation.Name = "CmbLocation"
        Me.CmbLocation.Size = New System.Drawing.Size(224, 21)
        Me.CmbLocation.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 47)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(81, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Location          :"
        '
        'cmdAddtolist
        '
        Me.cmdAddtolist.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddtolist.Location = New System.Drawing.Point(681, 69)
        Me.cmdAddtolist.Name = "cmdAddtolist"
        Me.cmdAddtolist.Size = New System.Drawing.Size(92, 21)
        Me.cmdAddtolist.TabIndex = 7
        Me.cmdAddtolist.Text = "Add to List"
        Me.cmdAddtolist.UseVisualStyleBackColor = True
        '
        'cmbPartyName
        '
        Me.cmbPartyName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbPartyName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbPartyName.BackColor = System.Drawing.Color.Bisque
        Me.cmbPartyName.FormattingEnabled = True
        Me.cmbPartyName.Location = New System.Drawing.Point(92, 15)
        Me.cmbPartyName.Name = "cmbPartyName"
        Me.cmbPartyName.Size = New System.Drawing.Size(224, 21)
        Me.cmbPartyName.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Agent Name    :"
        '
        'tpAdvancePaymentlist
        '
        Me.tpAdvancePaymentlist.BackColor = System.Drawing.SystemColors.Control
        Me.tpAdvancePaymentlist.Controls.Add(Me.dgrdAdvPaymentDetails)
        Me.tpAdvancePaymentlist.Location = New System.Drawing.Point(4, 22)
        Me.tpAdvancePaymentlist.Name = "tpAdvancePaymentlist"
        Me.tpAdvancePaymentlist.Padding = New System.Windows.Forms.Padding(3)
        Me.tpAdvancePaymentlist.Size = New System.Drawing.Size(1002, 535)
        Me.tpAdvancePaymentlist.TabIndex = 1
        Me.tpAdvancePaymentlist.Text = "List"
        '
        'dgrdAdvPaymentDetails
        '
        Me.dgrdAdvPaymentDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdAdvPaymentDetails.Location = New System.Drawing.Point(6, 6)
        Me.dgrdAdvPaymentDetails.Name = "dgrdAdvPaymentDetails"
        Me.dgrdAdvPaymentDetails.Size = New System.Drawing.Size(843, 541)
        Me.dgrdAdvPaymentDetails.TabIndex = 1
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtInformation)
        Me.GroupBox3.Controls.Add(Me.CmdCancel)
        Me.GroupBox3.Controls.Add(Me.CmdFind)
        Me.GroupBox3.Controls.Add(Me.CmdSave)
        Me.GroupBox3.Controls.Add(Me.CmdDelete)
        Me.GroupBox3.Controls.Add(Me.CmdEdit)
        Me.GroupBox3.Controls.Add(Me.CmdAdd)
        Me.GroupBox3.Location = New System.Drawing.Point(15, 573)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1002, 39)
        Me.GroupBox3.TabIndex = 7
        Me.GroupBox3.TabStop = False
        '
        'txtInformation
        '
        Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInformation.Location = New System.Drawing.Point(11, 12)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.ReadOnly = True
        Me.txtInformation.Size = New System.Drawing.Size(759, 20)
        Me.txtInformation.TabIndex = 34
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(969, 10)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 21
        '
        'CmdFind
        '
        Me.CmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdFind.Image = CType(resources.GetObject("CmdFind.Image"), System.Drawing.Image)
        Me.CmdFind.Location = New System.Drawing.Point(945, 10)
        Me.CmdFind.Name = "CmdFind"
        Me.CmdFind.Size = New System.Drawing.Size(24, 24)
        Me.CmdFind.TabIndex = 20
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(921, 10)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 9
        '
        'CmdDelete
        '
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(897, 10)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(24, 24)
        Me.CmdDelete.TabIndex = 18
        '
        'CmdEdit
        '
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(871, 10)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
        Me.CmdEdit.TabIndex = 17
        '
        'CmdAdd
        '
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(846, 10)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.CmdAdd.TabIndex = 16
        '
        'DtChqDate
        '
        Me.DtChqDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtChqDate.Location = New System.Drawing.Point(210, 100)
        Me.DtChqDate.Name = "DtChqDate"
        Me.DtChqDate.Size = New System.Drawing.Size(106, 20)
        Me.DtChqDate.TabIndex = 25
        '
        'TxtChqNo
        '
        Me.TxtChqNo.Location = New System.Drawing.Point(94, 100)
        Me.TxtChqNo.MaxLength = 10
        Me.TxtChqNo.Name = "TxtChqNo"
        Me.TxtChqNo.Size = New System.Drawing.Size(110, 20)
        Me.TxtChqNo.TabIndex = 24
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(9, 104)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(80, 13)
        Me.Label18.TabIndex = 23
        Me.Label18.Text = "Cheque No/Dt     :"
        '
        'FrmAdvancePayment
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(1030, 620)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.TabPayment)
        Me.KeyPreview = True
        Me.Name = "FrmAdvancePayment"
        Me.Text = "Advance Payment"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabPayment.ResumeLayout(False)
        Me.tpAdvance.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.dgrdAdvPayment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tpAdvancePaymentlist.ResumeLayout(False)
        CType(Me.dgrdAdvPaymentDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabPayment As System.Windows.Forms.TabControl
    Friend WithEvents tpAdvance As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdAddtolist As System.Windows.Forms.Button
    Friend WithEvents tpAdvancePaymentlist As System.Windows.Forms.TabPage
    Friend WithEvents dgrdAdvPaymentDetails As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtTotalCommAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtTotalNetAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtTotalAdvanceAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxtTotalCashDiscAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TxtTotalSalesAmt As System.Windows.Forms.TextBox
    Friend WithEvents dgrdAdvPayment As System.Windows.Forms.DataGridView
    Friend WithEvents CmbLocation As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbPartyName As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CmbDivision As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents dtFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents dtToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents CMBPRODUCT As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents CMBINVOICE As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ChkProductName As System.Windows.Forms.CheckedListBox
    Friend WithEvents DtChqDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtChqNo As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
End Class
