''' <summary>
''' Holds both the reason master and the receiver master, switched by strFrmType, which the Load
''' handler and most helpers read, so FrmType must be set before the form is shown. Public
''' handlers check a rights flag and their button's Enabled state before acting. Private helpers
''' rethrow errors as an ApplicationException carrying the message, the form's type name and the
''' failing method, and the click handlers turn these into a message box.
''' </summary>
Public Class FrmReasonMaster
    Inherits System.Windows.Forms.Form

    'Many states of controls on the form is decided by Mode
    Dim StrMode As String
    ''' <summary>
    ''' Either "REASON" or "RECEIV". With any other value FillSource adds no type rows, and the
    ''' mode-specific branches in Load, ClearForm and CmdAdd_Click do nothing.
    ''' </summary>
    Private strFrmType As String
    ''' <summary>
    ''' Rights flags handed to SetRightsAndlabels1 in Load. Each command handler exits at once
    ''' when its own flag is False, even when called from a shortcut key.
    ''' </summary>
    Dim mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint As Boolean
    ''' <summary>
    ''' Menu key passed to SetRightsAndlabels1 during Load, so the caller has to assign it
    ''' before the form loads.
    ''' </summary>
    Public strMnuItem As String

    ''' <summary>
    ''' Grid column indices. They start at 1 because column 0 is the grid's narrow fixed column.
    ''' LastColumn is the column count, so Cols = 6 gives columns 0 to 5.
    ''' </summary>
    Private Enum flxReasonCols
        ReasonCode = 1
        ReasonName = 2
        SourceName = 3
        UpdateStock = 4
        IsMisc = 5
        LastColumn = 6
    End Enum

    ''' <summary>
    ''' Runs on every close path, including the title-bar close box, so EnableMenus is called
    ''' however the form is left.
    ''' </summary>
    Private Sub FrmReasonMaster_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Call EnableMenus(Me)
    End Sub

    Private Sub FrmReasonMaster_GiveFeedback(ByVal sender As Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles Me.GiveFeedback

    End Sub

    ''' <summary>
    ''' Order matters here: rights come first, then FillSource and the grid headers, which both
    ''' read strFrmType, then the receiver relabelling, and last CmdCancel_Click, which puts the
    ''' buttons into their starting state.
    ''' </summary>
    Private Sub FrmReasonMaster_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            txtReasonID.ReadOnly = False
            Call FillSource()
            Call MainFgColName()
            ' Receiver mode has only one type row, "RECEIVER" with id "I", so the combo is
            ' locked on index 0. Update Stock is forced on and hidden, and the miscellaneous
            ' flag is forced off and hidden.
            If strFrmType = "RECEIV" Then
                lblCode.Text = "Receiver Code"
                lblType.Text = "Receiver Type"
                lblName.Text = "Receiver Name"
                icmbSourceID.Enabled = False
                icmbSourceID.SelectedIndex = 0
                chkUpdateStock.Visible = False
                Chkismisce.Visible = False
                chkUpdateStock.Checked = True
                Chkismisce.Checked = False
                txtInformation.Text = "Receiver Master"
            End If
            ' Reuses the Cancel handler as the initial reset: it clears the fields and enables
            ' only Add and Find, as far as the rights allow.
            Call CmdCancel_Click(sender, e)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Puts the form back into browse state. Entry fields are locked, only Add and Find can be
    ''' enabled, and the type list is rebuilt before ClearForm resets the selection.
    ''' </summary>
    Private Sub BrowseState()
        Dim blnDataFound As Boolean
        blnDataFound = True
        Try
            With Me
                .CmdAdd.Enabled = blnDataFound And mblnCanAdd
                .CmdFind.Enabled = blnDataFound And mblnCanFind
                .CmdEdit.Enabled = False         'Depends on Resultset 
                .CmdDelete.Enabled = False       'Depends on Resultset 
                .CmdSave.Enabled = False
                .txtReasonName.Enabled = False
                .icmbSourceID.Enabled = False
                .chkUpdateStock.Enabled = True
                .Chkismisce.Enabled = True
                .tabReason.SelectedTab = sstabDetails
                .flxReason.Rows = 1
                Call FillSource()
                Call ClearForm()
                If Not .icmbSourceID.Enabled And .icmbSourceID.Enabled And .icmbSourceID.Visible Then .icmbSourceID.Focus()
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the entry fields and empties the grid down to its header row. StrMode is left
    ''' unchanged, so the last Add or Edit mode stays in place until the next Add or Edit click.
    ''' </summary>
    Private Sub ClearForm()
        Try
            With Me
                .txtReasonID.Text = ""
                .txtReasonName.Text = ""
                ' For reasons the type selection is removed (index -1), so ValidateForm forces
                ' a new choice. For receivers index 0 keeps the single "I" row selected and
                ' Update Stock on, which matches the values set in Load.
                If strFrmType = "REASON" Then
                    .icmbSourceID.Text = ""
                    .icmbSourceID.Text = ""
                    .chkUpdateStock.Checked = False
                    .icmbSourceID.SelectedIndex = -1
                Else
                    .icmbSourceID.SelectedIndex = 0  'For Receiver
                    .chkUpdateStock.Checked = True
                End If
                .Chkismisce.Checked = False
                .txtInformation.Text = ""
                .txtReasonID.Enabled = True
                .txtReasonID.ReadOnly = False
                ' Setting Rows to 1 keeps only the header row written by MainFgColName.
                .flxReason.Rows = 1
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the reason-type choices in memory instead of reading them from the database, then
    ''' loads them into icmbSourceID through Fill_IBISCombo. The display name goes in the first
    ''' column and the one-letter id in the second.
    ''' </summary>
    Private Sub FillSource()
        Try
            Dim iRow As Integer
            Dim dtTaxes As DataTable
            Dim ds As DataSet
            Dim dRow, dRow1, dRow2, dRow3, dRow4, dRow5, dRow6 As DataRow
            Dim util As Utilities.Utilities

            icmbSourceID.Items.Clear()
            ds = New DataSet
            ' Both columns default to "", so a new row never holds a null in either column.
            dtTaxes = ds.Tables.Add("Taxes")
            With dtTaxes
                .Columns.Add("Reason_TypeNAME", Type.GetType("System.String"))
                .Columns("Reason_TypeNAME").DefaultValue = ""
                .Columns.Add("Reason_TypeId", Type.GetType("System.String"))
                .Columns("Reason_TypeId").DefaultValue = ""

            End With
            ' Rows are added in the order A, B, C, D, R, S, M. The dRow variable names do not
            ' follow that order, and combo index 0 is "Write Off/Back".
            If strFrmType = "REASON" Then
                dRow = ds.Tables(0).NewRow
                dRow("Reason_TypeNAME") = "Write Off/Back"
                dRow("Reason_TypeId") = "A"
                ds.Tables(0).Rows.Add(dRow)

                dRow1 = ds.Tables(0).NewRow
                dRow1("Reason_TypeNAME") = "Batch Transfer"
                dRow1("Reason_TypeId") = "B"
                ds.Tables(0).Rows.Add(dRow1)

                dRow3 = ds.Tables(0).NewRow
                dRow3("Reason_TypeNAME") = "Credit Note"
                dRow3("Reason_TypeId") = "C"
                ds.Tables(0).Rows.Add(dRow3)

                dRow4 = ds.Tables(0).NewRow
                dRow4("Reason_TypeNAME") = "Debit Note"
                dRow4("Reason_TypeId") = "D"
                ds.Tables(0).Rows.Add(dRow4)

                dRow5 = ds.Tables(0).NewRow
                dRow5("Reason_TypeNAME") = "RGA"
                dRow5("Reason_TypeId") = "R"
                ds.Tables(0).Rows.Add(dRow5)

                dRow6 = ds.Tables(0).NewRow
                dRow6("Reason_TypeNAME") = "Scheme Type"
                dRow6("Reason_TypeId") = "S"
                ds.Tables(0).Rows.Add(dRow6)

                dRow2 = ds.Tables(0).NewRow
                dRow2("Reason_TypeNAME") = "Manufacturing Types"
                dRow2("Reason_TypeId") = "M"
                ds.Tables(0).Rows.Add(dRow2)
            ElseIf strFrmType = "RECEIV" Then
                dRow = ds.Tables(0).NewRow
                dRow("Reason_TypeNAME") = "RECIEVER"
                dRow("Reason_TypeId") = "I"
                ds.Tables(0).Rows.Add(dRow)
            End If
            util = New Utilities.Utilities
            icmbSourceID.Text = ""
            icmbSourceID.Items.Clear()
            ' The column list puts Reason_TypeId second. The save and filter code read it back
            ' from the selected item's col2.
            util.Fill_IBISCombo(icmbSourceID, ds, New String() {"Reason_TypeNAME", "Reason_TypeId", "", ""})
            util = Nothing

        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Starts a new entry. The code box shows "New" and is made read-only, and that text is
    ''' what CmdSave_Click later passes to InsertData as the id.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Dim blnAddedSuccessfully As Boolean
        blnAddedSuccessfully = True
        If mblnCanAdd = False Then Exit Sub
        If CmdAdd.Enabled = False Then Exit Sub
        Try
            With Me
                StrMode = "ADD"
                tabReason.SelectedTab = sstabDetails
                .txtReasonID.ReadOnly = True
                .txtReasonID.Text = "New"
                .txtReasonID.Enabled = True
                CmdAdd.Enabled = False
                If CmdEdit.Visible Then CmdEdit.Enabled = False
                If CmdSave.Visible Then CmdSave.Enabled = blnAddedSuccessfully And mblnCanSave
                If CmdDelete.Visible Then CmdDelete.Enabled = False
                If CmdFind.Visible Then CmdFind.Enabled = False
                ' Focus goes to the first field the user has to fill: the type combo for
                ' reasons, or the name for receivers, whose type is fixed.
                If strFrmType = "REASON" Then
                    .icmbSourceID.Focus()
                ElseIf strFrmType = "RECEIV" Then
                    .txtReasonName.Focus()
                End If
            End With
            txtInformation.Text = "Adding"
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Only a record that has a code and a type can be edited. These are normally filled by
    ''' double-clicking a grid row in flxReason_DblClick, which is also the only shown place
    ''' that enables this button.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        Dim blnEditedSuccessfully As Boolean
        Dim strSourceId As String
        blnEditedSuccessfully = True
        If mblnCanEdit = False Then Exit Sub
        If CmdEdit.Enabled = False Then Exit Sub

        Try
            With Me
                If Trim(.txtReasonID.Text) = "" Then
                    MsgBox("No Reasons selected for edit.", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If

                If .icmbSourceID Is Nothing Then
                    MsgBox("No Source selected for edit.", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If

                If Trim(.icmbSourceID.Text) = "" Then
                    MsgBox("No Source selected for edit.", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If

                ' An entry whose name box Tag holds "Y" (ignoring case and surrounding spaces)
                ' is refused. The designer sets this Tag to a different value.
                If UCase(Trim(.txtReasonName.Tag)) = "Y" Then
                    MsgBox("This Reason cannot be Edited.", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If

                StrMode = "EDIT"

                If Not IsNothing(icmbSourceID.SelectedItem) Then
                    strSourceId = .icmbSourceID.SelectedItem.col2
                End If

                If .CmdAdd.Visible Then .CmdAdd.Enabled = False
                If .CmdFind.Visible Then .CmdFind.Enabled = False
                If .CmdEdit.Visible Then .CmdEdit.Enabled = False
                If .CmdDelete.Visible Then .CmdDelete.Enabled = False
                ' Save is enabled only when the user holds the save right. The other commands
                ' stay off until Save or Cancel restores them.
                If .CmdSave.Visible Then .CmdSave.Enabled = blnEditedSuccessfully And mblnCanSave
                .txtInformation.Text = "Editing"
                ' Only reasons may change their type while editing. The receiver type stays
                ' locked on its single row.
                If strFrmType = "REASON" Then
                    .icmbSourceID.Enabled = True
                End If
                .txtReasonName.Focus()
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Like BrowseState, but it enables Save and keeps the fields when StrMode is "EDIT". For
    ''' any other mode it clears them.
    ''' </summary>
    Private Sub ActionState()
        Dim blnDataFound As Boolean
        blnDataFound = True
        Try
            With Me
                .CmdAdd.Enabled = False
                .CmdFind.Enabled = False
                .CmdEdit.Enabled = False
                .CmdDelete.Enabled = False
                .CmdSave.Enabled = blnDataFound And mblnCanSave
                .txtReasonID.Enabled = True
                .txtReasonName.Enabled = False
                .icmbSourceID.Enabled = False
                .chkUpdateStock.Enabled = True
                .Chkismisce.Enabled = True
                .tabReason.SelectedTab = sstabDetails
                .flxReason.Rows = 1
                Call FillSource()
            End With
            If StrMode <> "EDIT" Then
                Call ClearForm()
            End If
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when a type is both typed and selected and the name is not blank. On
    ''' the first failure it shows a message and moves focus to the offending control.
    ''' </summary>
    Private Function ValidateForm() As Boolean

        ValidateForm = False
        Dim bsReasonMaster As New BusServices.bsReasonMaster
        Dim dsReasonMaster As New DataSet
        Dim strReasonId As String

        Try
            With Me
                'Any control which accepts data from user
                If Trim(.icmbSourceID.Text) = "" Or .icmbSourceID.SelectedItem Is Nothing Then
                    MsgBox("Select a Source for Reason", MsgBoxStyle.Information, "Message")
                    .icmbSourceID.Focus()
                    Exit Function
                End If

                ' The wording of the message follows the form type. The name box is shared by
                ' reasons and receivers.
                If Trim(.txtReasonName.Text) = "" Then
                    If strFrmType = "REASON" Then
                        MsgBox("Enter Reason Name ", MsgBoxStyle.Information, "Message")
                    ElseIf strFrmType = "RECEIV" Then
                        MsgBox("Enter Receiver Name ", MsgBoxStyle.Information, "Message")
                    End If
                    .txtReasonName.Focus()
                    Exit Function
                End If

                ValidateForm = True
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Function

    ''' <summary>
    ''' Asks once with Yes/No/Cancel. Yes validates and then inserts or updates depending on
    ''' StrMode. No skips the save but still resets the buttons and clears the form. Cancel
    ''' leaves everything as it is.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim blnDataSavedSuccessfully As Boolean
        Dim bsReasonMaster As BusServices.bsReasonMaster
        Dim strMsg As String = Nothing

        blnDataSavedSuccessfully = True
        If mblnCanSave = False Then Exit Sub
        If CmdSave.Enabled = False Then Exit Sub
        Try
            Select Case MsgBox("Save ?", MsgBoxStyle.YesNoCancel, "Message")
                Case MsgBoxResult.Yes
                    ' A failed validation exits before the reset below runs, so the user's
                    ' entries and the Save button are kept for another try.
                    If ValidateForm() = False Then Exit Sub
                    bsReasonMaster = New BusServices.bsReasonMaster

                    If StrMode = "ADD" Then
                        ' Flags are sent as "Y" or "N". Only the insert receives strFrmType,
                        ' so the record type is fixed when the record is created. The text
                        ' returned by the service is shown to the user as it is.
                        strMsg = bsReasonMaster.InsertData(txtReasonID.Text, icmbSourceID.SelectedItem.col2, txtReasonName.Text, IIf(chkUpdateStock.Checked = True, "Y", "N"), _
                                                                IIf(Chkismisce.Checked = True, "Y", "N"), gStrLocCode, gstrUserId, gStrLoginDate, strFrmType, gstrSystemIPAddress)
                    ElseIf StrMode = "EDIT" Then
                        strMsg = bsReasonMaster.UpdateData(txtReasonID.Text, icmbSourceID.SelectedItem.col2, txtReasonName.Text, IIf(chkUpdateStock.Checked = True, "Y", "N"), _
                                                           IIf(Chkismisce.Checked = True, "Y", "N"), gStrLocCode, gstrUserId, gStrLoginDate, gstrSystemIPAddress)
                    End If
                    MsgBox(strMsg, MsgBoxStyle.Information, "Message")
                ' An empty Case, so the code falls through to the reset below without saving.
                Case MsgBoxResult.No
                Case MsgBoxResult.Cancel
                    Exit Sub
            End Select
            ' After Yes or No, only Add and Find come back, as far as the rights allow. Edit
            ' stays off until another grid row is double-clicked.
            If CmdAdd.Visible Then CmdAdd.Enabled = blnDataSavedSuccessfully And mblnCanAdd
            If CmdFind.Visible Then CmdFind.Enabled = blnDataSavedSuccessfully And mblnCanFind
            If CmdEdit.Visible Then CmdEdit.Enabled = False
            If CmdDelete.Visible Then CmdDelete.Enabled = False
            If CmdSave.Visible Then CmdSave.Enabled = False
            Call ClearForm()
            If icmbSourceID.Enabled And icmbSourceID.Visible Then icmbSourceID.Focus()
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a WHERE clause for OpenReasons from the code, the name and the selected type id.
    ''' Each part is a prefix LIKE match, and parts are joined with "and". Single quotes in the
    ''' input are doubled. It returns "" when all three are blank.
    ''' </summary>
    Function BuildFilterString() As String
        Dim strFilterStr As String = ""

        Try
            With Me
                If Trim(.txtReasonID.Text) <> "" Then
                    strFilterStr = strFilterStr & " WHERE [SndHoReason].[Reason_ID] LIKE '" & Replace(Trim(.txtReasonID.Text), "'", "''") & "%' "
                End If

                ' Example: code "R1" and name "O'Neil" give " WHERE [SndHoReason].[Reason_ID]
                ' LIKE 'R1%'  and [SndHoReason].[Reason_NAME] LIKE 'O''Neil%'  ".
                If strFilterStr <> "" Then
                    If Trim(.txtReasonName.Text) <> "" Then
                        strFilterStr = strFilterStr & " and [SndHoReason].[Reason_NAME] LIKE '" & Replace(Trim(.txtReasonName.Text), "'", "''") & "%'  "
                    End If
                Else
                    If Trim(.txtReasonName.Text) <> "" Then
                        strFilterStr = " WHERE [SndHoReason].[Reason_NAME] LIKE '" & Replace(Trim(.txtReasonName.Text), "'", "''") & "%'  "
                    End If
                End If

                ' The type part is added only when an item is selected. In receiver mode
                ' ClearForm always selects the "I" row, so a receiver search always includes
                ' SOURCE_ID LIKE 'I%'.
                If .icmbSourceID.SelectedItem IsNot Nothing Then
                    If strFilterStr <> "" Then
                        If Trim(.icmbSourceID.SelectedItem.col2) <> "" Then
                            strFilterStr = strFilterStr & " and [SndHoReason].[SOURCE_ID] LIKE '" & Replace(Trim(.icmbSourceID.SelectedItem.col2), "'", "''") & "%'  "
                        End If
                    Else
                        If Trim(.icmbSourceID.SelectedItem.col2) <> "" Then
                            strFilterStr = " Where [SndHoReason].[SOURCE_ID] LIKE '" & Replace(Trim(.icmbSourceID.SelectedItem.col2), "'", "''") & "%'  "
                        End If
                    End If
                End If
                Return strFilterStr
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Function

    ''' <summary>
    ''' Fills the grid from the first table through its DefaultView, so the row filter set here
    ''' decides which rows appear. CStr of a null column throws, and that error is rethrown as
    ''' an ApplicationException.
    ''' </summary>
    Sub FillFlxReason(ByVal madoReasonRs As DataSet)
        Dim lonReasonCount As Long
        Try
            With Me
                ' The grid is cut back to its header before the loop, so a second search
                ' replaces the earlier results instead of adding to them.
                .flxReason.Rows = 1
                ' In reason mode, receiver rows (SOURCE_ID "I") are hidden. In receiver mode
                ' no filter is set here, so whatever OpenReasons returns is listed.
                If strFrmType = "REASON" Then
                    madoReasonRs.Tables(0).DefaultView.RowFilter = "SOURCE_ID NOT IN ('I')"
                End If
                For lonReasonCount = 0 To madoReasonRs.Tables(0).DefaultView.Count - 1
                    ' Grows the grid one row at a time and moves the current Row to the new
                    ' last row, so set_TextMatrix writes into that row.
                    .flxReason.Rows = .flxReason.Rows + 1
                    .flxReason.Row = .flxReason.Rows - 1
                    .flxReason.set_TextMatrix(.flxReason.Row, flxReasonCols.ReasonCode, CStr(madoReasonRs.Tables(0).DefaultView(CInt(lonReasonCount))("Reason_ID")))
                    .flxReason.set_TextMatrix(.flxReason.Row, flxReasonCols.ReasonName, CStr(madoReasonRs.Tables(0).DefaultView(CInt(lonReasonCount))("Reason_Name")))
                    .flxReason.set_TextMatrix(.flxReason.Row, flxReasonCols.SourceName, CStr(madoReasonRs.Tables(0).DefaultView(CInt(lonReasonCount))("Source_Name")))
                    .flxReason.set_TextMatrix(.flxReason.Row, flxReasonCols.UpdateStock, CStr(madoReasonRs.Tables(0).DefaultView(CInt(lonReasonCount))("Update_Stock")))
                    .flxReason.set_TextMatrix(.flxReason.Row, flxReasonCols.IsMisc, CStr(madoReasonRs.Tables(0).DefaultView(CInt(lonReasonCount))("Is_Misc")))
                Next
            End With

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Sub
    ''' <summary>
    ''' Sets up the grid's columns, widths and header texts. It must run before FillFlxReason,
    ''' which writes into columns 1 to 5.
    ''' </summary>
    Sub MainFgColName()
        Try
            With Me
                .flxReason.Cols = flxReasonCols.LastColumn
                .flxReason.set_ColWidth(0, 250)
                .flxReason.set_ColWidth(flxReasonCols.ReasonName, 4000)
                .flxReason.set_ColWidth(flxReasonCols.ReasonCode, 2000)
                ' Width 0 hides Source Name and Is Misc, but the values are still stored in
                ' each row and read back by flxReason_DblClick.
                .flxReason.set_ColWidth(flxReasonCols.SourceName, 0)
                .flxReason.set_ColWidth(flxReasonCols.IsMisc, 0)
                ' The Update Stock column is shown only for reasons. Receivers always save
                ' "Y", so the column would carry no information for them.
                If strFrmType = "REASON" Then
                    .flxReason.set_ColWidth(flxReasonCols.UpdateStock, 2000)
                Else
                    .flxReason.set_ColWidth(flxReasonCols.UpdateStock, 0)
                End If
                ' Alignment 1 left-aligns each data column.
                .flxReason.set_ColAlignment(flxReasonCols.ReasonName, 1)
                .flxReason.set_ColAlignment(flxReasonCols.ReasonCode, 1)
                .flxReason.set_ColAlignment(flxReasonCols.SourceName, 1)
                .flxReason.set_ColAlignment(flxReasonCols.UpdateStock, 1)

                .flxReason.set_TextMatrix(0, flxReasonCols.ReasonName, "Reason Name")
                .flxReason.set_TextMatrix(0, flxReasonCols.ReasonCode, "Reason Code")
                .flxReason.set_TextMatrix(0, flxReasonCols.SourceName, "Source Name")
                .flxReason.set_TextMatrix(0, flxReasonCols.UpdateStock, "Update Stock")
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the search with the filter built from the current entries. When rows come back it
    ''' lists them on the List tab. When nothing matches it clears the form and returns to the
    ''' Details tab, without any message.
    ''' </summary>
    Private Sub CmdFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdFind.Click
        Dim ReasonRs As DataSet
        Dim bsReasonMaster As BusServices.bsReasonMaster
        Dim strFilter As String

        If mblnCanFind = False Then Exit Sub
        If CmdFind.Enabled = False Then Exit Sub
        Try
            bsReasonMaster = New BusServices.bsReasonMaster
            ReasonRs = New DataSet

            ' The filter comes from whatever the entry fields hold at this moment, including
            ' the "New" code left by an unfinished Add.
            strFilter = BuildFilterString()
            ReasonRs = bsReasonMaster.OpenReasons(strFilter)

            If strFrmType = "REASON" Then ReasonRs.Tables(0).DefaultView.RowFilter = "SOURCE_ID NOT IN ('I')"
            If ReasonRs.Tables(0).DefaultView.Count > 0 Then
                If txtReasonName.Enabled And txtReasonName.Visible Then txtReasonName.Focus()

                Call FillFlxReason(ReasonRs)
                tabReason.SelectedTab = sstabList
            Else
                Call ClearForm()
                If icmbSourceID.Enabled And icmbSourceID.Visible Then icmbSourceID.Focus()
                tabReason.SelectedTab = sstabDetails
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' KeyPreview is set in the designer, so the form sees these keys before the focused
    ''' control does. The codes are the ASCII control characters for Ctrl+A (add), Ctrl+S
    ''' (save), Ctrl+E (edit), Ctrl+F (find), Ctrl+D (delete) and Ctrl+R (refresh/cancel).
    ''' </summary>
    Private Sub FrmReasonMaster_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Hidden buttons are skipped here. Disabled buttons are rejected inside each handler
        ' by its own Enabled check.
        If Asc(e.KeyChar) = 1 Then
            If CmdAdd.Visible Then Call CmdAdd_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 19 Then
            If CmdSave.Visible Then Call CmdSave_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 5 Then
            If CmdEdit.Visible Then Call CmdEdit_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 6 Then
            If CmdFind.Visible Then Call CmdFind_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 4 Then
            If CmdDelete.Visible Then Call CmdDelete_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 18 Then
            ' Refresh has no visibility check, so Ctrl+R always resets the form.
            Call CmdCancel_Click(sender, e)
        End If
    End Sub
    ''' <summary>
    ''' Returns the form to its starting state: the fields are cleared, only Add and Find are
    ''' enabled (as far as the rights allow), and the Details tab is shown. StrMode is not reset
    ''' here.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Dim blnDpsMasterSaved As Boolean
        blnDpsMasterSaved = True
        Try
            Call ClearForm()
            If CmdAdd.Visible Then CmdAdd.Enabled = blnDpsMasterSaved And mblnCanAdd
            If CmdFind.Visible Then CmdFind.Enabled = blnDpsMasterSaved And mblnCanFind
            If CmdEdit.Visible Then CmdEdit.Enabled = False
            If CmdDelete.Visible Then CmdDelete.Enabled = False
            If CmdSave.Visible Then CmdSave.Enabled = False
            tabReason.SelectedTab = sstabDetails
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    Private Sub CmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        If mblnCanDelete = False Then Exit Sub
        If CmdDelete.Enabled = False Then Exit Sub
    End Sub

    ''' <summary>
    ''' Loads the double-clicked grid row into the Details tab and enables Edit. The code box is
    ''' disabled so the key of the loaded record cannot be changed.
    ''' </summary>
    Private Sub flxReason_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxReason.DblClick
        Dim blnDpsMasterSaved As Boolean
        blnDpsMasterSaved = True
        Try
            ' Row 0 is the header row, so double-clicking it does nothing.
            If flxReason.Row = 0 Then Exit Sub
            txtReasonID.Text = flxReason.get_TextMatrix(flxReason.Row, flxReasonCols.ReasonCode)
            txtReasonName.Text = flxReason.get_TextMatrix(flxReason.Row, flxReasonCols.ReasonName)
            ' The type is set by its display text from the hidden Source Name column.
            ' CmdEdit_Click checks only this text, and it reads col2 only when the combo
            ' reports a selected item.
            icmbSourceID.Text = flxReason.get_TextMatrix(flxReason.Row, flxReasonCols.SourceName)
            ' Only an exact "Y" in the grid ticks Update Stock. Any other value, including an
            ' empty cell, leaves it unticked.
            If flxReason.get_TextMatrix(flxReason.Row, flxReasonCols.UpdateStock) = "Y" Then
                chkUpdateStock.Checked = True
            Else
                chkUpdateStock.Checked = False
            End If
            ' The miscellaneous flag comes from the hidden Is Misc column; only "Y" ticks it.
            Chkismisce.Checked = (flxReason.get_TextMatrix(flxReason.Row, flxReasonCols.IsMisc) = "Y")
            tabReason.SelectedTab = sstabDetails
            txtReasonID.Enabled = False
            txtReasonName.Focus()
            If CmdEdit.Visible Then CmdEdit.Enabled = blnDpsMasterSaved And mblnCanEdit
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Must be set to "REASON" or "RECEIV" before the form loads, because Load reads it to
    ''' build the type list and the labels.
    ''' </summary>
    Public Property FrmType() As String
        Get
            Return strFrmType

        End Get
        Set(ByVal value As String)
            strFrmType = value
        End Set
    End Property

    ''' <summary>
    ''' After the user leaves the type combo, Update Stock is unlocked or locked by the chosen
    ''' type's display text. A text that matches none of these names leaves the box as it was.
    ''' </summary>
    Private Sub icmbSourceID_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles icmbSourceID.Validated
        Try
            If icmbSourceID.Text = "Write Off/Back" Then chkUpdateStock.Enabled = True
            If icmbSourceID.Text = "Batch Transfer" Then chkUpdateStock.Enabled = True
            ' Credit and debit notes lock Update Stock but keep its current tick, and that
            ' tick is still saved as "Y" or "N".
            If icmbSourceID.Text = "Credit Note" Then chkUpdateStock.Enabled = False
            If icmbSourceID.Text = "Debit Note" Then chkUpdateStock.Enabled = False
            If icmbSourceID.Text = "RGA" Then chkUpdateStock.Enabled = True
            If icmbSourceID.Text = "Scheme Type" Then chkUpdateStock.Enabled = True
            If icmbSourceID.Text = "Manufacturing Types" Then chkUpdateStock.Enabled = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

End Class
