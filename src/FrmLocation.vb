Partial Public Class FrmLocation
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control field is declared WithEvents so that a method of this class can handle its
    ''' events with a Handles clause. Assigning a new control to the field moves those handlers onto
    ''' it. Friend access lets other code in the same assembly reach the control.
    ''' </summary>
    Friend WithEvents SSDetails As System.Windows.Forms.TabPage
    Friend WithEvents SSList As System.Windows.Forms.TabPage
    Friend WithEvents tabLocation As System.Windows.Forms.TabControl
    Friend WithEvents lblLocID As System.Windows.Forms.Label
    Friend WithEvents txtLoc_ID As System.Windows.Forms.TextBox
    Friend WithEvents txtLoc_Name As System.Windows.Forms.TextBox
    Friend WithEvents lblLocActivity As System.Windows.Forms.Label
    ''' <summary>
    ''' The field has the type IBISComboBox.IBISComboBox rather than the standard ComboBox, so any
    ''' code that fills or reads the location type must use that control's own members.
    ''' </summary>
    Friend WithEvents cmbLocationType As IBISComboBox.IBISComboBox
    Friend WithEvents lblLocStartDate As System.Windows.Forms.Label
    Friend WithEvents DtpLOC_START_DT As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblPrefix As System.Windows.Forms.Label
    Friend WithEvents txtPrefix As System.Windows.Forms.TextBox
    ''' <summary>
    ''' This is the only Private control field, so unlike the Friend fields around it, code outside
    ''' this class cannot reach this tab control.
    ''' </summary>
    Private WithEvents tabLocDetails As System.Windows.Forms.TabControl
    Friend WithEvents SSAddress As System.Windows.Forms.TabPage
    Friend WithEvents tabLocAddress As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents txtBusinessContactPerson As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtLOC_ADD2 As System.Windows.Forms.TextBox
    Friend WithEvents txtLOC_ADD1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtLOC_EMAIL As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtLOC_FAX As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtLOC_PHONE As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtLOC_PIN As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtLOC_CITY As System.Windows.Forms.TextBox

    ''' <summary>
    ''' strMnuItem is Public, so the code that creates the form can assign it before showing the
    ''' form. It stays Nothing until something assigns it.
    ''' </summary>
    Public strMnuItem As String

    ''' <summary>
    ''' Like every Boolean field, each permission flag starts as False. Any check against these
    ''' flags denies the action until the flag is explicitly set to True.
    ''' </summary>
    Private mblnCanAdd As Boolean            ' To State the Add Permission
    Private mblnCanEdit As Boolean           ' To State the Edit Permission
    Private mblnCanSave As Boolean             ' To State the Save Permission
    ''' <summary>
    ''' mblnCanFind and mblnCanDelete follow the same rule as the other permission flags: they are
    ''' False until assigned.
    ''' </summary>
    Private mblnCanFind As Boolean
    Private mblnCanDelete As Boolean
    Private mblnCanRefresh As Boolean  ' To State The refresh Permition
    Private mblnCanPrint As Boolean        ' To state the Print Permition

    ''' <summary>
    ''' mblnAddFlag also starts as False. Its value depends entirely on the code that sets it.
    ''' </summary>
    Private mblnAddFlag As Boolean
    ''' <summary>
    ''' The DataSet is created once for each form instance and is empty until something fills it.
    ''' The same object, with whatever tables it gains, lasts for the whole life of the form.
    ''' </summary>
    Private dstLocation As New DataSet()

    ''' <summary>
    ''' Visual Basic runs MyBase.New first, then the field initializers such as the New DataSet for
    ''' dstLocation, and only then the rest of this body. InitializeComponent must come before any
    ''' code that touches a control field, because those fields are Nothing until it assigns them.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only for an explicit Dispose call. A finalizer passes False, and in
        ' that case other managed objects may already be finalized, so they must not be touched.
        If disposing Then
            ' components stays Nothing when no component has been placed in the container. The
            ' check avoids calling Dispose on a null reference.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs on both paths, whatever the value of disposing. It lets Form release
        ' its own handle and child controls, so it must not be skipped or moved inside the If
        ' block.
        MyBase.Dispose(disposing)
    End Sub

End Class
