''' <summary>
''' Road Permit Master: the road permit numbers of the login location, each for a state, that the
''' order process offers (SndRoadPermit.PermitNumber) when permits come from the master. Add,
''' Edit, Save, Find, Delete and Cancel work as in the other masters; the grid lists what Find
''' returns and a double-click loads a permit, whose id is kept in txtPermitNo.Tag.
''' </summary>
Public Class frmRoadPermit

    ''' <summary>
    ''' Read in Load and passed to SetRightsAndlabels1 together with the seven rights flags below,
    ''' so it must be set before the form is shown.
    ''' </summary>
    Public strMnuItem As String
    ''' <summary>
    ''' No code in this class sets these flags except the SetRightsAndlabels1 call in Load; while a
    ''' flag is False, its button stays disabled and its click handler or key shortcut exits at
    ''' once.
    ''' </summary>
    Private mblnCanAdd As Boolean
    Private mblnCanEdit As Boolean
    Private mblnCanSave As Boolean
    Private mblnCanFind As Boolean
    Private mblnCanDelete As Boolean
    Private mblnCanRefresh As Boolean
    Private mblnCanPrint As Boolean

    ''' <summary>
    ''' Column indexes of flxList. Column 0 is the narrow fixed column, and LastColumn (6) is the
    ''' column count rather than a column. PERMIT_ID and STATE_ID get zero width, so they are hidden
    ''' but still hold the ids for the double-click.
    ''' </summary>
    Private Enum enflx
        PERMIT_ID = 1
        PermitNumber = 2
        STATE_ID = 3
        STATE_NAME = 4
        IS_ACTIVE = 5
        LastColumn = 6
    End Enum

    Private Sub frmRoadPermit_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Call EnableMenus(Me)
    End Sub

    Private Sub frmRoadPermit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' The codes are Ctrl+letter characters: 1 = Ctrl+A (Add), 19 = Ctrl+S (Save), 5 = Ctrl+E
        ' (Edit), 6 = Ctrl+F (Find), 4 = Ctrl+D (Delete), 18 = Ctrl+R (Cancel). Edit and Delete
        ' skip the Visible check, but their handlers still exit when the button is disabled.
        If Asc(e.KeyChar) = 1 Then
            If CmdAdd.Visible Then CmdAdd_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 19 Then
            If CmdSave.Visible Then CmdSave_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 5 Then
            CmdEdit_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 6 Then
            If CmdFind.Visible Then CmdFind_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 4 Then
            CmdDelete_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 18 Then
            CmdCancel_Click(sender, e)
        End If
    End Sub

    Private Sub frmRoadPermit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Rights come first because the CmdCancel_Click call at the end passes through
            ' ActionState, which ANDs every button with these flags. The grid header must exist
            ' before Cancel sets Rows = 1, and the combo must be filled before Cancel clears its
            ' selection.
            Call SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            Call SetGridTitle()
            Call FillCombo()
            Call CmdCancel_Click(sender, e)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub FillCombo()
        Dim objBsRoadPermit As New BusServices.bsRoadPermit
        Dim objUtil As New Utilities.Utilities
        Try
            ' STATE_ID is the second column named here; Save and Find read the chosen state's id
            ' from SelectedItem.col2.
            objUtil.Fill_IBISCombo(cmbState, objBsRoadPermit.GetStates(), New String() {"STATE_NAME", "STATE_ID"})
        Catch ex As Exception
            ' Adds this form's type and the failing method's name to the message. Load catches it
            ' and shows it.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    Private Sub SetGridTitle()
        With flxList
            ' Rows = 1 leaves only the header row. Cols = LastColumn gives columns 0 to 5, and
            ' widths are in twips.
            .Rows = 1
            .Cols = enflx.LastColumn
            .ColWidth(0) = 250
            .ColWidth(enflx.PERMIT_ID) = 0
            .ColWidth(enflx.PermitNumber) = 3000
            .ColWidth(enflx.STATE_ID) = 0
            .ColWidth(enflx.STATE_NAME) = 3000
            .ColWidth(enflx.IS_ACTIVE) = 800
            .TextMatrix(0, enflx.PermitNumber) = "Permit Number"
            .TextMatrix(0, enflx.STATE_NAME) = "State"
            .TextMatrix(0, enflx.IS_ACTIVE) = "Active"
        End With
    End Sub

    ''' <summary>Each button is enabled only when the state asks for it and the user has the right.</summary>
    Private Sub ActionState(ByVal blnAdd As Boolean, ByVal blnEdit As Boolean, ByVal blnSave As Boolean, ByVal blnDelete As Boolean, ByVal blnFind As Boolean)
        CmdAdd.Enabled = blnAdd And mblnCanAdd
        ' A non-empty Tag means a permit was loaded by a double-click, so Edit and Delete stay
        ' disabled on a blank or new entry.
        CmdEdit.Enabled = blnEdit And (txtPermitNo.Tag <> "") And mblnCanEdit
        CmdDelete.Enabled = blnDelete And (txtPermitNo.Tag <> "") And mblnCanDelete
        CmdSave.Enabled = blnSave And mblnCanSave
        CmdFind.Enabled = blnFind And mblnCanFind
    End Sub

    Private Sub ClearControls()
        txtPermitNo.Text = ""
        ' Emptying the Tag is what makes the next Save insert instead of update.
        txtPermitNo.Tag = ""
        cmbState.SelectedIndex = -1
        cmbState.Text = ""
        ' A new permit defaults to active.
        chkActive.Checked = True
    End Sub

    ''' <summary>
    ''' Returns the form to its idle state: fields blank, grid emptied, and only Add and Find
    ''' enabled. Load, a successful Save or Delete, and the No answer in Save all come back through
    ''' here.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Try
            ClearControls()
            flxList.Rows = 1
            tabRoadPermit.SelectedTab = sstabDetails
            txtInformation.Text = "Road Permit Master"
            ActionState(True, False, False, False, True)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        ' Guards calls from the Ctrl+A shortcut as well as clicks, since a disabled button is
        ' still reachable that way.
        If mblnCanAdd = False Or CmdAdd.Enabled = False Then Exit Sub
        Try
            ClearControls()
            flxList.Rows = 1
            tabRoadPermit.SelectedTab = sstabDetails
            txtInformation.Text = "Adding"
            ' Only Save is left enabled; Cancel is not managed by ActionState and stays usable to
            ' leave Adding mode.
            ActionState(False, False, True, False, False)
            txtPermitNo.Focus()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        If mblnCanEdit = False Or CmdEdit.Enabled = False Then Exit Sub
        Try
            ' Keeps the loaded fields and Tag, so the following Save updates this permit. Unlike
            ' Add, it does not empty the grid.
            tabRoadPermit.SelectedTab = sstabDetails
            txtInformation.Text = "Editing"
            ActionState(False, False, True, False, False)
            txtPermitNo.Focus()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Function ValidateForm() As Boolean
        ValidateForm = False
        ' The number is trimmed, so an entry of only spaces counts as empty.
        If Trim(txtPermitNo.Text) = "" Then
            MsgBox("Please enter the Permit Number", MsgBoxStyle.Information, "Message")
            txtPermitNo.Focus()
            Exit Function
        ElseIf cmbState.SelectedIndex = -1 Then
            MsgBox("Please select State", MsgBoxStyle.Information, "Message")
            cmbState.Focus()
            Exit Function
        End If
        ValidateForm = True
    End Function

    ''' <summary>Yes validates and saves (an empty tag inserts, else updates), No discards, Cancel returns to the entry.</summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim objBsRoadPermit As BusServices.bsRoadPermit
        Dim strRet As String
        If mblnCanSave = False Or CmdSave.Enabled = False Then Exit Sub
        Select Case MsgBox("Do you wish to save the changes", MsgBoxStyle.YesNoCancel, "Message")
            ' No discards the edit by clearing the form and the grid. Cancel leaves everything as
            ' it was, with Save still enabled.
            Case MsgBoxResult.No
                Call CmdCancel_Click(sender, e)
            Case MsgBoxResult.Cancel
                Exit Sub
            Case MsgBoxResult.Yes
                ' Validation runs only after the user answers Yes, so a failed check returns to
                ' the entry with the edit intact.
                If Not ValidateForm() Then Exit Sub
                objBsRoadPermit = New BusServices.bsRoadPermit
                Try
                    If txtPermitNo.Tag = "" Then
                        strRet = objBsRoadPermit.InsertData(gStrCompCode, gStrLocCode, Trim(txtPermitNo.Text), cmbState.SelectedItem.col2, IIf(chkActive.Checked, "Y", "N"), gstrUserId, gStrLoginDate, gstrSystemIPAddress)
                    Else
                        strRet = objBsRoadPermit.UpdateData(txtPermitNo.Tag, gStrCompCode, gStrLocCode, Trim(txtPermitNo.Text), cmbState.SelectedItem.col2, IIf(chkActive.Checked, "Y", "N"), gstrUserId, gStrLoginDate, gstrSystemIPAddress)
                    End If
                    ' A non-empty return is the business layer's refusal message. The form stays
                    ' in Adding or Editing mode so the user can correct the entry.
                    If strRet <> "" Then
                        MsgBox(strRet, MsgBoxStyle.Information, "Message")
                        Exit Sub
                    End If
                    Call CmdCancel_Click(sender, e)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
                End Try
        End Select
    End Sub

    Private Sub CmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        Dim objBsRoadPermit As BusServices.bsRoadPermit
        Dim strRet As String
        If mblnCanDelete = False Or CmdDelete.Enabled = False Then Exit Sub
        ' Deletion needs the id kept in the Tag; without a loaded permit there is nothing to
        ' delete.
        If txtPermitNo.Tag = "" Then Exit Sub
        If MsgBox("Delete Road Permit " & txtPermitNo.Text & " ?", MsgBoxStyle.YesNo, "Message") <> MsgBoxResult.Yes Then Exit Sub
        Try
            objBsRoadPermit = New BusServices.bsRoadPermit
            strRet = objBsRoadPermit.DeleteData(txtPermitNo.Tag, gStrCompCode, gStrLocCode)
            If strRet <> "" Then
                MsgBox(strRet, MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            Call CmdCancel_Click(sender, e)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>Lists the location's permits whose number starts with the one typed, of the chosen state.</summary>
    Private Sub CmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFind.Click
        Dim objBsRoadPermit As BusServices.bsRoadPermit
        Dim dsPermits As DataSet
        Dim strStateId As String = ""
        If mblnCanFind = False Or CmdFind.Enabled = False Then Exit Sub
        Try
            objBsRoadPermit = New BusServices.bsRoadPermit
            ' With no state chosen, an empty id is passed.
            If cmbState.SelectedIndex <> -1 Then strStateId = cmbState.SelectedItem.col2
            dsPermits = objBsRoadPermit.GetRoadPermits(gStrCompCode, gStrLocCode, Trim(txtPermitNo.Text), strStateId)
            ' Drops earlier results but keeps the header. Each loop pass adds one row and fills it
            ' at index Rows - 1.
            flxList.Rows = 1
            For Each dtrPermit As DataRow In dsPermits.Tables("SndRoadPermit").Rows
                flxList.Rows = flxList.Rows + 1
                flxList.TextMatrix(flxList.Rows - 1, enflx.PERMIT_ID) = dtrPermit("PERMIT_ID").ToString
                flxList.TextMatrix(flxList.Rows - 1, enflx.PermitNumber) = dtrPermit("PermitNumber").ToString
                flxList.TextMatrix(flxList.Rows - 1, enflx.STATE_ID) = dtrPermit("STATE_ID").ToString
                flxList.TextMatrix(flxList.Rows - 1, enflx.STATE_NAME) = dtrPermit("STATE_NAME").ToString
                flxList.TextMatrix(flxList.Rows - 1, enflx.IS_ACTIVE) = dtrPermit("IS_ACTIVE").ToString
            Next
            ' Rows counts the header row, so three permits give Rows = 4 and the text "3 Road
            ' Permit(s)".
            If flxList.Rows > 1 Then
                tabRoadPermit.SelectedTab = sstabList
                txtInformation.Text = (flxList.Rows - 1) & " Road Permit(s)"
            Else
                MsgBox("No Road Permits found", MsgBoxStyle.Information, "Message")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>A double-click on a row loads that permit for Edit or Delete; on the header it sorts.</summary>
    Private Sub flxList_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxList.DblClick
        Try
            ' MouseRow 0 is the header row. A double-click on the corner cell in column 0 does
            ' nothing.
            If flxList.MouseRow = 0 Then
                If flxList.MouseCol <> 0 Then FlexSort(flxList)
                Exit Sub
            End If
            With flxList
                ' Row 0 is the header, so there is no permit to load.
                If .Row < 1 Then Exit Sub
                txtPermitNo.Text = .TextMatrix(.Row, enflx.PermitNumber)
                txtPermitNo.Tag = .TextMatrix(.Row, enflx.PERMIT_ID)
                cmbState.Text = .TextMatrix(.Row, enflx.STATE_NAME)
                ' Any value other than "N", even an empty one, loads as active.
                chkActive.Checked = (.TextMatrix(.Row, enflx.IS_ACTIVE) <> "N")
                ' With the second of four listed permits selected, Row = 2 and Rows = 5, giving "2
                ' of 4".
                txtInformation.Text = .Row & " of " & (.Rows - 1)
            End With
            tabRoadPermit.SelectedTab = sstabDetails
            ' Save stays disabled until Edit is pressed. Edit and Delete turn on because the Tag
            ' now holds the permit id.
            ActionState(True, True, False, True, True)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

End Class
