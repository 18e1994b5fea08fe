''' <summary>
''' Purchase returns: the billing dialog's part. A return is posted as a debit note on the supplier
''' (SndDocument DBNT, sub type PR, or PQ for a return request), its lines (SndDocDetail) and its
''' elements; a return (not a request) takes its quantities out of stock.
''' </summary>
Partial Public Class bsPurchaseReturn

    ''' <summary>
    ''' The result is always a message string: the generated number on success, or text starting
    ''' with "ERR: " on failure, never an exception.
    ''' </summary>
    Public Function InsertData(ByVal dsDocData As DataSet, ByVal objReturn As WsPurchaseReturn.ObjPurchaseReturn, ByVal objLogin As WsPurchaseReturn.fnaLoginInfoPurReturn, ByVal strMode As String, _
                               ByVal dsTax As DataSet, ByVal dsProdTax As DataSet, ByVal dsProdWiseTax As DataSet, ByVal strCurrency As String, ByVal strExchangeRate As String) As String
        Return Post(dsDocData, objReturn, objLogin, dsTax, dsProdTax, dsProdWiseTax, False)
    End Function

    ''' <summary>
    ''' A request is posted as a debit note of sub type PQ that takes nothing out of stock;
    ''' SaveReturn records it awaiting approval.
    ''' </summary>
    Public Function InsertRequestData(ByVal dsDocData As DataSet, ByVal objReturn As WsPurchaseReturn.ObjPurchaseReturn, ByVal objLogin As WsPurchaseReturn.fnaLoginInfoPurReturn, ByVal strMode As String, _
                               ByVal dsTax As DataSet, ByVal dsProdTax As DataSet, ByVal dsProdWiseTax As DataSet, ByVal strCurrency As String, ByVal strExchangeRate As String) As String
        Return Post(dsDocData, objReturn, objLogin, dsTax, dsProdTax, dsProdWiseTax, True)
    End Function

    Private Function Post(ByVal dsDocData As DataSet, ByVal objReturn As WsPurchaseReturn.ObjPurchaseReturn, ByVal objLogin As WsPurchaseReturn.fnaLoginInfoPurReturn, _
                          ByVal dsTax As DataSet, ByVal dsProdTax As DataSet, ByVal dsProdWiseTax As DataSet, ByVal blnRequest As Boolean) As String
        Try
            Dim strDocNo As String = ""
            ' DBNTVALUE is the debit note's amount when it is non-zero; otherwise the return value
            ' stands in.
            Dim dblAmt As Double = If(objReturn.DBNTVALUE <> 0, objReturn.DBNTVALUE, objReturn.PURRETVALUE)
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    ' An unset document date (Date.MinValue) falls back to the login date.
                    Dim dtDate As Date = If(objReturn.DOC_DATE = Date.MinValue, bsBilling.LoginDate(objLogin.LogDate), objReturn.DOC_DATE)
                    ' NewDocument fills strDocNo by reference; that number is what the final
                    ' message shows.
                    Dim strDocId As String = bsBilling.NewDocument(cn, objLogin.CompCode, objLogin.LocCode, objLogin.LOB, "DBNT", If(blnRequest, "PQ", "PR"), _
                        dtDate, objReturn.ACC_ID, dblAmt, objReturn.REF_NO, objReturn.REMARKS, objLogin.UserId, strDocNo)
                    If dsDocData IsNot Nothing AndAlso dsDocData.Tables.Count > 0 Then
                        Dim intLine As Integer = 0
                        For Each dr As DataRow In dsDocData.Tables(0).Rows
                            ' Rows with no product are skipped and do not use up a line number, so
                            ' LINE_NO runs 1, 2, 3 over the rows kept.
                            If Not dr.Table.Columns.Contains("PROD_ID") OrElse IsDBNull(dr("PROD_ID")) OrElse CStr(dr("PROD_ID")) = "" Then Continue For
                            intLine += 1
                            Dim strBatch As String = If(dr.Table.Columns.Contains("BATCH_ID"), dr("BATCH_ID").ToString, "")
                            Dim dblQty As Double = If(dr.Table.Columns.Contains("QTY"), Val(dr("QTY").ToString), 0)
                            Dim dblFree As Double = If(dr.Table.Columns.Contains("FREE_QTY"), Val(dr("FREE_QTY").ToString), 0)
                            Dim dblRate As Double = If(dr.Table.Columns.Contains("Price"), Val(dr("Price").ToString), 0)
                            Dim dblTax As Double = If(dr.Table.Columns.Contains("TAX_RATE"), Val(dr("TAX_RATE").ToString), 0)
                            ' Free goods are not charged: quantity 10 at rate 12.5 gives AMOUNT
                            ' 125 whatever FREE_QTY holds.
                            Db.Execute(cn, "INSERT INTO SndDocDetail (DOC_ID, LINE_NO, PROD_ID, BATCH_ID, QTY, FREE_QTY, RATE, DISC_PER, TAX_PER, AMOUNT) VALUES (?, ?, ?, ?, ?, ?, ?, 0, ?, ?)", _
                                strDocId, intLine, dr("PROD_ID"), strBatch, dblQty, dblFree, dblRate, dblTax, Math.Round(dblQty * dblRate, 2))
                            If Not blnRequest Then
                                ' A return takes paid and free goods out together, so 10 plus 2
                                ' free moves 12 out of the batch.
                                bsPackList.StockOut(cn, objLogin.CompCode, objLogin.LOB, objLogin.LocCode, strDocId, dtDate, CStr(dr("PROD_ID")), strBatch, dblQty + dblFree)
                            End If
                        Next
                    End If
                    bsBilling.SaveElements(cn, strDocId, dsTax, dsProdTax, dsProdWiseTax)
                    ' SaveReturn runs last on the same connection so that it can store the debit
                    ' note's id as the return's CN_DOC_ID.
                    SaveReturn(cn, dsDocData, objReturn, objLogin, dtDate, strDocId, blnRequest)
                    ' An exception anywhere above skips Commit, so no debit note, line, stock
                    ' movement or return is committed on its own.
                    tx.Commit()
                End Using
            End Using
            Return If(blnRequest, "Purchase Return Request No. ", "Purchase Return No. ") & strDocNo & " Generated"
        Catch ex As Exception
            Return "ERR: " & ex.Message
        End Try
    End Function

End Class
