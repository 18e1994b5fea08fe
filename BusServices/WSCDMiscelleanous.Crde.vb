Namespace WSCDMiscelleanous

    ''' <summary>Credit/debit note web service: the special price agreed for a doctor (price difference notes).</summary>
    Partial Public Class WSCDMiscelleanous

        ''' <summary>
        ''' The special price of the product for the customer: the price on the customer's latest
        ''' price difference note of the product (SndCNDNDetail.SP_PRICE), 0 when there is none.
        ''' </summary>
        Public Function getSpPrice(ByVal strAccId As Object, ByVal strDocId As Object, ByVal strProdId As Object, ByVal strRefNo As Object) As Double
            Try
                Dim obj As Object = Db.Scalar("SELECT X.SP_PRICE FROM SndCNDNDetail X INNER JOIN SndCNDN H ON H.DOC_ID = X.DOC_ID " & _
                    "WHERE H.ACC_ID = ? AND X.PROD_ID = ? AND IFNULL(X.SP_PRICE, 0) > 0 AND (? = '' OR IFNULL(H.REF_NO, '') = ?) ORDER BY H.CREATED_DATE DESC LIMIT 1", _
                    CStr(If(strAccId, "")), CStr(If(strProdId, "")), CStr(If(strRefNo, "")), CStr(If(strRefNo, "")))
                If obj Is Nothing OrElse IsDBNull(obj) Then Return 0
                Return CDbl(obj)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
