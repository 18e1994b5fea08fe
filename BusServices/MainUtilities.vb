''' <summary>Document type codes the forms compare with.</summary>
Partial Public Class MainUtilities
    Public ReadOnly CONST_DOCTYPE_PACKLISTINVOICE As String = "PLIN"
    Public ReadOnly CONST_DOCTYPE_CREDIT_NOTE As String = "CRNT"
End Class
