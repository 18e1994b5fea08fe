Namespace WsBankBook

    ''' <summary>A bank book as the bank book master sends it to be saved, with the session it is saved in.</summary>
    Partial Public Class ObjBankBook
        Public CompCode As String
        Public LOB As String
        Public LocCode As String
        Public LogDate As Date
        Public LogYear As String
        Public UserId As String
        Public SystemIp As String
        Public cmbAccount As String
        Public cmbBankAccountType As String
        Public cmbLocation As String
        Public txtAccountNo As String
        Public txtBANKADD1 As String
        Public txtBANKADD2 As String
        Public txtBankcode As String
        Public txtCode As String
        Public txtName As String
    End Class

End Namespace
