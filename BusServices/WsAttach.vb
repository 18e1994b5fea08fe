Namespace WsAttach

    ''' <summary>The message carrier of the attach dialog's service calls.</summary>
    Partial Public Class WsParam
        Public ErrorMessage As String = ""
        Public Message As String = ""
    End Class

End Namespace
