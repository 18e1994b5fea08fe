''' <summary>Budgeted products, as the pack lists and order entry read them.</summary>
Partial Public Class bsOrderEntry

    ''' <summary>Table BudProduct: the products budgeted for free goods in the year (SndBudProduct: PROD_ID).</summary>
    Public Function GetBudgetedProducts(ByVal strYearId As String, ByVal strLoginDate As Object) As DataSet
        Try
            Return Db.GetDataSet("BudProduct", "SELECT DISTINCT PROD_ID FROM SndBudProduct WHERE IFNULL(YEAR_ID, '') IN ('', ?)", If(strYearId, ""))
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class
