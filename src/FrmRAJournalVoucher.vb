Option Strict Off
Option Explicit On
''' <summary>
''' Filters customer documents by team, location, minimum amount and an optional date range, shows
''' them in a grid, and turns the rows whose Status is ticked into a journal voucher. Load fills the
''' two combos from the login service, and ClearForm resets the inputs. View queries the
''' journal-entry service and binds a sorted copy of the result to the grid. Save validates, builds
''' the voucher header and log data from the current selections and globals, and sends the grid's
''' bound table to the service. That bound table is the state shared between View and Save, and
''' changing team or location empties it, so a save always needs a fresh View.
''' </summary>
Public Class FrmRAJournalVoucher
    ''' <summary>
    ''' Set by the caller before the form loads and passed to SetRightsAndlabels1 to look up this
    ''' screen's rights.
    ''' </summary>
    Public strMnuItem As String
    ''' <summary>
    ''' Of the rights flags, only this one is read later: it gates both the View and the Save
    ''' buttons.
    ''' </summary>
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean
    ''' <summary>
    ''' Holds the last service result from View; the grid is bound to a copy of its Documents table,
    ''' not to this set.
    ''' </summary>
    Dim dsDetails As New DataSet
    Private Sub FrmRAJournalVoucher_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EnableMenus(Me)
    End Sub
    Private Sub FrmRAJournalVoucher_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' KeyPreview is on in the designer, so the form sees Ctrl+S (19) and Ctrl+R (18) before
        ' the focused control, and they act as Save and Clear.
        If Asc(e.KeyChar) = 19 Then
            cmdSave_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 18 Then
            cmdClear_Click(sender, e)
        End If
    End Sub
    Private Sub FrmRAJournalVoucher_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanDelete, mblnCanPrint)
            Dim ws As New BusServices.WsLoginData.WsLoginData
            Dim dsLoc As New DataSet
            Dim DSLOB As New DataSet
            dsLoc = ws.GetLocationInfo(gStrCompCode, "%")
            DSLOB = ws.GetLOBInfo(gStrCompCode, "%")
            ' Only the HDOF location may pick any location; every other login sees just its own
            ' location in the list.
            If gStrLocCode = "HDOF" Then
                dsLoc.Tables("Mytable").DefaultView.RowFilter = ""
            Else
                dsLoc.Tables("Mytable").DefaultView.RowFilter = "LOC_ID='" & gStrLocCode & "'"
            End If
            ' ToTable copies only the filtered rows, so the combo is bound to that subset rather
            ' than to the full view.
            cmbLocation.DataSource = dsLoc.Tables("Mytable").DefaultView.ToTable
            cmbLocation.ValueMember = "LOC_ID"
            cmbLocation.DisplayMember = "LOC_NAME"
            cmbTeam.DataSource = DSLOB.Tables("LOB")
            cmbTeam.ValueMember = "LOB_ID"
            cmbTeam.DisplayMember = "LOB_NAME"
            ' Binding selects the first row by default, so ClearForm runs last to leave both
            ' combos empty until the user picks.
            ClearForm()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub
    Private Sub ClearForm()
        Dim blnLoad As Boolean = True
        Try
            cmbLocation.SelectedIndex = -1
            cmbTeam.SelectedIndex = -1
            txtAmount.Text = ""
            ' Both pickers start at the login date but unchecked, so no date filter applies until
            ' the user ticks both boxes.
            dtpFromDate.Value = gStrLoginDate
            dtpToDate.Value = gStrLoginDate
            dtpFromDate.Checked = False
            dtpToDate.Checked = False
            ' Save stays disabled until a View has filled the grid.
            cmdSave.Enabled = False
            cmdView.Enabled = blnLoad And mblnCanAdd
        Catch ex As Exception
            ' Wraps the error with the class and failing method name and rethrows, so the calling
            ' handler shows it in a message box.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        Dim blnLoad As Boolean = True
        Dim wsTrans As BusServices.WsJournalEntry.WsJournalEntry
        Dim strFilter As String
        Try
            If cmbLocation.SelectedValue Is Nothing Then
                MsgBox("Select Location", MsgBoxStyle.Information, "Message")
                cmbLocation.Focus()
                GoTo EventExitSub
            ElseIf cmbTeam.SelectedValue Is Nothing Then
                MsgBox("Select Team", MsgBoxStyle.Information, "Message")
                cmbTeam.Focus()
                GoTo EventExitSub
            ElseIf Val(txtAmount.Text) <= 0 Then
                MsgBox("Enter Proper Amount", MsgBoxStyle.Information, "Message")
                txtAmount.Focus()
                GoTo EventExitSub
            End If
            Me.Cursor = Cursors.AppStarting
            wsTrans = New BusServices.WsJournalEntry.WsJournalEntry
            strFilter = ""
            ' The range applies only when both boxes are ticked; with just one ticked, no date
            ' filter is sent.
            If dtpFromDate.Checked And dtpToDate.Checked Then
                ' Builds an SQL condition on SndDocument.DOC_DATE with month first: the fifth of
                ' March is written 03/05, whatever the UI format is.
                strFilter = " (SndDocument.DOC_DATE BETWEEN '" & Format(dtpFromDate.Value, "MM/dd/yyyy") & "' AND '" & Format(dtpToDate.Value, "MM/dd/yyyy") & "')"
            End If
            dsDetails = wsTrans.CmdView_Click(gStrCompCode, cmbTeam.SelectedValue, cmbLocation.SelectedValue, Val(txtAmount.Text), strFilter)
            ' Sorting the view and then calling ToTable gives the grid a copy ordered by customer
            ' name, document and date.
            dsDetails.Tables("Documents").DefaultView.Sort = "ACC_NAME,DOC_ID,DOC_DATE"
            If dsDetails.Tables("Documents").DefaultView.Count > 0 Then
                dgvDetails.DataSource = dsDetails.Tables("Documents").DefaultView.ToTable
            Else
                ' With no matching rows the grid is unbound, ColumnCount becomes 0, and the
                ' header-formatting block below is skipped.
                dgvDetails.DataSource = Nothing
            End If
            Dim ColIndex As Integer
            For ColIndex = 0 To dgvDetails.ColumnCount - 1
                With dgvDetails.Columns(ColIndex)
                    ' Only these columns are shown; every other column the service returns,
                    ' including any key columns, stays in the bound table for the save.
                    If .Name = "Status" Or .Name = "USER_DOC_NO" Or .Name = "DOC_DATE" Or .Name = "ACC_CODE" Or .Name = "ACC_NAME" Or .Name = "DOC_AMT" Or .Name = "BAL_AMT" _
                    Or .Name = "DOC_TYPE" Then
                        .Visible = True
                    Else
                        .Visible = False
                    End If
                End With
            Next
            If dgvDetails.ColumnCount > 0 Then
                With dgvDetails
                    .Columns("USER_DOC_NO").HeaderText = "Document No."
                    .Columns("DOC_DATE").HeaderText = "Document Date"
                    .Columns("DOC_TYPE").HeaderText = "Document Type"
                    .Columns("ACC_CODE").HeaderText = "Customer Code"
                    .Columns("ACC_NAME").HeaderText = "Customer Name"
                    .Columns("DOC_AMT").HeaderText = "Document Amount"
                    .Columns("BAL_AMT").HeaderText = "Un-Adjusted Amount"
                    .Columns("DOC_AMT").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    .Columns("DOC_AMT").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    ' The amount columns are made not sortable, so clicking their headers cannot
                    ' reorder the rows.
                    .Columns("DOC_AMT").SortMode = DataGridViewColumnSortMode.NotSortable
                    .Columns("BAL_AMT").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    .Columns("BAL_AMT").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    .Columns("BAL_AMT").SortMode = DataGridViewColumnSortMode.NotSortable
                    .Columns("USER_DOC_NO").AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCellsExceptHeader
                    .Columns("ACC_CODE").Width = 100
                    .Columns("ACC_NAME").AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCellsExceptHeader
                    .Columns("Status").Width = 60
                    .Columns("Status").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                End With
            End If
            ' Save becomes available after any successful View, even one that found no documents.
            cmdSave.Enabled = blnLoad And mblnCanAdd
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
EventExitSub:
    End Sub
    Private Sub cmbLocation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLocation.SelectedIndexChanged
        Try
            ' Emptying the grid on a location change keeps rows loaded for one location from being
            ' saved under another, since the save reads the current combo values.
            dgvDetails.DataSource = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub
    Private Sub cmbTeam_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTeam.SelectedIndexChanged
        Try
            dgvDetails.DataSource = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Try
            Dim res As MsgBoxResult
            Dim strResult As String
            Dim dt As New DataTable
            ' Takes the table bound in View, including the user's ticks in the Status column; this
            ' table is what gets posted.
            dt = dgvDetails.DataSource
            ' The save is abandoned silently here if the system date format check fails.
            If isSystemDateFormatDDMMYYYY(False) = False Then
                Exit Sub
            End If
            Me.Cursor = Cursors.AppStarting
            res = MsgBox("Save ?", MsgBoxStyle.YesNoCancel, "Message")
            Select Case res
                ' Cancel and No fall through and do nothing but reset the cursor.
                Case MsgBoxResult.Cancel
                Case MsgBoxResult.No
                Case MsgBoxResult.Yes
                    If ValidateForm() = False Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                    Dim wsTrans As New BusServices.WsJournalEntry.WsJournalEntry
                    Dim Bsobj As New BusServices.WsJournalEntry.JV
                    Dim LogDataObj As New BusServices.WsJournalEntry.LogData
                    Bsobj = setBsProperties()
                    LogDataObj = setLoginProperties()
                    ' The service reports success or failure as a message string, and it is shown
                    ' as is.
                    strResult = wsTrans.InsertRA_JV(dt, Bsobj, LogDataObj, gstrCurrency, gstrExchangeRate)
                    MsgBox(strResult, MsgBoxStyle.Information, "Message")
                    ' Success is detected only by the word "Successfully" in that message; the
                    ' form is then cleared through the Clear button.
                    If strResult.Contains("Successfully") = True Then
                        cmdClear.PerformClick()
                    End If
                    Bsobj = Nothing
                    LogDataObj = Nothing
            End Select
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    Private Function setLoginProperties() As BusServices.WsJournalEntry.LogData
        Try
            Dim ObjLogData As New BusServices.WsJournalEntry.LogData
            With ObjLogData
                .CompCode = gStrCompCode
                ' The team and location sent with the log data are the ones selected at save time,
                ' the same ones ValidateForm just checked.
                .LOB = cmbTeam.SelectedValue
                .LocCode = cmbLocation.SelectedValue
                .LogDate = gStrLoginDate
                .LogYear = gStrLOBYear
                .UserId = gstrUserId
                setLoginProperties = ObjLogData
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    Private Function setBsProperties() As BusServices.WsJournalEntry.JV
        Try
            Dim ObjJV As New BusServices.WsJournalEntry.JV
            Dim bsMiscelleanous As New BusServices.bsMiscelleanous
            With ObjJV
                .DocumentDate = gStrLoginDate
                .Remarks = "R&A JV"
                ' The document type is passed as the literal "JRVH"; the document date is always
                ' the login date.
                .CONST_DOCTYPE_JV = "JRVH"
                ' Reads the gBlnSystemDocDate setting from the parameter XML for the login
                ' company, team and location.
                .gBlnSystemDocDate = UCase(bsMiscelleanous.returnParamValue(ModGlobal.gStrCompCode, ModGlobal.gStrLOBCode, ModGlobal.gStrLocCode, "gBlnSystemDocDate", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
            End With
            Return ObjJV
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    Private Function ValidateForm() As Boolean
        Try
            Dim ColIndex As Integer = 0
            Dim blnChecked As Boolean = False
            Dim bsBank As New BusServices.bsBankReceipt
            Dim bsMisc As New BusServices.bsMiscelleanous
            Dim objUtilities As New Utilities.Utilities
            ValidateForm = False
            ' These repeat View's checks because the amount can be edited after a View without
            ' clearing the grid.
            If cmbLocation.SelectedValue Is Nothing Then
                MsgBox("Select Location", MsgBoxStyle.Information, "Message")
                cmbLocation.Focus()
                GoTo EventExitSub
            End If
            If cmbTeam.SelectedValue Is Nothing Then
                MsgBox("Select Team", MsgBoxStyle.Information, "Message")
                cmbTeam.Focus()
                GoTo EventExitSub
            End If
            If Val(txtAmount.Text) <= 0 Then
                MsgBox("Enter Proper Amount", MsgBoxStyle.Information, "Message")
                txtAmount.Focus()
                GoTo EventExitSub
            End If
            ' The date check runs before the grid is scanned, so a blocked date stops the save
            ' even when documents are ticked.
            If ValidateLastTransactDate() = False Then
                GoTo EventExitSub
            End If
            Dim j As Integer
            blnChecked = False
            ' Stops at the first row whose Status cell is True; at least one ticked row is needed
            ' to build a voucher.
            For j = 0 To dgvDetails.RowCount - 1
                If dgvDetails.Rows(j).Cells("Status").Value = True Then
                    blnChecked = True
                    Exit For
                End If
            Next
            If blnChecked = False Then
                MsgBox("No Document is Selected to genearte JV", MsgBoxStyle.Information, "Message")
                GoTo EventExitSub
            End If
            ValidateForm = True
' Every failed check jumps here with the result still False, and only a full pass reaches the True
' assignment above.
EventExitSub:
        Catch ex As Exception
            ValidateForm = False
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    Private Function ValidateLastTransactDate() As Boolean
        Try
            ValidateLastTransactDate = True
            Dim dtLastTransDate As Date
            Dim ws As New BusServices.bsOrderEntry
            Dim gobjUtilties As New Utilities.Utilities
            Dim strMsg As String
            ' A non-empty message from the service means the login date is not accepted for the
            ' login location, not the location selected in the combo.
            strMsg = ws.ValidateTransactDate(gStrCompCode, gStrLocCode, gStrLoginDate, dtLastTransDate, gStrLOBCode)
            If strMsg <> "" Then
                ' The date variable passed to the service is shown after the message in the UI
                ' date format.
                MsgBox(strMsg & " " & gobjUtilties.DateInUIFormat(dtLastTransDate), MsgBoxStyle.Information, "Error Message")
                ValidateLastTransactDate = False
            End If
            ws = Nothing
            gobjUtilties = Nothing
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        Try
            ' ClearForm sets both combos to -1, which raises their SelectedIndexChanged handlers
            ' and so also empties the grid.
            ClearForm()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub
End Class
