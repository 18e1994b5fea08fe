<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPayment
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPayment))
        Me.TabPayment = New System.Windows.Forms.TabControl
        Me.tpPayment = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.grpOSDeduct = New System.Windows.Forms.GroupBox
        Me.lblTotalCount = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.CmdOk = New System.Windows.Forms.Button
        Me.dgrdOSDeduction = New System.Windows.Forms.DataGridView
        Me.Label13 = New System.Windows.Forms.Label
        Me.TxtCashDisc = New System.Windows.Forms.TextBox
        Me.cmdVatReimbursment = New System.Windows.Forms.Button
        Me.cmdVATDeduction = New System.Windows.Forms.Button
        Me.cmdOSReimbursment = New System.Windows.Forms.Button
        Me.cmdOSDeduction = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtOSReimburse = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtOSAmt = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtAdvanceAmt = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.TxtBDSPayAmt = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.TxtIntAmt = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TxtSTAmt = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtNetAmt = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtTDSAmt = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtBDSAmt = New System.Windows.Forms.TextBox
        Me.dgrdPayment = New System.Windows.Forms.DataGridView
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TxtPaymentId = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.cmdView = New System.Windows.Forms.Button
        Me.txtCreditPeriod = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbPartyName = New System.Windows.Forms.ComboBox
        Me.dtPaymentDate = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.tpPaymentlist = New System.Windows.Forms.TabPage
        Me.dgrdPaymentDetails = New System.Windows.Forms.DataGridView
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdFind = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.TabPayment.SuspendLayout()
        Me.tpPayment.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grpOSDeduct.SuspendLayout()
        CType(Me.dgrdOSDeduction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdPayment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.tpPaymentlist.SuspendLayout()
        CType(Me.dgrdPaymentDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabPayment
        '
        Me.TabPayment.Controls.Add(Me.tpPayment)
        Me.TabPayment.Controls.Add(Me.tpPaymentlist)
        Me.TabPayment.Location = New System.Drawing.Point(11, 14)
        Me.TabPayment.Name = "TabPayment"
        Me.TabPayment.SelectedIndex = 0
        Me.TabPayment.Size = New System.Drawing.Size(1064, 562)
        Me.TabPayment.TabIndex = 5
        '
        'tpPayment
        '
        Me.tpPayment.BackColor = System.Drawing.SystemColors.Control
        Me.tpPayment.Controls.Add(Me.GroupBox2)
        Me.tpPayment.Controls.Add(Me.GroupBox1)
        Me.tpPayment.Location = New System.Drawing.Point(4, 22)
        Me.tpPayment.Name = "tpPayment"
        Me.tpPayment.Padding = New System.Windows.Forms.Padding(3)
        Me.tpPayment.Size = New System.Drawing.Size(1056, 536)
        Me.tpPayment.TabIndex = 0
        Me.tpPayment.Text = "Payment"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.grpOSDeduct)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.TxtCashDisc)
        Me.GroupBox2.Controls.Add(Me.cmdVatReimbursment)
        Me.GroupBox2.Controls.Add(Me.cmdVATDeduction)
        Me.GroupBox2.Controls.Add(Me.cmdOSReimbursment)
        Me.GroupBox2.Controls.Add(Me.cmdOSDeduction)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.txtOSReimburse)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.txtOSAmt)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txtAdvanceAmt)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.TxtBDSPayAmt)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.TxtIntAmt)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.TxtSTAmt)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.txtNetAmt)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.txtTDSAmt)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.txtBDSAmt)
        Me.GroupBox2.Controls.Add(Me.dgrdPayment)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 81)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1037, 448)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Details"
        '
        'grpOSDeduct
        '
        Me.grpOSDeduct.Controls.Add(Me.lblTotalCount)
        Me.grpOSDeduct.Controls.Add(Me.Label15)
        Me.grpOSDeduct.Controls.Add(Me.CmdOk)
        Me.grpOSDeduct.Controls.Add(Me.dgrdOSDeduction)
        Me.grpOSDeduct.Location = New System.Drawing.Point(230, 97)
        Me.grpOSDeduct.Name = "grpOSDeduct"
        Me.grpOSDeduct.Size = New System.Drawing.Size(471, 245)
        Me.grpOSDeduct.TabIndex = 78
        Me.grpOSDeduct.TabStop = False
        Me.grpOSDeduct.Text = "OS Deduction Details"
        Me.grpOSDeduct.Visible = False
        '
        'lblTotalCount
        '
        Me.lblTotalCount.AutoSize = True
        Me.lblTotalCount.ForeColor = System.Drawing.Color.Maroon
        Me.lblTotalCount.Location = New System.Drawing.Point(83, 218)
        Me.lblTotalCount.Name = "lblTotalCount"
        Me.lblTotalCount.Size = New System.Drawing.Size(28, 13)
        Me.lblTotalCount.TabIndex = 80
        Me.lblTotalCount.Text = "0.00"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.Maroon
        Me.Label15.Location = New System.Drawing.Point(7, 218)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(71, 13)
        Me.Label15.TabIndex = 79
        Me.Label15.Text = "Total Count  :"
        '
        'CmdOk
        '
        Me.CmdOk.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdOk.Location = New System.Drawing.Point(202, 212)
        Me.CmdOk.Name = "CmdOk"
        Me.CmdOk.Size = New System.Drawing.Size(73, 24)
        Me.CmdOk.TabIndex = 78
        Me.CmdOk.Text = "OK"
        Me.CmdOk.UseVisualStyleBackColor = True
        '
        'dgrdOSDeduction
        '
        Me.dgrdOSDeduction.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdOSDeduction.Location = New System.Drawing.Point(7, 18)
        Me.dgrdOSDeduction.Name = "dgrdOSDeduction"
        Me.dgrdOSDeduction.Size = New System.Drawing.Size(458, 188)
        Me.dgrdOSDeduction.TabIndex = 77
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(152, 395)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(61, 13)
        Me.Label13.TabIndex = 76
        Me.Label13.Text = "Cash Disc :"
        '
        'TxtCashDisc
        '
        Me.TxtCashDisc.BackColor = System.Drawing.Color.Bisque
        Me.TxtCashDisc.Location = New System.Drawing.Point(219, 390)
        Me.TxtCashDisc.MaxLength = 10
        Me.TxtCashDisc.Name = "TxtCashDisc"
        Me.TxtCashDisc.ReadOnly = True
        Me.TxtCashDisc.Size = New System.Drawing.Size(78, 20)
        Me.TxtCashDisc.TabIndex = 75
        '
        'cmdVatReimbursment
        '
        Me.cmdVatReimbursment.Location = New System.Drawing.Point(913, 417)
        Me.cmdVatReimbursment.Name = "cmdVatReimbursment"
        Me.cmdVatReimbursment.Size = New System.Drawing.Size(115, 23)
        Me.cmdVatReimbursment.TabIndex = 74
        Me.cmdVatReimbursment.Text = "VAT Reimbursment"
        Me.cmdVatReimbursment.UseVisualStyleBackColor = True
        Me.cmdVatReimbursment.Visible = False
        '
        'cmdVATDeduction
        '
        Me.cmdVATDeduction.Location = New System.Drawing.Point(806, 417)
        Me.cmdVATDeduction.Name = "cmdVATDeduction"
        Me.cmdVATDeduction.Size = New System.Drawing.Size(96, 23)
        Me.cmdVATDeduction.TabIndex = 73
        Me.cmdVATDeduction.Text = "VAT Deduction"
        Me.cmdVATDeduction.UseVisualStyleBackColor = True
        Me.cmdVATDeduction.Visible = False
        '
        'cmdOSReimbursment
        '
        Me.cmdOSReimbursment.Location = New System.Drawing.Point(913, 387)
        Me.cmdOSReimbursment.Name = "cmdOSReimbursment"
        Me.cmdOSReimbursment.Size = New System.Drawing.Size(115, 23)
        Me.cmdOSReimbursment.TabIndex = 72
        Me.cmdOSReimbursment.Text = "OS Reimbursement"
        Me.cmdOSReimbursment.UseVisualStyleBackColor = True
        '
        'cmdOSDeduction
        '
        Me.cmdOSDeduction.Location = New System.Drawing.Point(808, 387)
        Me.cmdOSDeduction.Name = "cmdOSDeduction"
        Me.cmdOSDeduction.Size = New System.Drawing.Size(93, 23)
        Me.cmdOSDeduction.TabIndex = 71
        Me.cmdOSDeduction.Text = "OS Deduction"
        Me.cmdOSDeduction.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(654, 390)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(55, 13)
        Me.Label11.TabIndex = 70
        Me.Label11.Text = "OS Reim :"
        '
        'txtOSReimburse
        '
        Me.txtOSReimburse.BackColor = System.Drawing.Color.Bisque
        Me.txtOSReimburse.Location = New System.Drawing.Point(722, 386)
        Me.txtOSReimburse.MaxLength = 10
        Me.txtOSReimburse.Name = "txtOSReimburse"
        Me.txtOSReimburse.ReadOnly = True
        Me.txtOSReimburse.Size = New System.Drawing.Size(78, 20)
        Me.txtOSReimburse.TabIndex = 69
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(472, 392)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 68
        Me.Label8.Text = "OS Amt :"
        '
        'txtOSAmt
        '
        Me.txtOSAmt.BackColor = System.Drawing.Color.Bisque
        Me.txtOSAmt.Location = New System.Drawing.Point(574, 386)
        Me.txtOSAmt.MaxLength = 10
        Me.txtOSAmt.Name = "txtOSAmt"
        Me.txtOSAmt.ReadOnly = True
        Me.txtOSAmt.Size = New System.Drawing.Size(78, 20)
        Me.txtOSAmt.TabIndex = 67
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(307, 422)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 13)
        Me.Label4.TabIndex = 66
        Me.Label4.Text = "Advance Amt :"
        '
        'txtAdvanceAmt
        '
        Me.txtAdvanceAmt.BackColor = System.Drawing.Color.Bisque
        Me.txtAdvanceAmt.Location = New System.Drawing.Point(388, 418)
        Me.txtAdvanceAmt.MaxLength = 10
        Me.txtAdvanceAmt.Name = "txtAdvanceAmt"
        Me.txtAdvanceAmt.ReadOnly = True
        Me.txtAdvanceAmt.Size = New System.Drawing.Size(78, 20)
        Me.txtAdvanceAmt.TabIndex = 65
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(472, 422)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(97, 13)
        Me.Label7.TabIndex = 64
        Me.Label7.Text = "BDS Payable Amt :"
        '
        'TxtBDSPayAmt
        '
        Me.TxtBDSPayAmt.BackColor = System.Drawing.Color.Bisque
        Me.TxtBDSPayAmt.Location = New System.Drawing.Point(574, 418)
        Me.TxtBDSPayAmt.MaxLength = 10
        Me.TxtBDSPayAmt.Name = "TxtBDSPayAmt"
        Me.TxtBDSPayAmt.ReadOnly = True
        Me.TxtBDSPayAmt.Size = New System.Drawing.Size(78, 20)
        Me.TxtBDSPayAmt.TabIndex = 63
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(313, 393)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(46, 13)
        Me.Label6.TabIndex = 62
        Me.Label6.Text = "Int Amt :"
        '
        'TxtIntAmt
        '
        Me.TxtIntAmt.BackColor = System.Drawing.Color.Bisque
        Me.TxtIntAmt.Location = New System.Drawing.Point(388, 389)
        Me.TxtIntAmt.MaxLength = 10
        Me.TxtIntAmt.Name = "TxtIntAmt"
        Me.TxtIntAmt.ReadOnly = True
        Me.TxtIntAmt.Size = New System.Drawing.Size(78, 20)
        Me.TxtIntAmt.TabIndex = 61
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 417)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 13)
        Me.Label5.TabIndex = 60
        Me.Label5.Text = "GST Amt :"
        '
        'TxtSTAmt
        '
        Me.TxtSTAmt.BackColor = System.Drawing.Color.Bisque
        Me.TxtSTAmt.Location = New System.Drawing.Point(68, 414)
        Me.TxtSTAmt.MaxLength = 10
        Me.TxtSTAmt.Name = "TxtSTAmt"
        Me.TxtSTAmt.ReadOnly = True
        Me.TxtSTAmt.Size = New System.Drawing.Size(78, 20)
        Me.TxtSTAmt.TabIndex = 59
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(658, 420)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(51, 13)
        Me.Label12.TabIndex = 58
        Me.Label12.Text = "Net Amt :"
        '
        'txtNetAmt
        '
        Me.txtNetAmt.BackColor = System.Drawing.Color.Bisque
        Me.txtNetAmt.Location = New System.Drawing.Point(722, 417)
        Me.txtNetAmt.MaxLength = 10
        Me.txtNetAmt.Name = "txtNetAmt"
        Me.txtNetAmt.ReadOnly = True
        Me.txtNetAmt.Size = New System.Drawing.Size(78, 20)
        Me.txtNetAmt.TabIndex = 57
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(152, 421)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 13)
        Me.Label10.TabIndex = 56
        Me.Label10.Text = "TDS Amt :"
        '
        'txtTDSAmt
        '
        Me.txtTDSAmt.BackColor = System.Drawing.Color.Bisque
        Me.txtTDSAmt.Location = New System.Drawing.Point(219, 419)
        Me.txtTDSAmt.MaxLength = 10
        Me.txtTDSAmt.Name = "txtTDSAmt"
        Me.txtTDSAmt.ReadOnly = True
        Me.txtTDSAmt.Size = New System.Drawing.Size(78, 20)
        Me.txtTDSAmt.TabIndex = 55
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(5, 392)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 13)
        Me.Label9.TabIndex = 54
        Me.Label9.Text = " BDS Amt :"
        '
        'txtBDSAmt
        '
        Me.txtBDSAmt.BackColor = System.Drawing.Color.Bisque
        Me.txtBDSAmt.Location = New System.Drawing.Point(68, 388)
        Me.txtBDSAmt.MaxLength = 10
        Me.txtBDSAmt.Name = "txtBDSAmt"
        Me.txtBDSAmt.ReadOnly = True
        Me.txtBDSAmt.Size = New System.Drawing.Size(78, 20)
        Me.txtBDSAmt.TabIndex = 53
        '
        'dgrdPayment
        '
        Me.dgrdPayment.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdPayment.Location = New System.Drawing.Point(9, 19)
        Me.dgrdPayment.Name = "dgrdPayment"
        Me.dgrdPayment.Size = New System.Drawing.Size(1020, 358)
        Me.dgrdPayment.TabIndex = 6
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TxtPaymentId)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.cmdView)
        Me.GroupBox1.Controls.Add(Me.txtCreditPeriod)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cmbPartyName)
        Me.GroupBox1.Controls.Add(Me.dtPaymentDate)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1041, 72)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Header"
        '
        'TxtPaymentId
        '
        Me.TxtPaymentId.BackColor = System.Drawing.Color.White
        Me.TxtPaymentId.Location = New System.Drawing.Point(685, 19)
        Me.TxtPaymentId.MaxLength = 3
        Me.TxtPaymentId.Name = "TxtPaymentId"
        Me.TxtPaymentId.ReadOnly = True
        Me.TxtPaymentId.Size = New System.Drawing.Size(74, 20)
        Me.TxtPaymentId.TabIndex = 9
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(599, 22)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(80, 13)
        Me.Label14.TabIndex = 10
        Me.Label14.Text = "Payment No    :"
        '
        'cmdView
        '
        Me.cmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdView.Location = New System.Drawing.Point(232, 43)
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Size = New System.Drawing.Size(73, 24)
        Me.cmdView.TabIndex = 4
        Me.cmdView.Text = "View"
        Me.cmdView.UseVisualStyleBackColor = True
        '
        'txtCreditPeriod
        '
        Me.txtCreditPeriod.BackColor = System.Drawing.Color.White
        Me.txtCreditPeriod.Location = New System.Drawing.Point(92, 45)
        Me.txtCreditPeriod.MaxLength = 3
        Me.txtCreditPeriod.Name = "txtCreditPeriod"
        Me.txtCreditPeriod.ReadOnly = True
        Me.txtCreditPeriod.Size = New System.Drawing.Size(74, 20)
        Me.txtCreditPeriod.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Credit Period    :"
        '
        'cmbPartyName
        '
        Me.cmbPartyName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbPartyName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbPartyName.BackColor = System.Drawing.Color.Bisque
        Me.cmbPartyName.FormattingEnabled = True
        Me.cmbPartyName.Location = New System.Drawing.Point(91, 16)
        Me.cmbPartyName.Name = "cmbPartyName"
        Me.cmbPartyName.Size = New System.Drawing.Size(331, 21)
        Me.cmbPartyName.TabIndex = 0
        '
        'dtPaymentDate
        '
        Me.dtPaymentDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtPaymentDate.Location = New System.Drawing.Point(500, 18)
        Me.dtPaymentDate.Name = "dtPaymentDate"
        Me.dtPaymentDate.Size = New System.Drawing.Size(82, 20)
        Me.dtPaymentDate.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(431, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Date           :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Agent Name    :"
        '
        'tpPaymentlist
        '
        Me.tpPaymentlist.BackColor = System.Drawing.SystemColors.Control
        Me.tpPaymentlist.Controls.Add(Me.dgrdPaymentDetails)
        Me.tpPaymentlist.Location = New System.Drawing.Point(4, 22)
        Me.tpPaymentlist.Name = "tpPaymentlist"
        Me.tpPaymentlist.Padding = New System.Windows.Forms.Padding(3)
        Me.tpPaymentlist.Size = New System.Drawing.Size(1056, 536)
        Me.tpPaymentlist.TabIndex = 1
        Me.tpPaymentlist.Text = "List"
        '
        'dgrdPaymentDetails
        '
        Me.dgrdPaymentDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdPaymentDetails.Location = New System.Drawing.Point(6, 6)
        Me.dgrdPaymentDetails.Name = "dgrdPaymentDetails"
        Me.dgrdPaymentDetails.Size = New System.Drawing.Size(1044, 524)
        Me.dgrdPaymentDetails.TabIndex = 1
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
        Me.GroupBox3.Location = New System.Drawing.Point(11, 575)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1061, 39)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        '
        'txtInformation
        '
        Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInformation.Location = New System.Drawing.Point(11, 12)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.ReadOnly = True
        Me.txtInformation.Size = New System.Drawing.Size(823, 20)
        Me.txtInformation.TabIndex = 34
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(1021, 10)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 21
        '
        'CmdFind
        '
        Me.CmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdFind.Image = CType(resources.GetObject("CmdFind.Image"), System.Drawing.Image)
        Me.CmdFind.Location = New System.Drawing.Point(997, 10)
        Me.CmdFind.Name = "CmdFind"
        Me.CmdFind.Size = New System.Drawing.Size(24, 24)
        Me.CmdFind.TabIndex = 20
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(973, 10)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 19
        '
        'CmdDelete
        '
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(949, 10)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(24, 24)
        Me.CmdDelete.TabIndex = 18
        '
        'CmdEdit
        '
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(923, 10)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
        Me.CmdEdit.TabIndex = 17
        '
        'CmdAdd
        '
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(898, 10)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.CmdAdd.TabIndex = 16
        '
        'FrmPayment
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1084, 621)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.TabPayment)
        Me.KeyPreview = True
        Me.Name = "FrmPayment"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Payment"
        Me.TabPayment.ResumeLayout(False)
        Me.tpPayment.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grpOSDeduct.ResumeLayout(False)
        Me.grpOSDeduct.PerformLayout()
        CType(Me.dgrdOSDeduction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdPayment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tpPaymentlist.ResumeLayout(False)
        CType(Me.dgrdPaymentDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabPayment As System.Windows.Forms.TabControl
    Friend WithEvents tpPayment As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbPartyName As System.Windows.Forms.ComboBox
    Friend WithEvents dtPaymentDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tpPaymentlist As System.Windows.Forms.TabPage
    Friend WithEvents dgrdPaymentDetails As System.Windows.Forms.DataGridView
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCreditPeriod As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents dgrdPayment As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmdView As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtNetAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtTDSAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtBDSAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtSTAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtIntAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtBDSPayAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtAdvanceAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtOSReimburse As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtOSAmt As System.Windows.Forms.TextBox
    Friend WithEvents cmdVatReimbursment As System.Windows.Forms.Button
    Friend WithEvents cmdVATDeduction As System.Windows.Forms.Button
    Friend WithEvents cmdOSReimbursment As System.Windows.Forms.Button
    Friend WithEvents cmdOSDeduction As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TxtCashDisc As System.Windows.Forms.TextBox
    Friend WithEvents TxtPaymentId As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents dgrdOSDeduction As System.Windows.Forms.DataGridView
    Friend WithEvents grpOSDeduct As System.Windows.Forms.GroupBox
    Friend WithEvents CmdOk As System.Windows.Forms.Button
    Friend WithEvents lblTotalCount As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
End Class
