Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Math
Imports Microsoft.VisualBasic
Imports System.Object
Imports System.Array
Imports BusServices


Public Class FrmChqClearance

    ''' <summary>
    ''' The target cell and grid that the calendar handlers write into and re-enable.
    ''' </summary>
    Dim This_Cell As DataGridViewCell
    Dim THIS_DataGridView As DataGridView
    ''' <summary>
    ''' Created with the form. ClearForm hides it.
    ''' </summary>
    Dim Calender_control As New DateTimePicker
    ''' <summary>
    ''' Rights flags filled on Load through SetRightsAndlabels1. Only mblnCanFind is read in this
    ''' class.
    ''' </summary>
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean
    ''' <summary>
    ''' Menu item key passed to SetRightsAndlabels1, so it must be assigned before Load runs.
    ''' </summary>
    Public strMnuItem As String

    ''' <summary>
    ''' Validates the date range, asks the business service for the matching cheques, and binds the
    ''' result to the grid. The checks run in order and stop at the first failure: both pickers must
    ''' be ticked, From must not be after the login date, From must not be after To, and To must not
    ''' be after the login date. With a login date of 15/02, a range of 10/02 to 16/02 passes the
    ''' first three checks and is rejected by the fourth.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim dsChqClear As DataSet
        Dim bsChqClearance As bsChqClearance
        Dim chk As Boolean
        Dim ctrColumn As DataGridViewColumn
        Dim i As Int32
        Try
            bsChqClearance = New BusServices.bsChqClearance
            dsChqClear = New DataSet

            If dtpFromDate.Checked = False Then
                MsgBox("Please Select From Date", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            If DtpToDate.Checked = False Then
                MsgBox("Please Select to date", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If

            If dtpFromDate.Checked = True Then
                If dtpFromDate.Value > gStrLoginDate Then
                    MsgBox(" From Date cannot be greater than Login Date. ", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If
            End If
            If dtpFromDate.Checked = True And DtpToDate.Checked = True Then
                If dtpFromDate.Value > DtpToDate.Value Then
                    MsgBox(" From Date cannot be greater than To Date. ", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If
            End If
            If DtpToDate.Checked = True Then
                If DtpToDate.Value > gStrLoginDate Then
                    MsgBox(" To Date cannot be greater than Login Date. ", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If
            End If
            ' chk tells GetChqDetails whether already cleared cheques are included.
            If ChkClearedchq.Checked = True Then
                chk = True
            Else
                chk = False
            End If
            ' With no bank book chosen, the literal "%" is passed in place of a bank value.
            ' Otherwise the selected item's col3 is passed.
            If icmbBankBook.SelectedIndex = -1 Then
                dsChqClear = bsChqClearance.GetChqDetails(gStrCompCode, gStrLocCode, dtpFromDate.Value, DtpToDate.Value, chk, "%")
            Else
                dsChqClear = bsChqClearance.GetChqDetails(gStrCompCode, gStrLocCode, dtpFromDate.Value, DtpToDate.Value, chk, icmbBankBook.SelectedItem.col3)
            End If

            ' Only the first table of the result is read. An empty result leaves the previous grid
            ' contents and button states unchanged.
            If dsChqClear.Tables(0).Rows.Count > 0 Then

                ' The column settings below need these exact column names in the returned table. A
                ' missing name throws, and the Catch reports it.
                dgView.DataSource = dsChqClear.Tables(0)

                dgView.Columns("USER_DOC_NO").HeaderText = "Doc no"
                dgView.Columns("USER_DOC_NO").ReadOnly = True
                dgView.Columns("USER_DOC_NO").Width = 50

                dgView.Columns("doc_date").HeaderText = "Doc Date"
                dgView.Columns("doc_date").ReadOnly = True
                dgView.Columns("doc_date").Width = 80

                dgView.Columns("ACC_NAME").HeaderText = "Customer"
                dgView.Columns("ACC_NAME").ReadOnly = True
                dgView.Columns("ACC_NAME").Width = 160

                dgView.Columns("BANK").HeaderText = "Bank"
                dgView.Columns("BANK").ReadOnly = True
                dgView.Columns("BANK").Width = 150

                dgView.Columns("CHQ_NO").HeaderText = "Chq No"
                dgView.Columns("CHQ_NO").ReadOnly = True
                dgView.Columns("CHQ_NO").Width = 80

                dgView.Columns("chq_dt").HeaderText = "Chq Date"
                dgView.Columns("chq_dt").ReadOnly = True
                dgView.Columns("chq_dt").Width = 80

                dgView.Columns("DOC_AMT").HeaderText = "Amt"
                dgView.Columns("DOC_AMT").ReadOnly = True
                dgView.Columns("DOC_AMT").Width = 80

                ' CLEARING_DATE is the only column not set ReadOnly, so it is the one value the
                ' user edits.
                dgView.Columns("CLEARING_DATE").HeaderText = "Clearing date"
                dgView.Columns("CLEARING_DATE").Width = 80

                ' DOC_ID and ACC_ID are hidden but stay bound. AddGridToDataset still reads DOC_ID
                ' from the hidden column.
                For i = 0 To dgView.Columns.Count - 1
                    ctrColumn = dgView.Columns(i)
                    If ctrColumn.Name = "DOC_ID" Or ctrColumn.Name = "ACC_ID" Then
                        ctrColumn.Visible = False
                    End If
                Next
                ' View stays disabled until ClearForm re-enables it, so a loaded list is saved or
                ' cancelled before another is fetched.
                CmdView.Enabled = False
                CmdSave.Enabled = True
            Else
                MsgBox("No Records Exits for the Selected date", MsgBoxStyle.Information, "Message")
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' EnableMenus(Me) runs whenever the form closes.
    ''' </summary>
    Private Sub FrmChqClearance_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' Loads the bank book list into the combo and sets the starting dates and button states from
    ''' the login context.
    ''' </summary>
    Private Sub FrmChqClearance_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim bsMiscelleanous As BusServices.bsMiscelleanous
        Dim groupingColumn() As String

        Try
            Dim utlty As New Utilities.Utilities
            bsMiscelleanous = New BusServices.bsMiscelleanous()
            Dim FilePath As String = gstrFilePath_IbisParameter & "IbisParameters.xml"

            ' strMnuItem and the seven mblnCan flags are passed here. CmdView.Enabled is then
            ' taken from mblnCanFind.
            SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            Dim Cheque_Clear_View As BusServices.bsChqClearance = New BusServices.bsChqClearance
            Dim ChqClear As DataSet = New DataSet

            CmdView.Enabled = mblnCanFind
            ChqClear = Cheque_Clear_View.GetBankBook(gStrCompCode, gStrLocCode, gStrLocCode)

            ' The combo is filled only when bank books exist. Otherwise it stays empty,
            ' SelectedIndex stays -1, and View searches with "%".
            If ChqClear.Tables(0).Rows.Count > 0 Then
                groupingColumn = {"BANKBOOK", "ACC_ID", "BANKCODE"}
                utlty.Fill_IBISCombo(icmbBankBook, ChqClear, groupingColumn)
            End If

            ' Both pickers start at the login date, so the first View passes every date check.
            dtpFromDate.Value = gStrLoginDate
            DtpToDate.Value = gStrLoginDate
            ' Save stays disabled until View has bound rows.
            CmdSave.Enabled = False
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the picker's date into This_Cell as a short date string. ReadOnly is lifted only for
    ''' the write. This_Cell and THIS_DataGridView must already be set when this runs.
    ''' </summary>
    Private Sub Calender_control_value_changed(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim tempcontrol = CType(sender, DateTimePicker)
        This_Cell.ReadOnly = False
        This_Cell.Value = tempcontrol.Value.ToShortDateString
        This_Cell.ReadOnly = True
        THIS_DataGridView.Enabled = True
    End Sub

    ''' <summary>
    ''' Does the same as the value-changed handler, but only on the Enter key. It also disposes the
    ''' picker after writing the date.
    ''' </summary>
    Private Sub Calender_control_enterkey(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            Dim tempcontrol = CType(sender, DateTimePicker)
            This_Cell.ReadOnly = False
            This_Cell.Value = tempcontrol.Value.ToShortDateString
            This_Cell.ReadOnly = True
            tempcontrol.Dispose()
            THIS_DataGridView.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Saves the entered clearing dates through the WsChqClearance web service, then resets the
    ''' form.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim dsChqClear As DataSet
        Dim bsChqClearance As WsChqClearance.WsChqClearance
        Dim strMessage As String
        Dim j As Integer
        Try

            ' On a failed validation the form keeps its rows and Save stays enabled, so the user
            ' can correct and retry.
            If ValidateData() = False Then
                Me.Cursor = Cursors.Arrow
                CmdSave.Enabled = True
                Exit Sub
            Else
                dsChqClear = New DataSet

                ' Only grid rows with a clearing date are copied. That is why CDate below never
                ' sees a DBNull clearing date.
                dsChqClear = AddGridToDataset()
                If dsChqClear Is Nothing Then
                    Exit Sub
                End If

                ' Each copied row must have a clearing date no earlier than the cheque date and no
                ' later than the login date. Row numbers count only the copied rows. If grid rows
                ' 1 and 3 have dates and row 3 fails, the message says Row No 2.
                For j = 0 To dsChqClear.Tables(0).Rows.Count - 1
                    If CDate(dsChqClear.Tables(0).Rows(j)("CLEARING_DATE")) < CDate(dsChqClear.Tables(0).Rows(j)("chq_dt")) Then
                        MsgBox("Clearing Date cannot be Less than Cheque Date In Row No " & j + 1 & "", MsgBoxStyle.Information, "Message")
                        Exit Sub
                    End If
                    If CDate(dsChqClear.Tables(0).Rows(j)("CLEARING_DATE")) > CDate(gStrLoginDate) Then
                        MsgBox("Clearing Date cannot be greater than Login Date In Row No " & j + 1 & "", MsgBoxStyle.Information, "Message")
                        Exit Sub
                    End If
                Next
                bsChqClearance = New WsChqClearance.WsChqClearance
                strMessage = bsChqClearance.UpdateChqDetails(gStrCompCode, dsChqClear, gstrUserId)
                MsgBox(strMessage, MsgBoxStyle.Information, "Message")
                ' The form is cleared after any message the service returns, whatever its content.
                ClearForm()
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a one-table DataSet holding DOC_ID, CLEARING_DATE and chq_dt for each grid row whose
    ''' clearing date is not DBNull. This is the payload sent to UpdateChqDetails.
    ''' </summary>
    Private Function AddGridToDataset() As DataSet
        Try
            Dim dsResult As DataSet
            Dim dTable As DataTable
            Dim drow As DataRow
            Dim j As Integer

            dsResult = New DataSet

            dTable = New DataTable

            dTable.Columns.Add("DOC_ID", Type.GetType("System.String"))
            dTable.Columns.Add("CLEARING_DATE", Type.GetType("System.DateTime"))
            dTable.Columns.Add("chq_dt", Type.GetType("System.DateTime"))
            dsResult.Tables.Add(dTable)

            For j = 0 To dgView.Rows.Count - 1
                If Not IsDBNull(dgView.Rows(j).Cells("CLEARING_DATE").Value) Then
                    drow = dsResult.Tables(0).NewRow
                    drow("DOC_ID") = dgView.Rows(j).Cells("DOC_ID").Value
                    drow("CLEARING_DATE") = dgView.Rows(j).Cells("CLEARING_DATE").Value
                    drow("chq_dt") = dgView.Rows(j).Cells("chq_dt").Value
                    dsResult.Tables(0).Rows.Add(drow)
                End If
            Next

            Return dsResult
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Function

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Try
            ClearForm()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only if every check passes. The early False assignment covers each Exit
    ''' Function and any caught exception.
    ''' </summary>
    Function ValidateData() As Boolean

        Dim bsMiscServ As BusServices.bsMiscelleanous
        Dim bsCDMiscServ As BusServices.bsCDMiscelleanous
        ValidateData = False

        Dim strTemp As String
        Dim i As Integer

        bsMiscServ = New bsMiscelleanous()
        bsCDMiscServ = New bsCDMiscelleanous

        Try

            If dtpFromDate.Checked = False Then
                MsgBox("Please Select From Date ", MsgBoxStyle.Information, "Message")
                Exit Function
            End If

            If DtpToDate.Checked = False Then
                MsgBox("Please Select To Date ", MsgBoxStyle.Information, "Message")
                Exit Function
            End If

            ' Every row needs a clearing date only when cleared cheques are shown. Otherwise empty
            ' rows are allowed and AddGridToDataset skips them.
            If ChkClearedchq.Checked = True Then
                For i = 0 To dgView.Rows.Count - 1
                    If IsDBNull(dgView.Rows(i).Cells("CLEARING_DATE").Value) Then
                        MsgBox("Please Enter Clearing Date in Row No " & i + 1 & "", MsgBoxStyle.Information, "Message")
                        Exit Function
                    End If
                Next
            End If
            ValidateData = True

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Function

    ''' <summary>
    ''' Unticking both pickers means View will ask for new dates. It also makes ValidateData reject
    ''' Save until the pickers are ticked again.
    ''' </summary>
    Sub ClearForm()

        Try
            dtpFromDate.Checked = False
            DtpToDate.Checked = False
            CmdView.Enabled = True
            ChkClearedchq.Checked = False
            ' Unbinding the grid drops any clearing dates that were entered but not saved.
            dgView.DataSource = Nothing
            Calender_control.Visible = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' The grid raises this event when a typed value cannot be stored in the column's type. For the
    ''' clearing date column, the user is told and the current cell returns to that row's clearing
    ''' date. Other columns pass without a message, because handling this event replaces the grid's
    ''' default error dialog.
    ''' </summary>
    Private Sub dgView_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgView.DataError
        Try
            If Me.dgView.CurrentCell.ColumnIndex = Me.dgView.Columns("CLEARING_DATE").Index Then
                MsgBox("Enter Proper Clearing Date")
                Me.dgView.CurrentCell = Me.dgView("CLEARING_DATE", e.RowIndex)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error!!!")
        End Try
    End Sub

End Class
