Namespace WsPurchaseReturn

    ''' <summary>The header of a purchase return, as the billing dialog posts it.</summary>
    Partial Public Class ObjPurchaseReturn
        Public DOC_NO As String
        Public DOC_DATE As Date
        Public REF_NO As String
        Public REF_DATE As Date
        Public ACC_ID As String
        Public PURRETVALUE As Double
        Public DBNTVALUE As Double
        Public REMARKS As String
        Public TRANSPORTER As String
        Public LR_NO As String
        Public LR_DATE As Date
    End Class

End Namespace
