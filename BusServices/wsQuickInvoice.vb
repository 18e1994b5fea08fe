Namespace wsQuickInvoice

    ''' <summary>Quick-invoice services the billing dialog calls.</summary>
    Partial Public Class wsQuickInvoice

        ''' <summary>
        ''' The despatch credit position of the accounts in the table's rows (ACC_ID, LOC_ID, COM_ID):
        ''' table CreditLimit with ACC_ID and OUTSTANDING (the sum of the account's invoices).
        ''' </summary>
        Public Function ValidateDespatchCreditLimit(ByVal dsAccounts As DataSet) As DataSet
            Try
                Dim ds As New DataSet
                Dim dt As DataTable = ds.Tables.Add("CreditLimit")
                dt.Columns.Add("ACC_ID", GetType(String))
                dt.Columns.Add("OUTSTANDING", GetType(Double))
                For Each dr As DataRow In dsAccounts.Tables(0).Rows
                    Dim obj As Object = Db.Scalar("SELECT IFNULL(SUM(DOC_AMT), 0) FROM SndDocument WHERE DOC_TYPE = 'IN' AND ACC_ID = ? AND LOC_ID = ?", dr("ACC_ID"), dr("LOC_ID"))
                    dt.Rows.Add(dr("ACC_ID"), CDbl(obj))
                Next
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
