Namespace WSCDMiscelleanous

    ''' <summary>One customer's document of a credit or debit note run: the invoice line it answers,
    ''' its value, GST amounts and the element/tax DataSets the billing dialog worked out.</summary>
    Partial Public Class CustomerDetails
        Public CustNo As String
        Public InvoiceId As String
        Public Prod_ID As String
        Public Batch_ID As String
        Public DocValue As Double
        Public CGSTAMT As Double
        Public SGSTAMT As Double
        Public IGSTAMT As Double
        Public dstTax As System.Data.DataSet
        Public dstSalesTax As System.Data.DataSet
        Public dstProductTax As System.Data.DataSet
    End Class

End Namespace
