Option Strict Off
Option Explicit On

Imports bllCommon.clsFixedVariable
Imports bllCommon.clsPubFun
Imports bllCommon.clsGlobalVariable
Imports bllCommon.clsMainForm
Imports bllCommon.clsApplicationSetting
Imports bllCommon.clsUserSetting
Partial Public Class frmBonusMaster
    Inherits System.Windows.Forms.Form
    Private components As System.ComponentModel.IContainer
    Dim mblnAddFlag As Boolean
    Dim mblnEditFlag As Boolean
    Dim mvarParentForm As Object
    Dim mvarTagNo As String
    Dim mvarLOC As String
    Dim mintStartupState As Integer
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean
    Public strMnuItem As String
    Dim mvarmain_form_object As Object
    Private blnEnter_Cell As Boolean
    Dim fgrow As Integer
    Private formState As Integer
    Dim oldDate As Date
    Dim strComapanyName As String

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region "Controls"
    Friend WithEvents ToolTipBankReceipt As System.Windows.Forms.ToolTip
    Friend WithEvents sstabDetails As System.Windows.Forms.TabPage
    Friend WithEvents GrpMain As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblChequeNoDate As System.Windows.Forms.Label
    Friend WithEvents ibisProdCategory As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents sstabList As System.Windows.Forms.TabPage
    Friend WithEvents GrpButtons As System.Windows.Forms.GroupBox
    Friend WithEvents CmdDosPrint As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdPrint As System.Windows.Forms.Button
    Friend WithEvents CmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents fgrslab As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents cmbFreeProdName As IBISComboBox.IBISComboBox
    Friend WithEvents cmbprod_short_name As IBISComboBox.IBISComboBox
    Friend WithEvents cmbloc_id As IBISComboBox.IBISComboBox
    Friend WithEvents txtscheme_desc As System.Windows.Forms.TextBox
    Friend WithEvents cmbscheme_type As IBISComboBox.IBISComboBox
    Friend WithEvents txtscheme_no As System.Windows.Forms.TextBox
    Friend WithEvents cmbcust_type_id As IBISComboBox.IBISComboBox
    Friend WithEvents cmbTaxBase As IBISComboBox.IBISComboBox
    Friend WithEvents cmbacc_Name As IBISComboBox.IBISComboBox
    Friend WithEvents CmbDoctor As IBISComboBox.IBISComboBox
    Friend WithEvents mskDeactivated As System.Windows.Forms.DateTimePicker
#End Region
End Class
