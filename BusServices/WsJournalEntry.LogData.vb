Namespace WsJournalEntry

    ''' <summary>The session a journal voucher is saved in.</summary>
    Partial Public Class LogData
        Public CompCode As String
        Public LOB As String
        Public LocCode As String
        Public LogDate As Date
        Public LogYear As String
        Public UserId As String
    End Class

End Namespace
