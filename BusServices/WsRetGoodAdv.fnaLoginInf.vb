Namespace WsRetGoodAdv

    ''' <summary>The session's company, team, location, dates and user, as the return services take them.</summary>
    Partial Public Class fnaLoginInf
        Public CompCode As String
        Public LOB As String
        Public LocCode As String
        Public LogDate As String
        Public LogYear As String
        Public UserId As String
    End Class

End Namespace
