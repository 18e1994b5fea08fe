''' <summary>Cheque clearance (FrmChqClearance): the cheques of the bank receipts and the date the bank cleared them.</summary>
Partial Public Class bsChqClearance

    ''' <summary>The location's bank books (BANKBOOK, ACC_ID, BANKCODE).</summary>
    Public Function GetBankBook(ByVal strCompId As String, ByVal strLocId As String, ByVal strBookLocId As String) As DataSet
        Try
            Return ChequeRegister.BankBooks(strCompId, strBookLocId, "%")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The cheques of the bank receipts dated between the dates, into the bank book of the code (%
    ''' all): the cleared ones when blnCleared, else those not yet cleared. Columns DOC_ID, ACC_ID,
    ''' USER_DOC_NO, doc_date, ACC_NAME, BANK, CHQ_NO, chq_dt, DOC_AMT, CLEARING_DATE.
    ''' </summary>
    Public Function GetChqDetails(ByVal strCompId As String, ByVal strLocId As String, ByVal dtmFrom As Date, ByVal dtmTo As Date, ByVal blnCleared As Boolean, ByVal strBankCode As String) As DataSet
        Try
            Return Db.GetDataSet("ChqDetails", "SELECT SndDocument.DOC_ID, SndDocument.ACC_ID, SndDocument.USER_DOC_NO, SndDocument.DOC_DATE AS doc_date, a.ACC_NAME, " & _
                "IFNULL(SndPayInSlipData.BANK_NAME, '') AS BANK, SndPayInSlipData.CHQ_NO, SndPayInSlipData.CHQ_DT AS chq_dt, SndDocument.DOC_AMT, SndPayInSlipData.CLEARING_DATE " & _
                "FROM SndDocument JOIN SndPayInSlipData ON SndPayInSlipData.DOC_ID = SndDocument.DOC_ID LEFT JOIN SndAccounts a ON a.ACC_ID = SndDocument.ACC_ID " & _
                "LEFT JOIN SndCashBank cb ON cb.ACC_ID = SndDocument.BANK_ID " & _
                "WHERE SndDocument.COM_ID = ? AND SndDocument.LOC_ID = ? AND SndDocument.DOC_TYPE = 'BR' AND date(SndDocument.DOC_DATE) BETWEEN date(?) AND date(?) " & _
                "AND (SndPayInSlipData.CLEARING_DATE IS NOT NULL) = ? AND IFNULL(cb.BANKCODE, '') LIKE ? ORDER BY SndDocument.DOC_DATE, SndDocument.DOC_NO", _
                strCompId, strLocId, dtmFrom.Date, dtmTo.Date, If(blnCleared, 1, 0), strBankCode)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class
