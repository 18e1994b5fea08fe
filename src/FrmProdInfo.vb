#Region "IMPORTS"
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports BusLogic
Imports System.Math
Imports Excel = Microsoft.Office.Interop.Excel
Imports Utility

#End Region
Partial Public Class FrmProdInfo
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each Friend WithEvents field lets handlers declared with a Handles clause bind to its
    ''' control, and assigning a new control to the field moves those handlers to it; the fields
    ''' stay Nothing until InitializeComponent assigns them.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents ToolTipProdInfo As System.Windows.Forms.ToolTip
    Friend WithEvents FraProductAnal As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The nine numbered tax boxes are separate fields, not an array, so code that works on all of
    ''' them must name each one.
    ''' </summary>
    Friend WithEvents txtTax9 As System.Windows.Forms.TextBox
    Friend WithEvents txtTax8 As System.Windows.Forms.TextBox
    Friend WithEvents txtTax7 As System.Windows.Forms.TextBox
    Friend WithEvents txtTax6 As System.Windows.Forms.TextBox
    Friend WithEvents txtTax5 As System.Windows.Forms.TextBox
    Friend WithEvents txtTax4 As System.Windows.Forms.TextBox
    Friend WithEvents txtTax3 As System.Windows.Forms.TextBox
    Friend WithEvents txtTax2 As System.Windows.Forms.TextBox
    Friend WithEvents txtTax1 As System.Windows.Forms.TextBox
    Friend WithEvents txtSurcharge As System.Windows.Forms.TextBox
    Friend WithEvents txtOctroi As System.Windows.Forms.TextBox
    Friend WithEvents txtOldSalesTax As System.Windows.Forms.TextBox
    Friend WithEvents txtCentralTax As System.Windows.Forms.TextBox
    Friend WithEvents txtLocalTax As System.Windows.Forms.TextBox
    Friend WithEvents txtMinimumQty As System.Windows.Forms.TextBox
    Friend WithEvents cmdApply As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtNewTax As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtOldTax As System.Windows.Forms.TextBox

    Private mintOtherTaxes As Integer
#Region "FORM LEVEL DECLARATION"
    ''' <summary>
    ''' Under VB rules these flags start as False and the counters as zero, so the form opens in
    ''' neither edit nor add state until code sets them.
    ''' </summary>
    Private mblnEditFlag As Boolean
    Dim mblnAddFlag As Boolean
    Dim fgrow As Long
    Dim formState As Integer
    Dim blnEnter_Cell As Boolean
    Private IntRowNo As Integer
    ''' <summary>
    ''' The explicit 0 matches the value an Int32 field would have anyway.
    ''' </summary>
    Private IntGrdCol As Int32 = 0
#End Region
    ''' <summary>
    ''' These permission flags also start as False, so every action reads as not allowed until
    ''' something assigns them.
    ''' </summary>
    Private mblnCanAdd As Boolean
    Private mblnCanEdit As Boolean
    Private mblnCanSave As Boolean
    Private mblnCanFind As Boolean
    Private mblnCanDelete As Boolean
    Private mblnCanRefresh As Boolean
    Private mblnCanPrint As Boolean
    ''' <summary>
    ''' Being Public, strMnuItem can be written by any code holding the form, for instance before it
    ''' is shown.
    ''' </summary>
    Public strMnuItem As String
    Dim gstrExciseInvoice As String

    ''' <summary>
    ''' InitializeComponent must run first, because it creates the controls and wires their
    ''' WithEvents handlers; touching a control before it runs fails on Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only when disposing is True, meaning Dispose was called
        ' directly rather than from the finalizer.
        If disposing Then
            ' The check covers a form whose designer code never created the components container.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs whether or not disposing is True, so the form's own window and child
        ' controls are always released.
        MyBase.Dispose(disposing)
    End Sub

End Class
