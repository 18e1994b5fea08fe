''' <summary>
''' Lets the user pick a location and customer, optionally narrow by receipt and cheque date ranges,
''' view the matching cheques, edit their numbers in the grid and send the ticked rows to the bank
''' receipt service. Load fills the location list, and leaving the location box loads that
''' location's customers. View queries the cheques and binds a sorted copy to the grid. Update turns
''' the ticked rows into a DataSet for the service. Changing either selection unbinds the grid, so
''' rows are never sent for a location or customer other than the one they were viewed under. After
''' a successful update, the form clears itself.
''' </summary>
Public Class FrmChqNoUpdate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read in Load and passed to SetRightsAndlabels1, so it must be set before the form loads.
    ''' </summary>
    Public strMnuItem As String
    ''' <summary>
    ''' Permission flags handed to SetRightsAndlabels1 at Load. Of these, only mblnCanFind (the View
    ''' button) and mblnCanAdd (the Update button) are read afterwards.
    ''' </summary>
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean
    ' The location whose customers are loaded (Nothing once the pick changes): Mono runs the location
    ' box's Validated again long after it was left (on opening, closing, a grid's EndEdit).
    Dim mstrLocId As String

    Private Sub FrmChqNoUpdate_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Runs whenever the form closes, however it was closed.
        Call EnableMenus(Me)
    End Sub

    Private Sub FrmChqNoUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call SetRightsAndlabels1(Me.strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            Me.cmdView.Enabled = mblnCanFind
            ' Update stays disabled until a View succeeds, so nothing can be submitted before the
            ' grid holds cheques.
            Me.cmdUpdate.Enabled = False
            Dim objTransferDetails As New BusServices.WsQueryBuilder.WsQueryParameter
            Dim objDsGetDetails As New DataSet
            ' The service lists every location at head office ("HDOF") and the login's own location
            ' elsewhere; asked only at head office, a depot had no table 0 to read.
            objDsGetDetails = objTransferDetails.GetLocationInfo(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId)
            If objDsGetDetails.Tables.Count > 0 AndAlso objDsGetDetails.Tables(0).Rows.Count > 0 Then
                Me.cmbLocation.DataSource = objDsGetDetails.Tables(0)
                Me.cmbLocation.ValueMember = "LOC_ID"
                Me.cmbLocation.DisplayMember = "LOC_NAME"
            Else
                Me.cmbLocation.DataSource = Nothing
                Me.cmbLocation.Items.Clear()
            End If
            ' Binding a DataSource selects the first row, so the selection is cleared to make the
            ' user choose a location explicitly.
            Me.cmbLocation.SelectedIndex = -1
        Catch Excep As Exception
            MsgBox(Excep.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    Private Sub cmbLocation_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLocation.SelectionChangeCommitted
    End Sub

    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        Try
            ' Every early exit below resets the cursor itself, because Exit Sub skips the reset at
            ' the end of the Try.
            Me.Cursor = Cursors.AppStarting
            If Me.cmbLocation.SelectedItem Is Nothing Then
                MsgBox("Select Location", MsgBoxStyle.Information, "Message")
                Me.cmbLocation.Focus()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            If Me.cmbCustomer.SelectedItem Is Nothing Then
                MsgBox("Select Customer", MsgBoxStyle.Information, "Message")
                Me.cmbCustomer.Focus()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            Dim strWhereCond As String = ""
            Dim objDsDetails As New DataSet
            Dim objBankReceipt As New BusServices.WsBankReceipt.WsBankReceipt
            Dim intI As Integer
            With dgrdDetails
                ' Only the From picker's tick is checked. Once it is ticked, the To picker's Value
                ' is used whether or not the To picker is ticked. Dates are written month first
                ' (MM/dd/yyyy).
                If Me.dtpRecFromDate.Checked = True Then
                    strWhereCond = " AND SndDocument.Doc_Date Between '" & Me.dtpRecFromDate.Value.ToString("MM/dd/yyyy") & "' AND '" & Me.dtpRecToDate.Value.ToString("MM/dd/yyyy") & "'"
                End If

                If Me.dtpChqFromDate.Checked = True Then
                    ' Each fragment starts with " AND", so the two filters chain with &= when both
                    ' are ticked. With neither ticked, an empty string is passed.
                    strWhereCond &= " AND SndPayInSlipData.Chq_Dt Between '" & Me.dtpChqFromDate.Value.ToString("MM/dd/yyyy") & "' AND '" & Me.dtpChqToDate.Value.ToString("MM/dd/yyyy") & "'"
                End If

                objDsDetails = objBankReceipt.GetChequeDetails(CStr(Me.cmbLocation.SelectedValue), gStrCompCode, CStr(Me.cmbCustomer.SelectedValue), strWhereCond)
                ' The rows are sorted by cheque date, then by cheque number within a date. ToTable
                ' copies them in that order, so the grid is bound to the copy and edits go to the
                ' copy rather than to objDsDetails.
                objDsDetails.Tables(0).DefaultView.Sort = "Chq Date,Chq No."

                .DataSource = objDsDetails.Tables(0).DefaultView.ToTable

                ' DOC_ID, BC_PD_DD and OLD_CHQ_NO are hidden but still bound, and cmdUpdate_Click
                ' reads DOC_ID and OLD_CHQ_NO from these cells.
                For intI = 0 To .Columns.Count - 1
                    With .Columns(intI)

                        If .Name = "DOC_ID" Or .Name = "BC_PD_DD" Or .Name = "OLD_CHQ_NO" Then
                            .Visible = False
                        End If
                    End With
                Next
                ' These names must match the columns GetChequeDetails returns. A missing name
                ' throws here, and the Catch below reports it.
                .Columns("Checked").Width = 50
                .Columns("Chq No.").Width = 100
                .Columns("Chq Date").Width = 80
                .Columns("Chq Amt").Width = 80
                .Columns("Pay In Slip No").Width = 90
                .Columns("Pay In Slip Date").Width = 80
                .Columns("Rec. No.").Width = 60
                .Columns("Rec. Date").Width = 80
                .Columns("Chq No.").ReadOnly = False
                .Columns("Checked").ReadOnly = False
            End With
            ' Update is enabled only after a successful View, and only when mblnCanAdd allows it.
            Me.cmdUpdate.Enabled = mblnCanAdd
            Me.Cursor = Cursors.Default
        Catch Excep As Exception
            Me.Cursor = Cursors.Default
            MsgBox(Excep.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    Private Sub cmbLocation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLocation.SelectedIndexChanged
        Try
            ' Also fires when the list is bound or reset to -1, so any rebinding of locations
            ' empties the grid.
            dgrdDetails.DataSource = Nothing
            mstrLocId = Nothing
        Catch Excep As Exception
            MsgBox(Excep.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    Private Sub cmbCustomer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCustomer.SelectedIndexChanged
        Try
            dgrdDetails.DataSource = Nothing
        Catch Excep As Exception
            MsgBox(Excep.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Columns added by name alone are String typed, so the cell values are stored as text before
    ''' they reach UpdateChqNo.
    ''' </summary>
    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        Try
            Dim objDsChqDetails As New DataSet
            Dim objDtChqDetails As New DataTable
            Dim objDrChqDetails As DataRow
            Dim strMessage As String = ""
            Dim intI As Integer
            Dim objBankReceipt As New BusServices.WsBankReceipt.WsBankReceipt

            objDtChqDetails.Columns.Add("DOC_ID")
            objDtChqDetails.Columns.Add("CHQ_NO")
            objDtChqDetails.Columns.Add("OLD_CHQ_NO")
            objDtChqDetails.Columns.Add("COM_ID")
            objDtChqDetails.Columns.Add("LOC_ID")

            With dgrdDetails
                For intI = 0 To .Rows.Count - 1
                    With .Rows(intI)
                        ' Only ticked rows are sent. Each carries the edited Chq No. next to the
                        ' OLD_CHQ_NO read at View time, together with the current company and
                        ' location.
                        If .Cells("checked").Value = True Then
                            objDrChqDetails = objDtChqDetails.NewRow
                            objDrChqDetails("DOC_ID") = .Cells("DOC_ID").Value
                            objDrChqDetails("CHQ_NO") = .Cells("Chq No.").Value
                            objDrChqDetails("OLD_CHQ_NO") = .Cells("OLD_CHQ_NO").Value
                            objDrChqDetails("COM_ID") = gStrCompCode
                            objDrChqDetails("LOC_ID") = Me.cmbLocation.SelectedValue
                            objDtChqDetails.Rows.Add(objDrChqDetails)
                        End If
                    End With
                Next
                ' With nothing ticked, the service is not called.
                If objDtChqDetails.Rows.Count = 0 Then
                    MsgBox("Select Cheques for updation", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If
                objDsChqDetails.Tables.Add(objDtChqDetails)
                ' The service returns a message string, which is shown only when non-empty. The
                ' form is reset afterwards whatever that string says.
                strMessage = objBankReceipt.UpdateChqNo(objDsChqDetails, CStr(Me.cmbLocation.SelectedValue), gStrCompCode)
                If strMessage <> "" Then
                    MsgBox(strMessage, MsgBoxStyle.Information, "Message")
                End If
                ' Clearing both selections and the grid forces a fresh View before the next
                ' update. Clicking Update again now finds no rows and reports that nothing is
                ' selected.
                Me.cmbLocation.SelectedIndex = -1
                Me.cmbCustomer.SelectedIndex = -1
                dgrdDetails.DataSource = Nothing

            End With

        Catch Excep As Exception
            MsgBox(Excep.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Runs when focus leaves the location box, so the customer list always belongs to the location
    ''' last left there.
    ''' </summary>
    Private Sub cmbLocation_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLocation.Validated
        Try
            If CStr(Me.cmbLocation.SelectedValue) = mstrLocId Then Exit Sub
            If Me.cmbLocation.SelectedItem Is Nothing Then
                MsgBox("Select Location", MsgBoxStyle.Information, "Message")
                ' Refocusing keeps the user in the location box until a location is chosen.
                Me.cmbLocation.Focus()
                Exit Sub
            End If
            Dim objDsCust As New DataSet
            Dim objPDCMasters As New BusServices.WsPDCMaster.WsPDCMaster
            objDsCust = objPDCMasters.GetCustomers(gStrCompCode, gStrLOBCode, CStr(Me.cmbLocation.SelectedValue), "%", "D")
            ' The old customer list is unbound before the call's result is bound, so an empty
            ' result leaves the list empty rather than holding another location's customers.
            Me.cmbCustomer.DataSource = Nothing
            Me.cmbCustomer.Items.Clear()
            If objDsCust.Tables(0).Rows.Count > 0 Then
                Me.cmbCustomer.DataSource = objDsCust.Tables(0)
                Me.cmbCustomer.ValueMember = "ACC_ID"
                Me.cmbCustomer.DisplayMember = "ACC_NAME"
            End If
            Me.cmbCustomer.SelectedIndex = -1
            mstrLocId = CStr(Me.cmbLocation.SelectedValue)
        Catch Excep As Exception
            MsgBox(Excep.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.cmbLocation.SelectedIndex = -1
            ' Unbinding the customer list leaves it empty until a location is validated again. The
            ' location list itself is kept.
            Me.cmbCustomer.DataSource = Nothing
            Me.cmbCustomer.SelectedIndex = -1
            Me.dgrdDetails.DataSource = Nothing
            ' The pickers are set back to today and unticked, so the next View applies no date
            ' filter.
            Me.dtpRecFromDate.Value = Today.Date
            Me.dtpRecToDate.Value = Today.Date
            Me.dtpChqFromDate.Value = Today.Date
            Me.dtpChqToDate.Value = Today.Date
            Me.dtpRecFromDate.Checked = False
            Me.dtpRecToDate.Checked = False
            Me.dtpChqFromDate.Checked = False
            Me.dtpChqToDate.Checked = False
        Catch Excep As Exception
            MsgBox(Excep.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub
End Class
