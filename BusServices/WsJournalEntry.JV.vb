Namespace WsJournalEntry

    ''' <summary>The header of a journal voucher as the journal forms fill it (setBsProperties).</summary>
    Partial Public Class JV
        Public CallArapTrasaction As String
        Public CONST_DOCTYPE_JV As String
        Public DocumentDate As Date
        Public DocumentNumber As String
        Public gBlnSystemDocDate As Boolean
        Public Remarks As String
    End Class

End Namespace
