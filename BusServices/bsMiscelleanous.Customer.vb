Partial Public Class bsMiscelleanous

    ''' <summary>returnParamValue as the forms call it without the error text (FrmCustomer …): "" when missing.</summary>
    Public Function returnParamValue(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strParamId As String, ByVal strFile As String) As String
        Dim strError As String = ""
        Return returnParamValue(strCompId, strLobId, strLocId, strParamId, strFile, strError)
    End Function

End Class
