Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.ControlChars

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmSchemeMaster
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LOC_ID As System.Windows.Forms.ColumnHeader
    Friend WithEvents LOC_NAME As System.Windows.Forms.ColumnHeader
    Friend WithEvents Cust_code As System.Windows.Forms.ColumnHeader
    Friend WithEvents CUST_NAME As System.Windows.Forms.ColumnHeader
    Friend WithEvents Cust_type As System.Windows.Forms.ColumnHeader
    Friend WithEvents Description As System.Windows.Forms.ColumnHeader
    Friend WithEvents chkBox As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' mskDeactivated is a DateTimePicker, so its Value is always a DateTime and can never be blank
    ''' text.
    ''' </summary>
    Friend WithEvents mskDeactivated As System.Windows.Forms.DateTimePicker
    Friend WithEvents Status As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label8 As System.Windows.Forms.Label
    ''' <summary>
    ''' icmbstatus is a standard ComboBox, while icmbSchemeType, icmbLocation and icmbProduct are
    ''' IBISComboBox. Code shared across these fields must use only members of the type each one
    ''' actually has.
    ''' </summary>
    Friend WithEvents icmbstatus As System.Windows.Forms.ComboBox
    Friend WithEvents lblSearchCriteria As System.Windows.Forms.Label
    Friend WithEvents lblSearch As System.Windows.Forms.Label
    Friend WithEvents lblSearchCriteriaCust As System.Windows.Forms.Label
    Friend WithEvents lblSearchCust As System.Windows.Forms.Label
    Friend WithEvents lblSearchCriteriaLoc As System.Windows.Forms.Label
    Friend WithEvents lblSearchLoc As System.Windows.Forms.Label
    Friend WithEvents CmbLobCode As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label

    ''' <summary>
    ''' InitializeComponent must run first, because every control field above stays Nothing until it
    ''' returns.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' DebuggerNonUserCode lets the debugger step over this method when only user code is being
    ''' debugged.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing components throws, so the
        ' form's own handle is still released.
        Try
            ' disposing is False when the call comes from the finalizer, and then the managed
            ' components must not be touched. AndAlso also skips the call when components was
            ' never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Boolean fields start as False, so each of these mblnCan flags stays off until some code sets
    ''' it.
    ''' </summary>
    Private mblnCanAdd As Boolean
    Private mblnCanEdit As Boolean
    Private mblnCanSave As Boolean
    Private mblnCanFind As Boolean
    Private mblnCanDelete As Boolean
    Private mblnCanRefresh As Boolean
    Private mblnCanPrint As Boolean
    ''' <summary>
    ''' strMnuItem is public and starts as Nothing, so callers that read it before it is assigned
    ''' get Nothing.
    ''' </summary>
    Public strMnuItem As String
    ''' <summary>
    ''' dsCustomers is created with the form as an empty DataSet with no tables. Reading Tables(0)
    ''' before a table has been added throws.
    ''' </summary>
    Private dsCustomers As New DataSet

End Class
