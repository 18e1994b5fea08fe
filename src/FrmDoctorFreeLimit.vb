Imports System.Data
Imports System.Math
Imports BusServices
''' <summary>
''' Lists the doctors for a chosen team and location in a grid and lets users with edit rights
''' change their free-sample limits and send them to the back-end service. On load, menu rights are
''' read into the permission flags and the team and location lists are filled. The DM list refreshes
''' whenever the team combo is validated. View binds the doctors to the grid and locks the
''' selectors. Edit opens FREE_LIMIT for editing. Save stamps every row with the current team, sends
''' the whole table, then ClearForm resets the screen. Cancel also calls ClearForm, so Edit and Save
''' stay off until the next View.
''' </summary>
Public Class FrmDoctorFreeLimit

    ''' <summary>
    ''' Read only in Load, so the caller must set it before the form is shown.
    ''' </summary>
    Public strMnuItem As String
    ''' <summary>
    ''' These flags are passed to SetRightsAndlabels1 on load. Afterwards only mblnCanFind gates
    ''' View, and only mblnCanEdit gates Edit and Save.
    ''' </summary>
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean

    Private Sub FrmDoctorFreeLimit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim blnReturn As Boolean = True
        Try
            Call SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            Call FillTeamNLocation()
            ' Edit and Save stay off until View has bound doctor rows to the grid.
            CmdEdit.Enabled = False
            CmdSave.Enabled = False
            ' blnReturn is always True here, so View's state follows mblnCanFind alone.
            cmdView.Enabled = blnReturn And mblnCanFind
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    Private Sub FillTeamNLocation()
        Dim objBsLogin As bsLoginData
        Dim dsGetTeam As DataSet
        Dim dsGetLocation As DataSet
        Try
            objBsLogin = New bsLoginData
            dsGetTeam = New DataSet
            dsGetLocation = New DataSet
            cmbTeam.Items.Clear()
            dsGetTeam = objBsLogin.GetLOBInfo(gStrCompCode, "%")
            ' The combo is bound only when rows come back. Otherwise it stays empty, and the -1
            ' checks in View and Save stop the user.
            If dsGetTeam.Tables("LOB").Rows.Count > 0 Then
                cmbTeam.DataSource = dsGetTeam.Tables("LOB")
                cmbTeam.DisplayMember = "LOB_NAME"
                cmbTeam.ValueMember = "LOB_ID"
            End If
            cmbLocation.Items.Clear()
            dsGetLocation = objBsLogin.GetLocationInfo(gStrCompCode, "%")
            ' Users at any other location see only their own. For example, gStrLocCode "X1" gives
            ' the filter LOC_ID ='X1'. HDOF users see every location except HDOF itself.
            If gStrLocCode <> "HDOF" Then
                dsGetLocation.Tables("LOCATION").DefaultView.RowFilter = "LOC_ID ='" & gStrLocCode & "'"
            Else
                dsGetLocation.Tables("LOCATION").DefaultView.RowFilter = "LOC_ID<>'HDOF'"
            End If
            If dsGetLocation.Tables("LOCATION").DefaultView.Count > 0 Then
                ' ToTable copies only the rows that pass the filter, so the combo cannot show
                ' filtered-out locations.
                cmbLocation.DataSource = dsGetLocation.Tables("LOCATION").DefaultView.ToTable
                cmbLocation.DisplayMember = "LOC_NAME"
                cmbLocation.ValueMember = "LOC_ID"
            End If

            ' Binding a DataSource selects the first item. Resetting to -1 forces an explicit
            ' choice, which the -1 checks elsewhere rely on.
            cmbTeam.SelectedIndex = -1
            cmbLocation.SelectedIndex = -1

        Catch ex As Exception
            ' Rethrown with the form type and failing method name appended. The calling event
            ' handler shows it in a message box.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) _
                            & ":" & ex.TargetSite.Name)
        End Try

    End Sub
    Private Sub FillMkthHiearchy()
        Dim objBsMkth As bsMkthHeirarchy
        Dim dsheirarchy As DataSet

        Try
            objBsMkth = New bsMkthHeirarchy
            dsheirarchy = New DataSet
            ' The DM list is emptied first. Without a team there is nothing to look up, so cmbDM
            ' stays empty.
            cmbDM.DataSource = Nothing
            If cmbTeam.SelectedItem IsNot Nothing Then
                dsheirarchy = objBsMkth.OpenMkthAnalGrid("08", CStr(cmbTeam.SelectedValue), False, "D", "")
                ' When no rows come back, cmbDM is not rebound and stays empty.
                If dsheirarchy.Tables(0).Rows.Count > 0 Then
                    cmbDM.DataSource = dsheirarchy.Tables(0)
                    cmbDM.DisplayMember = "MKTH_ANAL_NAME"
                    cmbDM.ValueMember = "MKTH_ANAL_ID"
                End If
            End If
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) _
                            & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    Private Sub cmdGetCustomer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGetCustomer.Click
        Dim objDoctorFreeLimit As WsDoctorFreeLimit.WsDoctorFreeLimit
        Dim dsGetCustomer As DataSet
        Try
            objDoctorFreeLimit = New WsDoctorFreeLimit.WsDoctorFreeLimit
            dsGetCustomer = New DataSet

            ' Unbinding first ensures a failed check or empty result leaves no customer list from
            ' an earlier search.
            cmbCustCode.DataSource = Nothing
            cmbCustName.DataSource = Nothing

            If cmbTeam.SelectedIndex = -1 Then
                MsgBox("Select Team", MsgBoxStyle.Information, "Message")
                cmbTeam.Focus()
                Exit Sub
            End If
            ' This needs a DM as well as a team and location, unlike View and Save.
            If cmbDM.SelectedIndex = -1 Then
                MsgBox("Select DM", MsgBoxStyle.Information, "Message")
                cmbDM.Focus()
                Exit Sub
            End If
            If cmbLocation.SelectedIndex = -1 Then
                MsgBox("Select Location", MsgBoxStyle.Information, "Message")
                cmbLocation.Focus()
                Exit Sub
            End If

            dsGetCustomer = objDoctorFreeLimit.GetCustomers(gStrCompCode, CStr(cmbLocation.SelectedValue), CStr(cmbTeam.SelectedValue), CStr(cmbDM.SelectedValue))
            If dsGetCustomer.Tables("Customer").Rows.Count > 0 Then
                cmbCustCode.DataSource = dsGetCustomer.Tables("Customer")
                cmbCustCode.DisplayMember = "ACC_CODE"
                cmbCustCode.ValueMember = "ACC_ID"

                ' Both combos are bound to the same table on the same form, so they share one
                ' position. Picking a code also selects the matching name.
                cmbCustName.DataSource = dsGetCustomer.Tables("Customer")
                cmbCustName.DisplayMember = "ACC_NAME"
                cmbCustName.ValueMember = "ACC_ID"

                ' Selection is cleared so no customer filter applies until the user picks one.
                cmbCustCode.SelectedIndex = -1
                cmbCustName.SelectedIndex = -1
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try

    End Sub

    Private Sub cmbTeam_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTeam.SelectedIndexChanged

    End Sub

    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        Dim objDoctorFreeLimit As WsDoctorFreeLimit.WsDoctorFreeLimit
        Dim dsGetDoctors As DataSet
        Dim blnReturn As Boolean = True
        Try
            objDoctorFreeLimit = New WsDoctorFreeLimit.WsDoctorFreeLimit
            dsGetDoctors = New DataSet

            If cmbTeam.SelectedIndex = -1 Then
                MsgBox("Select Team", MsgBoxStyle.Information, "Message")
                cmbTeam.Focus()
                Exit Sub
            End If

            If cmbLocation.SelectedIndex = -1 Then
                MsgBox("Select Location", MsgBoxStyle.Information, "Message")
                cmbLocation.Focus()
                Exit Sub
            End If


            ' The customer code is passed along with team and location. It may be unselected, in
            ' which case SelectedValue comes straight from an empty choice.
            dsGetDoctors = objDoctorFreeLimit.GetDoctors(gStrCompCode, cmbLocation.SelectedValue.ToString, cmbTeam.SelectedValue.ToString, CStr(cmbCustCode.SelectedValue))
            ' With no rows the grid keeps its previous contents and the selectors stay unlocked.
            If dsGetDoctors.Tables("Doctor").Rows.Count > 0 Then
                ' Unbinding first drops the old binding and its generated columns before the new
                ' table is attached.
                dgvDetails.DataSource = Nothing
                dgvDetails.DataSource = dsGetDoctors.Tables("Doctor")
                ' The hidden id columns remain in the bound table and are sent back on Save.
                dgvDetails.Columns("LOC_ID").Visible = False
                dgvDetails.Columns("COM_ID").Visible = False
                dgvDetails.Columns("ACC_ID").Visible = False
                dgvDetails.Columns("LOB_ID").Visible = False

                dgvDetails.Columns("ACC_CODE").HeaderText = "Doctor Code"
                dgvDetails.Columns("ACC_NAME").HeaderText = "Doctor Name"
                dgvDetails.Columns("FREE_LIMIT").HeaderText = "Free Limit"

                dgvDetails.Columns("ACC_CODE").Width = 80
                dgvDetails.Columns("ACC_NAME").Width = 250

                ' Locking the selectors keeps team and location matching the grid rows until
                ' ClearForm unlocks them.
                EnableDisableControls(False)
                CmdEdit.Enabled = blnReturn And mblnCanEdit
            End If
            ' This runs after EnableDisableControls(False) disabled the grid, and whenever View
            ' gets past the checks. The grid ends up enabled for scrolling but still read-only.
            dgvDetails.Enabled = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    Private Sub EnableDisableControls(ByVal blnValue As Boolean)
        Try
            cmbTeam.Enabled = blnValue
            cmbDM.Enabled = blnValue
            cmbLocation.Enabled = blnValue
            cmbCustCode.Enabled = blnValue
            cmbCustName.Enabled = blnValue
            dgvDetails.Enabled = blnValue
            ' ReadOnly is always the inverse of the enabled state passed in.
            dgvDetails.ReadOnly = Not blnValue
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) _
                            & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    Private Sub FrmDoctorFreeLimit_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Runs whenever the form closes, however it was closed.
        Call EnableMenus(Me)
    End Sub

    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        Dim blnReturn As Boolean = True
        Try
            ' The grid-wide ReadOnly is cleared first, then the per-column locks below leave
            ' FREE_LIMIT as the only editable visible column.
            dgvDetails.ReadOnly = False
            dgvDetails.Enabled = True

            dgvDetails.Columns("ACC_CODE").ReadOnly = True
            dgvDetails.Columns("ACC_NAME").ReadOnly = True
            dgvDetails.Columns("FREE_LIMIT").ReadOnly = False

            CmdEdit.Enabled = False
            ' blnReturn is always True, so Save follows mblnCanEdit.
            CmdSave.Enabled = blnReturn And mblnCanEdit
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim objUpdDoctorFreeLimit As WsDoctorFreeLimit.WsDoctorFreeLimit
        Dim dtDoctorFree As DataTable
        Dim strSaveMsg As String
        Dim i As Integer
        Try
            If cmbTeam.SelectedIndex = -1 Then
                MsgBox("Select Team", MsgBoxStyle.Information, "Message")
                cmbTeam.Focus()
                Exit Sub
            End If

            If cmbLocation.SelectedIndex = -1 Then
                MsgBox("Select Location", MsgBoxStyle.Information, "Message")
                cmbLocation.Focus()
                Exit Sub
            End If

            dtDoctorFree = New DataTable
            dgvDetails.RefreshEdit()
            dtDoctorFree.Columns.Clear()
            ' The grid's own bound table is used rather than the new one created above, so grid
            ' edits are already in the rows being sent.
            dtDoctorFree = dgvDetails.DataSource

            ' For LOB Checking
            For i = 0 To dtDoctorFree.Rows.Count - 1
                ' Every row's LOB_ID is overwritten with the selected team. For example, team
                ' value "T2" puts "T2" on all rows, whatever GetDoctors returned.
                dtDoctorFree.Rows(i)("LOB_ID") = cmbTeam.SelectedValue
            Next

            objUpdDoctorFreeLimit = New WsDoctorFreeLimit.WsDoctorFreeLimit
            ' The whole table is sent, unchanged rows included, along with the user's location,
            ' user id, login date and IP address. The service's reply text is shown as is.
            strSaveMsg = objUpdDoctorFreeLimit.InsertUpdateData(gStrLocCode, dtDoctorFree, gstrUserId, gStrLoginDate, gstrSystemIPAddress)
            MsgBox(strSaveMsg, MsgBoxStyle.Information, "Message")
            ' The form is reset after any reply that does not raise an exception.
            Call ClearForm()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Resets the selections, re-enables the selectors and unbinds the grid. Edit and Save stay off
    ''' until View binds rows again.
    ''' </summary>
    Private Sub ClearForm()
        Try
            cmbTeam.SelectedIndex = -1
            cmbDM.SelectedIndex = -1
            cmbLocation.SelectedIndex = -1
            cmbCustCode.SelectedIndex = -1
            cmbCustName.SelectedIndex = -1

            cmbTeam.Enabled = True
            cmbDM.Enabled = True
            cmbLocation.Enabled = True
            cmbCustCode.Enabled = True
            cmbCustName.Enabled = True

            dgvDetails.ReadOnly = False
            dgvDetails.Enabled = True

            CmdEdit.Enabled = False
            CmdSave.Enabled = False

            dgvDetails.DataSource = Nothing

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) _
                            & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    Private Sub cmbTeam_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTeam.Validated
        Try
            ' The DM list is refreshed when focus leaves the team combo, not when its index
            ' changes.
            FillMkthHiearchy()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try

    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Try
            ' Unbinding the grid throws away any unsaved limit edits.
            Call ClearForm()
            CmdSave.Enabled = False
            CmdEdit.Enabled = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try

    End Sub

End Class
