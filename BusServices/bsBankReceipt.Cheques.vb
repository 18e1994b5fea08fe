''' <summary>The bank receipt members that the PDC master calls.</summary>
Partial Public Class bsBankReceipt

    ''' <summary>The documents of the type (BR receipts, BP payments) at the location that carry the cheque number (DOC_ID, USER_DOC_NO, DOC_DATE, CHQ_NO, CHQ_DT).</summary>
    Public Function GetChequeNo(ByVal strDocType As String, ByVal strChqNo As String, ByVal strLocId As String, ByVal strCompId As String) As DataSet
        Try
            Return Db.GetDataSet("ChequeNo", "SELECT SndDocument.DOC_ID, SndDocument.USER_DOC_NO, SndDocument.DOC_DATE, SndPayInSlipData.CHQ_NO, SndPayInSlipData.CHQ_DT " & _
                "FROM SndDocument JOIN SndPayInSlipData ON SndPayInSlipData.DOC_ID = SndDocument.DOC_ID " & _
                "WHERE SndDocument.DOC_TYPE = ? AND SndPayInSlipData.CHQ_NO = ? AND SndDocument.LOC_ID = ? AND SndDocument.COM_ID = ?", strDocType, strChqNo, strLocId, strCompId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class
