<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmArap
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.lblAccountName = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblReceiptPayment = New System.Windows.Forms.Label
        Me.lblAmt = New System.Windows.Forms.Label
        Me.lblBankDetails = New System.Windows.Forms.Label
        Me.flxArap = New AxMSFlexGridLib.AxMSFlexGrid
        Me.txtDebitAmount = New System.Windows.Forms.TextBox
        Me.txtCreditAmount = New System.Windows.Forms.TextBox
        Me.txtCashDiscount = New System.Windows.Forms.TextBox
        Me.txtCashDiscPer = New System.Windows.Forms.TextBox
        Me.lblTotals = New System.Windows.Forms.Label
        Me.txtTotalAdjustDebits = New System.Windows.Forms.TextBox
        Me.txtTotalAdjustCredits = New System.Windows.Forms.TextBox
        Me.lblTotDebitBal = New System.Windows.Forms.Label
        Me.txtTotDebitBal = New System.Windows.Forms.TextBox
        Me.lblTotCreditBal = New System.Windows.Forms.Label
        Me.txtTotCreditBal = New System.Windows.Forms.TextBox
        Me.lblAdjustableAmt = New System.Windows.Forms.Label
        Me.txtTotAdjustableAmt = New System.Windows.Forms.TextBox
        Me.lblTotAdjustedAmt = New System.Windows.Forms.Label
        Me.txtAdjustedAmt = New System.Windows.Forms.TextBox
        Me.lblTotDebitAmt = New System.Windows.Forms.Label
        Me.txtTotBalanceAmt = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.GrpButton = New System.Windows.Forms.GroupBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        Me.ToolTipArap = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.flxArap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpButton.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Account :"
        '
        'lblAccountName
        '
        Me.lblAccountName.Location = New System.Drawing.Point(70, 10)
        Me.lblAccountName.Name = "lblAccountName"
        Me.lblAccountName.Size = New System.Drawing.Size(360, 16)
        '
        'lblReceiptPayment
        '
        Me.lblReceiptPayment.Location = New System.Drawing.Point(470, 10)
        Me.lblReceiptPayment.Name = "lblReceiptPayment"
        Me.lblReceiptPayment.Size = New System.Drawing.Size(95, 16)
        Me.lblReceiptPayment.Text = "Amount:"
        '
        'lblAmt
        '
        Me.lblAmt.Location = New System.Drawing.Point(570, 10)
        Me.lblAmt.Name = "lblAmt"
        Me.lblAmt.Size = New System.Drawing.Size(110, 16)
        Me.lblAmt.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblBankDetails
        '
        Me.lblBankDetails.Location = New System.Drawing.Point(8, 30)
        Me.lblBankDetails.Name = "lblBankDetails"
        Me.lblBankDetails.Size = New System.Drawing.Size(760, 16)
        '
        'flxArap
        '
        Me.flxArap.Location = New System.Drawing.Point(8, 50)
        Me.flxArap.Name = "flxArap"
        Me.flxArap.Size = New System.Drawing.Size(776, 238)
        Me.flxArap.TabIndex = 0
        Me.ToolTipArap.SetToolTip(Me.flxArap, "Documents to adjust")
        '
        'txtDebitAmount
        '
        Me.txtDebitAmount.Location = New System.Drawing.Point(0, 0)
        Me.txtDebitAmount.Name = "txtDebitAmount"
        Me.txtDebitAmount.Size = New System.Drawing.Size(90, 20)
        Me.txtDebitAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDebitAmount.Visible = False
        '
        'txtCreditAmount
        '
        Me.txtCreditAmount.Location = New System.Drawing.Point(0, 0)
        Me.txtCreditAmount.Name = "txtCreditAmount"
        Me.txtCreditAmount.Size = New System.Drawing.Size(90, 20)
        Me.txtCreditAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCreditAmount.Visible = False
        '
        'txtCashDiscount
        '
        Me.txtCashDiscount.Location = New System.Drawing.Point(0, 0)
        Me.txtCashDiscount.Name = "txtCashDiscount"
        Me.txtCashDiscount.Size = New System.Drawing.Size(90, 20)
        Me.txtCashDiscount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCashDiscount.Visible = False
        '
        'txtCashDiscPer
        '
        Me.txtCashDiscPer.Location = New System.Drawing.Point(0, 0)
        Me.txtCashDiscPer.Name = "txtCashDiscPer"
        Me.txtCashDiscPer.Size = New System.Drawing.Size(60, 20)
        Me.txtCashDiscPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCashDiscPer.Visible = False
        '
        'lblTotals
        '
        Me.lblTotals.Location = New System.Drawing.Point(8, 300)
        Me.lblTotals.Name = "lblTotals"
        Me.lblTotals.Size = New System.Drawing.Size(150, 16)
        Me.lblTotals.Text = "Total Adjust Dr / Cr :"
        '
        'txtTotalAdjustDebits
        '
        Me.txtTotalAdjustDebits.Location = New System.Drawing.Point(160, 297)
        Me.txtTotalAdjustDebits.Name = "txtTotalAdjustDebits"
        Me.txtTotalAdjustDebits.Size = New System.Drawing.Size(100, 20)
        Me.txtTotalAdjustDebits.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotalAdjustCredits
        '
        Me.txtTotalAdjustCredits.Location = New System.Drawing.Point(265, 297)
        Me.txtTotalAdjustCredits.Name = "txtTotalAdjustCredits"
        Me.txtTotalAdjustCredits.Size = New System.Drawing.Size(100, 20)
        Me.txtTotalAdjustCredits.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTotDebitBal
        '
        Me.lblTotDebitBal.Location = New System.Drawing.Point(8, 325)
        Me.lblTotDebitBal.Name = "lblTotDebitBal"
        Me.lblTotDebitBal.Size = New System.Drawing.Size(150, 16)
        Me.lblTotDebitBal.Text = "Total Debit Balance :"
        '
        'txtTotDebitBal
        '
        Me.txtTotDebitBal.Location = New System.Drawing.Point(160, 322)
        Me.txtTotDebitBal.Name = "txtTotDebitBal"
        Me.txtTotDebitBal.Size = New System.Drawing.Size(100, 20)
        Me.txtTotDebitBal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTotCreditBal
        '
        Me.lblTotCreditBal.Location = New System.Drawing.Point(270, 325)
        Me.lblTotCreditBal.Name = "lblTotCreditBal"
        Me.lblTotCreditBal.Size = New System.Drawing.Size(130, 16)
        Me.lblTotCreditBal.Text = "Total Credit Balance :"
        '
        'txtTotCreditBal
        '
        Me.txtTotCreditBal.Location = New System.Drawing.Point(400, 322)
        Me.txtTotCreditBal.Name = "txtTotCreditBal"
        Me.txtTotCreditBal.Size = New System.Drawing.Size(100, 20)
        Me.txtTotCreditBal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAdjustableAmt
        '
        Me.lblAdjustableAmt.Location = New System.Drawing.Point(8, 350)
        Me.lblAdjustableAmt.Name = "lblAdjustableAmt"
        Me.lblAdjustableAmt.Size = New System.Drawing.Size(150, 16)
        Me.lblAdjustableAmt.Text = "Adjustable Amount :"
        '
        'txtTotAdjustableAmt
        '
        Me.txtTotAdjustableAmt.Location = New System.Drawing.Point(160, 347)
        Me.txtTotAdjustableAmt.Name = "txtTotAdjustableAmt"
        Me.txtTotAdjustableAmt.Size = New System.Drawing.Size(100, 20)
        Me.txtTotAdjustableAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTotAdjustedAmt
        '
        Me.lblTotAdjustedAmt.Location = New System.Drawing.Point(270, 350)
        Me.lblTotAdjustedAmt.Name = "lblTotAdjustedAmt"
        Me.lblTotAdjustedAmt.Size = New System.Drawing.Size(130, 16)
        Me.lblTotAdjustedAmt.Text = "Adjusted Amount :"
        '
        'txtAdjustedAmt
        '
        Me.txtAdjustedAmt.Location = New System.Drawing.Point(400, 347)
        Me.txtAdjustedAmt.Name = "txtAdjustedAmt"
        Me.txtAdjustedAmt.Size = New System.Drawing.Size(100, 20)
        Me.txtAdjustedAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTotDebitAmt
        '
        Me.lblTotDebitAmt.Location = New System.Drawing.Point(510, 350)
        Me.lblTotDebitAmt.Name = "lblTotDebitAmt"
        Me.lblTotDebitAmt.Size = New System.Drawing.Size(120, 16)
        Me.lblTotDebitAmt.Text = "Balance Amount :"
        '
        'txtTotBalanceAmt
        '
        Me.txtTotBalanceAmt.Location = New System.Drawing.Point(630, 347)
        Me.txtTotBalanceAmt.Name = "txtTotBalanceAmt"
        Me.txtTotBalanceAmt.Size = New System.Drawing.Size(100, 20)
        Me.txtTotBalanceAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(370, 300)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(20, 16)
        Me.Label6.Text = "Dr"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(390, 300)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(20, 16)
        Me.Label8.Text = "Cr"
        '
        'GrpButton
        '
        Me.GrpButton.Controls.Add(Me.cmdOK)
        Me.GrpButton.Controls.Add(Me.cmdCancel)
        Me.GrpButton.Controls.Add(Me.cmdClose)
        Me.GrpButton.Location = New System.Drawing.Point(520, 372)
        Me.GrpButton.Name = "GrpButton"
        Me.GrpButton.Size = New System.Drawing.Size(264, 44)
        Me.GrpButton.TabStop = False
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(8, 14)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(80, 24)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "&OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(92, 14)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 24)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(176, 14)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(80, 24)
        Me.cmdClose.TabIndex = 3
        Me.cmdClose.Text = "C&lose"
        '
        'FrmArap
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(792, 422)
        Me.Controls.Add(Me.txtDebitAmount)
        Me.Controls.Add(Me.txtCreditAmount)
        Me.Controls.Add(Me.txtCashDiscount)
        Me.Controls.Add(Me.txtCashDiscPer)
        Me.Controls.Add(Me.flxArap)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblAccountName)
        Me.Controls.Add(Me.lblReceiptPayment)
        Me.Controls.Add(Me.lblAmt)
        Me.Controls.Add(Me.lblBankDetails)
        Me.Controls.Add(Me.lblTotals)
        Me.Controls.Add(Me.txtTotalAdjustDebits)
        Me.Controls.Add(Me.txtTotalAdjustCredits)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lblTotDebitBal)
        Me.Controls.Add(Me.txtTotDebitBal)
        Me.Controls.Add(Me.lblTotCreditBal)
        Me.Controls.Add(Me.txtTotCreditBal)
        Me.Controls.Add(Me.lblAdjustableAmt)
        Me.Controls.Add(Me.txtTotAdjustableAmt)
        Me.Controls.Add(Me.lblTotAdjustedAmt)
        Me.Controls.Add(Me.txtAdjustedAmt)
        Me.Controls.Add(Me.lblTotDebitAmt)
        Me.Controls.Add(Me.txtTotBalanceAmt)
        Me.Controls.Add(Me.GrpButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmArap"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Adjustments"
        CType(Me.flxArap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpButton.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
