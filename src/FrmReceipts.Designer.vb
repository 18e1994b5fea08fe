<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmReceipts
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmReceipts))
        Me.tbConfirmationLetter = New System.Windows.Forms.TabControl()
        Me.tbDetails = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtRecChq_Amt = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtCashDisc = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.dtpRecChq_date = New System.Windows.Forms.DateTimePicker()
        Me.txtBounceCharge = New System.Windows.Forms.TextBox()
        Me.txtRecChqNo = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtnstCharge = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtChqAmt = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CmbCustomerName = New System.Windows.Forms.ComboBox()
        Me.CmbCustomerNo = New System.Windows.Forms.ComboBox()
        Me.DtpBounceChqDate = New System.Windows.Forms.DateTimePicker()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtBounceChqNo = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtInvAmt = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CmbLob = New System.Windows.Forms.ComboBox()
        Me.txtInvNo = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CmdDetails = New System.Windows.Forms.Button()
        Me.DtpInvDate = New System.Windows.Forms.DateTimePicker()
        Me.CmbLoc = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblInvocie = New System.Windows.Forms.Label()
        Me.dtpReceiptDate = New System.Windows.Forms.DateTimePicker()
        Me.txtReceiptNo = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbView = New System.Windows.Forms.TabPage()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.dgFind = New System.Windows.Forms.DataGridView()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CmdEdit = New System.Windows.Forms.Button()
        Me.CmdDosPrint = New System.Windows.Forms.Button()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.CmdPrint = New System.Windows.Forms.Button()
        Me.cmdFind = New System.Windows.Forms.Button()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.txtInformation = New System.Windows.Forms.TextBox()
        Me.tbConfirmationLetter.SuspendLayout()
        Me.tbDetails.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tbView.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.dgFind, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbConfirmationLetter
        '
        Me.tbConfirmationLetter.Controls.Add(Me.tbDetails)
        Me.tbConfirmationLetter.Controls.Add(Me.tbView)
        Me.tbConfirmationLetter.Location = New System.Drawing.Point(12, 12)
        Me.tbConfirmationLetter.Name = "tbConfirmationLetter"
        Me.tbConfirmationLetter.SelectedIndex = 0
        Me.tbConfirmationLetter.Size = New System.Drawing.Size(996, 427)
        Me.tbConfirmationLetter.TabIndex = 19
        Me.tbConfirmationLetter.Tag = ""
        '
        'tbDetails
        '
        Me.tbDetails.BackColor = System.Drawing.SystemColors.Control
        Me.tbDetails.Controls.Add(Me.GroupBox4)
        Me.tbDetails.Controls.Add(Me.GroupBox3)
        Me.tbDetails.Controls.Add(Me.GroupBox1)
        Me.tbDetails.Location = New System.Drawing.Point(4, 22)
        Me.tbDetails.Name = "tbDetails"
        Me.tbDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.tbDetails.Size = New System.Drawing.Size(988, 401)
        Me.tbDetails.TabIndex = 0
        Me.tbDetails.Text = "Details"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtRecChq_Amt)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.txtCashDisc)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.Label15)
        Me.GroupBox4.Controls.Add(Me.dtpRecChq_date)
        Me.GroupBox4.Controls.Add(Me.txtBounceCharge)
        Me.GroupBox4.Controls.Add(Me.txtRecChqNo)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.txtnstCharge)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 210)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(973, 90)
        Me.GroupBox4.TabIndex = 20
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Receipt Details"
        '
        'txtRecChq_Amt
        '
        Me.txtRecChq_Amt.Location = New System.Drawing.Point(585, 20)
        Me.txtRecChq_Amt.MaxLength = 8
        Me.txtRecChq_Amt.Name = "txtRecChq_Amt"
        Me.txtRecChq_Amt.Size = New System.Drawing.Size(120, 20)
        Me.txtRecChq_Amt.TabIndex = 5
        Me.txtRecChq_Amt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(113, 18)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Rec Chq No : "
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(497, 18)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(76, 18)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "Rec Amt:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCashDisc
        '
        Me.txtCashDisc.Location = New System.Drawing.Point(585, 53)
        Me.txtCashDisc.MaxLength = 8
        Me.txtCashDisc.Name = "txtCashDisc"
        Me.txtCashDisc.Size = New System.Drawing.Size(120, 20)
        Me.txtCashDisc.TabIndex = 11
        Me.txtCashDisc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 57)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(113, 18)
        Me.Label13.TabIndex = 6
        Me.Label13.Text = "Bounce Charge"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(494, 54)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(76, 18)
        Me.Label15.TabIndex = 10
        Me.Label15.Text = "Cash Disc:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtpRecChq_date
        '
        Me.dtpRecChq_date.Checked = False
        Me.dtpRecChq_date.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpRecChq_date.Location = New System.Drawing.Point(389, 18)
        Me.dtpRecChq_date.Name = "dtpRecChq_date"
        Me.dtpRecChq_date.ShowCheckBox = True
        Me.dtpRecChq_date.Size = New System.Drawing.Size(99, 20)
        Me.dtpRecChq_date.TabIndex = 3
        Me.dtpRecChq_date.Value = New Date(2009, 3, 13, 0, 0, 0, 0)
        '
        'txtBounceCharge
        '
        Me.txtBounceCharge.BackColor = System.Drawing.SystemColors.HighlightText
        Me.txtBounceCharge.Location = New System.Drawing.Point(127, 55)
        Me.txtBounceCharge.Name = "txtBounceCharge"
        Me.txtBounceCharge.Size = New System.Drawing.Size(136, 20)
        Me.txtBounceCharge.TabIndex = 7
        '
        'txtRecChqNo
        '
        Me.txtRecChqNo.BackColor = System.Drawing.SystemColors.HighlightText
        Me.txtRecChqNo.Location = New System.Drawing.Point(127, 21)
        Me.txtRecChqNo.Name = "txtRecChqNo"
        Me.txtRecChqNo.Size = New System.Drawing.Size(136, 20)
        Me.txtRecChqNo.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(278, 18)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(105, 18)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Rec Chq Date : "
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(278, 55)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(105, 18)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Int Charge"
        '
        'txtnstCharge
        '
        Me.txtnstCharge.BackColor = System.Drawing.SystemColors.HighlightText
        Me.txtnstCharge.Location = New System.Drawing.Point(389, 54)
        Me.txtnstCharge.Name = "txtnstCharge"
        Me.txtnstCharge.Size = New System.Drawing.Size(99, 20)
        Me.txtnstCharge.TabIndex = 9
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtChqAmt)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.CmbCustomerName)
        Me.GroupBox3.Controls.Add(Me.CmbCustomerNo)
        Me.GroupBox3.Controls.Add(Me.DtpBounceChqDate)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.txtBounceChqNo)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.txtInvAmt)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 96)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(976, 106)
        Me.GroupBox3.TabIndex = 19
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Bounce Cheque Details"
        '
        'txtChqAmt
        '
        Me.txtChqAmt.Location = New System.Drawing.Point(588, 64)
        Me.txtChqAmt.MaxLength = 8
        Me.txtChqAmt.Name = "txtChqAmt"
        Me.txtChqAmt.Size = New System.Drawing.Size(120, 20)
        Me.txtChqAmt.TabIndex = 59
        Me.txtChqAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(497, 66)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(76, 18)
        Me.Label10.TabIndex = 58
        Me.Label10.Text = "Chq Amt:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CmbCustomerName
        '
        Me.CmbCustomerName.FormattingEnabled = True
        Me.CmbCustomerName.Location = New System.Drawing.Point(269, 26)
        Me.CmbCustomerName.Name = "CmbCustomerName"
        Me.CmbCustomerName.Size = New System.Drawing.Size(219, 21)
        Me.CmbCustomerName.TabIndex = 52
        '
        'CmbCustomerNo
        '
        Me.CmbCustomerNo.FormattingEnabled = True
        Me.CmbCustomerNo.Location = New System.Drawing.Point(127, 26)
        Me.CmbCustomerNo.Name = "CmbCustomerNo"
        Me.CmbCustomerNo.Size = New System.Drawing.Size(136, 21)
        Me.CmbCustomerNo.TabIndex = 51
        '
        'DtpBounceChqDate
        '
        Me.DtpBounceChqDate.Checked = False
        Me.DtpBounceChqDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpBounceChqDate.Location = New System.Drawing.Point(389, 67)
        Me.DtpBounceChqDate.Name = "DtpBounceChqDate"
        Me.DtpBounceChqDate.ShowCheckBox = True
        Me.DtpBounceChqDate.Size = New System.Drawing.Size(99, 20)
        Me.DtpBounceChqDate.TabIndex = 39
        Me.DtpBounceChqDate.Value = New Date(2009, 3, 13, 0, 0, 0, 0)
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(278, 67)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(105, 18)
        Me.Label5.TabIndex = 40
        Me.Label5.Text = "Bounce Chq Date : "
        '
        'txtBounceChqNo
        '
        Me.txtBounceChqNo.BackColor = System.Drawing.SystemColors.HighlightText
        Me.txtBounceChqNo.Location = New System.Drawing.Point(127, 68)
        Me.txtBounceChqNo.Name = "txtBounceChqNo"
        Me.txtBounceChqNo.Size = New System.Drawing.Size(136, 20)
        Me.txtBounceChqNo.TabIndex = 39
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 67)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(113, 18)
        Me.Label4.TabIndex = 39
        Me.Label4.Text = "Bounce Chq No: "
        '
        'txtInvAmt
        '
        Me.txtInvAmt.Location = New System.Drawing.Point(588, 23)
        Me.txtInvAmt.MaxLength = 8
        Me.txtInvAmt.Name = "txtInvAmt"
        Me.txtInvAmt.Size = New System.Drawing.Size(120, 20)
        Me.txtInvAmt.TabIndex = 9
        Me.txtInvAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(497, 26)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(76, 18)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Inv Value:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(8, 26)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(113, 18)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Customer No:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CmbLob)
        Me.GroupBox1.Controls.Add(Me.txtInvNo)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.CmdDetails)
        Me.GroupBox1.Controls.Add(Me.DtpInvDate)
        Me.GroupBox1.Controls.Add(Me.CmbLoc)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.lblInvocie)
        Me.GroupBox1.Controls.Add(Me.dtpReceiptDate)
        Me.GroupBox1.Controls.Add(Me.txtReceiptNo)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(979, 83)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = False
        '
        'CmbLob
        '
        Me.CmbLob.FormattingEnabled = True
        Me.CmbLob.Location = New System.Drawing.Point(389, 52)
        Me.CmbLob.Name = "CmbLob"
        Me.CmbLob.Size = New System.Drawing.Size(99, 21)
        Me.CmbLob.TabIndex = 7
        '
        'txtInvNo
        '
        Me.txtInvNo.BackColor = System.Drawing.SystemColors.HighlightText
        Me.txtInvNo.Location = New System.Drawing.Point(588, 53)
        Me.txtInvNo.Name = "txtInvNo"
        Me.txtInvNo.Size = New System.Drawing.Size(120, 20)
        Me.txtInvNo.TabIndex = 9
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(684, 52)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(97, 18)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Invoice Date"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CmdDetails
        '
        Me.CmdDetails.Enabled = False
        Me.CmdDetails.Location = New System.Drawing.Point(893, 48)
        Me.CmdDetails.Name = "CmdDetails"
        Me.CmdDetails.Size = New System.Drawing.Size(75, 26)
        Me.CmdDetails.TabIndex = 12
        Me.CmdDetails.Text = "Details"
        Me.CmdDetails.UseVisualStyleBackColor = True
        '
        'DtpInvDate
        '
        Me.DtpInvDate.Checked = False
        Me.DtpInvDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpInvDate.Location = New System.Drawing.Point(787, 52)
        Me.DtpInvDate.Name = "DtpInvDate"
        Me.DtpInvDate.ShowCheckBox = True
        Me.DtpInvDate.Size = New System.Drawing.Size(101, 20)
        Me.DtpInvDate.TabIndex = 11
        Me.DtpInvDate.Value = New Date(2015, 4, 2, 0, 0, 0, 0)
        '
        'CmbLoc
        '
        Me.CmbLoc.FormattingEnabled = True
        Me.CmbLoc.Location = New System.Drawing.Point(127, 51)
        Me.CmbLoc.Name = "CmbLoc"
        Me.CmbLoc.Size = New System.Drawing.Size(136, 21)
        Me.CmbLoc.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(278, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(105, 18)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Receipt Date : "
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(278, 52)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(105, 18)
        Me.Label16.TabIndex = 6
        Me.Label16.Text = "Division :"
        '
        'lblInvocie
        '
        Me.lblInvocie.Location = New System.Drawing.Point(497, 52)
        Me.lblInvocie.Name = "lblInvocie"
        Me.lblInvocie.Size = New System.Drawing.Size(76, 18)
        Me.lblInvocie.TabIndex = 8
        Me.lblInvocie.Text = "Invoice No"
        Me.lblInvocie.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtpReceiptDate
        '
        Me.dtpReceiptDate.Checked = False
        Me.dtpReceiptDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpReceiptDate.Location = New System.Drawing.Point(389, 18)
        Me.dtpReceiptDate.Name = "dtpReceiptDate"
        Me.dtpReceiptDate.ShowCheckBox = True
        Me.dtpReceiptDate.Size = New System.Drawing.Size(99, 20)
        Me.dtpReceiptDate.TabIndex = 3
        Me.dtpReceiptDate.Value = New Date(2015, 4, 2, 12, 28, 0, 0)
        '
        'txtReceiptNo
        '
        Me.txtReceiptNo.BackColor = System.Drawing.SystemColors.HighlightText
        Me.txtReceiptNo.Location = New System.Drawing.Point(127, 19)
        Me.txtReceiptNo.Name = "txtReceiptNo"
        Me.txtReceiptNo.Size = New System.Drawing.Size(136, 20)
        Me.txtReceiptNo.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(113, 18)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Location :"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(113, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Receipt No : "
        '
        'tbView
        '
        Me.tbView.BackColor = System.Drawing.SystemColors.Control
        Me.tbView.Controls.Add(Me.GroupBox5)
        Me.tbView.Location = New System.Drawing.Point(4, 22)
        Me.tbView.Name = "tbView"
        Me.tbView.Padding = New System.Windows.Forms.Padding(3)
        Me.tbView.Size = New System.Drawing.Size(988, 401)
        Me.tbView.TabIndex = 1
        Me.tbView.Text = "List"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.dgFind)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(976, 369)
        Me.GroupBox5.TabIndex = 49
        Me.GroupBox5.TabStop = False
        '
        'dgFind
        '
        Me.dgFind.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgFind.Location = New System.Drawing.Point(6, 12)
        Me.dgFind.Name = "dgFind"
        Me.dgFind.Size = New System.Drawing.Size(964, 351)
        Me.dgFind.TabIndex = 47
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CmdEdit)
        Me.GroupBox2.Controls.Add(Me.CmdDosPrint)
        Me.GroupBox2.Controls.Add(Me.CmdCancel)
        Me.GroupBox2.Controls.Add(Me.CmdPrint)
        Me.GroupBox2.Controls.Add(Me.cmdFind)
        Me.GroupBox2.Controls.Add(Me.CmdSave)
        Me.GroupBox2.Controls.Add(Me.cmdAdd)
        Me.GroupBox2.Controls.Add(Me.txtInformation)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 445)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1002, 48)
        Me.GroupBox2.TabIndex = 20
        Me.GroupBox2.TabStop = False
        '
        'CmdEdit
        '
        Me.CmdEdit.Enabled = False
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(843, 16)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
        Me.CmdEdit.TabIndex = 26
        '
        'CmdDosPrint
        '
        Me.CmdDosPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDosPrint.Image = CType(resources.GetObject("CmdDosPrint.Image"), System.Drawing.Image)
        Me.CmdDosPrint.Location = New System.Drawing.Point(963, 15)
        Me.CmdDosPrint.Name = "CmdDosPrint"
        Me.CmdDosPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdDosPrint.TabIndex = 31
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(939, 15)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 30
        '
        'CmdPrint
        '
        Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(915, 15)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdPrint.TabIndex = 29
        '
        'cmdFind
        '
        Me.cmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFind.Image = CType(resources.GetObject("cmdFind.Image"), System.Drawing.Image)
        Me.cmdFind.Location = New System.Drawing.Point(891, 15)
        Me.cmdFind.Name = "cmdFind"
        Me.cmdFind.Size = New System.Drawing.Size(24, 24)
        Me.cmdFind.TabIndex = 28
        '
        'CmdSave
        '
        Me.CmdSave.Enabled = False
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(867, 15)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 27
        '
        'cmdAdd
        '
        Me.cmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAdd.Image = CType(resources.GetObject("cmdAdd.Image"), System.Drawing.Image)
        Me.cmdAdd.Location = New System.Drawing.Point(819, 16)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.cmdAdd.TabIndex = 25
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInformation.Location = New System.Drawing.Point(8, 16)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.Size = New System.Drawing.Size(724, 20)
        Me.txtInformation.TabIndex = 24
        '
        'FrmReceipts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1036, 505)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.tbConfirmationLetter)
        Me.Name = "FrmReceipts"
        Me.Text = "Bounce Receipts"
        Me.tbConfirmationLetter.ResumeLayout(False)
        Me.tbDetails.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tbView.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.dgFind, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbConfirmationLetter As System.Windows.Forms.TabControl
    Friend WithEvents tbDetails As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CmbCustomerName As System.Windows.Forms.ComboBox
    Friend WithEvents CmbCustomerNo As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtRecChqNo As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents DtpBounceChqDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtBounceChqNo As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtInvAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdDetails As System.Windows.Forms.Button
    Friend WithEvents DtpInvDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CmbLoc As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lblInvocie As System.Windows.Forms.Label
    Friend WithEvents dtpReceiptDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtReceiptNo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbView As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents dgFind As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents txtInvNo As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtRecChq_Amt As System.Windows.Forms.TextBox
    Friend WithEvents txtCashDisc As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtChqAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtnstCharge As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtBounceCharge As System.Windows.Forms.TextBox
    Friend WithEvents dtpRecChq_date As System.Windows.Forms.DateTimePicker
    Friend WithEvents CmbLob As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents CmdDosPrint As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdPrint As System.Windows.Forms.Button
    Friend WithEvents cmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdAdd As System.Windows.Forms.Button

End Class
