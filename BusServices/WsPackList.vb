Namespace WsPackList

    ''' <summary>Pack-list services of the billing dialog and the quick invoice.</summary>
    Partial Public Class WsPackList

        ''' <summary>The cheques attached to a pack list's order (table Cheque: CHQ_NO, CHQ_AMT from SndPDCheques).</summary>
        Public Function getChequeAmt(ByVal strDocId As String) As DataSet
            Try
                Return Db.GetDataSet("Cheque", "SELECT c.CHQ_NO, c.CHQ_AMT FROM SndPDCheques c JOIN SndPackList p ON p.SO_ID = c.DOC_ID WHERE p.PKL_ID = ?", strDocId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Posts a quick invoice: the lines of dsQuickInvoice become an invoice (SndDocument IN, sub type
        ''' QI) with its elements, and their quantities leave stock. Returns the message to show; on
        ''' failure "" with objInfo.ErrorMessage set.
        ''' </summary>
        Public Function InsertDataQuickInvoice(ByVal objInfo As fnaPackList, ByVal objLogin As fnaLoginData, ByVal dsElement As DataSet, ByVal dsTax As DataSet, ByVal dsProductTax As DataSet, _
                                               ByVal strCurrency As String, ByVal strExchangeRate As String, ByVal dsQuickInvoice As DataSet) As String
            Try
                Dim dt As DataTable = bsPackList.NewPostLines()
                If dsQuickInvoice IsNot Nothing AndAlso dsQuickInvoice.Tables.Count > 0 Then
                    For Each dr As DataRow In dsQuickInvoice.Tables(0).Rows
                        Dim strProd As String = If(dr.Table.Columns.Contains("PROD_ID"), dr("PROD_ID").ToString, "")
                        If strProd = "" Then Continue For
                        dt.Rows.Add(strProd, If(dr.Table.Columns.Contains("BATCH_ID"), dr("BATCH_ID").ToString, ""), _
                            If(dr.Table.Columns.Contains("QTY"), Val(dr("QTY").ToString), 0), If(dr.Table.Columns.Contains("FREE_QTY"), Val(dr("FREE_QTY").ToString), 0), _
                            If(dr.Table.Columns.Contains("RATE"), Val(dr("RATE").ToString), 0), If(dr.Table.Columns.Contains("DISC_PER"), Val(dr("DISC_PER").ToString), 0), _
                            If(dr.Table.Columns.Contains("TAX_PER"), Val(dr("TAX_PER").ToString), 0))
                    Next
                End If
                Return bsPackList.PostDocument(objInfo, objLogin, "IN", "QI", objInfo.StrPklCustID, "", dt, dsElement, dsTax, dsProductTax)
            Catch ex As Exception
                objInfo.ErrorMessage = ex.Message
                Return ""
            End Try
        End Function

    End Class

End Namespace
