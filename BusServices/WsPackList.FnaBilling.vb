Namespace WsPackList

    ''' <summary>The billing request of a pack list or quick invoice: the document, its type and bill base.</summary>
    Partial Public Class FnaBilling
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
