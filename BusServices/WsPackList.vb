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
        ''' the header's SUBTRANSTYPE, RT for a retail invoice, else QI) with its elements, and their
        ''' quantities leave stock. Returns the message to show; on failure "" with objInfo.ErrorMessage set.
        ''' </summary>
        Public Function InsertDataQuickInvoice(ByVal objInfo As fnaPackList, ByVal objLogin As fnaLoginData, ByVal dsElement As DataSet, ByVal dsTax As DataSet, ByVal dsProductTax As DataSet, _
                                               ByVal strCurrency As String, ByVal strExchangeRate As String, ByVal dsQuickInvoice As DataSet) As String
            Try
                Dim dt As DataTable = bsBilling.QuickInvoiceLines(dsQuickInvoice)
                Dim strSubType As String = If(objInfo.SUBTRANSTYPE, "")
                Return bsPackList.PostDocument(objInfo, objLogin, "IN", If(strSubType = "", "QI", strSubType), objInfo.StrPklCustID, "", dt, dsElement, dsTax, dsProductTax)
            Catch ex As Exception
                objInfo.ErrorMessage = ex.Message
                Return ""
            End Try
        End Function

    End Class

End Namespace
