''' <summary>
''' Lets the current user change their password through a web service proxy. On load it fills the
''' location and user combo boxes from the service for the current location and company codes, sets
''' their text to the stored location and user names, and disables both boxes. The change button
''' checks both password fields and sends the company code, user name, selected user's col2 and the
''' trimmed passwords to the service. It then shows the reply and clears the fields, and closing the
''' form calls EnableMenus.
''' </summary>
Public Class FrmChangePassword

    ''' <summary>
    ''' Runs on every close, so EnableMenus(Me) is reached whether or not a password was changed.
    ''' </summary>
    Private Sub FrmChangePassword_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EnableMenus(Me)
    End Sub
    Private Sub FrmChangePassword_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim gobjWSPassword As BusServices.WsChangePassword.WsChangePassword
            Dim dtsLoc As DataSet
            Dim ObjGenFun As Utilities.Utilities
            Dim dtslCmb As DataSet

            gobjWSPassword = New BusServices.WsChangePassword.WsChangePassword
            dtsLoc = New DataSet
            ObjGenFun = New Utilities.Utilities
            dtslCmb = New DataSet


            dtsLoc = gobjWSPassword.FillLocations(gStrLocCode, gStrCompCode)
            ' The box is filled only when the service returns a DataSet whose first table has
            ' rows; otherwise it stays empty and only its text is set below.
            If Not dtsLoc Is Nothing Then
                If dtsLoc.Tables(0).Rows.Count > 0 Then
                    Dim ColsName() As String = {"LOC_name", "LOC_ID"}
                    With ObjGenFun
                        .Fill_IBISCombo(cmbLoc, dtsLoc.Tables(0), ColsName)
                    End With
                End If
            End If
            ' Clearing the selection leaves gstrLocationName as the displayed text with no row
            ' chosen.
            cmbLoc.SelectedItem = Nothing
            cmbLoc.SelectedIndex = -1
            cmbLoc.Text = gstrLocationName
            cmbLoc.Enabled = False


            dtslCmb = gobjWSPassword.FillUsers(gStrLocCode, gStrCompCode)
            cmbUser.Items.Clear()
            If Not dtslCmb Is Nothing Then
                If dtslCmb.Tables(0).Rows.Count > 0 Then
                    Dim ColsName() As String = New String() {"USER_NAME", "USER_ID"}
                    With ObjGenFun
                        .Fill_IBISCombo(cmbUser, dtslCmb, ColsName)
                    End With
                End If
            End If
            cmbUser.SelectedIndex = -1
            cmbUser.Text = gstrUserName
            cmbUser.Enabled = False


        Catch ex As Exception
            ' Any service or fill failure lands here, and the form stays open with whatever was
            ' filled so far.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try

    End Sub

    Private Sub cmbLoc_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLoc.Validated

    End Sub

    Private Sub cmdChagePwd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChagePwd.Click


        Dim gstrMsg As String
        Try
            ' The trim treats whitespace-only input as empty, so "   " stops here; the same
            ' trimmed values are what the service receives.
            If LTrim(RTrim(txtOldPwd.Text)) = "" Then
                MsgBox("Please Enter Old Password", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            If LTrim(RTrim(txtNewPWD.Text)) = "" Then
                MsgBox("Please Enter New Password", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            Dim gobjWSPassword As New BusServices.WsChangePassword.WsChangePassword
            gstrMsg = gobjWSPassword.UpdateUserPWD(gStrCompCode, gstrUserName, CStr(cmbUser.SelectedItem.col2), LTrim(RTrim(txtOldPwd.Text)), LTrim(RTrim(txtNewPWD.Text)))
            ' The service's reply is shown as-is, so acceptance and rejection both appear as an
            ' information message; the fields are cleared only if no exception was thrown.
            MsgBox(gstrMsg, MsgBoxStyle.Information, "Message")
            txtNewPWD.Text = ""
            txtOldPwd.Text = ""
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

End Class
