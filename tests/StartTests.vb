' Drives the login form, the main MDI window and its About and change-password children against a
' new database, then checks the session globals and the messages Ui collects. Where a test must
' prove that a failed login leaves gstrUserId unset, it sets the variable to Nothing first,
' whatever an earlier test left there. The password test runs as a chain: the wrong old password
' is refused and the right one is accepted, then a login with the old password fails and one with
' the new password succeeds. The last test runs Main.main and detaches its exception reporter in
' Finally.
Imports CALDEMEX

''' <summary>The program's start: login, the main window, change password and About.</summary>
<Collection("UI")>
Public Class StartTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts from a newly created
    ''' database.
    ''' </summary>
    Public Sub New()
        Ui.NewDatabase()
    End Sub

    <Fact>
    Public Sub LoginWithTheSeededUserSetsTheSessionAndTheParameterFile()
        Dim frm As FrmLogin = Ui.Login()
        Assert.Equal("C01", gStrCompCode)
        Assert.Equal("HDOF", gStrLocCode)
        Assert.Equal("L01", gStrLOBCode)
        Assert.Equal("ADM", gstrUserId)
        Assert.True(IO.File.Exists(gstrFilePath_IbisParameter & "IbisParameters.xml"))
        ' The version the form reads from the database must equal the product version of the
        ' assembly that holds FrmLogin.
        Assert.Equal(Diagnostics.FileVersionInfo.GetVersionInfo(GetType(FrmLogin).Assembly.Location).ProductVersion, frm.GetDBVersion())
    End Sub

    <Fact>
    Public Sub AWrongPasswordIsRefused()
        gstrUserId = Nothing
        Dim frm As FrmLogin = Ui.Login("not-the-password")
        Assert.Contains("Invalid Password", Ui.Messages)
        Assert.Null(gstrUserId)
        Assert.True(frm.Visible)
        frm.Close()
    End Sub

    <Fact>
    Public Sub TheLoginsUserListHoldsNoPasswordsAndTheDepotUserLogsIn()
        gstrUserId = Nothing
        Dim frm As FrmLogin = Ui.Login("wrong1", "PUNE DEPOT", "DEPOT")
        Assert.Contains("Invalid Password", Ui.Messages)
        Assert.Null(gstrUserId)
        ' The user combo's table has only name and id columns, so no password column reaches the
        ' form.
        Assert.Equal(New String() {"USER_NAME", "USER_ID"}, frm.CmbUserName.SourceDataTable.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName).ToArray())
        frm.Close()
        ' The failed form is closed first, and then a new login uses the depot user's correct
        ' password.
        Ui.LoginAtDepot()
        Assert.Equal("DEP", gstrUserId)
    End Sub

    <Fact>
    Public Sub TheMainWindowShowsTheSessionAndChangesThePassword()
        Ui.Login()
        Dim mdi As New FrmMDI()
        mdi.Show()
        Ui.Pump()
        Assert.Equal("CALDEMEX PHARMA DISTRIBUTION", mdi.ssbar.Panels(0).Text)
        Assert.Equal("ADMIN", mdi.ssbar.Panels(5).Text)
        Assert.True(mdi.dgrdDashBoard1.Rows.Count > 0)

        mdi.mnuAbout.PerformClick()
        Ui.Pump()
        Assert.Contains(mdi.MdiChildren, Function(f) TypeOf f Is FrmAbout)

        mdi.mnuChangePassword.PerformClick()
        Ui.Pump()
        Dim frmPwd As FrmChangePassword = mdi.MdiChildren.OfType(Of FrmChangePassword)().Single()
        ' The menu item stays disabled while the change-password child is open and is enabled
        ' again once the child closes, as checked after Close.
        Assert.False(mdi.mnuChangePassword.Enabled)
        Assert.False(frmPwd.cmbUser.SourceDataTable.Columns.Contains("USER_PWD"))
        frmPwd.txtOldPwd.Text = "wrong"
        frmPwd.txtNewPWD.Text = "secret9"
        frmPwd.cmdChagePwd.PerformClick()
        Assert.Contains("Old Password is incorrect", Ui.Messages)
        frmPwd.txtOldPwd.Text = "admin123"
        frmPwd.txtNewPWD.Text = "secret9"
        frmPwd.cmdChagePwd.PerformClick()
        frmPwd.Close()
        Ui.Pump()
        Assert.True(mdi.mnuChangePassword.Enabled)
        mdi.Dispose()

        ' Messages is cleared so that the Invalid Password assertion below can only come from the
        ' login with the old password.
        Ui.Messages.Clear()
        Ui.Login("admin123").Close()
        Assert.Contains("Invalid Password", Ui.Messages)
        gstrUserId = Nothing
        Ui.Login("secret9")
        Assert.Equal("ADM", gstrUserId)
    End Sub

    <Fact>
    Public Sub AnExceptionEscapingAHandlerIsShownAndTheProgramGoesOn()
        Main.main()     ' under the test runner it stops at the version check, its reporter set
        Dim frm As New FrmLogin
        frm.Show()
        Ui.Pump()
        ' A handler that rethrows, as the forms' handlers do, run by Mono's validation of a closing window.
        Dim h As EventHandler = Sub() Throw New ApplicationException("Object variable or With block variable not set.")
        AddHandler frm.TxtPwd.Validated, h
        Try
            frm.Close()
            Assert.Contains("Object variable or With block variable not set.", Ui.Messages)
            ' The exception is reported as a message instead of ending the run, and the form stays
            ' open because the close did not complete.
            Assert.True(frm.Visible)
        Finally
            ' Main.main attached ShowException to Application.ThreadException, so removing it here
            ' keeps the reporter from reaching later tests.
            RemoveHandler Application.ThreadException, AddressOf Main.ShowException
            RemoveHandler frm.TxtPwd.Validated, h
            ' With the throwing handler removed, this second Close can complete.
            frm.Close()
        End Try
    End Sub

End Class
