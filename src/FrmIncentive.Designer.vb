<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmIncentive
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmIncentive))
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdFind = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.TabIncentive = New System.Windows.Forms.TabControl
        Me.tpIncentive = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cmdSelect = New System.Windows.Forms.Button
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.TxtNetPayableAmt = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.TxtTDSAmt = New System.Windows.Forms.TextBox
        Me.TxtTotalIncAmt = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.TxtTotalSalesValue = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.TxtTotalQty = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.dgrdIncentive = New System.Windows.Forms.DataGridView
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ChkProductName = New System.Windows.Forms.CheckedListBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.dtToDate = New System.Windows.Forms.DateTimePicker
        Me.Label9 = New System.Windows.Forms.Label
        Me.dtFromDate = New System.Windows.Forms.DateTimePicker
        Me.Label7 = New System.Windows.Forms.Label
        Me.CmbDivision = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.CmbLocation = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmdAddtolist = New System.Windows.Forms.Button
        Me.cmbPartyName = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.CMBINVOICE = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.tpIncentiveList = New System.Windows.Forms.TabPage
        Me.dgrdIncentiveDetails = New System.Windows.Forms.DataGridView
        Me.Label18 = New System.Windows.Forms.Label
        Me.txtGSTAmt = New System.Windows.Forms.TextBox
        Me.GroupBox3.SuspendLayout()
        Me.TabIncentive.SuspendLayout()
        Me.tpIncentive.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgrdIncentive, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.tpIncentiveList.SuspendLayout()
        CType(Me.dgrdIncentiveDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CmdCancel)
        Me.GroupBox3.Controls.Add(Me.CmdFind)
        Me.GroupBox3.Controls.Add(Me.CmdSave)
        Me.GroupBox3.Controls.Add(Me.CmdDelete)
        Me.GroupBox3.Controls.Add(Me.CmdEdit)
        Me.GroupBox3.Controls.Add(Me.CmdAdd)
        Me.GroupBox3.Controls.Add(Me.txtInformation)
        Me.GroupBox3.Location = New System.Drawing.Point(11, 575)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1148, 39)
        Me.GroupBox3.TabIndex = 7
        Me.GroupBox3.TabStop = False
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(1118, 10)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 40
        '
        'CmdFind
        '
        Me.CmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdFind.Image = CType(resources.GetObject("CmdFind.Image"), System.Drawing.Image)
        Me.CmdFind.Location = New System.Drawing.Point(1094, 10)
        Me.CmdFind.Name = "CmdFind"
        Me.CmdFind.Size = New System.Drawing.Size(24, 24)
        Me.CmdFind.TabIndex = 39
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(1070, 10)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 8
        '
        'CmdDelete
        '
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(1046, 10)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(24, 24)
        Me.CmdDelete.TabIndex = 37
        '
        'CmdEdit
        '
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(1020, 10)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
        Me.CmdEdit.TabIndex = 36
        '
        'CmdAdd
        '
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(995, 10)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.CmdAdd.TabIndex = 35
        '
        'txtInformation
        '
        Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInformation.Location = New System.Drawing.Point(11, 12)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.ReadOnly = True
        Me.txtInformation.Size = New System.Drawing.Size(826, 20)
        Me.txtInformation.TabIndex = 34
        '
        'TabIncentive
        '
        Me.TabIncentive.Controls.Add(Me.tpIncentive)
        Me.TabIncentive.Controls.Add(Me.tpIncentiveList)
        Me.TabIncentive.Location = New System.Drawing.Point(8, 8)
        Me.TabIncentive.Name = "TabIncentive"
        Me.TabIncentive.SelectedIndex = 0
        Me.TabIncentive.Size = New System.Drawing.Size(1155, 566)
        Me.TabIncentive.TabIndex = 8
        '
        'tpIncentive
        '
        Me.tpIncentive.BackColor = System.Drawing.SystemColors.Control
        Me.tpIncentive.Controls.Add(Me.GroupBox2)
        Me.tpIncentive.Controls.Add(Me.GroupBox1)
        Me.tpIncentive.Controls.Add(Me.CMBINVOICE)
        Me.tpIncentive.Controls.Add(Me.Label2)
        Me.tpIncentive.Location = New System.Drawing.Point(4, 22)
        Me.tpIncentive.Name = "tpIncentive"
        Me.tpIncentive.Padding = New System.Windows.Forms.Padding(3)
        Me.tpIncentive.Size = New System.Drawing.Size(1147, 540)
        Me.tpIncentive.TabIndex = 0
        Me.tpIncentive.Text = "Incentive"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.txtGSTAmt)
        Me.GroupBox2.Controls.Add(Me.cmdSelect)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.TxtNetPayableAmt)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.TxtTDSAmt)
        Me.GroupBox2.Controls.Add(Me.TxtTotalIncAmt)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.TxtTotalSalesValue)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.TxtTotalQty)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.dgrdIncentive)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 139)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1131, 393)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Details"
        '
        'cmdSelect
        '
        Me.cmdSelect.Location = New System.Drawing.Point(9, 15)
        Me.cmdSelect.Name = "cmdSelect"
        Me.cmdSelect.Size = New System.Drawing.Size(124, 20)
        Me.cmdSelect.TabIndex = 75
        Me.cmdSelect.Text = "Select All Invoices"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(808, 368)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(95, 13)
        Me.Label16.TabIndex = 62
        Me.Label16.Text = "Net Payable Amt  :"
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
        'TxtNetPayableAmt
        '
        Me.TxtNetPayableAmt.BackColor = System.Drawing.Color.Bisque
        Me.TxtNetPayableAmt.Location = New System.Drawing.Point(909, 364)
        Me.TxtNetPayableAmt.MaxLength = 10
        Me.TxtNetPayableAmt.Name = "TxtNetPayableAmt"
        Me.TxtNetPayableAmt.ReadOnly = True
        Me.TxtNetPayableAmt.Size = New System.Drawing.Size(78, 20)
        Me.TxtNetPayableAmt.TabIndex = 69
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(658, 368)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(59, 13)
        Me.Label15.TabIndex = 61
        Me.Label15.Text = "TDS Amt  :"
        '
        'TxtTDSAmt
        '
        Me.TxtTDSAmt.BackColor = System.Drawing.Color.Bisque
        Me.TxtTDSAmt.Location = New System.Drawing.Point(724, 364)
        Me.TxtTDSAmt.MaxLength = 10
        Me.TxtTDSAmt.Name = "TxtTDSAmt"
        Me.TxtTDSAmt.ReadOnly = True
        Me.TxtTDSAmt.Size = New System.Drawing.Size(77, 20)
        Me.TxtTDSAmt.TabIndex = 67
        '
        'TxtTotalIncAmt
        '
        Me.TxtTotalIncAmt.BackColor = System.Drawing.Color.Bisque
        Me.TxtTotalIncAmt.Location = New System.Drawing.Point(422, 365)
        Me.TxtTotalIncAmt.MaxLength = 10
        Me.TxtTotalIncAmt.Name = "TxtTotalIncAmt"
        Me.TxtTotalIncAmt.ReadOnly = True
        Me.TxtTotalIncAmt.Size = New System.Drawing.Size(67, 20)
        Me.TxtTotalIncAmt.TabIndex = 73
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(338, 369)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(81, 13)
        Me.Label14.TabIndex = 60
        Me.Label14.Text = "Incentive Amt  :"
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
        'TxtTotalSalesValue
        '
        Me.TxtTotalSalesValue.BackColor = System.Drawing.Color.Bisque
        Me.TxtTotalSalesValue.Location = New System.Drawing.Point(251, 365)
        Me.TxtTotalSalesValue.MaxLength = 10
        Me.TxtTotalSalesValue.Name = "TxtTotalSalesValue"
        Me.TxtTotalSalesValue.ReadOnly = True
        Me.TxtTotalSalesValue.Size = New System.Drawing.Size(73, 20)
        Me.TxtTotalSalesValue.TabIndex = 71
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(173, 369)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(72, 13)
        Me.Label12.TabIndex = 59
        Me.Label12.Text = "Sales Value  :"
        '
        'TxtTotalQty
        '
        Me.TxtTotalQty.BackColor = System.Drawing.Color.Bisque
        Me.TxtTotalQty.Location = New System.Drawing.Point(90, 365)
        Me.TxtTotalQty.MaxLength = 10
        Me.TxtTotalQty.Name = "TxtTotalQty"
        Me.TxtTotalQty.ReadOnly = True
        Me.TxtTotalQty.Size = New System.Drawing.Size(72, 20)
        Me.TxtTotalQty.TabIndex = 65
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 369)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 13)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Total Qty  :"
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
        'dgrdIncentive
        '
        Me.dgrdIncentive.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdIncentive.Location = New System.Drawing.Point(8, 38)
        Me.dgrdIncentive.Name = "dgrdIncentive"
        Me.dgrdIncentive.Size = New System.Drawing.Size(1114, 315)
        Me.dgrdIncentive.TabIndex = 7
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ChkProductName)
        Me.GroupBox1.Controls.Add(Me.Label17)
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
        Me.GroupBox1.Size = New System.Drawing.Size(939, 125)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Header"
        '
        'ChkProductName
        '
        Me.ChkProductName.BackColor = System.Drawing.Color.Bisque
        Me.ChkProductName.FormattingEnabled = True
        Me.ChkProductName.HorizontalScrollbar = True
        Me.ChkProductName.Location = New System.Drawing.Point(92, 70)
        Me.ChkProductName.Name = "ChkProductName"
        Me.ChkProductName.Size = New System.Drawing.Size(418, 49)
        Me.ChkProductName.TabIndex = 5
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(8, 72)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(80, 13)
        Me.Label17.TabIndex = 20
        Me.Label17.Text = "Product           :"
        '
        'dtToDate
        '
        Me.dtToDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtToDate.Location = New System.Drawing.Point(824, 43)
        Me.dtToDate.Name = "dtToDate"
        Me.dtToDate.Size = New System.Drawing.Size(98, 20)
        Me.dtToDate.TabIndex = 4
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(757, 46)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(61, 13)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "To Date    :"
        '
        'dtFromDate
        '
        Me.dtFromDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtFromDate.Location = New System.Drawing.Point(594, 43)
        Me.dtFromDate.Name = "dtFromDate"
        Me.dtFromDate.Size = New System.Drawing.Size(96, 20)
        Me.dtFromDate.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(510, 46)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "From Date       :"
        '
        'CmbDivision
        '
        Me.CmbDivision.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CmbDivision.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbDivision.BackColor = System.Drawing.Color.Bisque
        Me.CmbDivision.FormattingEnabled = True
        Me.CmbDivision.Location = New System.Drawing.Point(92, 43)
        Me.CmbDivision.Name = "CmbDivision"
        Me.CmbDivision.Size = New System.Drawing.Size(418, 21)
        Me.CmbDivision.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 46)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 18)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Division          :"
        '
        'CmbLocation
        '
        Me.CmbLocation.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CmbLocation.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbLocation.BackColor = System.Drawing.Color.Bisque
        Me.CmbLocation.FormattingEnabled = True
        Me.CmbLocation.Location = New System.Drawing.Point(594, 16)
        Me.CmbLocation.Name = "CmbLocation"
        Me.CmbLocation.Size = New System.Drawing.Size(328, 21)
        Me.CmbLocation.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(510, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(81, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Location          :"
        '
        'cmdAddtolist
        '
        Me.cmdAddtolist.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddtolist.Location = New System.Drawing.Point(594, 70)
        Me.cmdAddtolist.Name = "cmdAddtolist"
        Me.cmdAddtolist.Size = New System.Drawing.Size(92, 22)
        Me.cmdAddtolist.TabIndex = 6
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
        Me.cmbPartyName.Size = New System.Drawing.Size(418, 21)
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
        'CMBINVOICE
        '
        Me.CMBINVOICE.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CMBINVOICE.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CMBINVOICE.BackColor = System.Drawing.Color.Bisque
        Me.CMBINVOICE.FormattingEnabled = True
        Me.CMBINVOICE.Location = New System.Drawing.Point(1093, 17)
        Me.CMBINVOICE.Name = "CMBINVOICE"
        Me.CMBINVOICE.Size = New System.Drawing.Size(44, 21)
        Me.CMBINVOICE.TabIndex = 17
        Me.CMBINVOICE.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(1009, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 13)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Invoice No      :"
        Me.Label2.Visible = False
        '
        'tpIncentiveList
        '
        Me.tpIncentiveList.BackColor = System.Drawing.SystemColors.Control
        Me.tpIncentiveList.Controls.Add(Me.dgrdIncentiveDetails)
        Me.tpIncentiveList.Location = New System.Drawing.Point(4, 22)
        Me.tpIncentiveList.Name = "tpIncentiveList"
        Me.tpIncentiveList.Padding = New System.Windows.Forms.Padding(3)
        Me.tpIncentiveList.Size = New System.Drawing.Size(1147, 540)
        Me.tpIncentiveList.TabIndex = 1
        Me.tpIncentiveList.Text = "List"
        '
        'dgrdIncentiveDetails
        '
        Me.dgrdIncentiveDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdIncentiveDetails.Location = New System.Drawing.Point(6, 6)
        Me.dgrdIncentiveDetails.Name = "dgrdIncentiveDetails"
        Me.dgrdIncentiveDetails.Size = New System.Drawing.Size(661, 541)
        Me.dgrdIncentiveDetails.TabIndex = 1
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(510, 368)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(59, 13)
        Me.Label18.TabIndex = 76
        Me.Label18.Text = "GST Amt  :"
        '
        'txtGSTAmt
        '
        Me.txtGSTAmt.BackColor = System.Drawing.Color.Bisque
        Me.txtGSTAmt.Location = New System.Drawing.Point(575, 364)
        Me.txtGSTAmt.MaxLength = 10
        Me.txtGSTAmt.Name = "txtGSTAmt"
        Me.txtGSTAmt.ReadOnly = True
        Me.txtGSTAmt.Size = New System.Drawing.Size(77, 20)
        Me.txtGSTAmt.TabIndex = 77
        '
        'FrmIncentive
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1171, 620)
        Me.Controls.Add(Me.TabIncentive)
        Me.Controls.Add(Me.GroupBox3)
        Me.KeyPreview = True
        Me.Name = "FrmIncentive"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Incentive"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TabIncentive.ResumeLayout(False)
        Me.tpIncentive.ResumeLayout(False)
        Me.tpIncentive.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.dgrdIncentive, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tpIncentiveList.ResumeLayout(False)
        CType(Me.dgrdIncentiveDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents TabIncentive As System.Windows.Forms.TabControl
    Friend WithEvents tpIncentive As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtNetPayableAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TxtTDSAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotalIncAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtTotalSalesValue As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtTotalQty As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents dgrdIncentive As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CMBINVOICE As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents dtFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CmbDivision As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CmbLocation As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdAddtolist As System.Windows.Forms.Button
    Friend WithEvents cmbPartyName As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tpIncentiveList As System.Windows.Forms.TabPage
    Friend WithEvents dgrdIncentiveDetails As System.Windows.Forms.DataGridView
    Friend WithEvents ChkProductName As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cmdSelect As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtGSTAmt As System.Windows.Forms.TextBox
End Class
