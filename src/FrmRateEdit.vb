Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Partial Public Class FrmRateEdit
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Controls are declared WithEvents so that procedures with Handles clauses attach to their
    ''' events; the fields stay Nothing until InitializeComponent in the constructor creates them.
    ''' </summary>
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents tabTransporter As System.Windows.Forms.TabControl
    Friend WithEvents sstabDetails As System.Windows.Forms.TabPage
    Friend WithEvents GrpMain As System.Windows.Forms.GroupBox
    Friend WithEvents Lbl1 As System.Windows.Forms.Label
    Friend WithEvents LblSearch As System.Windows.Forms.Label
    Friend WithEvents fraEntry As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdSelectAll As System.Windows.Forms.Button
    Friend WithEvents cmdLocations As System.Windows.Forms.Button
    Friend WithEvents lstState As System.Windows.Forms.ListView
    Friend WithEvents lvwLocation As System.Windows.Forms.ListView
    Friend WithEvents lblRate8 As System.Windows.Forms.Label
    Friend WithEvents txtrate8 As System.Windows.Forms.TextBox
    Friend WithEvents lblRate5 As System.Windows.Forms.Label
    Friend WithEvents txtrate5 As System.Windows.Forms.TextBox
    Friend WithEvents chkTaxPaid As System.Windows.Forms.CheckBox
    Friend WithEvents lblRate7 As System.Windows.Forms.Label
    Friend WithEvents txtrate7 As System.Windows.Forms.TextBox
    Friend WithEvents lblRate6 As System.Windows.Forms.Label
    Friend WithEvents txtrate6 As System.Windows.Forms.TextBox
    Friend WithEvents lblRate4 As System.Windows.Forms.Label
    Friend WithEvents txtrate4 As System.Windows.Forms.TextBox
    Friend WithEvents lblRate3 As System.Windows.Forms.Label
    Friend WithEvents txtrate3 As System.Windows.Forms.TextBox
    Friend WithEvents lblRate2 As System.Windows.Forms.Label
    Friend WithEvents txtrate2 As System.Windows.Forms.TextBox
    Friend WithEvents lblRate1 As System.Windows.Forms.Label
    Friend WithEvents txtrate1 As System.Windows.Forms.TextBox
    Friend WithEvents lblRate As System.Windows.Forms.Label

    ''' <summary>
    ''' Class-level Dim fields are Private; Boolean fields start False and String fields start as
    ''' Nothing until assigned.
    ''' </summary>
    Dim gblnManufacturerNameRequired As Boolean
    Dim gstrHidePurPriceForLocations As String
    ''' <summary>
    ''' The DataSet is created with the form and holds no tables until something fills it.
    ''' </summary>
    Dim adoRateTypesRs As New DataSet
    ''' <summary>
    ''' The upper bound of 9 gives ten slots, indices 0 through 9, for both arrays; every slot is
    ''' Nothing until assigned, so reading one before it is filled returns Nothing.
    ''' </summary>
    Dim TextBoxArray(9) As TextBox
    Dim LabelArray(9) As Label
    Dim mblnEditFlag As Boolean
    ''' <summary>
    ''' One Dim line declares both an Integer and a String; state starts at 0 and _StrMode starts as
    ''' Nothing.
    ''' </summary>
    Dim state As Integer, _StrMode As String
    Dim dstProduct As New DataSet

    ''' <summary>
    ''' mintCancel starts at 0, and every mblnCan flag below starts False, so all of them read as
    ''' off until set.
    ''' </summary>
    Dim mintCancel As Integer
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean
    ''' <summary>
    ''' strMnuItem is Public so code outside the form can assign it; it is Nothing until then.
    ''' </summary>
    Public strMnuItem As String

    ''' <summary>
    ''' InitializeComponent creates the controls, so any code that touches them has to run after
    ''' this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, and only then are the managed
        ' components released.
        If disposing Then
            ' components stays Nothing when no components were ever added to it, so the check
            ' prevents a null reference.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base Form disposal runs whether or not disposing is True, which releases the window
        ' handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

End Class
