' Lays out an invoice attachment dialog around a flex grid of documents, with debit, credit and
' balance summary boxes, and fills it when the form loads. FrmAttach_Load builds the grid columns
' first. When ViewArap is set it shows details; otherwise it filters the shared
' madoArapInsertDataRs Details table to the current line of business, account, transaction and
' mode, and fills the grid from those rows or from FillDocuments. ArapDataSet supplies that table
' only when none is held yet. The filter is cleared once the fill is done, and closing the form by
' any path calls EnableMenus.
Partial Public Class FrmAttach
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAttach))
        Me.LblAccount = New System.Windows.Forms.Label
        Me.txtDebitAmount = New System.Windows.Forms.TextBox
        Me.flxArap = New AxMSFlexGridLib.AxMSFlexGrid
        Me.LblAccountname = New System.Windows.Forms.Label
        Me.LblReceiptPayment = New System.Windows.Forms.Label
        Me.LblAmt = New System.Windows.Forms.Label
        Me.txtCreditAmount = New System.Windows.Forms.TextBox
        Me.lblTotDebitBal = New System.Windows.Forms.Label
        Me.lblTotCreditBal = New System.Windows.Forms.Label
        Me.txtTotDebitBal = New System.Windows.Forms.TextBox
        Me.txtTotCreditBal = New System.Windows.Forms.TextBox
        Me.txtTotalAdjustCredits = New System.Windows.Forms.TextBox
        Me.txtTotalAdjustDebits = New System.Windows.Forms.TextBox
        Me.txtTotAdjustableAmt = New System.Windows.Forms.TextBox
        Me.txtAdjustedAmt = New System.Windows.Forms.TextBox
        Me.txtTotBalanceAmt = New System.Windows.Forms.TextBox
        Me.lblTotalsdr = New System.Windows.Forms.Label
        Me.lblTotAdjustedAmt = New System.Windows.Forms.Label
        Me.lblTotDebitAmt = New System.Windows.Forms.Label
        Me.lblAdjustableAmt = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.CmdClose = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdOK = New System.Windows.Forms.Button
        Me.lblTotalscr = New System.Windows.Forms.Label
        Me.LblBankDetails = New System.Windows.Forms.Label
        CType(Me.flxArap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'LblAccount
        '
        Me.LblAccount.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAccount.Location = New System.Drawing.Point(8, 8)
        Me.LblAccount.Name = "LblAccount"
        Me.LblAccount.Size = New System.Drawing.Size(112, 16)
        Me.LblAccount.TabIndex = 0
        Me.LblAccount.Text = "Account Name :"
        '
        'txtDebitAmount
        '
        Me.txtDebitAmount.Location = New System.Drawing.Point(200, 96)
        Me.txtDebitAmount.Name = "txtDebitAmount"
        Me.txtDebitAmount.Size = New System.Drawing.Size(104, 20)
        Me.txtDebitAmount.TabIndex = 2
        Me.txtDebitAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'flxArap
        '
        Me.flxArap.Location = New System.Drawing.Point(8, 30)
        Me.flxArap.Name = "flxArap"
        Me.flxArap.OcxState = CType(resources.GetObject("flxArap.OcxState"), System.Windows.Forms.AxHost.State)
        Me.flxArap.Size = New System.Drawing.Size(864, 374)
        Me.flxArap.TabIndex = 3
        '
        'LblAccountname
        '
        Me.LblAccountname.AutoSize = True
        Me.LblAccountname.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAccountname.Location = New System.Drawing.Point(120, 8)
        Me.LblAccountname.Name = "LblAccountname"
        Me.LblAccountname.Size = New System.Drawing.Size(0, 17)
        Me.LblAccountname.TabIndex = 4
        '
        'LblReceiptPayment
        '
        Me.LblReceiptPayment.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblReceiptPayment.Location = New System.Drawing.Point(656, 8)
        Me.LblReceiptPayment.Name = "LblReceiptPayment"
        Me.LblReceiptPayment.Size = New System.Drawing.Size(64, 16)
        Me.LblReceiptPayment.TabIndex = 5
        Me.LblReceiptPayment.Text = "Amount :"
        '
        'LblAmt
        '
        Me.LblAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAmt.Location = New System.Drawing.Point(720, 8)
        Me.LblAmt.Name = "LblAmt"
        Me.LblAmt.Size = New System.Drawing.Size(144, 16)
        Me.LblAmt.TabIndex = 6
        Me.LblAmt.Text = "4654645564"
        Me.LblAmt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCreditAmount
        '
        Me.txtCreditAmount.Location = New System.Drawing.Point(328, 104)
        Me.txtCreditAmount.Name = "txtCreditAmount"
        Me.txtCreditAmount.Size = New System.Drawing.Size(104, 20)
        Me.txtCreditAmount.TabIndex = 9
        Me.txtCreditAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTotDebitBal
        '
        Me.lblTotDebitBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotDebitBal.Location = New System.Drawing.Point(13, 416)
        Me.lblTotDebitBal.Name = "lblTotDebitBal"
        Me.lblTotDebitBal.Size = New System.Drawing.Size(136, 16)
        Me.lblTotDebitBal.TabIndex = 10
        Me.lblTotDebitBal.Text = "UnAdjusted Debit"
        '
        'lblTotCreditBal
        '
        Me.lblTotCreditBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotCreditBal.Location = New System.Drawing.Point(12, 440)
        Me.lblTotCreditBal.Name = "lblTotCreditBal"
        Me.lblTotCreditBal.Size = New System.Drawing.Size(144, 16)
        Me.lblTotCreditBal.TabIndex = 11
        Me.lblTotCreditBal.Text = "UnAdjusted Credit"
        '
        'txtTotDebitBal
        '
        Me.txtTotDebitBal.Enabled = False
        Me.txtTotDebitBal.Location = New System.Drawing.Point(156, 416)
        Me.txtTotDebitBal.Name = "txtTotDebitBal"
        Me.txtTotDebitBal.Size = New System.Drawing.Size(136, 20)
        Me.txtTotDebitBal.TabIndex = 12
        '
        'txtTotCreditBal
        '
        Me.txtTotCreditBal.Enabled = False
        Me.txtTotCreditBal.Location = New System.Drawing.Point(156, 440)
        Me.txtTotCreditBal.Name = "txtTotCreditBal"
        Me.txtTotCreditBal.Size = New System.Drawing.Size(136, 20)
        Me.txtTotCreditBal.TabIndex = 13
        '
        'txtTotalAdjustCredits
        '
        Me.txtTotalAdjustCredits.Enabled = False
        Me.txtTotalAdjustCredits.Location = New System.Drawing.Point(736, 416)
        Me.txtTotalAdjustCredits.Name = "txtTotalAdjustCredits"
        Me.txtTotalAdjustCredits.Size = New System.Drawing.Size(136, 20)
        Me.txtTotalAdjustCredits.TabIndex = 14
        '
        'txtTotalAdjustDebits
        '
        Me.txtTotalAdjustDebits.Enabled = False
        Me.txtTotalAdjustDebits.Location = New System.Drawing.Point(480, 416)
        Me.txtTotalAdjustDebits.Name = "txtTotalAdjustDebits"
        Me.txtTotalAdjustDebits.Size = New System.Drawing.Size(136, 20)
        Me.txtTotalAdjustDebits.TabIndex = 15
        '
        'txtTotAdjustableAmt
        '
        Me.txtTotAdjustableAmt.Enabled = False
        Me.txtTotAdjustableAmt.Location = New System.Drawing.Point(552, 440)
        Me.txtTotAdjustableAmt.Name = "txtTotAdjustableAmt"
        Me.txtTotAdjustableAmt.Size = New System.Drawing.Size(96, 20)
        Me.txtTotAdjustableAmt.TabIndex = 16
        '
        'txtAdjustedAmt
        '
        Me.txtAdjustedAmt.Enabled = False
        Me.txtAdjustedAmt.Location = New System.Drawing.Point(664, 440)
        Me.txtAdjustedAmt.Name = "txtAdjustedAmt"
        Me.txtAdjustedAmt.Size = New System.Drawing.Size(96, 20)
        Me.txtAdjustedAmt.TabIndex = 17
        '
        'txtTotBalanceAmt
        '
        Me.txtTotBalanceAmt.Enabled = False
        Me.txtTotBalanceAmt.Location = New System.Drawing.Point(776, 440)
        Me.txtTotBalanceAmt.Name = "txtTotBalanceAmt"
        Me.txtTotBalanceAmt.Size = New System.Drawing.Size(96, 20)
        Me.txtTotBalanceAmt.TabIndex = 18
        '
        'lblTotalsdr
        '
        Me.lblTotalsdr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalsdr.Location = New System.Drawing.Point(376, 416)
        Me.lblTotalsdr.Name = "lblTotalsdr"
        Me.lblTotalsdr.Size = New System.Drawing.Size(96, 16)
        Me.lblTotalsdr.TabIndex = 19
        Me.lblTotalsdr.Text = "Total Adjusted Dr."
        '
        'lblTotAdjustedAmt
        '
        Me.lblTotAdjustedAmt.Font = New System.Drawing.Font("Arial Black", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotAdjustedAmt.Location = New System.Drawing.Point(648, 440)
        Me.lblTotAdjustedAmt.Name = "lblTotAdjustedAmt"
        Me.lblTotAdjustedAmt.Size = New System.Drawing.Size(8, 16)
        Me.lblTotAdjustedAmt.TabIndex = 21
        Me.lblTotAdjustedAmt.Text = "-"
        '
        'lblTotDebitAmt
        '
        Me.lblTotDebitAmt.Font = New System.Drawing.Font("Arial Black", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotDebitAmt.Location = New System.Drawing.Point(760, 440)
        Me.lblTotDebitAmt.Name = "lblTotDebitAmt"
        Me.lblTotDebitAmt.Size = New System.Drawing.Size(16, 16)
        Me.lblTotDebitAmt.TabIndex = 22
        Me.lblTotDebitAmt.Text = "="
        '
        'lblAdjustableAmt
        '
        Me.lblAdjustableAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAdjustableAmt.Location = New System.Drawing.Point(301, 440)
        Me.lblAdjustableAmt.Name = "lblAdjustableAmt"
        Me.lblAdjustableAmt.Size = New System.Drawing.Size(256, 16)
        Me.lblAdjustableAmt.TabIndex = 23
        Me.lblAdjustableAmt.Text = "Total Adjustable-Adjusted=Balance"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CmdClose)
        Me.GroupBox3.Controls.Add(Me.CmdCancel)
        Me.GroupBox3.Controls.Add(Me.CmdOK)
        Me.GroupBox3.Location = New System.Drawing.Point(320, 464)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(200, 48)
        Me.GroupBox3.TabIndex = 27
        Me.GroupBox3.TabStop = False
        '
        'CmdClose
        '
        Me.CmdClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdClose.Location = New System.Drawing.Point(96, 16)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(88, 24)
        Me.CmdClose.TabIndex = 29
        Me.CmdClose.Text = "Cl&ose"
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Location = New System.Drawing.Point(96, 16)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(88, 24)
        Me.CmdCancel.TabIndex = 28
        Me.CmdCancel.Text = "&Cancel"
        '
        'CmdOK
        '
        Me.CmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdOK.Location = New System.Drawing.Point(8, 16)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.Size = New System.Drawing.Size(88, 24)
        Me.CmdOK.TabIndex = 27
        Me.CmdOK.Text = "&Ok"
        '
        'lblTotalscr
        '
        Me.lblTotalscr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalscr.Location = New System.Drawing.Point(624, 416)
        Me.lblTotalscr.Name = "lblTotalscr"
        Me.lblTotalscr.Size = New System.Drawing.Size(100, 16)
        Me.lblTotalscr.TabIndex = 28
        Me.lblTotalscr.Text = "Total Adjusted Cr."
        '
        'LblBankDetails
        '
        Me.LblBankDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblBankDetails.Location = New System.Drawing.Point(16, 480)
        Me.LblBankDetails.Name = "LblBankDetails"
        Me.LblBankDetails.Size = New System.Drawing.Size(272, 16)
        Me.LblBankDetails.TabIndex = 29
        '
        'FrmAttach
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(880, 517)
        Me.Controls.Add(Me.txtCreditAmount)
        Me.Controls.Add(Me.txtDebitAmount)
        Me.Controls.Add(Me.txtTotBalanceAmt)
        Me.Controls.Add(Me.txtAdjustedAmt)
        Me.Controls.Add(Me.txtTotAdjustableAmt)
        Me.Controls.Add(Me.txtTotalAdjustDebits)
        Me.Controls.Add(Me.txtTotalAdjustCredits)
        Me.Controls.Add(Me.txtTotCreditBal)
        Me.Controls.Add(Me.txtTotDebitBal)
        Me.Controls.Add(Me.flxArap)
        Me.Controls.Add(Me.LblBankDetails)
        Me.Controls.Add(Me.lblTotalscr)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.lblTotDebitAmt)
        Me.Controls.Add(Me.lblTotalsdr)
        Me.Controls.Add(Me.lblTotCreditBal)
        Me.Controls.Add(Me.lblTotDebitBal)
        Me.Controls.Add(Me.LblAmt)
        Me.Controls.Add(Me.LblReceiptPayment)
        Me.Controls.Add(Me.LblAccountname)
        Me.Controls.Add(Me.LblAccount)
        Me.Controls.Add(Me.lblTotAdjustedAmt)
        Me.Controls.Add(Me.lblAdjustableAmt)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmAttach"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Invoice Attachment"
        CType(Me.flxArap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' Builds an empty DataSet with one table, Details, whose columns are all strings defaulting to
    ''' an empty string, so a new row has no null cells. Clearing the local references after the
    ''' assignment leaves the returned DataSet intact. If a column add fails, the error is shown in
    ''' a message box and the function returns Nothing.
    ''' </summary>
    Private Function ArapDataSet() As DataSet
        Dim odatData As DataTable
        Dim ds As New DataSet
        ' Tables.Add returns the new table, and because it is the only one it becomes Tables(0),
        ' which is how FrmAttach_Load and the fill and button code reach it.
        odatData = ds.Tables.Add("Details")
        Try
            With odatData.Columns
                ' Every column is String, so numbers written later, such as the 0 stored by
                ' CmdCancel_Click, are held as text and read back through conversion.
                .Add("ArapTransactID", Type.GetType("System.String"))
                odatData.Columns("ArapTransactID").DefaultValue = ""
                .Add("ArapSeqId", Type.GetType("System.String"))
                odatData.Columns("ArapSeqId").DefaultValue = ""
                .Add("TransactID", Type.GetType("System.String"))
                odatData.Columns("TransactID").DefaultValue = ""
                .Add("SeqID", Type.GetType("System.String"))
                odatData.Columns("SeqID").DefaultValue = ""
                .Add("DocID", Type.GetType("System.String"))
                odatData.Columns("DocID").DefaultValue = ""
                .Add("TranAccountID", Type.GetType("System.String"))
                odatData.Columns("TranAccountID").DefaultValue = ""
                .Add("CallArapFromAmtOrDeduc", Type.GetType("System.String"))
                odatData.Columns("CallArapFromAmtOrDeduc").DefaultValue = ""
                .Add("CallArapTrasaction", Type.GetType("System.String"))
                odatData.Columns("CallArapTrasaction").DefaultValue = ""
                .Add("Lob", Type.GetType("System.String"))
                odatData.Columns("Lob").DefaultValue = ""
                .Add("DocLobID", Type.GetType("System.String"))
                odatData.Columns("DocLobID").DefaultValue = ""
                .Add("DocumentType", Type.GetType("System.String"))
                odatData.Columns("DocumentType").DefaultValue = ""
                .Add("DocumentNo", Type.GetType("System.String"))
                odatData.Columns("DocumentNo").DefaultValue = ""
                .Add("DocumentDate", Type.GetType("System.String"))
                odatData.Columns("DocumentDate").DefaultValue = ""
                .Add("DocDueDate", Type.GetType("System.String"))
                odatData.Columns("DocDueDate").DefaultValue = ""
                .Add("DebitAmount", Type.GetType("System.String"))
                odatData.Columns("DebitAmount").DefaultValue = ""
                .Add("CreditAmount", Type.GetType("System.String"))
                odatData.Columns("CreditAmount").DefaultValue = ""
                .Add("DebitCreditAmount", Type.GetType("System.String"))
                odatData.Columns("DebitCreditAmount").DefaultValue = ""
                .Add("AdjustedAmount", Type.GetType("System.String"))
                odatData.Columns("AdjustedAmount").DefaultValue = ""
                .Add("CreditBalanceAmount", Type.GetType("System.String"))
                odatData.Columns("CreditBalanceAmount").DefaultValue = ""
                .Add("DebitBalanceAmount", Type.GetType("System.String"))
                odatData.Columns("DebitBalanceAmount").DefaultValue = ""
                .Add("Drcr", Type.GetType("System.String"))
                odatData.Columns("Drcr").DefaultValue = ""
                .Add("Drcr1", Type.GetType("System.String"))
                odatData.Columns("Drcr1").DefaultValue = ""
                .Add("Drcr2", Type.GetType("System.String"))
                odatData.Columns("Drcr2").DefaultValue = ""
                .Add("BalanceAmount", Type.GetType("System.String"))
                odatData.Columns("BalanceAmount").DefaultValue = ""
                .Add("AdjustDebitAmount", Type.GetType("System.String"))
                odatData.Columns("AdjustDebitAmount").DefaultValue = ""
                .Add("AdjustCreditAmount", Type.GetType("System.String"))
                odatData.Columns("AdjustCreditAmount").DefaultValue = ""
                .Add("Yn", Type.GetType("System.String"))
                ' Yn holds the flag copied to and from grid column 22; a value of "Y" marks a row
                ' as adjusted in the totals and in CmdCancel_Click.
                odatData.Columns("Yn").DefaultValue = ""
            End With
            ArapDataSet = ds
            odatData = Nothing
            ds = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            ' Nothing is returned here, so FrmAttach_Load sets madoArapInsertDataRs to Nothing.
            ' When ViewArap is False, the next Tables access there throws, and its Catch shows the
            ' error.
            odatData = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Calls EnableMenus with this form after it closes, whichever button or path closed it.
    ''' </summary>
    Private Sub FrmAttach_FormClosed(ByVal sender As Object, _
                                     ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' Sets the amount caption, builds the grid columns, then fills the grid from the held Details
    ''' rows or from FillDocuments according to ViewArap and the transaction mode, and finally
    ''' decides whether the entry boxes show. Every step runs inside one Try, so a failure at any
    ''' point skips the rest of the setup.
    ''' </summary>
    Private Sub FrmAttach_Load(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objAttach As New BusServices.WsAttach.WsParam
        Dim dblSelectedTotalAmount As Double
        Dim objbsMiscelleanous As BusServices.bsMiscelleanous
        Dim strBankDetails As String
        Dim StrLastChar As String

        ' The AppStarting cursor is restored to Default at the end of the Try block or in the Catch.
        Me.Cursor = Cursors.AppStarting
        objbsMiscelleanous = New BusServices.bsMiscelleanous

        Try

            ' FillFromRecordSet and CmdOK_Click later read LblAmt back as a number, so it holds
            ' plain numeric text; an AccAmount of 1500 shows as "1500.00".
            LblAmt.Text = Format$(AccAmount, "0.00")

            ' Any other value keeps the designer caption "Amount :".
            If CallArapFromAmtOrDeduc = "Amount" Then
                LblReceiptPayment.Text = "Debit Amount:"
            ElseIf CallArapFromAmtOrDeduc = "Deductions" Then
                LblReceiptPayment.Text = "Credit Amount:"
            End If
            StrLastChar = ""

            dblSelectedTotalAmount = 1

            ' Grid columns are set up first, before either ShowArapDetails or the document fill
            ' puts rows into the grid.
            MainFgColName()

            ' When ViewArap is True, the whole filter, fill and bank details branch below is
            ' skipped, and only the entry box check at the end runs after ShowArapDetails.
            If ViewArap = True Then
                VisibleControls(False)
                ShowArapDetails()
            End If

            ' An empty Details table is built only when none is held yet, after the ViewArap branch
            ' has already run.
            If madoArapInsertDataRs.Tables.Count = 0 Then madoArapInsertDataRs = ArapDataSet()

            ' The parameter is read by company, line of business and location from
            ' IbisParameters.xml, with an empty default. Upper-casing means "true" or "True" also
            ' sets the flag, and any other text, including empty, sets it to False.
            gblnSingleInvoice = UCase(objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnSingleInvoice", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"

            If ViewArap = False Then

                ' The filter keeps rows for this line of business, account, transaction and amount
                ' kind. Rows.Count counts the whole table, not the filtered view.
                If madoArapInsertDataRs.Tables(0).Rows.Count <> 0 Then
                    madoArapInsertDataRs.Tables(0).DefaultView.RowFilter = ""
                    ' The four values are joined into the filter as quoted strings, so only rows
                    ' whose stored text equals them exactly stay in the view.
                    madoArapInsertDataRs.Tables(0).DefaultView.RowFilter = "DocLobID = '" & AccLobID & "' AND TranAccountID = '" & AccountID & "' AND CallArapTrasaction ='" & CallArapTrasaction & "' AND CallArapFromAmtOrDeduc ='" & CallArapFromAmtOrDeduc & "'"

                End If

                ' With no rows, the documents are loaded through FillDocuments; otherwise the grid
                ' is refilled from the held rows by FillFromRecordSet.
                If madoArapInsertDataRs.Tables(0).Rows.Count = 0 Then

                    FillDocuments()
                Else

                    FillFromRecordSet()

                End If

                ' The filter is cleared so later readers of the default view see every row again.
                madoArapInsertDataRs.Tables(0).DefaultView.RowFilter = ""
                Dim oForm As Form
                oForm = Me.ParentForm
                VisibleControls(True)
                ' A grid with a single row has nothing to adjust, so it is disabled.
                If flxArap.Rows = 1 Then
                    flxArap.Enabled = False
                Else
                    flxArap.Enabled = True
                    ' Column 22 is the Yn flag column, so the grid's current column starts on the
                    ' flag cell of its current row.
                    flxArap.Col = 22
                End If
                oForm = Nothing

                If CallArapTrasaction = "View" Then

                    ' View mode hides the editing controls and the amount caption but re-enables
                    ' the grid, even when it has only one row.
                    VisibleControls(False)
                    flxArap.Enabled = True
                    LblAmt.Visible = False
                    LblReceiptPayment.Visible = False
                End If

                If CallArapTrasaction = "IN" Then
                    ' The bank text comes from GetBankDetails for InvDocId, with objAttach passed
                    ' as its parameter object; this call runs only in IN mode.
                    strBankDetails = objbsAttach.GetBankDetails(InvDocId, objAttach)
                    ' Drops the last character of the bank text, which is kept in StrLastChar, so
                    ' "ABC;" shows "ABC". For an empty string the IIf gives a length of 1, so Mid
                    ' takes zero characters and the label stays empty rather than Mid getting a
                    ' negative length.
                    LblBankDetails.Text = Mid(strBankDetails, 1, IIf(Len(strBankDetails) = 0, 1, Len(strBankDetails)) - 1)
                    If Len(strBankDetails) > 0 Then
                        StrLastChar = strBankDetails.Substring(strBankDetails.Length - 1, 1)
                    End If
                    ' Only non-empty bank text resizes and moves the grid and shows the label.
                    If strBankDetails <> "" Then
                        ' Integer division gives a height of 205 and a top of 54, against the
                        ' designer's 374 and 30, so the grid becomes shorter and sits lower.
                        flxArap.Height = 3075 \ 15
                        flxArap.Top = 810 \ 15
                        LblBankDetails.Visible = True
                    End If

                End If

            End If

            ' Runs for both ViewArap cases. The entry boxes appear only when the OK button is
            ' visible and the grid has more than one row.
            If CmdOK.Visible = True And flxArap.Rows > 1 Then
                txtCreditAmount.Visible = True
                txtDebitAmount.Visible = True
            Else
                txtCreditAmount.Visible = False
                txtDebitAmount.Visible = False
            End If

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' The Catch resets the cursor and shows the message without rethrowing, so the form
            ' still opens with whatever setup finished before the error.
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Exit Sub
        End Try
    End Sub

End Class
