Imports System.web.Services

Imports BusServices.WsCommon
Imports Utilities
Imports System.Windows.Forms
''' <summary>
''' Lists a division's locations with their last order-entry date, lets the user set those dates and
''' tick rows, and sends the ticked rows to a business web service. Load fills the rights flags and
''' then the division list. View binds the grid and adds the "Select" column and the "Date" column
''' name that Apply, the header toggle, validation and the save all read, so those only work after
''' View has run. Update validates every row, keeps only the ticked rows, calls the service, and
''' reloads the grid on success.
''' </summary>
Public Class frmOrderOpenClose


    ''' <summary>
    ''' One service instance serves all three calls: the division list, the location dates and the
    ''' update.
    ''' </summary>
    Private WSLastLoginDt As New BusServices.WsCommon.WsCommon
    'Variable To Hold Form Rights
    Private mblnCanAdd As Boolean
    Private mblnCanEdit As Boolean
    Private mblnCanSave As Boolean
    Private mblnCanFind As Boolean
    Private mblnCanDelete As Boolean
    Private mblnCanRefresh As Boolean
    Private mblnCanPrint As Boolean
    Public strMnuItem As String = Nothing
    ''' <summary>
    ''' Header-click toggle state: 1 means the next click on the Select header ticks every row, and
    ''' 2 means it clears them.
    ''' </summary>
    Dim iCnt As Integer = 1

    Private Sub frmOrderOpenClose_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EnableMenus(Me)
    End Sub

    Private Sub frmOrderOpenClose_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Rights must be loaded before Clear, because Clear enables View from mblnCanFind.
        SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
        Clear()
        ' Runs after Clear, because Clear sets the combo's DataSource to Nothing and would wipe
        ' the list if called later.
        FillCombo()

    End Sub

    Private Sub FillCombo()
        Try
            Dim dsLob As New DataSet

            dsLob = WSLastLoginDt.getLobData(gStrCompCode)
            ' The combo is bound only when tblTeam has rows; otherwise it stays empty.
            If dsLob.Tables("tblTeam").Rows.Count > 0 Then
                cmbLobNM.DataSource = dsLob.Tables("tblTeam")
                cmbLobNM.DisplayMember = "LOB_NAME"
                cmbLobNM.ValueMember = "LOB_ID"
            End If
            ' No division is preselected, so the user must pick one before View will load
            ' anything.
            cmbLobNM.SelectedIndex = -1

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Function getLocationData(ByVal dsLocdata As DataSet)

    End Function

    Private Sub Clear()
        Dim bln As Boolean = True
        cmbLobNM.SelectedIndex = -1
        cmbLobNM.DataSource = Nothing
        dgvLocData.DataSource = Nothing
        ' Resets the picker to the login date and unticks its checkbox, so Apply refuses until the
        ' user ticks it.
        dtpDate.Value = gStrLoginDate
        dtpDate.Checked = False
        ' bln is always True here, so View is enabled exactly when mblnCanFind is set.
        cmdView.Enabled = bln And mblnCanFind

    End Sub


    Private Sub dgvLocData_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvLocData.CellMouseClick
        ' Acts only on a click in the Select column's header cell (RowIndex below 0). Clicks on
        ' data cells fall through to normal checkbox editing.
        If e.ColumnIndex = dgvLocData.Columns("Select").Index And e.RowIndex < 0 Then
            If dgvLocData.Rows.Count > 0 Then
                Dim bln As String
                If iCnt = 1 Then
                    bln = True
                    iCnt = 2
                Else
                    bln = False
                    iCnt = 1
                End If
                For Irow As Integer = 0 To dgvLocData.Rows.Count - 1
                    dgvLocData.Rows(Irow).Cells("Select").Value = bln
                Next

            End If
        End If
    End Sub

    Private Sub dgvLocData_CellValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLocData.CellValidated

    End Sub

    Private Function createDataset() As DataSet
        Try
            Dim dsOrdDt As New DataSet
            Dim dtOrdDt As DataTable
            Dim drOrdDt As DataRow
            ' Builds the payload with LOC_ID as a string and PARAM_VALUE as a DateTime.
            dtOrdDt = dsOrdDt.Tables.Add("OrdData")

            dtOrdDt.Columns.Add("LOC_ID", Type.GetType("System.String"))
            dtOrdDt.Columns.Add("PARAM_VALUE", Type.GetType("System.DateTime"))
            For iRow As Integer = 0 To dgvLocData.Rows.Count - 1
                drOrdDt = dsOrdDt.Tables("OrdData").NewRow
                ' Only ticked rows are copied. For example, with three rows where rows 0 and 2 are
                ' ticked, OrdData gets two rows. An unset Select cell compares as not True and is
                ' skipped.
                If dgvLocData.Rows(iRow).Cells("Select").Value = True Then
                    drOrdDt.Item("LOC_ID") = dgvLocData.Rows(iRow).Cells("LOC_ID").Value
                    drOrdDt.Item("PARAM_VALUE") = dgvLocData.Rows(iRow).Cells("Date").Value
                    dsOrdDt.Tables("OrdData").Rows.Add(drOrdDt)
                End If
            Next
            Return dsOrdDt
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function

    Private Sub SaveData()
        Dim bln As Boolean = True
        ' The button is disabled on entry so a second click cannot start another save while the
        ' dialog or the service call is pending. It is turned back on when the dialog is declined,
        ' validation fails or the service call ends.
        If Not mblnCanEdit Or Not cmdOpen.Enabled Then Exit Sub
        cmdOpen.Enabled = False
        Try
            Select Case MsgBox("Are you sure you want to Update Details ? ", MsgBoxStyle.Question + vbYesNoCancel, "Confirmation Message")
                Case MsgBoxResult.Yes
                    Me.Cursor = Cursors.WaitCursor
                    ' Calls the form's own Validate function below, which checks the division and
                    ' every row's date before any data is sent.
                    If Not Me.Validate Then
                        Me.Cursor = Cursors.Arrow
                        cmdOpen.Enabled = True
                        Exit Sub
                    End If
                    Dim ds As New DataSet
                    ds = createDataset()
                    Dim strRes As String
                    ' Sends the company code, the login location code, the selected division id
                    ' and the ticked rows. Success is detected only by the reply containing
                    ' "Successfully".
                    strRes = WSLastLoginDt.UpdateOrderMnthDT(gStrCompCode, gStrLocCode, CStr(cmbLobNM.SelectedValue), ds)
                    If strRes.Contains("Successfully") Then
                        MsgBox(strRes, MsgBoxStyle.Information, "Message")
                        cmdOpen.Enabled = bln And mblnCanEdit
                        Me.Cursor = Cursors.Arrow
                        ' Reloading rebuilds the grid from the service, so the stored dates are
                        ' shown and all ticks are cleared.
                        getViewData()

                    Else
                        MsgBox(strRes, MsgBoxStyle.Information, "Message")
                        cmdOpen.Enabled = bln And mblnCanEdit
                        Me.Cursor = Cursors.Arrow
                    End If
                Case MsgBoxResult.No, MsgBoxResult.Cancel
                    cmdOpen.Enabled = bln And mblnCanEdit
                    Exit Sub

            End Select
        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            cmdOpen.Enabled = bln And mblnCanEdit
            MsgBox(ex.Message)
        End Try
    End Sub


    Private Function Validate() As Boolean
        Try
            Validate = False

            Dim dtTemp As DateTime
            If String.IsNullOrEmpty(Trim(CStr(cmbLobNM.SelectedValue))) Then
                MsgBox("Please select Division Name.", MsgBoxStyle.Information, "Message")
                Exit Function
            ElseIf dgvLocData.Rows.Count <= 0 Then
                MsgBox("Please select the details", MsgBoxStyle.Information, "Message")
                Exit Function
            Else
                ' Every row's date is checked, ticked or not. The first cell that cannot be
                ' parsed, for example a blank one, is selected and validation stops there.
                For i As Integer = 0 To dgvLocData.Rows.Count - 1
                    If Not Date.TryParse(dgvLocData.Rows(i).Cells("Date").Value, dtTemp) Then
                        MsgBox("Enter valid Date", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                        dgvLocData.Rows(i).Cells("Date").Selected = True
                        Exit Function
                    End If
                Next
            End If

            Validate = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function

    Private Sub cmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpen.Click
        SaveData()

    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub getViewData()
        Dim bln As Boolean = True
        Dim dsResult As New DataSet
        ' Does nothing when no division is selected.
        If Not cmbLobNM.SelectedValue Is Nothing Then
            dsResult = WSLastLoginDt.getLastLogDateLoc(gStrCompCode, cmbLobNM.SelectedValue.ToString)
            If dsResult.Tables("tblLastLog").Rows.Count > 0 Then
                ' Columns are cleared before binding so repeated views do not stack extra Select
                ' columns. The Select column is added after binding, so it sits after the data
                ' columns.
                dgvLocData.Columns.Clear()
                dgvLocData.AllowUserToAddRows = False
                dgvLocData.DataSource = dsResult.Tables("tblLastLog")
                Dim dgvCmbCheckBox As New DataGridViewCheckBoxColumn()
                dgvCmbCheckBox.HeaderText = "Select"
                dgvCmbCheckBox.Name = "Select"
                dgvCmbCheckBox.Width = 60
                dgvLocData.Columns.Add(dgvCmbCheckBox)
                dgvLocData.Columns("Select").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                ' LOC_ID is hidden but still read by createDataset.
                dgvLocData.Columns("LOC_ID").Visible = False
                dgvLocData.Columns("LOC_NAME").HeaderText = "Location Name"
                dgvLocData.Columns("LOC_NAME").Width = 300
                dgvLocData.Columns("LOC_NAME").ReadOnly = True
                ' Renames the service column to "Date", the name that Apply, Validate and
                ' createDataset look up.
                dgvLocData.Columns("Last Date for Order Entry").Name = "Date"
                cmdOpen.Enabled = bln And mblnCanEdit
            Else
                MsgBox("No Data Available.", MsgBoxStyle.Information, "Message")
                cmdOpen.Enabled = False
            End If
        End If
    End Sub

    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        ' Checks the right as well as the button state, so a call made while View is disabled is
        ' ignored.
        If Not mblnCanFind Or Not cmdView.Enabled Then Exit Sub
        Try
            If cmbLobNM.SelectedItem Is Nothing Then
                MsgBox("Select Division Name.")
                cmbLobNM.Focus()
                Exit Sub
            End If
            getViewData()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cmdApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApply.Click
        Try
            ' The picker's own checkbox must be ticked for Apply to act.
            If Not dtpDate.Checked Then
                MsgBox("Select Date.", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            If dgvLocData.Rows.Count > 0 Then
                For Irow As Integer = 0 To dgvLocData.Rows.Count - 1
                    ' Only the date part is written, and every row is ticked, so a following
                    ' Update sends every location with the same date.
                    dgvLocData.Rows(Irow).Cells("Date").Value = dtpDate.Value.Date
                    dgvLocData.Rows(Irow).Cells("Select").Value = True
                Next

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
