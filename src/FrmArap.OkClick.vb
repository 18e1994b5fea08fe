Imports System.Data.SqlClient

Partial Public Class FrmArap
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates the form, copies the grid amounts into madoArapInsertDataRs, and posts "IN"
    ''' transactions through bsARAP. For "BR" with a discount flag it totals the discounts, then
    ''' copies the grid into dstARAP and closes. Every posting call is checked with ShowMsgErr, and
    ''' a non-empty ErrorMessage ends the handler with the form still open.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            Dim objARAP As New BusServices.bsARAP
            Dim objMiscellenous As New BusServices.bsMiscelleanous
            Dim IsDirectClearance As Boolean
            Dim iCount As Long
            Dim strFilterString As String
            Dim fnaLogParamObj As New BusServices.WSArap.fnaLog
            Dim ARAPParamObj As New BusServices.WSArap.ARAP
            Dim i As Integer
            Dim blnOk As Boolean
            ' These are Double, so each value from Val keeps its fractional part when assigned.
            Dim lnv_ChequePendingAmt As Double
            Dim lnv_CashDiscount As Double
            Dim mLintCount As Double
            ' Nothing is reset, posted or copied unless ValidateForm returns True.
            blnOk = ValidateForm()
            If blnOk = True Then
                ' The totals boxes are cleared before posting, so they show zero from here until
                ' the form closes.
                txtTotDebitBal.Text = 0
                txtTotCreditBal.Text = 0
                txtAdjustedAmt.Text = 0
                txtTotAdjustableAmt.Text = 0
                txtTotBalanceAmt.Text = 0
                madoArapInsertDataRs = ArapDataSet()
                '1.The Data from grid have to be inserted in madoArapInsertDataRs
                strFilterString = "DocLobID = '" & AccLobID & "' AND TranAccountID = '" & AccountId & "' " & _
                 "AND CallArapTrasaction ='" & CallArapTrasaction & "' AND CallArapFromAmtOrDeduc ='" & CallArapFromAmtOrDeduc & "'"
                'If Data Is Not Present In madoArapInsertDataRs,Bcoz That LOBID Have To Be Opened First Time
                If madoArapInsertDataRs.Tables("Details").Rows.Count > 0 Then
                    ' Details row n takes its adjusting debit (column 20), adjusting credit
                    ' (column 21) and yn (column 22) from grid row n. Blank or non-numeric cells
                    ' become 0 because Val returns 0 for them.
                    For iCount = 1 To madoArapInsertDataRs.Tables("Details").Rows.Count
                        madoArapInsertDataRs.Tables("Details").Rows(iCount - 1)("adjustdebitamount") = IIf(Val(Trim(flxArap.TextMatrix(iCount, 20))) = 0, 0, Val(flxArap.TextMatrix(iCount, 20)))
                        madoArapInsertDataRs.Tables("Details").Rows(iCount - 1)("AdjustDebitAmount") = IIf(Val(Trim(flxArap.TextMatrix(iCount, 20))) = 0, 0, Val(flxArap.TextMatrix(iCount, 20)))
                        madoArapInsertDataRs.Tables("Details").Rows(iCount - 1)("AdjustCreditAmount") = IIf(Val(Trim(flxArap.TextMatrix(iCount, 21))) = 0, 0, Val(flxArap.TextMatrix(iCount, 21)))
                        madoArapInsertDataRs.Tables("Details").Rows(iCount - 1)("Yn") = flxArap.TextMatrix(iCount, 22)
                    Next iCount
                Else
                    ' When Details has no rows, UpdateArapDataIntoRs fills it instead of the loop
                    ' above.
                    UpdateArapDataIntoRs()
                End If

                ' Session globals and the lblAmt total travel in this object to every bsARAP call
                ' made below.
                With fnaLogParamObj
                    .CompCode = gStrCompCode
                    .LOB = gStrLOBCode
                    .LocCode = gStrLocCode
                    .LogDate = gStrLoginDate
                    .LogYear = gStrLOBYear
                    .UserId = gstrUserId
                    .CallArapTrasaction = CallArapTrasaction
                    .TotalAmount = Val(Replace(lblAmt.Text, ",", ""))
                End With
                ' Reads the "gblnDirectClearance" entry for the current company, LOB and location
                ' from IbisParameters.xml in gstrFilePath_IbisParameter. The result is handed to
                ' AdjustInvoice.
                IsDirectClearance = UCase(objMiscellenous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnDirectClearance", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
                If CallArapTrasaction = "IN" Then
                    ' Sums adjusting debits (column 20) and adjusting credits (column 21) over all
                    ' documents. For example, debits of 300 and 200 with a credit of 100 give 500
                    ' and 100.
                    For i = 1 To flxArap.Rows - 1
                        If Val(Trim(flxArap.TextMatrix(i, 20))) <> 0 Then
                            lnv_ChequePendingAmt = Val(Replace(flxArap.TextMatrix(i, 20), ",", "")) + lnv_ChequePendingAmt
                        End If
                        If Val(Trim(flxArap.TextMatrix(i, 21))) <> 0 Then
                            mLintCount = Val(Replace(flxArap.TextMatrix(i, 21), ",", "")) + mLintCount
                        End If
                    Next i

                    If strBCDD <> "D" Then
                        If strBCDD <> "" Then
                            ' The net is lblAmt plus the debit sum minus the credit sum: 1000 +
                            ' 500 - 100 = 1400, which is positive, so AdjustInvoice receives 1400.
                            ' A net of exactly 0 ends the handler with nothing posted and the form
                            ' open. A negative net makes no posting call and carries on.
                            If CDbl(lblAmt.Text) + lnv_ChequePendingAmt - mLintCount > 0 Or strBCDD = "D" Then 'Thsi change is in case of Non-Payment Adjust Of Inward RCpt
                                objARAP.AdjustInvoice(InvDocId, CDbl(lblAmt.Text) + (lnv_ChequePendingAmt - mLintCount), IsDirectClearance, fnaLogParamObj, ARAPParamObj)
                                ' True means the service set ErrorMessage. Leaving here keeps the
                                ' form open with the grid unchanged.
                                If ShowMsgErr(ARAPParamObj, True) = True Then
                                    Exit Sub
                                End If
                            ElseIf CDbl(lblAmt.Text) + lnv_ChequePendingAmt - mLintCount = 0 Then
                                Exit Sub
                            End If
                        Else
                            ' Posts the whole lblAmt as an unmatched "Amount" for "IN", carrying
                            ' the grid-derived Details rows.
                            objARAP.InsertUnadjustedMatch(AccLobID, AccountId, "Amount", "IN", InvDocId, InvDocDate, CDbl(lblAmt.Text), madoArapInsertDataRs, "", _
                                                          fnaLogParamObj, ARAPParamObj)
                            If ShowMsgErr(ARAPParamObj, True) = True Then
                                Exit Sub
                            End If
                        End If

                    Else
                        objARAP.AdjustInvoice(InvDocId, 0, IsDirectClearance, fnaLogParamObj, ARAPParamObj)
                        If ShowMsgErr(ARAPParamObj, True) = True Then
                            Exit Sub
                        End If
                    End If
                End If

                ' Column 28 holds each document's cash discount, which ConvertGridToDataset also
                ' stores as Discount.
                If (gblnCashDiscountForARAP = True Or gblnCashDiscPerForARAP = True) And CallArapTrasaction = "BR" Then
                    For i = 1 To flxArap.Rows - 1
                        If Val(flxArap.TextMatrix(i, 28)) <> 0 Then
                            lnv_CashDiscount = lnv_CashDiscount + Val(flxArap.TextMatrix(i, 28))
                        End If
                    Next i

                    If mdblFinalARAPAmount <> 0 Then
                        ' Format returns text such as "1025.00", which is converted back to Double
                        ' on assignment to mdblFinalARAPAmount.
                        mdblFinalARAPAmount = Format(CDbl(Replace(lblAmt.Text, ",", "")) + lnv_CashDiscount, "0.00")
                        mdblCashDiscount = lnv_CashDiscount
                    Else
                        mdblCashDiscount = lnv_CashDiscount
                        mdblFinalARAPAmount = Format(CDbl(Replace(lblAmt.Text, ",", "")) + lnv_CashDiscount, "0.00")
                    End If
                    ' dstARAP is rebuilt from the grid before the form closes, so the discount and
                    ' interest rows reflect the final edits.
                    ConvertGridToDataset()
                    Me.Close()
                Else
                    ' Without discount totalling, the final amount is just lblAmt with commas
                    ' removed and rounded to two decimals.
                    mdblFinalARAPAmount = Format(CDbl(Replace(lblAmt.Text, ",", "")) + 0, "0.00")
                    ' For "IN", dstARAP is left as it was, because posting already happened above.
                    If CallArapTrasaction <> "IN" Then
                        ConvertGridToDataset()
                    End If
                    Me.Close()
                End If
                ' Me.Close does not stop the handler, so this still runs after either branch: any
                ' ErrorMessage is shown, then Close is called again.
                ShowMsgErr(ARAPParamObj, True)
                Me.Close()
            End If
            Exit Sub
        Catch ex As Exception
            ' Any exception from posting or from ConvertGridToDataset is shown here and the form
            ' stays open.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    'Purpose Return True if Error in Updation.
    Private Function ShowMsgErr(ByVal WsArapParam As BusServices.WSArap.ARAP, ByVal IsForError As Boolean) As Boolean
        If IsForError = True Then
            If Trim(WsArapParam.ErrorMessage) <> "" Then
                MsgBox(WsArapParam.ErrorMessage, MsgBoxStyle.Information, "MESSAGE")
                Return True
            End If
        Else
            If Trim(WsArapParam.Message) <> "" Then
                MsgBox(WsArapParam.Message, MsgBoxStyle.Information, "MESSAGE")
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Creates dstARAP with empty "ARAP" and "DBInterest" tables. It must run before
    ''' ConvertGridToDataset, which reads Tables(0) and Tables("DBInterest").
    ''' </summary>
    Private Sub GetDataSet()
        Try
            If dstARAP Is Nothing Then
                dstARAP = New DataSet
            End If
            ' Once any table exists, the schema and its rows are kept as they are, so repeated
            ' calls do not clear matched data.
            If dstARAP.Tables.Count <> 0 Then Exit Sub
            Dim tbl As DataTable
            Dim tbl1 As DataTable
            tbl = dstARAP.Tables.Add("ARAP")
            tbl1 = dstARAP.Tables.Add("DBInterest")
            ' String columns default to "" and amounts to 0, so rows made with NewRow have no
            ' DBNull in these columns. Dates are kept as grid text.
            With tbl
                .Columns.Add("ArapTransactID", System.Type.GetType("System.String"))
                .Columns("ArapTransactID").DefaultValue = ""
                .Columns.Add("ArapSeqID", System.Type.GetType("System.String"))
                .Columns("ArapSeqID").DefaultValue = ""
                .Columns.Add("TransactID", System.Type.GetType("System.String"))
                .Columns("TransactID").DefaultValue = ""
                .Columns.Add("SEQID", System.Type.GetType("System.String"))
                ' "SeqID" finds the "SEQID" column because DataColumnCollection name lookup
                ' ignores case.
                .Columns("SeqID").DefaultValue = ""
                .Columns.Add("DocID", System.Type.GetType("System.String"))
                .Columns("DocID").DefaultValue = ""
                .Columns.Add("TranAccountID", System.Type.GetType("System.String"))
                .Columns("TranAccountID").DefaultValue = ""
                .Columns.Add("Lob", System.Type.GetType("System.String"))
                .Columns("Lob").DefaultValue = ""
                .Columns.Add("DocLobID", System.Type.GetType("System.String"))
                .Columns("DocLobID").DefaultValue = ""
                .Columns.Add("DocumentType", System.Type.GetType("System.String"))
                .Columns("DocumentType").DefaultValue = ""
                .Columns.Add("DocumentDate", System.Type.GetType("System.String"))
                .Columns("DocumentDate").DefaultValue = ""
                .Columns.Add("DocDueDate", System.Type.GetType("System.String"))
                .Columns("DocDueDate").DefaultValue = ""
                .Columns.Add("DocumentNo", System.Type.GetType("System.String"))
                .Columns("DocumentNo").DefaultValue = ""
                .Columns.Add("User_Doc_No", System.Type.GetType("System.String"))
                .Columns("User_Doc_No").DefaultValue = ""
                .Columns.Add("DebitAmount", System.Type.GetType("System.Double"))
                .Columns("DebitAmount").DefaultValue = 0
                .Columns.Add("CreditAmount", System.Type.GetType("System.Double"))
                .Columns("CreditAmount").DefaultValue = 0
                .Columns.Add("AdjustedAmount", System.Type.GetType("System.Double"))
                .Columns("AdjustedAmount").DefaultValue = 0
                .Columns.Add("AdjustDebitAmount", System.Type.GetType("System.Double"))
                .Columns("AdjustDebitAmount").DefaultValue = 0
                .Columns.Add("AdjustCreditAmount", System.Type.GetType("System.Double"))
                .Columns("AdjustCreditAmount").DefaultValue = 0
                .Columns.Add("Discount", System.Type.GetType("System.Double"))
                .Columns("Discount").DefaultValue = 0
                .Columns.Add("yn", System.Type.GetType("System.String"))
                .Columns("yn").DefaultValue = ""
                .Columns.Add("DrCr", System.Type.GetType("System.String"))
                .Columns("DrCr").DefaultValue = ""
                .Columns.Add("DrCr1", System.Type.GetType("System.String"))
                .Columns("DrCr1").DefaultValue = ""
                .Columns.Add("DrCr2", System.Type.GetType("System.String"))
                .Columns("DrCr2").DefaultValue = ""
                .Columns.Add("DebitDummy", System.Type.GetType("System.String"))
                .Columns("DebitDummy").DefaultValue = ""
                .Columns.Add("CreditDummy", System.Type.GetType("System.String"))
                .Columns("CreditDummy").DefaultValue = ""
                .Columns.Add("ArapCreditAmt", System.Type.GetType("System.Double"))
                .Columns("ArapCreditAmt").DefaultValue = 0
                .Columns.Add("ArapDebitAmt", System.Type.GetType("System.Double"))
                .Columns("ArapDebitAmt").DefaultValue = 0
                .Columns.Add("doc_sub_type", System.Type.GetType("System.String"))
                .Columns("doc_sub_type").DefaultValue = ""
                .Columns.Add("BalanceAmount", System.Type.GetType("System.Double"))
                .Columns("BalanceAmount").DefaultValue = 0
                .Columns.Add("DiscPer", System.Type.GetType("System.Double"))
                .Columns("DiscPer").DefaultValue = 0
            End With
            ' One row per overdue document, with the day count and interest text kept as strings.
            With tbl1.Columns
                .Add("DocID", System.Type.GetType("System.String"))
                tbl1.Columns("DocID").DefaultValue = ""
                .Add("DocumentType", System.Type.GetType("System.String"))
                tbl1.Columns("DocumentType").DefaultValue = ""
                .Add("DocumentNo", System.Type.GetType("System.String"))
                tbl1.Columns("DocumentNo").DefaultValue = ""
                .Add("DocumentDate", System.Type.GetType("System.String"))
                tbl1.Columns("DocumentDate").DefaultValue = ""
                .Add("DocDueDate", System.Type.GetType("System.String"))
                tbl1.Columns("DocDueDate").DefaultValue = ""
                .Add("DocLobID", System.Type.GetType("System.String"))
                tbl1.Columns("DocLobID").DefaultValue = ""
                .Add("DebitAmount", System.Type.GetType("System.Double"))
                tbl1.Columns("DebitAmount").DefaultValue = 0
                .Add("CreditAmount", System.Type.GetType("System.Double"))
                tbl1.Columns("CreditAmount").DefaultValue = 0
                .Add("AdjustedAmount", System.Type.GetType("System.Double"))
                tbl1.Columns("AdjustedAmount").DefaultValue = 0
                .Add("AdjustDebitAmount", System.Type.GetType("System.Double"))
                tbl1.Columns("AdjustDebitAmount").DefaultValue = 0
                .Add("AdjustCreditAmount", System.Type.GetType("System.Double"))
                tbl1.Columns("AdjustDebitAmount").DefaultValue = 0
                .Add("OverDueDays", System.Type.GetType("System.String"))
                tbl1.Columns("AdjustDebitAmount").DefaultValue = 0
                .Add("OverDueInterest", System.Type.GetType("System.String"))
                tbl1.Columns("AdjustDebitAmount").DefaultValue = 0
            End With
        Catch ex As Exception
            ' Wraps the error with the form's type name and the failing method's name, and leaves
            ' it to the caller to show.
            Throw New ApplicationException(ex.Message & ControlChars.CrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Replaces the current AccLobID's rows in both dstARAP tables with the grid's rows. Rows for
    ''' other LOBs stay, so dstARAP builds up across LOBs.
    ''' </summary>
    Private Sub ConvertGridToDataset()
        Dim i As Integer
        Dim rowArap As DataRow
        Dim rowDB As DataRow
        Dim J As Integer

        Try
            ' Walks backwards so that RemoveAt does not shift rows that have not been visited yet.
            For i = dstARAP.Tables(0).Rows.Count - 1 To 0 Step -1
                If dstARAP.Tables(0).Rows(i).Item("DocLobID") = AccLobID Then
                    dstARAP.Tables(0).Rows.RemoveAt(i)
                End If
            Next
            For i = dstARAP.Tables("DBInterest").Rows.Count - 1 To 0 Step -1
                If dstARAP.Tables("DBInterest").Rows(i).Item("DocLobID") = AccLobID Then
                    dstARAP.Tables("DBInterest").Rows.RemoveAt(i)
                End If
            Next
            ' Grid columns used: 1 type, 2 Lob, 3 TransactID, 4 DocID, 5 account, 6 DocLobID, 7
            ' number, 8 date, 9 due date, 12/13 debit/credit, 14 adjusted, 18 balance, 20/21
            ' adjusting debit/credit, 22 yn, 23/24 ARAP ids, 25/26 dummies, 27 SeqID, 28 discount,
            ' 29 DiscPer.
            For i = 1 To flxArap.Rows - 1
                rowArap = dstARAP.Tables(0).NewRow()
                With rowArap
                    .Item("ArapTransactID") = flxArap.TextMatrix(i, 23)
                    .Item("ArapSeqID") = flxArap.TextMatrix(i, 24)
                    .Item("TransactID") = flxArap.TextMatrix(i, 3)
                    .Item("SeqID") = flxArap.TextMatrix(i, 27)
                    .Item("DocID") = flxArap.TextMatrix(i, 4)
                    .Item("TranAccountID") = flxArap.TextMatrix(i, 5)
                    .Item("Lob") = flxArap.TextMatrix(i, 2)
                    .Item("DocLobID") = flxArap.TextMatrix(i, 6)
                    .Item("DocumentType") = flxArap.TextMatrix(i, 1)
                    .Item("DocumentDate") = flxArap.TextMatrix(i, 8)
                    ' GetDataSet creates no due_date column, so this copy only happens on a
                    ' dstARAP whose schema already has one.
                    If Not IsNothing(dstARAP.Tables(0).Columns("due_date")) Then
                        .Item("Due_Date") = flxArap.TextMatrix(i, 9)
                    End If
                    .Item("DocDueDate") = flxArap.TextMatrix(i, 9)
                    .Item("DocumentNo") = flxArap.TextMatrix(i, 7)
                    ' Commas are stripped because Val stops at the first one. "1,250.00" gives
                    ' 1250 here, but would give 1 without the Replace.
                    .Item("DebitAmount") = Val(Replace(flxArap.TextMatrix(i, 12), ",", ""))
                    .Item("CreditAmount") = Val(Replace(flxArap.TextMatrix(i, 13), ",", ""))
                    .Item("AdjustedAmount") = Val(Replace(flxArap.TextMatrix(i, 14), ",", ""))
                    ' The stored adjusting debit includes the discount: column 20 = 950 and column
                    ' 28 = 50 give 1000, while Discount keeps the 50 separately.
                    If Val(flxArap.TextMatrix(i, 28)) <> 0 Then
                        .Item("AdjustDebitAmount") = Val(Replace(flxArap.TextMatrix(i, 20), ",", "")) + Val(flxArap.TextMatrix(i, 28))
                    Else
                        .Item("AdjustDebitAmount") = Val(Replace(flxArap.TextMatrix(i, 20), ",", ""))
                    End If
                    .Item("AdjustCreditAmount") = Val(Replace(flxArap.TextMatrix(i, 21), ",", ""))
                    .Item("Discount") = Val(Replace(flxArap.TextMatrix(i, 28), ",", ""))
                    .Item("yn") = flxArap.TextMatrix(i, 22)
                    .Item("DrCr") = flxArap.TextMatrix(i, 17)
                    .Item("DrCr1") = flxArap.TextMatrix(i, 19)
                    .Item("DrCr2") = flxArap.TextMatrix(i, 11)
                    ' These are string columns, so the numeric Val result is stored as text.
                    .Item("DebitDummy") = Val(Replace(flxArap.TextMatrix(i, 25), ",", ""))
                    .Item("CreditDummy") = Val(Replace(flxArap.TextMatrix(i, 26), ",", ""))
                    .Item("BalanceAmount") = Val(Replace(flxArap.TextMatrix(i, 18), ",", ""))
                    .Item("DiscPer") = Val(Replace(flxArap.TextMatrix(i, 29), ",", ""))
                    dstARAP.Tables(0).Rows.Add(rowArap)
                End With
            Next i
            ' A DBInterest row is kept only for documents with yn "Y", a non-empty due date and a
            ' positive overdue day count.
            For J = 1 To flxArap.Rows - 1
                rowDB = dstARAP.Tables("DBInterest").NewRow()
                If flxArap.TextMatrix(J, 22) = "Y" Then
                    With rowDB
                        .Item("DocID") = flxArap.TextMatrix(J, 4)
                        .Item("DocumentType") = flxArap.TextMatrix(J, 1)
                        .Item("DocumentNo") = flxArap.TextMatrix(J, 7)
                        .Item("DocumentDate") = flxArap.TextMatrix(J, 8)
                        .Item("DocDueDate") = flxArap.TextMatrix(J, 9)
                        .Item("DocLobID") = flxArap.TextMatrix(J, 6)
                        .Item("DebitAmount") = Val(Replace(flxArap.TextMatrix(J, 12), ",", ""))
                        .Item("CreditAmount") = Val(Replace(flxArap.TextMatrix(J, 13), ",", ""))
                        .Item("AdjustedAmount") = Val(Replace(flxArap.TextMatrix(J, 14), ",", ""))
                        If Val(flxArap.TextMatrix(J, 28)) <> 0 Then
                            .Item("AdjustDebitAmount") = Val(Replace(flxArap.TextMatrix(J, 20), ",", "")) + Val(flxArap.TextMatrix(J, 28))
                        Else
                            .Item("AdjustDebitAmount") = Val(Replace(flxArap.TextMatrix(J, 20), ",", ""))
                        End If
                        .Item("AdjustCreditAmount") = Val(Replace(flxArap.TextMatrix(J, 21), ",", ""))
                        If flxArap.TextMatrix(J, 9) <> "" Then
                            If UCase(gstrIntDBNTOnChqDt) = "TRUE" Then
                                ' Counts whole days from the due date to the cheque date. A due
                                ' date 15 days before the cheque date gives 15, and the row is
                                ' added. A due date on or after the end date gives 0 or less, and
                                ' the row is dropped.
                                .Item("OverDueDays") = DateDiff(DateInterval.Day, CDate(.Item("DocDueDate")), ReceiptCheqDate)
                            Else
                                .Item("OverDueDays") = DateDiff(DateInterval.Day, CDate(.Item("DocDueDate")), gStrLoginDate)
                            End If
                            ' The same form-level OverDueDays text goes into every row, whatever
                            ' that row's day count is.
                            .Item("OverDueInterest") = OverDueDays
                            ' OverDueDays is a string column, so the comparison converts it to a
                            ' number first.
                            If .Item("OverDueDays") > 0 Then
                                dstARAP.Tables("DBInterest").Rows.Add(rowDB)
                            End If
                        End If
                    End With
                End If
            Next J
        Catch ex As Exception
            ' Errors are wrapped the same way as in GetDataSet and passed up to cmdOK_Click's
            ' handler.
            Throw New ApplicationException(ex.Message & ControlChars.CrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Warns when the discount exceeds the adjusting debit (column 20) of the grid's current row.
    ''' It only warns: the value stays and focus moves on.
    ''' </summary>
    Private Sub txtCashDiscount_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCashDiscount.Validated
        Try
            If Val(txtCashDiscount.Text) > Val(flxArap.TextMatrix(flxArap.Row, 20)) Then
                MsgBox("Cash Discount should not be greater Adjusting Debit Amount.", MsgBoxStyle.Information, "Message")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

End Class
