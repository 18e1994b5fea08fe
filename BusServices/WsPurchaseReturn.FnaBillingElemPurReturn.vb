Namespace WsPurchaseReturn

    ''' <summary>The billing request of a purchase return (debit note).</summary>
    Partial Public Class FnaBillingElemPurReturn
        Public DocID As String
        Public DocType As String
        Public InvoiceUDT As Boolean
        Public BillBase As String
        Public IsDDAttachedToInvoice As String
        Public customerType As String
        Public CNReasonType As String
    End Class

End Namespace
