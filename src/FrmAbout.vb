''' <summary>
''' The About box that mnuAbout opens: the product name and version.
''' </summary>
Public Class FrmAbout
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblProduct As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    ''' <summary>
    ''' Declared WithEvents so that cmdOk_Click can attach to its Click event through a Handles
    ''' clause.
    ''' </summary>
    Friend WithEvents cmdOk As System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.lblProduct = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        Me.cmdOk = New System.Windows.Forms.Button
        Me.lblProduct.Location = New System.Drawing.Point(20, 20)
        Me.lblProduct.Size = New System.Drawing.Size(300, 20)
        Me.lblProduct.Name = "lblProduct"
        Me.lblVersion.Location = New System.Drawing.Point(20, 50)
        Me.lblVersion.Size = New System.Drawing.Size(300, 20)
        Me.lblVersion.Name = "lblVersion"
        Me.cmdOk.Location = New System.Drawing.Point(125, 85)
        Me.cmdOk.Size = New System.Drawing.Size(90, 25)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Text = "OK"
        Me.ClientSize = New System.Drawing.Size(340, 125)
        Me.Controls.Add(Me.lblProduct)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.cmdOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmAbout"
        Me.Text = "About"
    End Sub

    ''' <summary>
    ''' InitializeComponent leaves both labels empty; they are filled here from the running
    ''' application's product name and version.
    ''' </summary>
    Private Sub FrmAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblProduct.Text = Application.ProductName & " - Sales and Distribution"
        lblVersion.Text = "Version " & Application.ProductVersion
        ' The main window's dashboard lies over its child windows until one is opened; mnuAbout
        ' disables no menus, so the box moves the dashboard back itself, as disableMenus does.
        If TypeOf MdiParent Is FrmMDI Then CType(MdiParent, FrmMDI).TableLayoutPanel1.SendToBack()
    End Sub

    ''' <summary>
    ''' Runs however the box is closed, by OK or by the title bar, and hands the form to
    ''' EnableMenus.
    ''' </summary>
    Private Sub FrmAbout_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EnableMenus(Me)
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Me.Close()
    End Sub

End Class
