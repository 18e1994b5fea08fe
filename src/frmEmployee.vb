''' <summary>
''' Employee master: the field force of the current team (code, name, designation, user role, date
''' of joining, HQ, contact) that the MIS employee hierarchy and the performance screen list. Find
''' lists the employees whose code or name contains the typed text; a double-click on a row loads
''' it for Edit. Add or Edit followed by Save sends the fields to WsEmployee.
''' </summary>
Public Class frmEmployee
    ''' <summary>
    ''' Load passes this caption to SetRightsAndlabels1, so it needs to be set before the form is
    ''' shown.
    ''' </summary>
    Public strMnuItem As String ' menu item caption...
    ''' <summary>
    ''' These flags go to SetRightsAndlabels1 in Load. Each command handler checks its own flag
    ''' together with its button's Enabled state, so an action runs only when both allow it.
    ''' </summary>
    Private mblnCanAdd As Boolean
    Private mblnCanEdit As Boolean
    Private mblnCanSave As Boolean
    Private mblnCanFind As Boolean
    Private mblnCanDelete As Boolean
    Private mblnCanRefresh As Boolean
    Private mblnCanPrint As Boolean
    ''' <summary>Id of the employee loaded by a double-click; "" while adding.</summary>
    Private mstrEmpId As String = ""
    ''' <summary>
    ''' Save inserts when BlnAddFlag is set and otherwise updates the record in mstrEmpId. While
    ''' either flag is set, double-clicks on the list are ignored. BrowseState clears both flags.
    ''' </summary>
    Private BlnAddFlag As Boolean
    Private BlnEditFlag As Boolean

    Private Sub frmEmployee_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EnableMenus(Me)
    End Sub

    ''' <summary>Rights first, then the designation, role and HQ lists of the team.</summary>
    Private Sub frmEmployee_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' BrowseState at the end of Load reads mblnCanAdd and mblnCanFind, so this call has to
            ' come before it.
            SetRightsAndlabels1(Me.strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            Dim objWsHierarchy As New BusServices.WsHierarchy.WsHierarchy
            ' One call fills all three lists. Each combo shows the code text, but its
            ' SelectedValue is the id, which Save sends and a double-click sets.
            Dim dsLookup As DataSet = objWsHierarchy.GetEmployee(gStrCompCode, gStrLOBCode)
            cmbDesignation.DataSource = dsLookup.Tables("Designation")
            cmbDesignation.DisplayMember = "Code"
            cmbDesignation.ValueMember = "CodeID"
            cmbUserRole.DataSource = dsLookup.Tables("USerRole")
            cmbUserRole.DisplayMember = "Code"
            cmbUserRole.ValueMember = "CodeID"
            cmbHQ.DataSource = dsLookup.Tables("HQ")
            cmbHQ.DisplayMember = "MKTH_ANAL_NAME"
            cmbHQ.ValueMember = "MKTH_ANAL_ID"
            ' Binding a DataSource selects the first item, so ClearForm runs after the binding to
            ' reset each list to no selection.
            ClearForm()
            BrowseState()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub ClearForm()
        mstrEmpId = ""
        txtCode.Text = ""
        txtName.Text = ""
        cmbDesignation.SelectedIndex = -1
        cmbUserRole.SelectedIndex = -1
        cmbHQ.SelectedIndex = -1
        ' The joining date starts at the login date, and a new employee starts as active.
        dtpDOJ.Value = gStrLoginDate
        txtPhone.Text = ""
        txtEmail.Text = ""
        chkActive.Checked = True
    End Sub

    ''' <summary>Viewing: the fields are locked, Add and Find follow the rights, Save is off.</summary>
    Private Sub BrowseState()
        ' Turning off GrpMain locks all the entry fields. Edit stays off until a double-click
        ' loads a row.
        GrpMain.Enabled = False
        CmdAdd.Enabled = mblnCanAdd
        CmdEdit.Enabled = False
        CmdSave.Enabled = False
        CmdFind.Enabled = mblnCanFind
        BlnAddFlag = False
        BlnEditFlag = False
        txtInformation.Text = ""
    End Sub

    Private Sub ActionState()
        GrpMain.Enabled = True
        ' ActionState leaves the mode flags alone, so each caller sets BlnAddFlag or BlnEditFlag
        ' itself.
        CmdAdd.Enabled = False
        CmdEdit.Enabled = False
        CmdSave.Enabled = mblnCanSave
        CmdFind.Enabled = False
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        ' The Enabled check matters because the key handler calls this method directly. Ctrl+A
        ' does nothing while Add is disabled, for example during an edit.
        If Not mblnCanAdd Or Not CmdAdd.Enabled Then Exit Sub
        ClearForm()
        ActionState()
        BlnAddFlag = True
        txtInformation.Text = "Adding"
        txtCode.Focus()
    End Sub

    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        If Not mblnCanEdit Or Not CmdEdit.Enabled Then Exit Sub
        ' An empty id means no row has been loaded from the list yet.
        If mstrEmpId = "" Then
            MsgBox("Select an Employee", MsgBoxStyle.Information, "Message")
            Exit Sub
        End If
        ActionState()
        BlnEditFlag = True
        txtInformation.Text = "Editing"
        txtName.Focus()
    End Sub

    ''' <summary>Lists the team's employees whose code or name contains the name box's text.</summary>
    Private Sub CmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFind.Click
        If Not mblnCanFind Or Not CmdFind.Enabled Then Exit Sub
        Try
            ' The name box's trimmed text is the filter, so an empty box passes "" to
            ' GetEmployees.
            FillGrid(Trim(txtName.Text))
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub FillGrid(ByVal strText As String)
        Dim objWsEmployee As New BusServices.WsEmployee.WsEmployee
        dgList.DataSource = objWsEmployee.GetEmployees(gStrCompCode, gStrLOBCode, strText).Tables("Employee")
        ' These id columns are only hidden, not removed, so the double-click handler can still
        ' read them from the row.
        For Each strColumn As String In New String() {"EMP_ID", "DESIGNATION_ID", "USER_ROLE", "HQ_ID"}
            dgList.Columns(strColumn).Visible = False
        Next
        dgList.Columns("EMP_CODE").HeaderText = "Code"
        dgList.Columns("EMP_NAME").HeaderText = "Name"
        dgList.Columns("EMP_NAME").Width = 160
    End Sub

    ''' <summary>Loads the double-clicked employee into the fields; Edit becomes available.</summary>
    Private Sub dgList_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgList.CellDoubleClick
        Try
            ' A row index of -1 is the header row.
            If e.RowIndex < 0 Or BlnAddFlag Or BlnEditFlag Then Exit Sub
            Dim dgrRow As DataGridViewRow = dgList.Rows(e.RowIndex)
            mstrEmpId = dgrRow.Cells("EMP_ID").Value.ToString
            txtCode.Text = dgrRow.Cells("EMP_CODE").Value.ToString
            txtName.Text = dgrRow.Cells("EMP_NAME").Value.ToString
            cmbDesignation.SelectedValue = dgrRow.Cells("DESIGNATION_ID").Value.ToString
            cmbUserRole.SelectedValue = dgrRow.Cells("USER_ROLE").Value.ToString
            cmbHQ.SelectedValue = dgrRow.Cells("HQ_ID").Value.ToString
            ' A null date leaves the picker unchanged, so it keeps whatever date was shown before,
            ' for example the previous employee's.
            If Not IsDBNull(dgrRow.Cells("DOJ").Value) Then dtpDOJ.Value = CDate(dgrRow.Cells("DOJ").Value)
            txtPhone.Text = dgrRow.Cells("PHONE_NO").Value.ToString
            txtEmail.Text = dgrRow.Cells("EMAIL_ID").Value.ToString
            ' Only the exact text "Y" ticks Active. Any other value, including "y", leaves it
            ' unticked.
            chkActive.Checked = (dgrRow.Cells("IS_ACTIVE").Value.ToString = "Y")
            CmdEdit.Enabled = mblnCanEdit
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Function FormValidation() As Boolean
        Dim objWsEmployee As New BusServices.WsEmployee.WsEmployee
        If Trim(txtCode.Text) = "" Then
            MsgBox("Enter Code", MsgBoxStyle.Information, "Message")
            txtCode.Focus()
            Return False
        End If
        ' The current id is passed along with the code; it is "" while adding. The code goes in
        ' untrimmed, even though the empty check above trims it.
        If objWsEmployee.IsCodeExist(gStrCompCode, gStrLOBCode, txtCode.Text, mstrEmpId) Then
            MsgBox("This code exist for another Employee", MsgBoxStyle.Information, "Message")
            txtCode.Focus()
            Return False
        End If
        If Trim(txtName.Text) = "" Then
            MsgBox("Enter Name", MsgBoxStyle.Information, "Message")
            txtName.Focus()
            Return False
        End If
        ' User role has no check here. Save sends "" when no role is chosen.
        If cmbDesignation.SelectedValue Is Nothing Then
            MsgBox("Select Designation", MsgBoxStyle.Information, "Message")
            cmbDesignation.Focus()
            Return False
        End If
        If cmbHQ.SelectedValue Is Nothing Then
            MsgBox("Select HQ", MsgBoxStyle.Information, "Message")
            cmbHQ.Focus()
            Return False
        End If
        Return True
    End Function

    ''' <summary>Asks before saving; Yes validates and adds or updates, then lists the employee.</summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        If Not mblnCanSave Or Not CmdSave.Enabled Then Exit Sub
        Try
            ' Cancel does nothing and keeps the entry open. No throws the entries away and returns
            ' to browsing.
            Select Case MsgBox("Save ?", MsgBoxStyle.YesNoCancel, "Message")
                Case MsgBoxResult.No
                    ClearForm()
                    BrowseState()
                Case MsgBoxResult.Yes
                    ' When validation fails, the form stays in add or edit mode so the user can
                    ' correct the fields.
                    If Not FormValidation() Then Exit Sub
                    Dim objWsEmployee As New BusServices.WsEmployee.WsEmployee
                    Dim strRole As String = If(cmbUserRole.SelectedValue Is Nothing, "", CStr(cmbUserRole.SelectedValue))
                    Dim strActive As String = If(chkActive.Checked, "Y", "N")
                    Dim strResult As String
                    If BlnAddFlag Then
                        strResult = objWsEmployee.InsertData(gStrCompCode, gStrLOBCode, txtCode.Text, txtName.Text, CStr(cmbDesignation.SelectedValue), strRole, dtpDOJ.Value, CStr(cmbHQ.SelectedValue), txtPhone.Text, txtEmail.Text, strActive, gstrUserId, gStrLoginDate)
                    Else
                        strResult = objWsEmployee.UpdateData(mstrEmpId, txtCode.Text, txtName.Text, CStr(cmbDesignation.SelectedValue), strRole, dtpDOJ.Value, CStr(cmbHQ.SelectedValue), txtPhone.Text, txtEmail.Text, strActive, gstrUserId, gStrLoginDate)
                    End If
                    MsgBox(strResult, MsgBoxStyle.Information, "Message")
                    ' The code is captured before ClearForm empties the box. The list is then
                    ' refilled using it as the filter, so the saved employee appears, along with
                    ' any others whose code or name contains that text.
                    Dim strCode As String = Trim(txtCode.Text)
                    ClearForm()
                    BrowseState()
                    FillGrid(strCode)
            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        ClearForm()
        BrowseState()
        ' Cancel differs from answering No to Save in that it also empties the list.
        dgList.DataSource = Nothing
    End Sub

    ''' <summary>Ctrl+A add, Ctrl+S save, Ctrl+E edit, Ctrl+R cancel, Ctrl+F find, as in the other masters.</summary>
    Private Sub frmEmployee_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Ctrl plus a letter arrives as a control character equal to the letter's position in the
        ' alphabet: A=1, E=5, F=6, R=18, S=19. Each called handler still applies its own rights
        ' and Enabled guard.
        Select Case Asc(e.KeyChar)
            Case 1 : CmdAdd_Click(sender, e)
            Case 19 : CmdSave_Click(sender, e)
            Case 5 : CmdEdit_Click(sender, e)
            Case 18 : CmdCancel_Click(sender, e)
            Case 6 : CmdFind_Click(sender, e)
        End Select
    End Sub
End Class
