Imports System.Reflection

''' <summary>
''' Test helpers: a fresh database for each test, logging in as the program does, and answering
''' the message boxes that the forms show (a Windows Forms timer finds the open message box,
''' records its text and presses the wanted button).
''' </summary>
Public Module Ui

    Public Messages As New List(Of String)
    Private mstrAnswer As String = "OK"
    Private WithEvents mtmrBox As Timer
    Private ReadOnly mForms As New HashSet(Of Form)

    ''' <summary>Points the program at a new, empty database file.</summary>
    Public Sub NewDatabase()
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "caldemex-test-" & Guid.NewGuid().ToString("N") & ".db")
        Environment.SetEnvironmentVariable("CALDEMEX_DB", strFile)
        ' The forms the last test opened are disposed here, on this thread: left to Mono's
        ' finalizer thread they would free their fonts and layouts beside the next test's drawing.
        For Each frm As Form In mForms
            Try
                frm.Dispose()
            Catch
            End Try
        Next
        mForms.Clear()
        Messages.Clear()
        mstrAnswer = "OK"
        If mtmrBox Is Nothing Then
            mtmrBox = New Timer With {.Interval = 50}
            mtmrBox.Start()
        End If
    End Sub

    ''' <summary>The button that the next message boxes are answered with (OK, Yes, No …).</summary>
    Public Sub Answer(ByVal strButton As String)
        mstrAnswer = strButton
    End Sub

    Private Sub mtmrBox_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mtmrBox.Tick
        For Each frm As Form In Application.OpenForms
            mForms.Add(frm)
        Next
        For Each frm As Form In Application.OpenForms
            If frm.GetType().Name.Contains("MessageBox") AndAlso frm.Visible Then
                Dim fld As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Messages.Add(If(fld Is Nothing, frm.Text, CStr(fld.GetValue(frm))))
                For Each ctl As Control In frm.Controls
                    If TypeOf ctl Is Button AndAlso ctl.Text.Replace("&", "") = mstrAnswer Then
                        CType(ctl, Button).PerformClick()
                        Exit Sub
                    End If
                Next
                frm.Close()
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>Lets the forms handle their pending events (loads, timers, message boxes).</summary>
    Public Sub Pump(Optional ByVal intTimes As Integer = 20)
        For i As Integer = 1 To intTimes
            For Each frm As Form In Application.OpenForms
                mForms.Add(frm)
            Next
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Next
    End Sub

    ''' <summary>Selects the item whose first column is the text.</summary>
    Public Sub Pick(ByVal cmb As ComboBox, ByVal strText As String)
        For i As Integer = 0 To cmb.Items.Count - 1
            If CStr(CallByName(cmb.Items(i), "col1", CallType.Get)) = strText Then
                cmb.SelectedIndex = i
                Exit Sub
            End If
        Next
        Throw New ArgumentException(strText & " is not in " & cmb.Name & "; messages: " & String.Join(" | ", Messages))
    End Sub

    ''' <summary>Raises SelectionChangeCommitted, as a user's pick in the list does.</summary>
    Public Sub Commit(ByVal cmb As ComboBox)
        GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(cmb, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>Logs in through the real login form with the seeded company and team, at the location as the user (by default the head office's ADMIN).</summary>
    Public Function Login(Optional ByVal strPassword As String = "admin123", Optional ByVal strLocation As String = "HEAD OFFICE", Optional ByVal strUser As String = "ADMIN") As CALDEMEX.FrmLogin
        Dim frm As New CALDEMEX.FrmLogin()
        frm.Show()
        Pump()
        Pick(frm.CmbCompany, "CALDEMEX PHARMA DISTRIBUTION")
        Pick(frm.CmbLocation, strLocation)
        Commit(frm.CmbLocation)
        Pick(frm.CmbTeam, "PHARMA")
        Commit(frm.CmbTeam)
        Pick(frm.CmbUserName, strUser)
        Pick(frm.cmbCurrency, "INDIAN RUPEE")
        frm.TxtPwd.Text = strPassword
        frm.CmdLogin.PerformClick()
        Pump()
        Return frm
    End Function

    ''' <summary>Transactions are refused at the head office: the seeded depot user logs in at the seeded depot.</summary>
    Public Sub LoginAtDepot()
        Login("depot123", "PUNE DEPOT", "DEPOT")
    End Sub

    ''' <summary>A branch with the head office's periods, parameters and ADMIN's rights, and a user of it (password admin123).</summary>
    Public Sub NewBranch(ByVal strLocId As String, ByVal strLocName As String, ByVal strUserId As String, ByVal strUserName As String)
        Exec("INSERT INTO SndHoLocation (LOC_ID, LOC_NAME, COM_ID, LOC_STATE) VALUES (?, ?, 'C01', 'MH')", strLocId, strLocName)
        Exec("INSERT INTO SndHoAccPeriod SELECT COM_ID, LOB_ID, ?, YEAR_ID, PERIOD_ID, PERIOD_NAME, FROM_DATE, UPTO_DATE, PARAM_VALUE, NULL FROM SndHoAccPeriod WHERE LOC_ID = 'HDOF'", strLocId)
        Exec("INSERT INTO SndHoUser VALUES (?, ?, 'admin123', ?, 'C01', 'ADMIN', 'Y')", strUserId, strUserName, strLocId)
        Exec("INSERT INTO SndHoUserRights SELECT COM_ID, ?, LOB_ID, ?, MENU_ITEM, CANADD, CANEDIT, CANFIND, CANDELETE, CANPRINT FROM SndHoUserRights WHERE LOC_ID = 'HDOF' AND USER_ID = 'ADM'", strLocId, strUserId)
        Exec("INSERT INTO SndIbisParameter SELECT COM_ID, LOB_ID, ?, PARAM_ID, PARAM_VALUE FROM SndIbisParameter WHERE LOC_ID = 'HDOF'", strLocId)
    End Sub

    Public Function Rows(ByVal strSql As String, ByVal ParamArray objValues() As Object) As DataRowCollection
        Return BusServices.Db.GetDataSet("T", strSql, objValues).Tables(0).Rows
    End Function

    Public Sub Exec(ByVal strSql As String, ByVal ParamArray objValues() As Object)
        BusServices.Db.Execute(strSql, objValues)
    End Sub

    ''' <summary>Raises a control's protected On… event method, as the user's typing, clicking or moving on does.</summary>
    Public Sub Raise(ByVal ctl As Control, ByVal strMethod As String, Optional ByVal objArgs As EventArgs = Nothing)
        If objArgs Is Nothing Then objArgs = EventArgs.Empty
        ctl.GetType().GetMethod(strMethod, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {objArgs.GetType()}, Nothing).Invoke(ctl, New Object() {objArgs})
    End Sub

    ''' <summary>Paints the control as a WM_PAINT does, so that an exception there fails the test (Ui.Pump's are only printed).</summary>
    Public Sub Paint(ByVal ctl As Control)
        Using bmp As New Drawing.Bitmap(ctl.Width, ctl.Height), g As Drawing.Graphics = Drawing.Graphics.FromImage(bmp)
            Raise(ctl, "OnPaint", New PaintEventArgs(g, ctl.ClientRectangle))
        End Using
    End Sub

    ''' <summary>Types the text into the grid cell's editor, as a user does; the caller ends the edit as the user would.</summary>
    Public Sub TypeInCell(ByVal dgrd As DataGridView, ByVal intRow As Integer, ByVal strCol As String, ByVal strText As String)
        dgrd.CurrentCell = dgrd.Rows(intRow).Cells(strCol)
        dgrd.BeginEdit(True)
        dgrd.EditingControl.Text = strText
    End Sub

    Public Sub DoubleClick(ByVal ctl As Control)
        Raise(ctl, "OnDoubleClick")
    End Sub

    ''' <summary>A user's double-click on a cell of the grid.</summary>
    Public Sub DblClick(ByVal flx As AxMSFlexGridLib.AxMSFlexGrid, ByVal intRow As Integer, ByVal intCol As Integer)
        MouseOver(flx, intRow, intCol)
        If intRow > 0 Then flx.Row = intRow
        flx.Col = intCol
        DoubleClick(flx)
    End Sub

    ''' <summary>A click on a grid cell: the mouse over it, the cell current, then the Click event.</summary>
    Public Sub ClickCell(ByVal flx As AxMSFlexGridLib.AxMSFlexGrid, ByVal intRow As Integer, ByVal intCol As Integer)
        MouseOver(flx, intRow, intCol)
        flx.Row = intRow
        flx.Col = intCol
        Raise(flx, "OnClick")
    End Sub

    Private Sub MouseOver(ByVal flx As AxMSFlexGridLib.AxMSFlexGrid, ByVal intRow As Integer, ByVal intCol As Integer)
        Dim t As Type = GetType(AxMSFlexGridLib.AxMSFlexGridBase)
        t.GetField("m_mouseRow", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(flx, intRow)
        t.GetField("m_mouseCol", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(flx, intCol)
    End Sub

    ''' <summary>Runs the action on the first open form of the type once it shows (for dialogs shown modally).</summary>
    Public Sub WhenShown(Of T As Form)(ByVal act As Action(Of T))
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 For Each frm As Form In Application.OpenForms
                                     If TypeOf frm Is T AndAlso frm.Visible Then
                                         tmr.Stop()
                                         act(CType(frm, T))
                                         Exit Sub
                                     End If
                                 Next
                             End Sub
        tmr.Start()
    End Sub

    ''' <summary>Sends the DOS print jobs (LinePrinter) to a new, empty folder.</summary>
    Public Sub NewPrintFolder()
        Environment.SetEnvironmentVariable("CALDEMEX_PRINT", IO.Path.Combine(IO.Path.GetTempPath(), "caldemex-print-" & Guid.NewGuid().ToString("N")))
    End Sub

    ''' <summary>The text of the print jobs written since the last call, oldest first ("" for none); the folder is emptied.</summary>
    Public Function Printed() As String
        Dim strFolder As String = Environment.GetEnvironmentVariable("CALDEMEX_PRINT")
        If Not IO.Directory.Exists(strFolder) Then Return ""
        Dim strText As String = String.Join("", IO.Directory.GetFiles(strFolder).OrderBy(Function(f) f).Select(Function(f) IO.File.ReadAllText(f)))
        IO.Directory.Delete(strFolder, True)
        Return strText
    End Function

    ''' <summary>A depot customer (made once) and its invoice no. intNo of 10 PARACETAMOL (batch PB001) at the rate with GST 12, three days before the login date, due 30 days before that, as the pack list posts it.</summary>
    Public Sub SeedInvoice(ByVal strAcc As String, ByVal strName As String, ByVal intNo As Integer, Optional ByVal dblRate As Double = 40)
        Dim dt As Date = BusServices.bsBilling.LoginDate(gStrLoginDate).AddDays(-3)
        If Rows("SELECT 1 FROM SndAccounts WHERE ACC_ID = ?", strAcc).Count = 0 Then
            BusServices.Db.Execute("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, LOB_ID, ACC_CODE, ACC_NAME, ACC_TYPE, CITY, TAX_BASE, STATE_ID, ACTIVE) VALUES (?, 'C01', 'PNDP', 'L01', ?, ?, 'D', 'PUNE', 'L', 'MH', 'Y')", strAcc, strAcc, strName)
        End If
        Dim strId As String = "PNDP/IN/" & Format(intNo, "000000")
        BusServices.Db.Execute("INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_SUB_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, DOC_AMT, DUE_DATE, STATUS) VALUES (?, 'C01', 'PNDP', 'L01', 'IN', 'IN', ?, ?, ?, ?, ?, ?, 'A')", strId, intNo, CStr(intNo), dt, strAcc, Math.Round(dblRate * 10 * 1.12), dt.AddDays(-30))
        BusServices.Db.Execute("INSERT INTO SndDocDetail (DOC_ID, LINE_NO, PROD_ID, BATCH_ID, QTY, FREE_QTY, RATE, TAX_PER, AMOUNT, MRP) VALUES (?, 1, 'P00001', 'PB001', 10, 0, ?, 12, ?, 50)", strId, dblRate, dblRate * 10)
    End Sub

End Module
