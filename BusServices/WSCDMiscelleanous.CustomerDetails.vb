Namespace WSCDMiscelleanous

    ''' <summary>One customer's share of a credit/debit note raised for several customers or invoices.</summary>
    Partial Public Class CustomerDetails
        Public CustNo As String
        Public InvoiceId As String
        Public Prod_ID As String
        Public Batch_ID As String
        Public DocValue As Double
        Public CGSTAMT As Double
        Public SGSTAMT As Double
        Public IGSTAMT As Double
        Public dstTax As DataSet
        Public dstSalesTax As DataSet
        Public dstProductTax As DataSet
    End Class

End Namespace
