Namespace WsPackList

    ''' <summary>The session's company, team, location, dates and user, as the pack-list services take them.</summary>
    Partial Public Class fnaLoginData
        Public CompCode As String
        Public LOB As String
        Public LocCode As String
        Public LogDate As String
        Public LogYear As String
        Public UserId As String
    End Class

End Namespace
