Namespace WsOrderEntry

    ''' <summary>The login an order entry call is made under.</summary>
    Public Class fnaLogData
        Public CompCode As String = ""
        Public LOB As String = ""
        Public LocCode As String = ""
    End Class

End Namespace
