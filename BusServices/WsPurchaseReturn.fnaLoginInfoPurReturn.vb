Namespace WsPurchaseReturn

    ''' <summary>The session's company, team, location, state, dates and user, as the purchase-return services take them.</summary>
    Partial Public Class fnaLoginInfoPurReturn
        Public CompCode As String
        Public LOB As String
        Public LocCode As String
        Public LocState As String
        Public LogDate As String
        Public LogYear As String
        Public UserId As String
    End Class

End Namespace
