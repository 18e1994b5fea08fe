' Holds the cheque record that a PDC form fills in, and a thin service entry that forwards a
' customer lookup. PDCCheques only carries values, and nothing here reads or checks them.
' GetCustomers creates a new bsPDCMaster on each call and returns its DataSet unchanged, so the
' filtering by company, team, location, account and account type is decided in bsPDCMaster.
Namespace WsPDCMaster

    ''' <summary>A post-dated cheque of the PDC master as the form fills it.</summary>
    Partial Public Class PDCCheques
        Public BankAccountNo As String
        Public BankName As String
        Public BranchName As String
        ''' <summary>
        ''' ChequeAmount and PAY_IN_SLIP_NO are Doubles, so a caller holding them as text must
        ''' convert them to numbers before filling the record.
        ''' </summary>
        Public ChequeAmount As Double
        Public ChequeDate As Date
        Public CHQNO As String
        Public cmbAccountCode As String
        Public CompCode As String
        Public CONST_DOCTYPE_CHEQUES As String
        Public CONST_SUBDOCTYPE_BLANKCHEQUES As String
        Public CONST_SUBDOCTYPE_POSTDATEDCHEQUES As String
        Public DOC_ID As String
        Public LOBCode As String
        Public LocCode As String
        Public LogDate As Date
        Public LogYear As String
        Public PAY_IN_SLIP_DATE As Date
        Public PAY_IN_SLIP_NO As Double
        Public Payinslip As String
        Public REMARKS As String
        Public strChequeType As String
        Public SystemIp As String
        Public UserId As String
    End Class

    ''' <summary>The PDC master service that forms call directly (the cheque number update form).</summary>
    Partial Public Class WsPDCMaster

        ''' <summary>
        ''' There is no Try block here, so any exception from bsPDCMaster reaches the form exactly
        ''' as it was raised.
        ''' </summary>
        Public Function GetCustomers(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strAccId As String, ByVal strAccType As String) As DataSet
            Return New bsPDCMaster().GetCustomers(strCompId, strLobId, strLocId, strAccId, strAccType)
        End Function

    End Class

End Namespace
