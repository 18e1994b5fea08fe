#Region "Imports"
Imports System.Data.SqlClient
#End Region
Partial Public Class frmBatchMaster
    Inherits System.Windows.Forms.Form

#Region "Variable Declaration"
#End Region
#Region "Controls"
#End Region
#Region "Form Procedures"

    Public Sub FillManufName()
        Dim dsManuf_Name As New DataSet
        Dim obj As New BusServices.bsBatchMaster
        Dim lobj As New Utilities.Utilities
        Dim strWhereField() As String
        Try
            ' Manufacturer names come from the business service rather than a direct query. Only
            ' the first table of the returned DataSet is used.
            dsManuf_Name = obj.ListManufName
            ' The combo is cleared before the count check, so an empty result leaves it empty
            ' rather than keeping stale entries.
            icmbmanuf_name.Items.Clear()
            If dsManuf_Name.Tables(0).DefaultView.Count > 0 Then
                ' The three account columns are passed to Fill_IBISCombo in this order, so the
                ' combo is built from the name, ID and code of each manufacturer account.
                strWhereField = New String() {"ACC_NAME", "ACC_ID", "ACC_CODE"}
                lobj.Fill_IBISCombo(icmbmanuf_name, dsManuf_Name.Tables(0), strWhereField)
            End If
        Catch ex As Exception
            ' Rethrows with the original message, the form's type name and the failing method
            ' name, so the caller can tell where it came from. The original exception is not
            ' attached as the inner exception.
            Throw New ApplicationException(ex.Message & ControlChars.NewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
        dsManuf_Name = Nothing
        obj = Nothing
        lobj = Nothing
    End Sub

#End Region
#Region "Control Events"

    Private Sub fgrBatch_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles fgrBatch.KeyPressEvent
        ' With one row or fewer only the heading row exists, so there is nothing to search.
        If fgrBatch.Rows <= 1 Then Exit Sub
        If mblnCanAdd = True Or mblnCanEdit = True Then Exit Sub
        LblSearch.Visible = True
        Lbl1.Visible = True
        ' The typed key and Lbl1 go to FlexFind, which keeps the search text in Lbl1. Both labels
        ' are shown first so the text is visible while typing.
        FlexFind(fgrBatch, Lbl1, eventArgs.keyAscii)
        ' When the search text ends up empty, for example after it is erased, the search caption
        ' is hidden again. Lbl1 itself stays visible.
        If Len(Lbl1.Text) = 0 Then LblSearch.Visible = False
    End Sub

    Private Sub fgrBatch_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgrBatch.DblClick
        Try
            With Me
                ' A double-click on the heading row sorts by that column instead of loading a
                ' record. Column 0 is excluded, and the grid is hidden during FlexSort and shown
                ' again afterwards.
                If .fgrBatch.MouseRow = 0 And .fgrBatch.MouseCol <> 0 Then
                    .fgrBatch.Visible = False
                    FlexSort(fgrBatch)
                    .fgrBatch.Visible = True
                    Exit Sub
                End If
                If mblnAddFlag = True Then
                    ' Setting the caption to the deselect text before the call forces
                    ' cmdSelectAllStates_Click down its deselect branch. Only the state matching
                    ' column 2 stays checked.
                    If Not .fgrBatch.TextMatrix(.fgrBatch.Row, 2) = "ALL" Then
                        .cmdSelectAll.Text = "Deselect All &States"
                        cmdSelectAllStates_Click(.fgrBatch.TextMatrix(.fgrBatch.Row, 2))
                    End If
                End If
                ' Runs in every mode, so after a double-click only the row's state is checked and
                ' the state button reads "Select All &States". A row whose state column is "ALL"
                ' leaves the current state checks untouched.
                If Not .fgrBatch.TextMatrix(.fgrBatch.Row, 2) = "ALL" Then
                    .cmdSelectAll.Text = "Deselect All &States"
                    cmdSelectAllStates_Click(.fgrBatch.TextMatrix(.fgrBatch.Row, 2))
                End If
                'Display the selected record in the form
                If Not .fgrBatch.TextMatrix(.fgrBatch.Row, 6) = "" Then
                    .medmfg_date.Text = IIf((Trim(.fgrBatch.TextMatrix(.fgrBatch.Row, 6)) <> ""), .fgrBatch.TextMatrix(.fgrBatch.Row, 6), "")
                    medmfg_date.Checked = True
                Else
                    medmfg_date.Checked = False
                End If
                If Not .fgrBatch.TextMatrix(.fgrBatch.Row, 7) = "" Then
                    .medexp_date.Text = IIf((Trim(.fgrBatch.TextMatrix(.fgrBatch.Row, 7)) <> ""), .fgrBatch.TextMatrix(.fgrBatch.Row, 7), "")
                    medexp_date.Checked = True
                Else
                    medexp_date.Checked = False
                End If
                ' Price fields are copied as raw grid text with no formatting or numeric check.
                ' Validation is left to ValidateForm at save time.
                .txtmrp.Text = .fgrBatch.TextMatrix(.fgrBatch.Row, 8)
                .txtued.Text = .fgrBatch.TextMatrix(.fgrBatch.Row, 9)
                .txtnrp.Text = .fgrBatch.TextMatrix(.fgrBatch.Row, 10)
                .txttrf.Text = .fgrBatch.TextMatrix(.fgrBatch.Row, 11)
                .icmbmanuf_name.Text = .fgrBatch.TextMatrix(.fgrBatch.Row, 12)
                .icmbmanuf_type.Text = .fgrBatch.TextMatrix(.fgrBatch.Row, 22)
                ' txtrate takes column 13, and txtrate1 through txtrate8 take columns 14 to 21 in
                ' order. Rate N therefore comes from column 13 + N.
                .txtrate.Text = .fgrBatch.TextMatrix(.fgrBatch.Row, 13)
                .txtrate1.Text = .fgrBatch.TextMatrix(.fgrBatch.Row, 14)
                .txtrate2.Text = .fgrBatch.TextMatrix(.fgrBatch.Row, 15)
                .txtrate3.Text = .fgrBatch.TextMatrix(.fgrBatch.Row, 16)
                .txtrate4.Text = .fgrBatch.TextMatrix(.fgrBatch.Row, 17)
                .txtrate5.Text = .fgrBatch.TextMatrix(.fgrBatch.Row, 18)
                .txtrate6.Text = .fgrBatch.TextMatrix(.fgrBatch.Row, 19)
                .txtrate7.Text = .fgrBatch.TextMatrix(.fgrBatch.Row, 20)
                .txtrate8.Text = .fgrBatch.TextMatrix(.fgrBatch.Row, 21)
                ' The reference number is column 4. The reference date in column 5 follows the
                ' same checked/unchecked rule as the other dates.
                .TxtRefNo.Text = .fgrBatch.TextMatrix(.fgrBatch.Row, 4)
                If Not .fgrBatch.TextMatrix(.fgrBatch.Row, 5) = "" Then
                    .DtpRefDate.Text = IIf((Trim(.fgrBatch.TextMatrix(.fgrBatch.Row, 5)) <> ""), .fgrBatch.TextMatrix(.fgrBatch.Row, 5), "")
                    DtpRefDate.Checked = True
                Else
                    DtpRefDate.Checked = False
                End If
            End With
        Catch ex As Exception
            ' Errors while loading a row are shown to the user and swallowed, so the form stays
            ' open with whatever fields were already filled.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    Public Sub cmdSelectAllStates_Click(ByVal StrState_ID As String)
        '********************************************************************************
        'Purpose: Select or Deselect the All the State In The State ListView Using the
        '         Command Button
        '********************************************************************************
        Try
            With Me
                Dim counter As Integer
                ' The button caption is the only state that picks the branch, so callers steer it
                ' by setting the caption before calling. In the deselect branch every state is
                ' unchecked except those whose second column equals the trimmed StrState_ID. For
                ' example, " 07 " keeps the item whose SubItems(1) is "07". If no item matches,
                ' all end up unchecked.
                If .cmdSelectAll.Text = "Deselect All &States" Then
                    For counter = 0 To .lstState.Items.Count - 1
                        .lstState.Items(counter).Checked = False
                        If Trim(StrState_ID) = Me.lstState.Items(counter).SubItems(1).Text Then
                            .lstState.Items(counter).Checked = True
                        End If
                    Next
                    ' The caption flips even when the list is empty, so the next call takes the
                    ' other branch.
                    .cmdSelectAll.Text = "Select All &States"
                Else
                    ' The select branch ignores StrState_ID and checks every state.
                    For counter = 0 To .lstState.Items.Count - 1
                        .lstState.Items(counter).Checked = True
                    Next
                    .cmdSelectAll.Text = "Deselect All &States"
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        '********************************************************************************
        'Purpose: Fetch the Record According to the Product Code
        '********************************************************************************
        Try
            With Me
                ' The product name is required first, with surrounding spaces ignored. The
                ' location text is then checked without trimming, and only when both are present
                ' does ListData run.
                If Trim(.icmbprod_name.Text) = "" Then
                    MsgBox("Select Product Code ", MsgBoxStyle.Information, "Message")
                ElseIf .IbisLocation.Text <> "" Then
                    ListData()
                Else
                    MsgBox("Select Location.", MsgBoxStyle.Information, "Message")
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    Private Sub cmdLocationsClick(ByVal StrLocId As String)
        '********************************************************************************
        'Purpose: Select or Deselect the All the Locations In The Locations ListView Using the
        '         Command Button
        '********************************************************************************
        Dim intCounter As Integer
        Try
            With Me
                ' Same caption-driven toggle as cmdSelectAllStates_Click, applied to locations.
                ' The deselect branch keeps checked only the location whose SubItems(1) equals the
                ' trimmed StrLocId.
                If .cmdLocations.Text = "Deselect All &Locations" Then
                    For intCounter = 0 To .lvwLocation.Items.Count - 1
                        .lvwLocation.Items(intCounter).Checked = False
                        If Trim(StrLocId) = Me.lvwLocation.Items(intCounter).SubItems(1).Text Then
                            .lvwLocation.Items(intCounter).Checked = True
                        End If
                    Next
                    .cmdLocations.Text = "Select All &Locations"
                Else
                    For intCounter = 0 To .lvwLocation.Items.Count - 1
                        .lvwLocation.Items(intCounter).Checked = True
                    Next
                    .cmdLocations.Text = "Deselect All &Locations"
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    Private Sub cmdLocations_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLocations.Click
        '********************************************************************************
        'Purpose: Select or Deselect the All the Locations In The Locations ListView Using the
        '         Command Button
        '********************************************************************************
        Dim intCounter As Integer
        With Me
            ' The plain button toggle keeps no single location checked. Deselect clears all items
            ' and select checks all, with the caption flipping each time. Unlike the other
            ' handlers, it has no error handler.
            If .cmdLocations.Text = "Deselect All &Locations" Then
                For intCounter = 0 To .lvwLocation.Items.Count - 1
                    lvwLocation.Items(intCounter).Checked = False
                Next
                .cmdLocations.Text = "Select All &Locations"
            Else
                For intCounter = 0 To .lvwLocation.Items.Count - 1
                    lvwLocation.Items(intCounter).Checked = True
                Next
                .cmdLocations.Text = "Deselect All &Locations"
            End If
        End With
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        ' Checked before anything else, so a disabled button or a form not allowed to save does
        ' nothing, even if the handler is reached another way.
        If mblnCanSave = False Or CmdSave.Enabled = False Then
            Exit Sub
        End If
        '********************************************************************************
        'Purpose: Save The Data 
        'Tables Refered: BatchMaster* 
        'Tables Updated: BatchMaster*
        '********************************************************************************
        If Not Main.isSystemDateFormatDDMMYYYY(False) Then Exit Sub
        Dim stMsg As String
        Dim dsData As DataSet
        Dim dsLoc As DataSet
        Dim dsStat As DataSet
        Dim obj As BusServices.bsBatchMaster
        dsData = New DataSet
        dsLoc = New DataSet
        dsStat = New DataSet
        obj = New BusServices.bsBatchMaster
        Try
            ' Yes goes on to validate and save. No hands over to CmdCancel_Click and ends the
            ' save. Cancel returns and leaves the form as it is.
            Select Case MsgBox("Save ?", MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel, "Message")
                Case MsgBoxResult.No
                    CmdCancel_Click(sender, e)
                    Exit Sub
                Case MsgBoxResult.Cancel
                    Exit Sub
                Case MsgBoxResult.Yes
                    ' The form must pass ValidateForm before the status text and busy cursor are
                    ' set. A failed validation therefore leaves the form's appearance unchanged.
                    If Not ValidateForm() Then
                        dsData = Nothing
                        dsLoc = Nothing
                        dsStat = Nothing
                        Exit Sub
                    End If
                    txtInformation.Text = "Saving The Information..."
                    Me.Cursor = Cursors.AppStarting
                    ' Only add mode builds and sends the three datasets. Otherwise a Yes answer
                    ' that passes validation goes straight to clearing the status text.
                    If mblnAddFlag = True Then
                        ' Batch details, checked locations and checked states each go into their
                        ' own DataSet. All three are passed together in one InsertData call along
                        ' with the session globals.
                        dsData = GetData(dsData)
                        dsLoc = Addlocation(dsLoc)
                        dsStat = AddState(dsStat)
                        stMsg = obj.InsertData(gStrCompCode, gStrLOBCode, gstrUserId, gStrLOBYear, gStrLoginDate, dsData, dsLoc, dsStat, gStrLocCode, gstrSystemIPAddress)
                        ' Success is detected only by the returned message containing
                        ' "Sucessfully", spelled as written here. Any other text, including an
                        ' error description, is treated as a failure and shown as a critical
                        ' message.
                        If Not stMsg.Contains("Sucessfully") Then
                            MsgBox(stMsg, MsgBoxStyle.Critical, "Message")
                            dsData = Nothing
                            dsLoc = Nothing
                            dsStat = Nothing
                            obj = Nothing
                        Else
                            ' The grid is reloaded before the continue prompt, so the new batch is
                            ' already listed when the user decides.
                            Call ListData()
                            txtSearchBatch_No.Text = ""
                            ' Answering Yes keeps the product and other fields for the next batch.
                            ' Only the batch ID and reference number are cleared, and the handler
                            ' returns before the status text is reset. Any other answer runs
                            ' CmdCancel_Click.
                            If MsgBox(stMsg & "Do You Wish To Continue .. ?", MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel, "Message") = MsgBoxResult.Yes Then
                                dsData = Nothing
                                dsLoc = Nothing
                                dsStat = Nothing
                                obj = Nothing
                                Me.Cursor = Cursors.Default
                                txtbatch_id.Text = ""
                                TxtRefNo.Text = ""
                                txtbatch_id.Focus()
                                Exit Sub
                            Else
                                CmdCancel_Click(sender, e)
                            End If
                        End If
                        ' Reached after a failed insert or a declined continue prompt. It
                        ' re-enables the product selectors and restores the default cursor.
                        Me.icmbprod_name.Enabled = True
                        cmbProdCode.Enabled = True
                        Me.Cursor = Cursors.Default
                    End If
            End Select
            txtInformation.Text = ""
            Me.Cursor = Cursors.Default
            dsData = Nothing
            dsLoc = Nothing
            dsStat = Nothing
            obj = Nothing
        Catch ex As Exception
            ' Any exception during the save is shown rather than rethrown. The cursor and status
            ' text are reset here.
            Me.Cursor = Cursors.Default
            txtInformation.Text = ""
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            dsData = Nothing
            dsLoc = Nothing
            dsStat = Nothing
            obj = Nothing
        End Try
    End Sub

#End Region
#Region "DB Functions"

    ''' <summary>
    ''' Builds only the schema of the "Batch" table and adds it to the given DataSet. Rows are left
    ''' to AddfData, whose result is returned to CmdSave_Click. The DataSet passed in must not
    ''' already contain a table named "Batch", or DataTableCollection.Add throws.
    ''' </summary>
    Public Function GetData(ByVal ds As DataSet) As DataSet
        '********************************************************************************
        'Purpose: Fill The Master dataset which will be passed to the business class for
        '         database updation
        'Tables Refered: BatchMaster* 
        'Tables Updated: BatchMaster
        '********************************************************************************
        Try
            Dim dsTable As New DataTable
            With dsTable.Columns
                .Add("PROD_ID", System.Type.GetType("System.String"))
                .Add("PROD_NAME", System.Type.GetType("System.String"))
                .Add("LOC_ID", System.Type.GetType("System.String"))
                .Add("COM_ID", System.Type.GetType("System.String"))
                .Add("LOB_ID", System.Type.GetType("System.String"))
                .Add("BATCH_ID", System.Type.GetType("System.String"))
                .Add("BATCH_HOLD", System.Type.GetType("System.String"))
                .Add("TAX_PAID", System.Type.GetType("System.String"))
                ' Dates are carried as strings and may be null, which matches the form letting a
                ' date picker be unchecked.
                .Add("MFG_DATE", System.Type.GetType("System.String"))
                .Item("MFG_DATE").AllowDBNull = True
                .Add("EXP_DATE", System.Type.GetType("System.String"))
                .Item("EXP_DATE").AllowDBNull = True
                .Add("MFG_NAME", System.Type.GetType("System.String"))
                .Add("MFG_TYPE", System.Type.GetType("System.String"))
                ' Prices and rates are typed as Double. Any value placed in these columns must
                ' therefore convert to a number, or the DataRow assignment fails.
                .Add("MRP", System.Type.GetType("System.Double"))
                .Add("UED", System.Type.GetType("System.Double"))
                .Add("NRP", System.Type.GetType("System.Double"))
                .Add("TRF", System.Type.GetType("System.Double"))
                .Add("RATE1", System.Type.GetType("System.Double"))
                .Add("RATE2", System.Type.GetType("System.Double"))
                .Add("RATE3", System.Type.GetType("System.Double"))
                .Add("RATE4", System.Type.GetType("System.Double"))
                .Add("RATE5", System.Type.GetType("System.Double"))
                .Add("RATE6", System.Type.GetType("System.Double"))
                .Add("RATE7", System.Type.GetType("System.Double"))
                .Add("RATE8", System.Type.GetType("System.Double"))
                .Add("RATE9", System.Type.GetType("System.Double"))
                .Add("ISUCP", System.Type.GetType("System.String"))
                .Add("Ref_No", System.Type.GetType("System.String"))
                .Add("Ref_Date", System.Type.GetType("System.String"))
            End With
            ' The table name "Batch" is how this table is identified inside the DataSet handed to
            ' the business service.
            dsTable.TableName = "Batch"
            ds.Tables.Add(dsTable)
            Return AddfData(ds)
        Catch ex As Exception
            ' Schema or AddfData failures are rethrown with the form's type and method name
            ' appended. CmdSave_Click's handler then shows them to the user.
            Throw New ApplicationException(ex.Message & ControlChars.NewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

#End Region
End Class
