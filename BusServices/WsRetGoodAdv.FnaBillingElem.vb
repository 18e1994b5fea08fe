Namespace WsRetGoodAdv

    ''' <summary>The billing request of a sales return (credit note).</summary>
    Partial Public Class FnaBillingElem
        Public DocID As String
        Public DocType As String
        Public InvoiceUDT As Boolean
        Public BillBase As String
        Public IsDDAttachedToInvoice As String
        Public customerType As String
        Public CNReasonType As String
        Public pstrACC As String
    End Class

End Namespace
