''' <summary>Credit/debit note helpers the billing dialog calls.</summary>
Partial Public Class bsCDMiscelleanous

    ''' <summary>The prefix shown before a document number: the location id and a slash ("HDOF/").</summary>
    Public Function ConcatinateToDocNo(ByVal strLocId As String, ByVal strLobId As String, ByVal strCompId As String) As String
        Return strLocId & "/"
    End Function

    ''' <summary>
    ''' A customer's invoices (table Invoice: DOC_ID, DOC_NO, DOC_DATE, DOC_AMT from SndDocument type
    ''' IN) and its tax base (table TaxElement: ACC_ID, TAX_BASE from SndAccounts).
    ''' </summary>
    Public Function OpenData(ByVal strLocId As String, ByVal strLobId As String, ByVal strCompId As String, ByVal strYear As String, ByVal strAccId As String) As DataSet
        Try
            Dim ds As DataSet = Db.GetDataSet("Invoice", "SELECT DOC_ID, DOC_NO, DOC_DATE, DOC_AMT FROM SndDocument WHERE DOC_TYPE = 'IN' AND LOC_ID = ? AND COM_ID = ? AND ACC_ID = ? ORDER BY DOC_NO", strLocId, strCompId, strAccId)
            Db.Fill(ds, "TaxElement", "SELECT ACC_ID, IFNULL(TAX_BASE, '') AS TAX_BASE FROM SndAccounts WHERE ACC_ID = ?", strAccId)
            Return ds
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class
