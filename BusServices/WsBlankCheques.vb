Namespace WsBlankCheques

    ''' <summary>The session and the choices of the blank / post-dated / intransit cheques master that go with a save.</summary>
    Partial Public Class ObjBlankCheques
        Public CompCode As String
        Public LOBCode As String
        Public LocCode As String
        Public LogDate As Date
        Public LogYear As String
        Public UserId As String
        Public Caption As String
        ''' <summary>The customer's ACC_ID.</summary>
        Public cmbAccountCode As String
        ''' <summary>The pay-in slip kind (SndPayInSlip.PAYINSLIPID).</summary>
        Public cmbPayinslip As String
        Public CONST_DOCTYPE_CHEQUES As String
        Public CONST_SUBDOCTYPE_BLANKCHEQUES As String
        Public CONST_SUBDOCTYPE_POSTDATEDCHEQUES As String
        ''' <summary>B blank, P post-dated, T intransit.</summary>
        Public strChequeType As String
        Public SystemIp As String
    End Class

End Namespace
