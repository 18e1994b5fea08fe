Imports System.Data.SqlClient
Imports Utilities.Validations

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmIssueToScrap
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes each control reachable from any code in the same assembly, and WithEvents lets
    ''' methods bind to its events with Handles clauses; assigning a new object to one of these
    ''' fields moves those bindings to the new object.
    ''' </summary>
    Friend WithEvents tbIssueToScrap As System.Windows.Forms.TabControl
    Friend WithEvents tbDetails As System.Windows.Forms.TabPage
    Friend WithEvents tbView As System.Windows.Forms.TabPage
    Friend WithEvents gbHeader As System.Windows.Forms.GroupBox
    Friend WithEvents cmdView As System.Windows.Forms.Button
    Friend WithEvents lblSDate As System.Windows.Forms.Label
    Friend WithEvents lblRefNo As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbReason As IBISComboBox.IBISComboBox
    Friend WithEvents dtpRefDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtRefNo As System.Windows.Forms.TextBox
    Friend WithEvents lblReason As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dtpDocDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtDocNo As System.Windows.Forms.TextBox
    Friend WithEvents cmbProduct As IBISComboBox.IBISComboBox
    Friend WithEvents lblProduct As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdDosPrint As System.Windows.Forms.Button
    Friend WithEvents pctRed As System.Windows.Forms.PictureBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdPrint As System.Windows.Forms.Button
    Friend WithEvents cmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtRemark As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    ''' <summary>
    ''' AxMSFlexGrid is the .NET wrapper that hosts the MSFlexGrid ActiveX control, so this form
    ''' only loads on machines where that COM control is registered.
    ''' </summary>
    Friend WithEvents FlxDet As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents txtQty As System.Windows.Forms.TextBox
    Friend WithEvents lblToLocation As System.Windows.Forms.Label
    Friend WithEvents cmbToLoc As IBISComboBox.IBISComboBox
    Friend WithEvents lblSTNNo As System.Windows.Forms.Label
    Friend WithEvents cmbSTNno As IBISComboBox.IBISComboBox
    Friend WithEvents dgvFind As System.Windows.Forms.DataGridView
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents dtpLrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtLrNo As System.Windows.Forms.TextBox
    Friend WithEvents lblLrNo As System.Windows.Forms.Label
    Friend WithEvents lblLRSeprt As System.Windows.Forms.Label
    Friend WithEvents lblTransNM As System.Windows.Forms.Label
    Friend WithEvents txtCaseNo As System.Windows.Forms.TextBox
    Friend WithEvents cmbTransName As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblTranSeprt As System.Windows.Forms.Label
    Friend WithEvents cmdTaxDetails As System.Windows.Forms.Button

    ''' <summary>
    ''' These two fields are Public, so code outside the form can read and replace them;
    ''' dstTaxDetails is created along with the form, so it starts as an empty DataSet rather than
    ''' Nothing.
    ''' </summary>
    Public gblnCN As Boolean
    Public dstTaxDetails As New DataSet
    ''' <summary>
    ''' A class-level Dim is Private in Visual Basic, and each of these flags starts as False until
    ''' code sets it.
    ''' </summary>
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean
    ''' <summary>
    ''' Unassigned String fields hold Nothing rather than text, so code that reads them before they
    ''' are set must allow for that.
    ''' </summary>
    Private _strTranType As String
    Public strMnuItem As String
    Private gstrPrintingCompCode As String
    Private _StrMode As String
    Dim gstTaxesForNonSaleableSTN As String
    Dim gstrScrapQtyasAvlQty As String

    ''' <summary>
    ''' InitializeComponent creates and lays out every control declared above, so any setup that
    ''' touches a control must come after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is still disposed even if disposing the
        ' component container throws.
        Try
            ' disposing is False when the call comes from the finalizer, and other managed objects
            ' must not be touched then; the Nothing check covers a container that was never
            ' created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
