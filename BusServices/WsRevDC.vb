' Holds every value as a string, the invoice value and date included, so any numeric or date use
' needs conversion by the caller; the class has no methods, so nothing checks or fills these
' fields.
Namespace WsRevDC

    ''' <summary>The document to reverse (an invoice or stock transfer) and who reverses it.</summary>
    Partial Public Class RevDC
        Public companyID As String
        Public LOB As String
        Public locationID As String
        Public YearID As String
        Public UserId As String
        Public LoginDate As String
        Public mstrLob As String
        Public STNINV_AccId As String
        Public STNINV_DocId As String
        Public STNINV_DocNo As String
        Public STNINV_InvDate As String
        Public STNINV_InvValue As String
        Public STNINV_SubTranType As String
        Public STNINV_TranType As String
        Public Reason_ID As String
    End Class

End Namespace
