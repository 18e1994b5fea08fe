Imports System.Data.SqlClient
''' <summary>
''' Shared form state lives in StrMode and the rights flags; every handler starts from the idle
''' layout set by BrowseState and returns to it once an action finishes.
''' </summary>
Public Class FrmState
    ''' <summary>
    ''' Holds "ADD" or "EDIT", set only by CmdAdd_Click and CmdEdit_Click. ValidateForm reads it to
    ''' decide whether to check for a duplicate name, and CmdSave_Click reads it to choose
    ''' InsertData or UpdateData. BrowseState and ClearForm leave it unchanged, so it keeps the last
    ''' mode until the next Add or Edit.
    ''' </summary>
    Dim StrMode As String
    ''' <summary>
    ''' These are passed to SetRightsAndlabels1 during Load. After that they are ANDed into button
    ''' Enabled states, and the Save, Edit, Delete and Find handlers test them at entry. Boolean
    ''' fields start False, so an action stays blocked unless the load call sets its flag.
    ''' </summary>
    Dim mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint As Boolean
    ''' <summary>
    ''' The caller sets this before the form loads, because Load hands it to SetRightsAndlabels1 to
    ''' look up rights.
    ''' </summary>
    Public strMnuItem As String
    ''' <summary>
    ''' Returns the screen to its idle layout. Add and Find follow the rights flags, while Edit and
    ''' Save are switched off. All three text boxes are enabled so they can be typed in as search
    ''' criteria. The grid is cut back to its header row and the Details tab is shown. CmdDelete is
    ''' not touched here.
    ''' </summary>
    Private Sub BrowseState()
        Try
            With Me
                ' True And flag is just the flag, so Add is enabled exactly when mblnCanAdd is
                ' set.
                .CmdAdd.Enabled = True And mblnCanAdd
                .CmdEdit.Enabled = False
                .CmdSave.Enabled = False
                .CmdFind.Enabled = True And mblnCanFind
                .CmdCancel.Enabled = True
                .txtCode.Enabled = True
                .txtName.Enabled = True
                .txtShortName.Enabled = True
                .txtInformation.Text = ""
                Call ClearForm()
                ' Row 0 is the header, so one row means no results are listed.
                Me.flxList.Rows = 1
                Me.tabState.SelectedTab = Me.sstabDetails
                If Me.txtCode.Enabled = True Then .txtCode.Focus()
            End With
        Catch ex As Exception
            ' Rewraps the error with the form's type name and the failing method's name. The
            ' caller's Catch then shows it.
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Blanks the three fields, txtCode's Tag and the status box. Button states and StrMode stay as
    ''' they are.
    ''' </summary>
    Private Sub ClearForm()
        With Me
            .txtCode.Text = ""
            .txtName.Text = ""
            .txtCode.Tag = ""
            .txtShortName.Text = ""
            .txtInformation.Text = ""
        End With
    End Sub
    Private Sub FrmState_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Call EnableMenus(Me)
    End Sub
    ''' <summary>
    ''' Order matters here. Rights must be loaded before BrowseState, which reads mblnCanAdd and
    ''' mblnCanFind, and the grid layout must exist before BrowseState resets its rows.
    ''' </summary>
    Private Sub FrmState_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Cursor = Cursors.AppStarting
            Call SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            Call flxSettingLoad(flxList)

            Call BrowseState()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' The grid is typed as Object, so these calls bind late. Cols is set to LastColumn (4), giving
    ''' columns 0 to 3. Column 0 is a narrow fixed selector 255 twips wide. StateID gets width 0,
    ''' which hides it while keeping its text for flxList_DblClick to read.
    ''' </summary>
    Public Sub flxSettingLoad(ByVal flx As Object)
        With flx
            .Cols = flxListCols.LastColumn
            .Rows = 1
            .set_ColWidth(0, 255)
            .set_ColWidth(flxListCols.StateID, 0)
            .set_ColWidth(flxListCols.StateName, 4000)
            .set_ColWidth(flxListCols.ShortName, 1500)


            .set_TextMatrix(0, flxListCols.StateID, "Region ID")
            .set_TextMatrix(0, flxListCols.StateName, "Region Name")
            .set_TextMatrix(0, flxListCols.ShortName, "Short Name")


            .set_ColAlignment(flxListCols.StateID, 1)
            .set_ColAlignment(flxListCols.StateName, 1)
            .set_ColAlignment(flxListCols.ShortName, 1)

        End With
    End Sub
    ''' <summary>
    ''' Puts the form in ADD mode. Every other action button is locked so Save is the only way
    ''' forward. txtCode is disabled and shows "NEW", which passes ValidateForm's blank-code check
    ''' and is what InsertData receives as the code. blnDataAvailable is always True, so Save's
    ''' state equals mblnCanSave.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Dim blnDataAvailable As Boolean = True
        If Not mblnCanAdd Or Not Me.CmdAdd.Enabled Then
            Exit Sub
        End If
        Try
            Me.Cursor = Cursors.AppStarting
            Me.tabState.SelectedTab = Me.sstabDetails
            StrMode = "ADD"
            Me.CmdAdd.Enabled = False
            If Me.CmdEdit.Visible Then Me.CmdEdit.Enabled = False
            If Me.CmdSave.Visible Then Me.CmdSave.Enabled = blnDataAvailable And mblnCanSave
            If Me.CmdDelete.Visible Then Me.CmdDelete.Enabled = False
            If Me.CmdFind.Visible Then Me.CmdFind.Enabled = False
            Me.txtCode.BackColor = Color.Bisque
            Me.txtCode.Enabled = False
            Me.txtCode.Text = "NEW"
            Me.Cursor = Cursors.Default
            Me.txtName.Focus()
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Checks code, name and short name in that order. The first blank field gets focus and the
    ''' function returns False through Exit Function. Only in ADD mode does it also query OpenState
    ''' for a state with exactly the typed name; any match rejects the entry. EDIT mode skips that
    ''' lookup, so renaming to an existing name is not checked here.
    ''' </summary>
    Private Function ValidateForm() As Boolean
        Dim tempdataset As DataSet = New DataSet
        Dim objState As New BusServices.bsState
        Dim blnReturn As Boolean = False
        With Me
            Try
                If Trim(.txtCode.Text) = "" Then
                    MsgBox("State Code Cannot Be Blank", MsgBoxStyle.Information, "Message")
                    blnReturn = False
                    .txtCode.Focus()
                    Exit Function
                End If
                If Trim(.txtName.Text) = "" Then
                    MsgBox("State Name Cannot Be Blank", MsgBoxStyle.Information, "Message")
                    blnReturn = False
                    .txtName.Focus()
                    Exit Function
                End If
                If Trim(.txtShortName.Text) = "" Then
                    MsgBox("State Short Name Cannot Be Blank", MsgBoxStyle.Information, "Message")
                    blnReturn = False
                    .txtShortName.Focus()
                    Exit Function
                End If

                If StrMode = "ADD" Then
                    '--checking for State Name
                    tempdataset = objState.OpenState("[SndHoState].[State_Name] = '" & Trim(Replace(.txtName.Text, "'", "''")) & "'")
                    ' A Nothing result from OpenState is treated as no duplicate found.
                    If IsNothing(tempdataset) = False Then
                        If tempdataset.Tables(0).Rows.Count > 0 Then
                            MsgBox("State name entered is already exists.", MsgBoxStyle.Information, "Message")
                            .txtName.Focus()
                            Exit Function
                        End If
                    End If
                End If

                blnReturn = True
            Catch ex As Exception
                Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
            End Try
        End With
        Return blnReturn
    End Function
    ''' <summary>
    ''' The guard is needed because Ctrl+S reaches this handler directly, even when the button is
    ''' disabled. No discards the edit and returns to browse. Cancel leaves the form in its current
    ''' mode. Yes validates first, then inserts or updates depending on StrMode.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        If Not mblnCanSave Or Not Me.CmdSave.Enabled Then
            Exit Sub
        End If
        Try
            Select Case MsgBox("Save ?", MsgBoxStyle.YesNoCancel, "Message")
                Case MsgBoxResult.No
                    Call BrowseState()
                    Call ClearForm()
                Case MsgBoxResult.Cancel
                    Exit Sub
                Case MsgBoxResult.Yes
                    If Not ValidateForm Then
                        Exit Sub
                    End If
                    Dim strValue As String
                    Me.Cursor = Cursors.AppStarting
                    Dim objState As New BusServices.bsState
                    If StrMode = "ADD" Then
                        ' In ADD mode txtCode still holds "NEW". The session globals are passed
                        ' along with the three fields.
                        strValue = objState.InsertData(Me.txtCode.Text, Me.txtName.Text, Me.txtShortName.Text, gStrLocCode, gstrUserId, gStrLoginDate, gstrSystemIPAddress)
                    ElseIf StrMode = "EDIT" Then
                        strValue = objState.UpdateData(Me.txtCode.Text, Me.txtName.Text, Me.txtShortName.Text, gStrLocCode, gstrUserId, gStrLoginDate, gstrSystemIPAddress)
                    End If
                    ' Shows whatever message text the business layer returned for the insert or
                    ' update.
                    MsgBox(strValue, MsgBoxStyle.Information, "Message")
                    objState = Nothing
                    Call BrowseState()
                    Call ClearForm()
                    Me.Cursor = Cursors.Default
            End Select
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Save can only follow Edit once a grid double-click has enabled CmdEdit and loaded a row.
    ''' txtCode stays disabled so the loaded code names the row that UpdateData changes.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        Dim blnDataAvailable As Boolean = True
        If Not mblnCanEdit Or Not Me.CmdEdit.Enabled Then
            Exit Sub
        End If
        Try
            Me.Cursor = Cursors.AppStarting
            Me.tabState.SelectedTab = Me.sstabDetails
            StrMode = "EDIT"
            Me.txtCode.Enabled = False
            If Me.CmdAdd.Visible Then Me.CmdAdd.Enabled = False
            Me.CmdEdit.Enabled = False
            If Me.CmdSave.Visible Then Me.CmdSave.Enabled = blnDataAvailable And mblnCanSave
            If Me.CmdDelete.Visible Then Me.CmdDelete.Enabled = False
            Me.Cursor = Cursors.Default
            Me.CmdFind.Enabled = False
            Me.txtName.Focus()
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Discards any entry and mode buttons and returns to the idle layout without asking.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Try
            Me.Cursor = Cursors.AppStarting
            Call ClearForm()
            Call BrowseState()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' KeyPreview is set on the form, so these keys arrive here before the focused text box sees
    ''' them. Ctrl plus a letter yields that letter's alphabet position: A=1, D=4, E=5, F=6, R=18,
    ''' S=19. Only Visible is checked here; Add, Save, Edit, Find and Delete recheck rights and Enabled
    ''' themselves. Ctrl+R always runs Cancel.
    ''' </summary>
    Private Sub FrmState_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If Asc(e.KeyChar) = 1 Then 'Ctrl+A
            If Me.CmdAdd.Visible = True Then
                Call CmdAdd_Click(sender, e)
            End If
        ElseIf Asc(e.KeyChar) = 19 Then ' Ctrl+S
            If Me.CmdSave.Visible = True Then
                Call CmdSave_Click(sender, e)
            End If
        ElseIf Asc(e.KeyChar) = 5 Then ' Ctrl+E
            If Me.CmdEdit.Visible = True Then
                Call CmdEdit_Click(sender, e)
            End If
        ElseIf Asc(e.KeyChar) = 6 Then ' Ctrl+F
            If Me.CmdFind.Visible = True Then
                Call CmdFind_Click(sender, e)
            End If
        ElseIf Asc(e.KeyChar) = 4 Then ' Ctrl+D
            If Me.CmdDelete.Visible = True Then
                Call CmdDelete_Click(sender, e)
            End If
        ElseIf Asc(e.KeyChar) = 18 Then ' Ctrl+R
            Call CmdCancel_Click(sender, e)
        End If
    End Sub
    ''' <summary>
    ''' Same Yes/No/Cancel pattern as Save. The code in txtCode identifies the state to delete.
    ''' ValidateForm still requires all three fields to be filled first, and afterwards the form
    ''' returns to browse.
    ''' </summary>
    Private Sub CmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        If Not mblnCanDelete Or Not Me.CmdDelete.Enabled Then
            Exit Sub
        End If
        Try
            Select Case MsgBox("Delete ?", MsgBoxStyle.YesNoCancel, "Message")
                Case MsgBoxResult.No
                    Call BrowseState()
                    Call ClearForm()
                Case MsgBoxResult.Cancel
                    Exit Sub
                Case MsgBoxResult.Yes
                    Dim objState As New BusServices.bsState
                    If Not ValidateForm() Then Exit Sub
                    Me.Cursor = Cursors.AppStarting

                    Dim strValue As String

                    strValue = objState.DeleteData(Me.txtCode.Text, gStrLocCode, gstrUserId, gStrLoginDate, gstrSystemIPAddress)
                    MsgBox(strValue, MsgBoxStyle.Information, "Message")
                    objState = Nothing
                    Call BrowseState()
                    Call ClearForm()
                    Me.Cursor = Cursors.Default
            End Select
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Builds a WHERE fragment from whichever fields are filled, each as a prefix LIKE joined with
    ''' "and". For example, blank code, name "Ka" and short "K" give State_Name LIKE 'Ka%' and
    ''' State_Short LIKE 'K%'. All blank gives an empty string. Only quotes are escaped, so a typed
    ''' % or _ still acts as a wildcard.
    ''' </summary>
    Public Function BuildFilterString() As String
        Dim StrFilter As String = ""
        Try
            With Me
                If Not Trim(.txtCode.Text) = "" Then
                    StrFilter = StrFilter & "[SndHoState].[State_ID] LIKE '" & Replace(Trim(.txtCode.Text), "'", "''") & "%' "
                End If
                If Not Trim(.txtName.Text) = "" Then
                    If Not Trim(StrFilter) = "" Then
                        StrFilter = StrFilter & " and [SndHoState].[State_Name] LIKE '" & Replace(Trim(.txtName.Text), "'", "''") & "%' "
                    Else
                        StrFilter = StrFilter & "[SndHoState].[State_Name] LIKE '" & Replace(Trim(.txtName.Text), "'", "''") & "%' "
                    End If
                End If
                If Not Trim(.txtShortName.Text) = "" Then
                    If Not Trim(StrFilter) = "" Then
                        StrFilter = StrFilter & " And [SndHoState].[State_Short] LIKE '" & Replace(Trim(.txtShortName.Text), "'", "''") & "%' "
                    Else
                        StrFilter = StrFilter & "[SndHoState].[State_Short] LIKE '" & Replace(Trim(.txtShortName.Text), "'", "''") & "%' "
                    End If
                End If

            End With
            Return StrFilter
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Clears the grid to its header, then appends one row per record in the first table. DBNull
    ''' values are shown as empty text.
    ''' </summary>
    Public Sub FillFlxList(ByVal madoStateRs As DataSet)
        Try
            Dim lngRecordCount As Long
            With Me
                .flxList.Rows = 1
                For lngRecordCount = 0 To madoStateRs.Tables(0).Rows.Count - 1
                    ' Rows is grown one at a time and Row is moved to the new last row, so
                    ' TextMatrix writes land there.
                    .flxList.Rows = .flxList.Rows + 1
                    .flxList.Row = .flxList.Rows - 1
                    .flxList.set_TextMatrix(.flxList.Row, flxListCols.StateID, IIf(Not IsDBNull(madoStateRs.Tables(0).Rows(lngRecordCount)("State_ID")), madoStateRs.Tables(0).Rows(lngRecordCount)("State_ID"), ""))
                    .flxList.set_TextMatrix(.flxList.Row, flxListCols.StateName, IIf(Not IsDBNull(madoStateRs.Tables(0).Rows(lngRecordCount)("State_NAME")), madoStateRs.Tables(0).Rows(lngRecordCount)("State_NAME"), ""))
                    .flxList.set_TextMatrix(.flxList.Row, flxListCols.ShortName, IIf(Not IsDBNull(madoStateRs.Tables(0).Rows(lngRecordCount)("State_short")), madoStateRs.Tables(0).Rows(lngRecordCount)("State_short"), ""))
                Next
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' The detail fields act as search criteria through BuildFilterString. If any rows come back,
    ''' the List tab is shown. If none do, the fields are cleared and the Details tab stays open for
    ''' new criteria.
    ''' </summary>
    Private Sub CmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFind.Click
        If Not mblnCanFind Or Not Me.CmdFind.Enabled Then
            Exit Sub
        End If
        Try
            Me.Cursor = Cursors.AppStarting

            If Me.txtName.Enabled And Me.txtName.Visible Then Me.txtName.Focus()
            Me.flxList.Rows = 1
            Dim strFilter As String = BuildFilterString()
            Dim objState As New BusServices.bsState
            Dim tempdataSet As DataSet = New DataSet
            tempdataSet = objState.OpenState(Trim(strFilter))
            If tempdataSet.Tables(0).Rows.Count > 0 Then
                Call FillFlxList(tempdataSet)
                Me.tabState.SelectedTab = Me.sstabList
            Else
                Call ClearForm()
                Me.tabState.SelectedTab = Me.sstabDetails
                If Me.txtName.Enabled And Me.txtName.Visible Then Me.txtName.Focus()
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Loads the clicked row, including the hidden StateID, into the detail fields and enables Edit
    ''' if rights allow. It does not set StrMode; that happens in CmdEdit_Click.
    ''' </summary>
    Private Sub flxList_DblClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles flxList.DblClick
        Dim blnDataAvailable As Boolean = True
        Try
            ' Row 0 is the header, so double-clicking it loads nothing.
            If Me.flxList.Row = 0 Then Exit Sub
            Me.Cursor = Cursors.AppStarting

            Me.txtCode.Text = Me.flxList.get_TextMatrix(Me.flxList.Row, flxListCols.StateID)
            Me.txtName.Text = Me.flxList.get_TextMatrix(Me.flxList.Row, flxListCols.StateName)
            Me.txtShortName.Text = Me.flxList.get_TextMatrix(Me.flxList.Row, flxListCols.ShortName)
            Me.tabState.SelectedTab = Me.sstabDetails
            Me.txtCode.Enabled = False
            Me.txtName.Focus()
            If Me.CmdEdit.Visible Then Me.CmdEdit.Enabled = blnDataAvailable And mblnCanEdit
            If Me.CmdDelete.Visible Then Me.CmdDelete.Enabled = blnDataAvailable And mblnCanDelete
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' These are grid column indices. Name comes before the hidden ID on screen. LastColumn is the
    ''' column count, not a data column.
    ''' </summary>
    Private Enum flxListCols
        StateName = 1
        StateID = 2
        ShortName = 3
        LastColumn = 4
    End Enum
End Class
