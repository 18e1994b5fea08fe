Namespace WsOrderEntry

    ''' <summary>What an order entry call carries besides its result: the message of a failure.</summary>
    Partial Public Class SndOrderEntry
        Public ErrorMessage As String = ""
    End Class

End Namespace
