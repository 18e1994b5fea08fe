Namespace WsOrdProcess

    ''' <summary>The message carrier that order processing's service calls fill.</summary>
    Partial Public Class OrdProcPar
        Public ErrorMessage As String = ""
        Public Message As String = ""
        Public gblnDirectClearance As Boolean
    End Class

    ''' <summary>Order processing helpers: the print class of a location and the order's extra credit days.</summary>
    Partial Public Class WsOrdProcess

        ''' <summary>The DOS print class a location uses for a document kind (SndDosPrintClass); "" when none is set.</summary>
        Public Function getClassName(ByVal strLocId As String, ByVal strDocKind As String) As String
            Try
                Dim obj As Object = Db.Scalar("SELECT CLASS_NAME FROM SndDosPrintClass WHERE LOC_ID = ? AND DOC_KIND = ?", strLocId, strDocKind)
                If obj Is Nothing OrElse IsDBNull(obj) Then Return ""
                Return CStr(obj)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' The credit days that the sales order behind a document grants on top of the customer's
        ''' (the order's SndSalesOrder.CREDIT_DAYS where the order table has that column), 0 otherwise.
        ''' </summary>
        Public Function GetOrderCreditDays(ByVal strDocId As String) As Integer
            Try
                Dim dsOrder As DataSet = Db.GetDataSet("ORDER", "SELECT s.* FROM SndDocument d JOIN SndSalesOrder s ON s.COMP_DOC_ID = d.ORDER_NO WHERE d.DOC_ID = ?", strDocId)
                If dsOrder.Tables(0).Rows.Count = 0 OrElse Not dsOrder.Tables(0).Columns.Contains("CREDIT_DAYS") Then Return 0
                Return CInt(Val(dsOrder.Tables(0).Rows(0)("CREDIT_DAYS") & ""))
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
