' Extends the sales return header with plain public fields and no logic of its own, so each field
' keeps its language default until a caller assigns it.
Namespace WsRetGoodAdv

    ''' <summary>The rest of a sales return's header as the return screen fills it (setBsProperties) and the credit note reads it.</summary>
    Partial Public Class ObjRetGoodAdv
        Public TempCompDocNo As String
        ''' <summary>
        ''' DocDate and LogDate are strings while LRDate and ReceivedDate are Date values, so
        ''' comparing them needs an explicit conversion by the caller.
        ''' </summary>
        Public DocDate As String
        Public LRDate As Date
        Public LRNO As String
        Public gstrApprovalForSaleableRGA As String
        Public gstrApprovalForNonSaleableRGA As String
        Public gblnExpiredRGAPrivodor As Boolean
        Public DocType As String
        Public SubDocType As String
        Public gintExpiryExpDateRgaLrDateDiffLimit As Integer
        Public ChkISVAT As String
        Public LogDate As String
        Public LogYear As String
        Public UserId As String
        Public CartonNo As String
        Public CartonRefNo As String
        Public NoofCases As String
        Public ReceivedDate As Date
        Public StrPklCustID As String
        Public StrPklID As String
        Public StrPklCustBillBase As String
        Public strPklCustName As String
        Public StrPklLOBID As String
        ''' <summary>
        ''' This is a writable field with no preset value, so it holds Nothing until assigned.
        ''' </summary>
        Public CONST_DOCTYPE_CN_Price_Overcharged As String
        Public TRANSTYPE As String
        Public SUBTRANSTYPE As String
        Public TotalAmt As Double
        Public gstrLocState As String
    End Class

End Namespace
