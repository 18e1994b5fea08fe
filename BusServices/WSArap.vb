Namespace WSArap

    ''' <summary>What an ARAP posting reports back to FrmArap: an error to show, or a message.</summary>
    Partial Public Class ARAP
        Public ErrorMessage As String = ""
        Public Message As String = ""
    End Class

    ''' <summary>The session an ARAP posting runs in, as FrmArap fills it.</summary>
    Partial Public Class fnaLog
        Public CompCode As String
        Public LOB As String
        Public LocCode As String
        Public LogDate As Date
        Public LogYear As String
        Public UserId As String
        Public CallArapTrasaction As String
        Public TotalAmount As Double
    End Class

End Namespace
