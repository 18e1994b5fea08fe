Namespace WSCDMiscelleanousNew

    ''' <summary>Price difference note service (FrmCRDEDetails): the products a customer was invoiced.</summary>
    Partial Public Class WSCDMiscelleanousNew

        ''' <summary>The call's time limit in milliseconds (the service runs in process: kept, not enforced).</summary>
        Public Property Timeout As Integer = 100000

        ''' <summary>
        ''' The products invoiced to the customer between the dates (table ViewDetails: PROD_NAME,
        ''' PROD_CODE, PROD_ID), one row a product.
        ''' </summary>
        Public Function ViewDetails(ByVal strLocId As String, ByVal strLobId As String, ByVal strCompId As String, ByVal strAccId As String, ByVal objFromDate As Object, ByVal objToDate As Object) As DataSet
            Try
                Dim dtFrom As Date = bsCDMiscelleanous.ToDate(objFromDate), dtTo As Date = bsCDMiscelleanous.ToDate(objToDate)
                If bsCDMiscelleanous.NoDate(dtFrom) Then dtFrom = New Date(1900, 1, 1)
                If bsCDMiscelleanous.NoDate(dtTo) Then dtTo = New Date(9999, 12, 31)
                Return Db.GetDataSet("ViewDetails", "SELECT IFNULL(P.PROD_NAME, L.PROD_ID) AS PROD_NAME, IFNULL(P.PROD_CODE, L.PROD_ID) AS PROD_CODE, L.PROD_ID AS PROD_ID " & _
                    "FROM SndDocument D JOIN SndDocDetail L ON L.DOC_ID = D.DOC_ID LEFT JOIN SndHoProduct P ON P.PROD_ID = L.PROD_ID " & _
                    "WHERE D.DOC_TYPE = 'IN' AND D.LOC_ID = ? AND D.COM_ID = ? AND IFNULL(D.LOB_ID, ?) = ? AND D.ACC_ID = ? AND IFNULL(D.STATUS, 'A') <> 'N' " & _
                    "AND date(D.DOC_DATE) BETWEEN date(?) AND date(?) GROUP BY L.PROD_ID ORDER BY 1", strLocId, strCompId, strLobId, strLobId, strAccId & "", dtFrom.Date, dtTo.Date)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
