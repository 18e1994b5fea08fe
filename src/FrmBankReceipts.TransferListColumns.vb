#Region "Imports"
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Drawing.Printing
Imports Utilities
Imports System.Math
Imports System.Collections.Generic

#End Region

Partial Public Class FrmBankReceipts
    Inherits System.Windows.Forms.Form
#Region "Constants"
#Region "List Column Enumeration"
    ''' <summary>
    ''' Gives each column of the transfer list a fixed number, counting from DocumentNo at 1 up to
    ''' ListLastColumn at 28, so code can refer to a column by name instead of by position.
    ''' </summary>
    Private Enum EnumTransferList
        DocumentNo = 1
        ''' <summary>
        ''' Members without an explicit value take the previous value plus one, so DocumentType is
        ''' 2, and inserting or removing a member renumbers every member after it.
        ''' </summary>
        DocumentType
        DocumentID
        DocumentDate
        SourceBookID
        SourceBookName
        ReceivedFrom
        ChequeNo
        ChequeDate
        BankName
        BranchName
        DocumentAmount
        Duedate
        ReconciliationDate
        CurrencyID
        ExchangeRateValue
        Remarks
        AbsolutePosition
        PayInslipId
        AdvRefNo
        AdvRefDate
        Ref_Id
        PayInSlipName
        PayinSlipNo
        PayinSlipDate
        Type
        ClearingDate
        ''' <summary>
        ''' This is the final member, one past ClearingDate at 27.
        ''' </summary>
        ListLastColumn
    End Enum

#End Region


#End Region

End Class
