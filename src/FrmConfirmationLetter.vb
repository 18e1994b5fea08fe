' Records a confirmation letter for a bounced cheque and, later, up to two reminder dates for it,
' using the WsConfirmationLetter web service for every lookup and write. Add puts the form in
' new-entry mode, Details checks the location, cheque number and date and loads the cheque's
' document and adjustments, and Save posts the document id kept in txtDocNo.Tag. Find turns the
' filled fields into filter text and lists matching letters, and a double-click reloads one letter
' into the detail fields and locks them. Edit then opens whichever reminder is still unset, and
' its button posts that date. The rights flags set at load and the id in txtDocNo.Tag are the
' shared state, and ClearForm resets fields and buttons after each successful write or on Cancel.
Imports BusServices
Public Class FrmConfirmationLetter

    ''' <summary>
    ''' The mblnCan flags are filled by SetRightsAndlabels1 during Load; Add and ClearForm read them
    ''' to decide which buttons to enable.
    ''' </summary>
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean
    ''' <summary>
    ''' Passed to SetRightsAndlabels1 in Load to look up this form's rights, so it needs to be
    ''' assigned before the form is shown.
    ''' </summary>
    Public strMnuItem As String


    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '''''''''''''''''''''''' Function To Set Short Cut Keys ''''''''''''''''''
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub FrmConfirmationLetter_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Codes 1, 19, 6 and 18 are the control characters typed by Ctrl+A, Ctrl+S, Ctrl+F and
        ' Ctrl+R; each calls its button's handler. Add, Save and Find fire only while their button
        ' is enabled, so the shortcut follows the same rights and mode as the button, while Ctrl+R
        ' always clears.
        If Asc(e.KeyChar) = 1 Then
            If cmdAdd.Enabled = True Then
                Call cmdAdd_Click(sender, e)
            End If
        ElseIf Asc(e.KeyChar) = 19 Then
            If CmdSave.Enabled = True Then
                Call CmdSave_Click(sender, e)
            End If
        ElseIf Asc(e.KeyChar) = 6 Then
            If cmdFind.Enabled = True Then
                Call cmdFind_Click(sender, e)
            End If
        ElseIf Asc(e.KeyChar) = 18 Then
            Call CmdCancel_Click(sender, e)
        End If
    End Sub

    Private Sub FrmConfirmationLetter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim bsObj As New BusServices.bsMiscelleanous
            Dim strFileName As String = gstrFilePath_IbisParameter & "IbisParameters.xml"
            ' Rights are applied first so the mblnCan flags are set before ClearForm or Add reads
            ' them.
            Call SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            FillLocation()
            ' Binding a data source selects its first row, so the index is reset to -1 to leave
            ' location and customers unselected until the user picks one.
            CmbLoc.SelectedIndex = -1
            CmbCustomerNo.SelectedIndex = -1
            CmbCustomerName.SelectedIndex = -1
        Catch ex As Exception
            ' A load error is shown both in the information box and in a message box.
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim mblnModify As Boolean = True
        Dim mdtmDocDate As Date
        Dim objbs As BusServices.bsMiscelleanous
        Dim objUtils As Utilities.Utilities, strMessage As String
        ''Checking For If The User Is Not Assigned The Record Addition Rights ''
        If mblnCanAdd = False Or cmdAdd.Enabled = False Then Exit Sub
        Try
            objUtils = New Utilities.Utilities
            objbs = New BusServices.bsMiscelleanous
            ' Clearing first keeps a previously loaded letter's fields and txtDocNo.Tag from
            ' carrying into the new entry.
            ClearForm()
            strMessage = objbs.CheckDocDate(gStrCompCode, gStrLocCode, gStrLoginDate, mdtmDocDate, gStrLOBCode)
            ' A non-empty message from CheckDocDate stops the add; it is shown with mdtmDocDate in
            ' UI format appended.
            If strMessage <> "" Then
                Me.Cursor = Cursors.Arrow
                MsgBox(strMessage & "" & objUtils.DateInUIFormat(mdtmDocDate), MsgBoxStyle.Information, "Error Message")
                Exit Sub
            End If
            ' The "New" placeholders stand in for numbers not yet assigned, and the boxes are
            ' read-only so no number can be typed.
            txtConfirmationNo.Text = "New"
            txtConfirmationNo.ReadOnly = True
            txtReminderNo1.Text = "New"
            txtReminderNo1.ReadOnly = True
            txtReminderNo2.Text = "New"
            txtReminderNo2.ReadOnly = True
            ' The letter date is fixed to the login date and locked so the user cannot change it.
            dtpTeleDate.Value = gStrLoginDate
            dtpTeleDate.Checked = True
            dtpTeleDate.Enabled = False
            ' Find is disabled during a new entry. Because mblnModify is always True here, Save is
            ' enabled exactly when mblnCanSave is set.
            cmdFind.Enabled = False
            ''CHECK FOR USER'S RECORD SAVE RIGHT AND ENABLE SAVE BUTTON ''
            CmdSave.Enabled = mblnModify And mblnCanSave
            cmdAdd.Enabled = False
            ' Details becomes available to load the bounced cheque, and disableMenus(True) enables
            ' the detail fields.
            CmdDetails.Enabled = True
            disableMenus(True)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Fills CmbLoc from the service's "Location" table for gStrLocCode, showing LOC_NAME and using
    ''' LOC_ID as the value that FillCustomer, Details, Find and BuildString read.
    ''' </summary>
    Private Sub FillLocation()
        Dim objWsLocation As New WsConfirmationLetter.WsConfirmationLetter 'Creating Object for webservice'
        Dim Data, DsRefGroups As New DataSet ' Declaring Object With New Keyword
        Dim dt As New DataTable
        Try
            Data = objWsLocation.FillLocation(gStrLocCode)
            CmbLoc.DataSource = Data.Tables("Location").DefaultView.ToTable
            CmbLoc.DisplayMember = "LOC_NAME"
            CmbLoc.ValueMember = "LOC_ID"
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub
    ''' <summary>
    ''' Reloads both customer combos for the chosen location, passing an empty code when none is
    ''' selected. Each combo gets its own ToTable copy of the "Customer" table, so their selections
    ''' do not move together through a shared binding. Both use ACC_ID as the value, so one ACC_ID
    ''' selects the same customer in each.
    ''' </summary>
    Private Sub FillCustomer()
        Dim objWsConfirmationLetter As New WsConfirmationLetter.WsConfirmationLetter 'Creating Object for webservice'
        Dim dsCustomer As New DataSet ' Declaring Object With New Keyword
        Dim strLocCode As String
        Try
            If CmbLoc.SelectedIndex = -1 Then
                strLocCode = ""
            Else
                strLocCode = CmbLoc.SelectedValue
            End If

            dsCustomer = objWsConfirmationLetter.FillCustomer(strLocCode)
            CmbCustomerNo.DataSource = dsCustomer.Tables("Customer").DefaultView.ToTable
            CmbCustomerNo.DisplayMember = "ACC_CODE"
            CmbCustomerNo.ValueMember = "ACC_ID"
            CmbCustomerName.DataSource = dsCustomer.Tables("Customer").DefaultView.ToTable
            CmbCustomerName.DisplayMember = "ACC_NAME"
            CmbCustomerName.ValueMember = "ACC_ID"
            ' Rebinding selects the first customer, so both combos are reset to show no choice.
            CmbCustomerNo.SelectedIndex = -1
            CmbCustomerName.SelectedIndex = -1

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Steps run in order: validate the inputs, refuse a cheque that CheckExits already finds in a
    ''' letter for this number, date and location, then fetch the cheque's document. For example, a
    ''' cheque number that already has a letter returns a row from CheckExits, and the handler stops
    ''' before calling BounceChqDetails.
    ''' </summary>
    Private Sub CmdDetails_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDetails.Click
        Dim objws As New WsConfirmationLetter.WsConfirmationLetter
        Dim dsBounceDetails As New DataSet
        Dim dsCheckExits As New DataSet
        Try
            If Validatedata() = False Then
                Exit Sub
            End If

            dsCheckExits = objws.CheckExits(txtBounceChqNo.Text, DtpBounceChqDate.Value, CmbLoc.SelectedValue)
            If dsCheckExits.Tables(0).Rows.Count > 0 Then
                MsgBox("This Bounce Chq No Already exits in Bounce Letter")
                Exit Sub
            End If

            dsBounceDetails = objws.BounceChqDetails(CmbLoc.SelectedValue, txtBounceChqNo.Text, DtpBounceChqDate.Value)
            ' Header fields need a BounceDetails row. The adjustment grid is rebound only when
            ' AdjDetails has rows; otherwise it keeps its current content.
            If dsBounceDetails.Tables("BounceDetails").Rows.Count > 0 Then
                FillBounceDetails(dsBounceDetails)
                If dsBounceDetails.Tables("AdjDetails").Rows.Count > 0 Then
                    FillAdjDetails(dsBounceDetails)
                End If
            Else
                MsgBox("No Records Exist for given chq No")
                Exit Sub
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Copies only the first BounceDetails row into the form. DOC_ID goes into txtDocNo.Tag as the
    ''' key Save sends, and USER_DOC_NO is only displayed. A DBNull in any column makes its
    ''' conversion throw, which is caught here and leaves the later fields unfilled.
    ''' </summary>
    Private Function FillBounceDetails(ByVal dsBounceDetails As DataSet)
        Try
            CmbCustomerNo.SelectedValue = dsBounceDetails.Tables("BounceDetails").Rows(0)("ACC_ID")
            CmbCustomerName.SelectedValue = dsBounceDetails.Tables("BounceDetails").Rows(0)("ACC_ID")
            txtChequeAmt.Text = dsBounceDetails.Tables("BounceDetails").Rows(0)("DOC_AMT")
            txtDocNo.Tag = dsBounceDetails.Tables("BounceDetails").Rows(0)("DOC_ID")
            txtDocNo.Text = dsBounceDetails.Tables("BounceDetails").Rows(0)("USER_DOC_NO")
            DtpDocDate.Value = dsBounceDetails.Tables("BounceDetails").Rows(0)("DOC_DATE")
            txtDrawnOn.Text = dsBounceDetails.Tables("BounceDetails").Rows(0)("BANK")
            txtPayable.Text = dsBounceDetails.Tables("BounceDetails").Rows(0)("BRANCH")
            txtRemarks.Text = dsBounceDetails.Tables("BounceDetails").Rows(0)("REMARKS")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Function
    ''' <summary>
    ''' A status of True enables and False disables the customer and document fields. It is called
    ''' with True by Add and ClearForm and with False after a saved letter is loaded for viewing.
    ''' </summary>
    Private Function disableMenus(ByVal status As Boolean)
        Try
            CmbCustomerNo.Enabled = status
            CmbCustomerName.Enabled = status
            txtChequeAmt.Enabled = status
            txtDocNo.Enabled = status
            DtpDocDate.Enabled = status
            txtDrawnOn.Enabled = status
            txtPayable.Enabled = status
            txtRemarks.Enabled = status
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Function


    ''' <summary>
    ''' Binds the AdjDetails table of the given set directly to the grid, hides LOC_ID, and sets
    ''' headers and widths. Callers must pass a set containing an AdjDetails table with these
    ''' columns.
    ''' </summary>
    Private Function FillAdjDetails(ByVal dsBounceDetails As DataSet)
        Try

            dgvAdjustment.DataSource = dsBounceDetails.Tables("AdjDetails")
            dgvAdjustment.Columns("LOC_ID").Visible = False
            dgvAdjustment.Columns("USER_DOC_NO").HeaderText = "Doc No"
            dgvAdjustment.Columns("USER_DOC_NO").Width = 100
            dgvAdjustment.Columns("DOC_DATE").HeaderText = "Doc Date"
            dgvAdjustment.Columns("DOC_TYPE").HeaderText = "Doc Type"
            dgvAdjustment.Columns("DOC_TYPE").Width = 60
            dgvAdjustment.Columns("AMT").HeaderText = "Amt"
            dgvAdjustment.Columns("AMT").Width = 60
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Function

    ''' <summary>
    ''' Sends the DOC_ID stored in txtDocNo.Tag with the login date and user id. The service's reply
    ''' is shown as-is, and success is recognised only by the text containing "Successfully". Only
    ''' then is the form cleared, so a failed save keeps the entry for another try.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim objws As New WsConfirmationLetter.WsConfirmationLetter
        Dim result As String
        Try
            result = objws.InsertBounceChq(txtDocNo.Tag, gStrLoginDate, gstrUserId)
            MsgBox(result, MsgBoxStyle.Information, "Message")
            If result.Contains("Successfully") = True Then
                ClearForm()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtBounceChqNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBounceChqNo.KeyPress
        ' Keystrokes in the cheque number are filtered by AllowNumbersOnly.
        AllowNumbersOnly(e)
    End Sub

    ''' <summary>
    ''' Searches letters by letter number plus the filter text from BuildString, with a location
    ''' required. Results are shown only when rows come back, and then the view tab opens.
    ''' </summary>
    Private Sub cmdFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFind.Click
        Dim objWsConfirmationLetter As New WsConfirmationLetter.WsConfirmationLetter 'Creating Object for webservice'
        Dim dsFind As New DataSet
        Try
            Dim STRTEMP As String = String.Empty
            If CmbLoc.SelectedIndex = -1 Then
                MsgBox("Please Select Location", MsgBoxStyle.Information, "Message")
                CmbLoc.Focus()
                Exit Sub
            End If
            ' A blank confirmation number is sent as a single space; otherwise the trimmed text is
            ' sent.
            dsFind = objWsConfirmationLetter.FindBounceEntry(gStrCompCode, IIf(txtConfirmationNo.Text = "", " ", Trim(txtConfirmationNo.Text)), BuildString())
            If dsFind.Tables(0).Rows.Count > 0 Then
                dgFind.DataSource = dsFind.Tables(0)
                tbConfirmationLetter.SelectedTab = tbView
                dgFind.Columns("LETTER_NO").HeaderText = "Confirmation No"
                dgFind.Columns("LETTER_NO").Width = 120
                dgFind.Columns("LETTER_DATE").HeaderText = "Telegram Date"
                dgFind.Columns("LETTER_DATE").Width = 120
                dgFind.Columns("CHQ_NO").HeaderText = "Chq No"
                dgFind.Columns("CHQ_NO").Width = 60
                dgFind.Columns("CHQ_DT").HeaderText = "Chq Date"
                dgFind.Columns("CHQ_DT").Width = 60
                dgFind.Columns("ACC_NAME").HeaderText = "Customer"
                dgFind.Columns("LOC_NAME").HeaderText = "Location"
                dgFind.Columns("DOC_AMT").HeaderText = "Amt"
                dgFind.Columns("REMINDER_DATE1").HeaderText = "Remainder1"
                dgFind.Columns("REMINDER_DATE2").HeaderText = "Remainder2"
                dgFind.Columns("REMINDER1_NO").HeaderText = "Remainder No1"
                dgFind.Columns("REMINDER2_NO").HeaderText = "Remainder No2"

                Dim column As DataGridViewColumn

                ' Key and detail columns are hidden rather than removed, because
                ' dgridViewTodstGrid copies every grid column and FillHeader reads them from that
                ' copy.
                For J = 0 To dgFind.Columns.Count - 1
                    column = dgFind.Columns(J)
                    If column.Name = "BOUNCE_DOC_ID" Or column.Name = "ACC_ID" Or column.Name = "ACC_CODE" Or column.Name = "LOC_ID" Or column.Name = "USER_DOC_NO" _
                    Or column.Name = "DOC_DATE" Or column.Name = "BANK" Or column.Name = "BRANCH" Or column.Name = "REMARKS" Then
                        column.Visible = False
                    End If

                Next
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub dgFind_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgFind.DoubleClick
        Dim objws As New WsConfirmationLetter.WsConfirmationLetter
        Dim dsFind As New DataSet
        Dim dsFetch As New DataSet
        Dim dv, dv1 As DataView
        Dim strLocCode As String
        '''''''''FILTERING DATA BECAUSE NOT USER WC CUSTOMER CODODE , ACCCODE FROM BUSSINESES SIDE '''''''''''''
        dsFetch = dgridViewTodstGrid(dgFind)
        Try
            If dsFetch.Tables("BounceDetails").Rows.Count > 0 Then
                ' The filter quotes the id because dgridViewTodstGrid builds untyped, string
                ' columns; for example, id 57 gives BOUNCE_DOC_ID = '57' and leaves just the
                ' double-clicked letter in the view.
                dsFetch.Tables("BounceDetails").DefaultView.RowFilter = "BOUNCE_DOC_ID = '" & dgFind.CurrentRow.Cells("BOUNCE_DOC_ID").Value.ToString & "'"
                dv = dsFetch.Tables("BounceDetails").DefaultView
                ' The header comes from the grid copy; this service call supplies the adjustment
                ' rows and decides whether the letter is loaded at all.
                dsFind = objws.BounceDetails(gStrCompCode, dgFind.CurrentRow.Cells("BOUNCE_DOC_ID").Value.ToString)
                If dsFind.Tables("FillBounceDetails").Rows.Count > 0 Then
                    FillHeader(dv)
                    ' The adjustment grid is bound only when the first table of the result has
                    ' rows.
                    If dsFind.Tables(0).Rows.Count <> 0 Then
                        FillAdjDetails(dsFind)
                    End If
                    tbConfirmationLetter.SelectedTab = tbDetails
                    ' Edit becomes available to add reminders, and the detail fields are locked.
                    CmdEdit.Enabled = True
                    disableMenus(False)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the first row of the given view into the form. Here txtDocNo.Tag receives
    ''' BOUNCE_DOC_ID, which the reminder updates send. The reminder pickers' Checked state set here
    ''' is what CmdEdit uses to choose the next reminder.
    ''' </summary>
    Public Sub FillHeader(ByVal dftView As DataView)
        Try
            Dim drvView As DataRowView
            drvView = dftView(0)
            txtDocNo.Tag = drvView("BOUNCE_DOC_ID")
            txtConfirmationNo.Text = drvView("LETTER_NO")
            dtpTeleDate.Value = drvView("LETTER_DATE")
            txtBounceChqNo.Text = drvView("CHQ_NO")
            DtpBounceChqDate.Value = drvView("CHQ_DT")
            ' Setting SelectedValue in code does not raise SelectionChangeCommitted, so customers
            ' are not reloaded. The customer combos show a value only if their current list holds
            ' this ACC_ID.
            CmbLoc.SelectedValue = drvView("LOC_ID")
            CmbCustomerNo.SelectedValue = drvView("ACC_ID")
            CmbCustomerName.SelectedValue = drvView("ACC_ID")
            txtChequeAmt.Text = drvView("DOC_AMT")
            txtDocNo.Text = drvView("USER_DOC_NO")
            DtpDocDate.Value = drvView("DOC_DATE")
            txtDrawnOn.Text = drvView("BANK")
            txtPayable.Text = drvView("BRANCH")
            txtRemarks.Text = drvView("REMARKS")
            ' A missing reminder number clears and disables its box.
            If IsDBNull(drvView("REMINDER1_NO")) Then
                txtReminderNo1.Clear()
                txtReminderNo1.Enabled = False
            Else
                txtReminderNo1.Text = drvView("REMINDER1_NO")
            End If

            If IsDBNull(drvView("REMINDER2_NO")) Then
                txtReminderNo2.Clear()
                txtReminderNo2.Enabled = False
            Else
                txtReminderNo2.Text = drvView("REMINDER2_NO")
            End If

            ' Both dates missing unchecks both pickers, and only date 2 missing fills picker 1.
            ' When date 1 is missing but date 2 is present, the else branch assigns DBNull to a
            ' picker's Value, which throws and is caught below.
            If IsDBNull(drvView("REMINDER_DATE1")) And IsDBNull(drvView("REMINDER_DATE2")) Then
                DtpRemainder1.Checked = False
                DtpRemainder2.Checked = False
            Else
                If IsDBNull(drvView("REMINDER_DATE2")) = True Then
                    DtpRemainder1.Checked = True
                    DtpRemainder1.Value = drvView("REMINDER_DATE1")
                    DtpRemainder2.Checked = False
                Else
                    DtpRemainder1.Checked = True
                    DtpRemainder1.Value = drvView("REMINDER_DATE1")
                    DtpRemainder2.Checked = True
                    DtpRemainder2.Value = drvView("REMINDER_DATE2")
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub


    ''' <summary>
    ''' Builds a DataSet with one table, "BounceDetails", holding one untyped column per grid column
    ''' name. Every grid row's cells are copied by column index, so values end up as strings. On
    ''' error it shows the message and returns Nothing.
    ''' </summary>
    Private Function dgridViewTodstGrid(ByVal dgv As System.Windows.Forms.DataGridView) As DataSet
        Dim dst As New DataSet
        Try
            dst.Tables.Add("BounceDetails")
            Dim dc As DataColumn
            For Each dvc As System.Windows.Forms.DataGridViewColumn In dgv.Columns
                dc = New DataColumn(dvc.Name)
                dst.Tables("BounceDetails").Columns.Add(dc)
            Next
            Dim dr As DataRow
            Dim j As Integer = dgv.Columns.Count - 1
            For i As Integer = 0 To dgv.Rows.Count - 1
                dr = dst.Tables("BounceDetails").Rows.Add()
                For Each dvc As System.Windows.Forms.DataGridViewColumn In dgv.Columns
                    dr(dvc.Index) = dgv.Rows(i).Cells(dvc.Index).Value
                Next
            Next

            Return dst

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Return Nothing
        End Try

    End Function


    ''' <summary>
    ''' Opens the first reminder not yet set. If reminder 1 is unchecked, it is opened; else if
    ''' reminder 2 is unchecked, reminder 2 is opened; else both buttons stay off. For example, a
    ''' letter with only REMINDER_DATE1 set gets reminder 2 opened.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        Try
            If DtpRemainder1.Checked = False Then
                btnRemainderI.Enabled = True
                DtpRemainder1.Enabled = True
            ElseIf DtpRemainder2.Checked = False Then
                btnRemainderII.Enabled = True
                DtpRemainder2.Enabled = True
            Else
                btnRemainderI.Enabled = False
                btnRemainderII.Enabled = False
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    Private Sub btnRemainderI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemainderI.Click
        Dim objws As New WsConfirmationLetter.WsConfirmationLetter
        Dim result As String
        Try

            ' Edit is disabled before validation, so it stays off even when the date check stops
            ' the update.
            CmdEdit.Enabled = False
            If DtpRemainder1.Checked = False Then
                MsgBox("Select Remainder Date", MsgBoxStyle.Information, "Message")
                DtpRemainder1.Focus()
                Exit Sub
            End If
            If DtpRemainder1.Checked = True Then
                ' Only dates are compared, with time ignored; a reminder dated one day after the
                ' login date is rejected, while the login date itself is accepted.
                If DtpRemainder1.Value.Date > gStrLoginDate.Date Then
                    MsgBox("Remainder1 Date Cannot be greater then login date", MsgBoxStyle.Information, "Message")
                    DtpRemainder1.Focus()
                    Exit Sub
                End If
            End If
            ' Posts the BOUNCE_DOC_ID held in txtDocNo.Tag by FillHeader, and clears the form only
            ' when the reply contains "Successfully".
            result = objws.UpdateRemainderI(txtDocNo.Tag, DtpRemainder1.Value, gstrUserId)
            MsgBox(result, MsgBoxStyle.Information, "Message")
            If result.Contains("Successfully") = True Then
                ClearForm()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub btnRemainderII_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemainderII.Click
        Dim objws As New WsConfirmationLetter.WsConfirmationLetter
        Dim result As String
        Try

            ' Same flow as reminder 1, applied to the second reminder date and UpdateRemainderII.
            CmdEdit.Enabled = False
            If DtpRemainder2.Checked = False Then
                MsgBox("Select Remainder Date", MsgBoxStyle.Information, "Message")
                DtpRemainder2.Focus()
                Exit Sub
            End If
            If DtpRemainder2.Checked = True Then
                ' As with reminder 1, a date after the login date is refused and the same date is
                ' allowed.
                If DtpRemainder2.Value.Date > gStrLoginDate.Date Then
                    MsgBox("Remainder2 Date Cannot be greater then login date", MsgBoxStyle.Information, "Message")
                    DtpRemainder2.Focus()
                    Exit Sub
                End If
            End If
            result = objws.UpdateRemainderII(txtDocNo.Tag, DtpRemainder2.Value, gstrUserId)
            MsgBox(result, MsgBoxStyle.Information, "Message")
            If result.Contains("Successfully") = True Then
                ClearForm()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        ' Also reached by Ctrl+R from the form's key handler.
        Call ClearForm()
    End Sub
    ''' <summary>
    ''' Checks location, then a non-blank cheque number, then a checked cheque date, stopping at the
    ''' first failure with a message and focus on that control. The result starts as True, so an
    ''' exception inside the checks still returns True.
    ''' </summary>
    Public Function Validatedata() As Boolean
        Validatedata = True
        Try
            If CmbLoc.SelectedIndex = -1 Then
                MsgBox("Please Select Location", MsgBoxStyle.Information, "Message")
                Validatedata = False
                CmbLoc.Focus()
                Exit Function
            End If
            If Trim(txtBounceChqNo.Text) = "" Then
                MsgBox("Enter Cheque No", MsgBoxStyle.Information, "Message")
                Validatedata = False
                txtBounceChqNo.Focus()
                Exit Function
            End If
            If DtpBounceChqDate.Checked = False Then
                MsgBox("Select Cheque Date", MsgBoxStyle.Information, "Message")
                Validatedata = False
                DtpBounceChqDate.Focus()
                Exit Function
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Function

    ''' <summary>
    ''' Builds filter text for FindBounceEntry, appending one AND condition for each field the user
    ''' has filled or checked. It returns Nothing when no field is set, because the string starts
    ''' unassigned.
    ''' </summary>
    Public Function BuildString() As String
        Dim strBuildString As String
        Dim objUtils As New Utilities.Utilities
        Try
            If dtpTeleDate.Checked = True Then
                ' Unchecked date pickers count as no filter; checked ones are converted with
                ' DateInDBFormat.
                strBuildString = strBuildString & " AND   [BOUNCE_LETTER].[LETTER_DATE]= " & objUtils.DateInDBFormat(dtpTeleDate.Value.ToShortDateString) & ""
            End If
            If CmbLoc.SelectedItem IsNot Nothing Then
                strBuildString = strBuildString & " AND [SndDocument].[LOC_ID]='" & CmbLoc.SelectedValue & "'"
            End If
            If Trim(txtBounceChqNo.Text) <> "" Then
                ' Single quotes are doubled; for example, cheque text 12'3 becomes CHQ_NO='12''3'.
                strBuildString = strBuildString & "AND [SndPayInSlipData].[CHQ_NO]='" & Replace(txtBounceChqNo.Text, "'", "''") & "'"
            End If
            If DtpBounceChqDate.Checked = True Then
                strBuildString = strBuildString & " AND   [SndPayInSlipData].[CHQ_DT]= " & objUtils.DateInDBFormat(DtpBounceChqDate.Value.ToShortDateString) & ""
            End If
            ' Both customer combos add the same ACC_ID condition, so a customer chosen in both
            ' appears twice with the same value.
            If CmbCustomerNo.SelectedItem IsNot Nothing Then
                strBuildString = strBuildString & " AND [SndTransact].[ACC_ID]='" & CmbCustomerNo.SelectedValue & "'"
            End If
            If CmbCustomerName.SelectedItem IsNot Nothing Then
                strBuildString = strBuildString & " AND [SndTransact].[ACC_ID]='" & CmbCustomerName.SelectedValue & "'"
            End If
            If Trim(txtDocNo.Text) <> "" Then
                strBuildString = strBuildString & "AND [SndDocument].[USER_DOC_NO]='" & Replace(txtDocNo.Text, "'", "''") & "'"
            End If
            If DtpDocDate.Checked = True Then
                strBuildString = strBuildString & " AND   [SndDocument].[DOC_DATE]= " & objUtils.DateInDBFormat(DtpDocDate.Value.ToShortDateString) & ""
            End If

            Return strBuildString
        Catch ex As Exception
            ' Errors are rethrown with the form's type name and the failing method's name
            ' appended, and are left to the caller's handler.
            Throw New ApplicationException(ex.Message & ControlChars.NewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Resets the entry fields and the adjustment grid. It unchecks the date pickers so BuildString
    ''' and Validatedata treat them as unset, and sets txtDocNo.Tag to Nothing so no earlier id is
    ''' sent. Add and Find are re-enabled according to rights, Save and the reminder controls are
    ''' turned off, and the detail fields are enabled again.
    ''' </summary>
    Public Sub ClearForm()
        Dim mblnModify As Boolean = True
        Try
            txtConfirmationNo.Clear()
            dtpTeleDate.Checked = False
            CmbLoc.SelectedIndex = -1
            txtBounceChqNo.Clear()
            DtpBounceChqDate.Checked = False
            CmbCustomerNo.SelectedIndex = -1
            CmbCustomerName.SelectedIndex = -1
            txtChequeAmt.Clear()
            txtDocNo.Clear()
            txtDocNo.Tag = Nothing
            DtpDocDate.Checked = False
            txtDrawnOn.Clear()
            txtPayable.Clear()
            txtRemarks.Clear()
            dgvAdjustment.DataSource = Nothing
            DtpRemainder1.Checked = False
            DtpRemainder2.Checked = False
            ' mblnModify is always True, so these follow mblnCanAdd and mblnCanFind alone.
            cmdAdd.Enabled = mblnModify And mblnCanAdd
            cmdFind.Enabled = mblnModify And mblnCanFind
            CmdSave.Enabled = False

            btnRemainderI.Enabled = False
            DtpRemainder1.Enabled = False
            btnRemainderII.Enabled = False
            DtpRemainder2.Enabled = False
            disableMenus(True)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtChequeAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtChequeAmt.KeyPress
        ' Keystrokes in the cheque amount are filtered by AllowNumbersOnly.
        AllowNumbersOnly(e)
    End Sub

    ''' <summary>
    ''' This event fires only on a user's choice, not when code sets SelectedIndex or SelectedValue,
    ''' so ClearForm and FillHeader do not trigger a customer reload.
    ''' </summary>
    Private Sub CmbLoc_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbLoc.SelectionChangeCommitted
        Try
            FillCustomer()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
End Class
