''' <summary>
''' The approval matrix: for a team, document type (sales order, RGA, credit note, debit note,
''' purchase return), sub type and location, the approver of each level (1, 2 …) that document
''' approval (FrmApproval) asks in turn. View shows the levels saved, Add Level appends the chosen
''' user as the next level, Remove Level drops the last one, and Save replaces the saved levels.
''' </summary>
Public Class FrmApprovalMatrix

    ''' <summary>
    ''' Set by the opener before the form is shown; Load passes it to SetRightsAndlabels1, which
    ''' fills the rights flags below.
    ''' </summary>
    Public strMnuItem As String

    ''' <summary>
    ''' Of these flags, mblnCanFind switches View on, and mblnCanAdd or mblnCanEdit switches Save on
    ''' after a View.
    ''' </summary>
    Private mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint As Boolean
    ''' <summary>
    ''' Holds what View loaded, a Users and a Matrix table; it is Nothing before the first View and
    ''' after each selection change, and Add Level, Remove Level and Save all work on its Matrix
    ''' table.
    ''' </summary>
    Private dsMatrix As DataSet

    Private Sub FrmApprovalMatrix_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EnableMenus(Me)
    End Sub

    Private Sub FrmApprovalMatrix_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            cmdView.Enabled = mblnCanFind
            ' Save stays off until View has loaded levels for the current selection.
            cmdSave.Enabled = False
            FillCombo()
        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub FillCombo()
        Try
            Dim objWsApp As New BusServices.WsApprovalMatrix.WsApprovalMatrix
            Dim objLogin As New BusServices.bsLoginData
            Dim dsLob As DataSet = objWsApp.GetLOBInfo(gStrCompCode)
            Dim dsLoc As DataSet = objLogin.GetLocationInfo(gStrCompCode, "%")
            Dim dt As New DataTable("DocType")

            cmbLOB.DataSource = dsLob.Tables("LOB")
            cmbLOB.ValueMember = "LOB_ID"
            cmbLOB.DisplayMember = "LOB_NAME"

            ' The document types are built here, not fetched; their one-letter Source_ID is what
            ' View and Save send as the document type.
            dt.Columns.Add("Name", GetType(String))
            dt.Columns.Add("Source_ID", GetType(String))
            dt.Rows.Add("Sales Order", "O")
            dt.Rows.Add("Return Goods Advice", "R")
            dt.Rows.Add("Credit Note", "C")
            dt.Rows.Add("Debit Note", "D")
            dt.Rows.Add("Purchase Return", "P")
            cmbDocType.DataSource = dt
            cmbDocType.ValueMember = "Source_ID"
            cmbDocType.DisplayMember = "Name"
            ' Binding the list selects its first row; clearing it again runs
            ' cmbDocType_SelectedIndexChanged, which then finds no item and leaves the sub type
            ' list empty.
            cmbDocType.SelectedIndex = -1

            cmbLocation.DataSource = dsLoc.Tables("LOCATION")
            cmbLocation.ValueMember = "LOC_ID"
            cmbLocation.DisplayMember = "LOC_NAME"
            cmbLocation.SelectedIndex = -1
        Catch ex As Exception
            ' The message carries the form's type name and the failing method's name; Load's Catch
            ' shows it.
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name())
        End Try
    End Sub

    ''' <summary>The sub types of the document type: the sales order's stop-supply reasons, the reasons of the others.</summary>
    Private Sub cmbDocType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDocType.SelectedIndexChanged
        Try
            Dim dt As DataTable
            ' The old sub types and any shown levels are dropped first, so an early exit below
            ' leaves both empty.
            cmbDocSubType.DataSource = Nothing
            ClearLevels()
            ' Binding DataSource before ValueMember is set raises this event while ValueMember is
            ' still blank, when SelectedValue would be the row itself rather than its Source_ID;
            ' that call is skipped.
            If cmbDocType.SelectedItem Is Nothing OrElse cmbDocType.ValueMember = "" Then Exit Sub
            If cmbDocType.SelectedValue = "O" Then
                dt = New DataTable("DocSubType")
                dt.Columns.Add("Reason_Name", GetType(String))
                dt.Columns.Add("Reason_id", GetType(String))
                dt.Rows.Add("Cheque Bounce", "CQBC")
                dt.Rows.Add("Overdue", "1")
                dt.Rows.Add("CreditLimit", "2")
                dt.Rows.Add("DispatchLimit", "5")
                dt.Rows.Add("Non Budgeted Free Limit", "6")
            Else
                Dim objWsApp As New BusServices.WsApprovalMatrix.WsApprovalMatrix
                ' A purchase return asks the service for the same sub types as a return goods
                ' advice ("R"); View and Save still send "P" as its type.
                dt = objWsApp.GetDocSubType(IIf(cmbDocType.SelectedValue = "P", "R", cmbDocType.SelectedValue)).Tables("DocSubType")
            End If
            cmbDocSubType.DataSource = dt
            cmbDocSubType.ValueMember = "Reason_id"
            cmbDocSubType.DisplayMember = "Reason_Name"
            cmbDocSubType.SelectedIndex = -1
        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Any change of team, sub type or location drops the shown levels, so levels viewed for one
    ''' selection cannot be saved under another; the document type's own handler does the same.
    ''' </summary>
    Private Sub Selection_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLOB.SelectedIndexChanged, cmbDocSubType.SelectedIndexChanged, cmbLocation.SelectedIndexChanged
        ClearLevels()
    End Sub

    Private Sub ClearLevels()
        dgMatrix.DataSource = Nothing
        dsMatrix = Nothing
        cmdSave.Enabled = False
    End Sub

    ''' <summary>
    ''' Checks team, document type, sub type and location in that order and focuses the first one
    ''' missing.
    ''' </summary>
    Private Function ValidateSelection() As Boolean
        If cmbLOB.SelectedItem Is Nothing Then
            MsgBox("Select Team", MsgBoxStyle.Information, "Message")
            cmbLOB.Focus()
            Return False
        End If
        If cmbDocType.SelectedItem Is Nothing Then
            MsgBox("Select Document Type", MsgBoxStyle.Information, "Message")
            cmbDocType.Focus()
            Return False
        End If
        If cmbDocSubType.SelectedItem Is Nothing Then
            MsgBox("Select Document Sub Type", MsgBoxStyle.Information, "Message")
            cmbDocSubType.Focus()
            Return False
        End If
        If cmbLocation.SelectedItem Is Nothing Then
            MsgBox("Select Location", MsgBoxStyle.Information, "Message")
            cmbLocation.Focus()
            Return False
        End If
        Return True
    End Function

    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        Try
            If Not ValidateSelection() Then Exit Sub
            Dim objWsApp As New BusServices.WsApprovalMatrix.WsApprovalMatrix
            ' The five selections are the key of one matrix; the reply is read for a Users table
            ' and a Matrix table with LEVEL_ID, USER_ID and USER_NAME columns.
            dsMatrix = objWsApp.GetApprovalMatrix(gStrCompCode, cmbLOB.SelectedValue, cmbLocation.SelectedValue, cmbDocType.SelectedValue, cmbDocSubType.SelectedValue)
            cmbUser.DataSource = dsMatrix.Tables("Users")
            cmbUser.ValueMember = "USER_ID"
            cmbUser.DisplayMember = "USER_NAME"
            cmbUser.SelectedIndex = -1
            dgMatrix.DataSource = dsMatrix.Tables("Matrix")
            dgMatrix.Columns("LEVEL_ID").HeaderText = "Level"
            dgMatrix.Columns("USER_ID").HeaderText = "User ID"
            dgMatrix.Columns("USER_NAME").HeaderText = "Approver"
            cmdSave.Enabled = mblnCanAdd Or mblnCanEdit
        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub cmdAddLevel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddLevel.Click
        Try
            If dsMatrix Is Nothing Then
                MsgBox("Press View First", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            If cmbUser.SelectedItem Is Nothing Then
                MsgBox("Select Approver", MsgBoxStyle.Information, "Message")
                cmbUser.Focus()
                Exit Sub
            End If
            If dsMatrix.Tables("Matrix").Rows.Count >= 10 Then
                MsgBox("Ten Levels Are The Most", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            ' Single quotes in the user id are doubled so the filter expression stays well formed,
            ' and & "" turns a missing value into empty text; for example ab'c becomes 'ab''c'.
            If dsMatrix.Tables("Matrix").Select("USER_ID = '" & Replace(cmbUser.SelectedValue & "", "'", "''") & "'").Length > 0 Then
                MsgBox("User Already Approves At Another Level", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            ' The new level is numbered one past the row count, so with three levels it becomes
            ' level 4; values go in column order LEVEL_ID, USER_ID, USER_NAME.
            dsMatrix.Tables("Matrix").Rows.Add(dsMatrix.Tables("Matrix").Rows.Count + 1, cmbUser.SelectedValue, cmbUser.Text)
        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub cmdRemoveLevel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveLevel.Click
        If dsMatrix Is Nothing OrElse dsMatrix.Tables("Matrix").Rows.Count = 0 Then Exit Sub
        ' Only the last level is removed, so the levels left stay numbered 1 to n without gaps for
        ' the next Add Level.
        dsMatrix.Tables("Matrix").Rows.RemoveAt(dsMatrix.Tables("Matrix").Rows.Count - 1)
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Try
            If Not ValidateSelection() Then Exit Sub
            If dsMatrix Is Nothing Then Exit Sub
            ' An empty level list is saved only after the user confirms it.
            If dsMatrix.Tables("Matrix").Rows.Count = 0 Then
                If MsgBox("No Levels: Documents Of This Type Will Need No Approval. Save?", MsgBoxStyle.YesNo, "Message") <> MsgBoxResult.Yes Then Exit Sub
            End If
            Dim objWsApp As New BusServices.WsApprovalMatrix.WsApprovalMatrix
            ' The service's reply text is shown to the user as the outcome.
            MsgBox(objWsApp.SaveApprovalMatrix(gStrCompCode, cmbLOB.SelectedValue, cmbLocation.SelectedValue, cmbDocType.SelectedValue, cmbDocSubType.SelectedValue, dsMatrix), MsgBoxStyle.Information, "Message")
            ' View reloads the saved levels and the approver list from the service, so the grid
            ' shows what was stored.
            cmdView.PerformClick()
        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Close()
    End Sub

End Class
