' Holds a bank receipt or payment header as plain public fields with no behaviour of its own. Each
' field keeps its type's default (Nothing, False, 0 or the minimum Date) until a caller assigns
' it.
Namespace WsBankReceipt

    ''' <summary>The header of a bank receipt or payment as the form fills it (setBsProperties), with the document type constants it passes.</summary>
    Partial Public Class BankReceipt
        Public ACCID As String
        Public BC_PC_DD As String
        Public blnCheqBounceForAcc As Boolean
        Public BranchName As String
        Public CallArapTrasaction As String
        Public ChequeDate As Date
        Public ChequeNo As String
        Public ChequeNoTag As String
        ''' <summary>
        ''' The CONST_ members are ordinary writable instance strings, not Const declarations, so
        ''' each object carries whatever values its filler sets and starts with Nothing.
        ''' </summary>
        Public CONST_DOCTYPE_BANK_PAYMENT As String
        Public CONST_DOCTYPE_BANK_RECEIPT As String
        Public CONST_DOCTYPE_CHEQUE_REVERSAL As String
        Public CONST_DOCTYPE_CHEQUES As String
        Public CONST_DOCTYPE_DN_Miscellaneous As String
        Public CONST_GL_CHQRV As String
        Public CONST_SUBDOCTYPE_DD As String
        Public CONST_SUBDOCTYPE_DEBIT_NOTE As String
        Public CONST_SUBDOCTYPE_PROPERCHEQUES As String
        Public DocumentAmount As Double
        ''' <summary>
        ''' An unassigned Date field holds Date.MinValue rather than Nothing, so a null check cannot
        ''' tell that it was never set.
        ''' </summary>
        Public DocumentDate As Date
        Public DocumentNumber As String
        Public DrawnOnBank As String
        Public gblnDirectClearance As Boolean
        Public gblnPayinSlipSyatemGenerated As Boolean
        Public gblnReversalDBNote As Boolean
        Public gBlnSystemDocDate As Boolean
        Public gdblReversalValue As Double
        Public IS_RTGS As String
        Public PayInSlip As String
        Public PayInSlipDate As Date
        Public PayInSlipNo As String
        Public ReceivedFrom As String
        Public ReceivedFromName As String
        Public Remarks As String
        Public TaxBase As String
    End Class

End Namespace
