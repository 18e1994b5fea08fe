Imports System

Partial Public Class frmBatchMaster
    Inherits System.Windows.Forms.Form

    Private gblnManufacturerNameRequired As Boolean

    Private gstrHidePurPriceForLocations As String

    Private adoRateTypesRs As New DataSet

    ''' <summary>
    ''' An upper bound of 9 gives ten slots, indexes 0 through 9, and every slot holds Nothing until
    ''' code assigns a text box to it, so a read of an element must allow for Nothing.
    ''' </summary>
    Private TextBoxArray(9) As TextBox
    ''' <summary>
    ''' Declared with the same upper bound as TextBoxArray, ten slots from 0 to 9, each Nothing
    ''' until assigned.
    ''' </summary>
    Private LabelArray(9) As Label
    ''' <summary>
    ''' Boolean fields such as this start as False when the form is constructed, because Visual
    ''' Basic gives them that default.
    ''' </summary>
    Private mblnAddFlag As Boolean
    Private mblnEditFlag As Boolean
    ''' <summary>
    ''' Starts at 0, the Integer default, until code assigns a value.
    ''' </summary>
    Private state As Integer
    ''' <summary>
    ''' A String field starts as Nothing rather than an empty string, so a comparison or method call
    ''' on it before assignment must allow for that.
    ''' </summary>
    Private _StrMode As String


    ''' <summary>
    ''' Created with New when the form is constructed, so it starts as an empty DataSet with no
    ''' tables rather than Nothing.
    ''' </summary>
    Private dstProduct As New DataSet


    ''' <summary>
    ''' Starts at 0 until code assigns a value.
    ''' </summary>
    Private mintCancel As Integer
    Private mblnCanAdd As Boolean       'Specifies if User is allowed to ADD records
    Private mblnCanEdit As Boolean      'Specifies if User is allowed to update records
    Private mblnCanSave As Boolean
    Private mblnCanFind As Boolean      'Specifies If User is allowed to search/find records
    Private mblnCanDelete As Boolean    'Specifies if User is allowed to delete records
    Private mblnCanRefresh As Boolean   'Specifies if User is allowed to refresh records
    Private mblnCanPrint As Boolean    'Specifies if User is allowed to print a record

    Public strMnuItem As String

    ''' <summary>
    ''' The base Form constructor runs first, then InitializeComponent creates the controls held in
    ''' the fields below; each control field is Nothing until that call returns, so any code
    ''' touching controls has to run after it.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' The framework passes True here from an explicit Dispose call and False from finalization,
    ''' and the components container is released only in the True case, because during finalization
    ''' managed objects may already have been collected.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            ' components stays Nothing when the form holds no designer components that need
            ' disposal, so this check keeps Dispose from failing on an unset container.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' Base disposal runs whether Disposing is True or False, so the form's own resources are
        ' released either way.
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Declaring controls WithEvents lets methods with Handles clauses receive their events, and
    ''' the binding follows whatever object the field currently holds.
    ''' </summary>
    Friend WithEvents tabTransporter As System.Windows.Forms.TabControl
    Friend WithEvents sstabDetails As System.Windows.Forms.TabPage
    Friend WithEvents GrpMain As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdView As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblNRP As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblBatch As System.Windows.Forms.Label
    Friend WithEvents lblProduct As System.Windows.Forms.Label
    ''' <summary>
    ''' AxMSFlexGrid is an interop wrapper around an ActiveX control, so the underlying COM grid
    ''' must be registered on the machine when the form runs.
    ''' </summary>
    Friend WithEvents fgrBatch As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents icmbprod_name As IBISComboBox.IBISComboBox
    Friend WithEvents IbisLocation As IBISComboBox.IBISComboBox
    Friend WithEvents lblRate As System.Windows.Forms.Label
    Friend WithEvents lblRate1 As System.Windows.Forms.Label
    Friend WithEvents lblRate2 As System.Windows.Forms.Label
    Friend WithEvents lblRate4 As System.Windows.Forms.Label
    Friend WithEvents lblRate3 As System.Windows.Forms.Label
    Friend WithEvents lblRate7 As System.Windows.Forms.Label
    Friend WithEvents lblRate6 As System.Windows.Forms.Label
    Friend WithEvents lblRate8 As System.Windows.Forms.Label
#End Region
End Class
