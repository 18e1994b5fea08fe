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

    ''' <summary>Points the program at a new, empty database file.</summary>
    Public Sub NewDatabase()
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "caldemex-test-" & Guid.NewGuid().ToString("N") & ".db")
        Environment.SetEnvironmentVariable("CALDEMEX_DB", strFile)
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

    ''' <summary>Logs in through the real login form with the seeded company, team, location and user.</summary>
    Public Function Login(Optional ByVal strPassword As String = "admin123") As CALDEMEX.FrmLogin
        Dim frm As New CALDEMEX.FrmLogin()
        frm.Show()
        Pump()
        Pick(frm.CmbCompany, "CALDEMEX PHARMA DISTRIBUTION")
        Pick(frm.CmbLocation, "HEAD OFFICE")
        Commit(frm.CmbLocation)
        Pick(frm.CmbTeam, "PHARMA")
        Commit(frm.CmbTeam)
        Pick(frm.CmbUserName, "ADMIN")
        Pick(frm.cmbCurrency, "INDIAN RUPEE")
        frm.TxtPwd.Text = strPassword
        frm.CmdLogin.PerformClick()
        Pump()
        Return frm
    End Function

End Module
