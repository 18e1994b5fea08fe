Imports System.Data.SqlClient
Imports BusServices
Imports AxMSFlexGridLib

Partial Public Class FrmProductMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container that Dispose releases when the form is disposed; it stays Nothing unless something
    ''' assigns it, which is why Dispose checks it before use.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control field is declared WithEvents, so any procedure with a Handles clause on it
    ''' stays attached to whatever instance the field holds, and assigning a new control to the
    ''' field moves those handlers to it. Friend access lets other code in the same assembly reach
    ''' the controls directly.
    ''' </summary>
    Friend WithEvents tabProduct As System.Windows.Forms.TabControl
    Friend WithEvents TabDetail As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtRgaUom As System.Windows.Forms.TextBox
    Friend WithEvents txtRgaUnits As System.Windows.Forms.TextBox
    Friend WithEvents txtgra_units As System.Windows.Forms.TextBox
    Friend WithEvents txtgra_Uom As System.Windows.Forms.TextBox
    Friend WithEvents txtSo_Units As System.Windows.Forms.TextBox
    Friend WithEvents txtSo_UOM As System.Windows.Forms.TextBox
    Friend WithEvents lblProductName As System.Windows.Forms.Label
    Friend WithEvents lblProductID As System.Windows.Forms.Label
    Friend WithEvents cmbProdIdentity As System.Windows.Forms.ComboBox
    Friend WithEvents txtProductID As System.Windows.Forms.TextBox
    Friend WithEvents txtprod_name As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtCartonPerShipper As System.Windows.Forms.TextBox
    Friend WithEvents txtPacksPerCarton As System.Windows.Forms.TextBox
    Friend WithEvents txtweight As System.Windows.Forms.TextBox
    Friend WithEvents txtprod_near_exp_month As System.Windows.Forms.TextBox
    Friend WithEvents txtprod_exp_month As System.Windows.Forms.TextBox
    Friend WithEvents txtuom As System.Windows.Forms.TextBox
    Friend WithEvents txtprodshortCode As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtprod_short_name As System.Windows.Forms.TextBox
    Friend WithEvents chkucp As System.Windows.Forms.CheckBox
    Friend WithEvents ChkIsActive As System.Windows.Forms.CheckBox
    Friend WithEvents chkbatch_item As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label

    ''' <summary>
    ''' Neither flag has an initializer, so both start False until code sets one.
    ''' </summary>
    Private mblnAddFlag As Boolean
    Private mblnEditFlag As Boolean
    ''' <summary>
    ''' Starts False because no initializer is given.
    ''' </summary>
    Private mblnEnableUCP As Boolean
    ''' <summary>
    ''' Unlike every other flag here, this one starts True, so any test of it before code first
    ''' clears it takes the True branch.
    ''' </summary>
    Private blnIsInEnterCell As Boolean = True
    ''' <summary>
    ''' Starts at 0 because it has no initializer.
    ''' </summary>
    Private formState As Integer
    Private blnProductExist As Boolean
    Private gblnProductControls As Boolean
    ''' <summary>
    ''' Both strings start as Nothing rather than as an empty string until code assigns them.
    ''' </summary>
    Private gstrMasterAsPerSYTENIA As String
    Private gstrProductNameEditable As String
    ''' <summary>
    ''' This flag and the six permission flags after it through mblnCanPrint all start False, so
    ''' each holds False until code explicitly sets it.
    ''' </summary>
    Private mblnCanAdd As Boolean
    Private mblnCanEdit As Boolean
    Private mblnCanSave As Boolean
    Private mblnCanFind As Boolean
    Private mblnCanDelete As Boolean
    Private mblnCanRefresh As Boolean
    Private mblnCanPrint As Boolean
    ''' <summary>
    ''' Public, so code outside the form can read or set it; it holds Nothing until assigned.
    ''' </summary>
    Public strMnuItem As String

    ''' <summary>
    ''' InitializeComponent is the constructor's only step. In Windows Forms that method creates the
    ''' controls the fields above refer to, so any setup added here belongs after the call, once
    ''' those fields are in place.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call. On the finalizer path other managed
        ' objects may already have been finalized, so the container is left alone.
        If disposing Then
            ' The Nothing check guards against a container that was never assigned.
            If Not (components Is Nothing) Then
                ' Disposing the container releases, in turn, every component that was added to it.
                components.Dispose()
            End If
        End If
        ' This runs on both paths and runs last, so the base Form releases its own resources after
        ' the child components are gone.
        MyBase.Dispose(disposing)
    End Sub

End Class
