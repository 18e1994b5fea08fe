Namespace WsRetGoodAdv

    ''' <summary>The header of a sales return (RGA) and of the credit note it gives, as the billing dialog posts it.</summary>
    Partial Public Class ObjRetGoodAdv
        Public astrDoc_ID As String
        Public COM_DOC_ID As String
        Public RGADate As Date
        Public RefDate As Date
        Public RefNo As String
        Public AccId As String
        Public RGAValue As Double
        Public IsPreGST As String
        Public CONST_DOCTYPE_CREDIT_NOTE As String
        Public CONST_SUBDOCTYPE_CREDIT_NOTE As String
        Public RGAFrieght As Double
        Public Remarks As String
        Public CrNoteValue As Double
    End Class

End Namespace
