Namespace WsTransporter

    ''' <summary>A transporter as the transporter master sends it to be saved, with the session it is saved in.</summary>
    Partial Public Class ObjTransporter
        Public CompCode As String
        Public LOB As String
        Public LocCode As String
        Public LogDate As Date
        Public LogYear As String
        Public UserId As String
        Public SystemIP As String
        Public Caption As String
        Public txtTransporter_ID As String
        Public txtTransporter_Name As String
        Public txtPerson As String
        Public Txtadd1 As String
        Public Txtadd2 As String
        Public txtCity As String
        Public TxtPin As String
        Public icmbState_ID As String
        Public txtTel_No As String
        Public txtFax_No As String
        Public txtEmail_ID As String
        Public TxtURL As String
        Public TxtGSTNO As String
    End Class

End Namespace
