Imports BusLogic
Imports Utility
Imports Microsoft.Office.Interop
Imports Microsoft.Reporting.WinForms
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPacklistNew
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CmdAllocate As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GrpOrderPackList As System.Windows.Forms.GroupBox
    Friend WithEvents cmdViewOrder As System.Windows.Forms.Button
    Friend WithEvents LblOrderNo As System.Windows.Forms.Label
    Friend WithEvents tabPackList As System.Windows.Forms.TabControl
    Friend WithEvents dgrdOrd As System.Windows.Forms.DataGridView
    Friend WithEvents cmbOrderNo As System.Windows.Forms.ComboBox
    Friend WithEvents CmbOrderAccCode As System.Windows.Forms.ComboBox
    Friend WithEvents dgrdPkl As System.Windows.Forms.DataGridView
    Friend WithEvents cmbTransporter As System.Windows.Forms.ComboBox
    Friend WithEvents cmbOrderAccName As System.Windows.Forms.ComboBox
    Friend WithEvents dgrdTaxData As System.Windows.Forms.DataGridView
    Friend WithEvents cmbPklNo As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPklAccName As System.Windows.Forms.ComboBox
    Friend WithEvents CmbPklAccCode As System.Windows.Forms.ComboBox
    Friend WithEvents lblPklAcc As System.Windows.Forms.Label
    Friend WithEvents CmdViewPkl As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents dgrdDBNote As System.Windows.Forms.DataGridView
    Friend WithEvents ChkNonSaleableSTN As System.Windows.Forms.CheckBox
    Friend WithEvents cmbReason As System.Windows.Forms.ComboBox

#Region "Variables"
    ''' <summary>
    ''' These are Public so the caller can set them before showing the form, and as String fields
    ''' they are Nothing until assigned.
    ''' </summary>
    Public mstrMnuItem As String
    Public mstrDocType As String
    
#End Region


#Region "Variables"
    ''' <summary>
    ''' Class-level Dim fields are Private, and these permission flags all start False until code
    ''' sets them.
    ''' </summary>
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean

    ''' <summary>
    ''' These Booleans default to False and the Double fields below default to 0, so any check that
    ''' reads them before they are set takes the False or zero path.
    ''' </summary>
    Dim mblnApprovalReqForOverdue As Boolean
    Dim mblnApprovalReqForCrLimit As Boolean
    Dim mblnApprovalReqForBounce As Boolean
    Dim mblnIsInstitutionLogin As Boolean
    Dim mblnIsSpPriceOrder As Boolean
    Dim mblnLeastPriceForInvoice As Boolean
    Dim mblnSpecialPriceAndScheme As Boolean
    Dim mblnSpPriceAndSchemeRateElderOnly As Boolean
    Dim mblnFreeQtyFromOrderEntry As Boolean
    Dim mblnChqAmtInOrderEntry As Boolean
    Dim mblnAllowDecimalInQty As Boolean
    Dim mblnCashTradeDiscCustwise As Boolean
    Dim mblnAllowAllocationEdit As Boolean
    Dim mdblChqAmt As Double
    Dim mdblTradeDiscPerc As Double
    ''' <summary>
    ''' These DataTable fields are Nothing until assigned, unlike dtTaxData below, which starts as
    ''' an empty table.
    ''' </summary>
    Dim mdtScheme As DataTable
    Dim mdtSpPrice As DataTable
    Dim mdtTaxDataProductWise As DataTable
    Dim gblnCheckDLNoExpired As Boolean

    Dim gblnDBDetailsSelectioInPklist As Boolean
    ''' <summary>
    ''' This field is Public, so other code can set it, and it is Nothing until assigned.
    ''' </summary>
    Public gstrSubTranType As String
    Dim gblnAttachedDBInPklist As Boolean
    Dim gstrMTPrice As String
    ''' <summary>
    ''' The field initializer creates one FrmInvoiceFreeProduct for each frmPacklistNew, and it is
    ''' built before the constructor body runs.
    ''' </summary>
    Dim ObjFrmInvoiceFreeProduct As New FrmInvoiceFreeProduct


    ''' <summary>
    ''' These String settings are Nothing until assigned, so any comparison on them must allow for
    ''' Nothing.
    ''' </summary>
    Dim gstrFreeQtyforStn As String
    Dim gstrApprovalMandatoryFreeLimit As String
    Dim gstrApprovalMandatoryTerritoryFreeLimit As String
    Dim gstTaxesForNonSaleableSTN As String
    ''' <summary>
    ''' It starts as an empty DataTable with no columns, so it is not Nothing right after
    ''' construction.
    ''' </summary>
    Dim dtTaxData As New DataTable
    Dim gstrApprovalMandatoryDispatchLimit As String
#End Region

    ''' <summary>
    ''' Field initializers, including the two New objects above, run before InitializeComponent.
    ''' They cannot refer to the controls declared above, which exist only after InitializeComponent
    ''' returns.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the components container
        ' throws.
        Try
            ' components is Nothing when no designer component needed a container, hence the
            ' check. When disposing is False, as from a finalizer, managed objects are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
