''' <summary>
''' Form code for the LR update screen. Load fills the three combos from one web-service call. Get
''' Details looks up the document and copies its current LR number and date into the edit fields.
''' Update sends the edited values and the remark. Cancel and a successful update both reset the
''' screen through clearform.
''' </summary>
Public Class frmUpdateLR
    Dim objwsCommon As New BusServices.WsCommon.WsCommon 'create an instance of the CommonServices web service.
    Dim objwsUpdateLr As New BusServices.WSUpdateLR.WSUpdateLR 'create an instance of the UpdateLR web service.
    ''' <summary>
    ''' These permission flags are passed by reference to SetRightsAndlabels1 during Load.
    ''' </summary>
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean
    ''' <summary>
    ''' Load reads this value and passes it to SetRightsAndlabels1, so it has to be set before the
    ''' form is shown.
    ''' </summary>
    Public strMnuItem As String
    ''' <summary>
    ''' Both CmdView_Click and CmdUpdate_Click read this again from the selected document-type row,
    ''' so it matches the combo selection at the time of each call.
    ''' </summary>
    Dim strDocSubType As String
    Private Sub frmUpdateLR_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Restores the menus once this screen closes.
        EnableMenus(Me)
    End Sub
    Private Sub frmUpdateLR_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dstData As New DataSet
        ' Rights and labels are applied before the combos are filled and the fields cleared.
        SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
        ' FillCombo replaces the DataSet it receives, so the empty one created here only acts as a
        ' placeholder.
        FillCombo(dstData)
        ' Runs after binding so the dates start at the current time and the grid starts empty.
        clearform()
    End Sub
    Private Sub FillCombo(ByVal dstData As DataSet)
        ' A single call returns the location, division and document-type tables, each looked up by
        ' table name.
        dstData = objwsUpdateLr.GetAlllocationDivision(gStrCompCode)
        cmbLocation.DataSource = dstData.Tables("SndHoLocation")
        cmbLocation.DisplayMember = "LOC_NAME"
        cmbLocation.ValueMember = "LOC_ID"
        ' Clearing the selection leaves the combo text empty, so ValidateForm makes the user
        ' choose explicitly.
        cmbLocation.SelectedIndex = -1

        cmbDivision.DataSource = dstData.Tables("SndIbisLineOfBusiness")
        cmbDivision.DisplayMember = "LOB_NAME"
        cmbDivision.ValueMember = "LOB_ID"
        cmbDivision.SelectedIndex = -1

        cmbDocType.DataSource = dstData.Tables("DocType")
        cmbDocType.DisplayMember = "Description"
        cmbDocType.ValueMember = "DocType"
        cmbDocType.SelectedIndex = -1

    End Sub

    Private Sub CmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdUpdate.Click
        Try
            Me.Cursor = Cursors.AppStarting
            Dim Ds As New DataSet
            ' On No the form is cleared. On Cancel the Select does nothing. Only Yes goes on to
            ' validate and save. The Finally block resets the cursor on every path, including the
            ' early Exit Sub.
            Select Case MsgBox("Wish to update Lr No and Lr Date", MsgBoxStyle.YesNoCancel, "Message")

                Case MsgBoxResult.No
                    clearform()
                    Exit Sub
                Case MsgBoxResult.Yes

                    If Not ValidateForm() Then
                        Exit Sub
                    End If
                    Me.Cursor = Cursors.AppStarting
                    Dim strModNo As String = ""
                    Dim objwsModener As New BusServices.WSUpdateLR.WSUpdateLR
                    ' Reads the sub-type from the bound DataTable row at the combo's
                    ' SelectedIndex, so the combo order must match the table's row order.
                    strDocSubType = CType(cmbDocType.DataSource, DataTable).Rows(cmbDocType.SelectedIndex)("DocSubType")
                    ' The string returned by the service is shown to the user exactly as received.
                    strModNo = objwsModener.CmdUpdate_Click(cmbLocation.SelectedValue, cmbDivision.SelectedValue, txtDocNo.Text, dtDocDate.Value, txtOldLrNo.Text, dtLrDate.Value, _
                                       cmbDocType.SelectedValue, strDocSubType, txtRemarks.Text)

                    MsgBox(strModNo, MsgBoxStyle.Information, "Message")
                    Call clearform()
                    Me.Cursor = Cursors.Default
            End Select
        Catch ex As Exception
            MsgBox(ex.Message)

        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' The document-type combo is cleared through its Text rather than SelectedIndex. Setting the
    ''' grid DataSource to Nothing drops the rows loaded by Get Details.
    ''' </summary>
    Private Sub clearform()
        cmbLocation.SelectedIndex = -1
        cmbDivision.SelectedIndex = -1
        dtDocDate.Value = Now
        dtLrDate.Value = Now
        txtDocNo.Text = ""
        txtOldLrNo.Text = ""
        cmbDocType.Text = ""
        txtRemarks.Text = ""
        dgrdDetails.DataSource = Nothing
    End Sub
    ''' <summary>
    ''' Uses the same binding as FillCombo, but any exception is caught and shown in a message box
    ''' instead of being raised.
    ''' </summary>
    Private Sub cmbDatabase_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim dstData As New DataSet
            dstData = objwsUpdateLr.GetAlllocationDivision(gStrCompCode)
            cmbLocation.DataSource = dstData.Tables("SndHoLocation")
            cmbLocation.DisplayMember = "LOC_NAME"
            cmbLocation.ValueMember = "LOC_ID"
            cmbLocation.SelectedIndex = -1

            cmbDivision.DataSource = dstData.Tables("SndIbisLineOfBusiness")
            cmbDivision.DisplayMember = "LOB_NAME"
            cmbDivision.ValueMember = "LOB_ID"
            cmbDivision.SelectedIndex = -1

            cmbDocType.DataSource = dstData.Tables("DocType")
            cmbDocType.DisplayMember = "Description"
            cmbDocType.ValueMember = "DocType"
            cmbDocType.SelectedIndex = -1
        Catch ex As Exception
            If ex.Message.Contains("") And ex.Message.Contains("") Then
                MsgBox("Did not find SndhoLocationTable table")
            Else
                MsgBox(ex.Message)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, which then gets focus. Combos are
    ''' judged by their display text; location and division must also match a list item. Text boxes
    ''' are trimmed, so a value of only spaces counts as empty.
    ''' </summary>
    Private Function ValidateForm() As Boolean
        Dim blnDataOkay As Boolean = False
        If cmbLocation.Text = "" OrElse cmbLocation.SelectedValue Is Nothing Then
            MsgBox("Select a Location.", MsgBoxStyle.Information, "Message")
            If cmbLocation.Visible Then cmbLocation.Focus()
        ElseIf cmbDivision.Text = "" OrElse cmbDivision.SelectedValue Is Nothing Then
            MsgBox("Select a Division.", MsgBoxStyle.Information, "Message")
            If cmbDivision.Visible Then cmbDivision.Focus()
        ElseIf cmbDocType.Text = "" Then
            MsgBox("Select a Document Type.", MsgBoxStyle.Information, "Message")
            If cmbDocType.Visible Then cmbDocType.Focus()
        ElseIf Trim(txtDocNo.Text) = "" Then
            MsgBox("Eneter User Doc No.", MsgBoxStyle.Information, "Message")
            txtDocNo.Focus()
        ElseIf Trim(txtOldLrNo.Text) = "" Then
            MsgBox("Enter LR No.", MsgBoxStyle.Information, "Message")
            txtOldLrNo.Focus()
        Else
            blnDataOkay = True
        End If
        Return blnDataOkay
    End Function

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        clearform()


    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim Ds As New DataSet
        Try
            ' With no document type selected, SelectedIndex is -1 and the row lookup throws; the
            ' Catch below reports that message.
            strDocSubType = CType(cmbDocType.DataSource, DataTable).Rows(cmbDocType.SelectedIndex)("DocSubType")
            Ds = objwsUpdateLr.GetDocDetails(cmbLocation.SelectedValue, cmbDivision.SelectedValue, cmbDocType.SelectedValue, strDocSubType, txtDocNo.Text, dtDocDate.Value)

            ' When nothing is found, the method exits before touching the edit fields, so they
            ' keep their earlier values.
            If Ds.Tables("Document").Rows.Count > 0 Then
                dgrdDetails.DataSource = Ds.Tables("Document")

                With dgrdDetails
                    .Columns("Loc_Name").HeaderText = "Loc Name"
                    .Columns("Loc_Name").Width = 200

                    .Columns("LOB_NAME").HeaderText = "Lob Names"
                    .Columns("LOB_NAME").Width = 70

                    .Columns("USER_DOC_NO").HeaderText = "Invoice No"
                    .Columns("USER_DOC_NO").Width = 100

                    .Columns("DOC_DATE").HeaderText = "Invoice Date"
                    .Columns("DOC_DATE").Width = 70

                    .Columns("ACC_NAME").HeaderText = "Party Name"
                    .Columns("ACC_NAME").Width = 100

                    .Columns("LR_NO").HeaderText = "Lr No"
                    .Columns("LR_NO").Width = 70

                    .Columns("LR_DT").HeaderText = "Lr Date"
                    .Columns("LR_DT").Width = 70

                    .Columns("TRANSPORTER_NAME").HeaderText = "Transporter Name"
                    .Columns("TRANSPORTER_NAME").Width = 100

                    .Columns("DUE_DATE").HeaderText = "Due Date"
                    .Columns("DUE_DATE").Width = 100

                End With
                ' The grid is for viewing only; the edits go into txtOldLrNo and dtLrDate.
                dgrdDetails.AllowUserToAddRows = False
                dgrdDetails.AllowUserToDeleteRows = False
                dgrdDetails.ReadOnly = True
            Else
                MsgBox("Invalid Details Or Value is already Null ", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            ' When several rows come back, only the first one's LR number and date fill the edit
            ' fields.
            txtOldLrNo.Text = Ds.Tables("Document").Rows(0).Item("LR_NO")
            dtLrDate.Value = Ds.Tables("Document").Rows(0).Item("LR_DT")
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try

    End Sub
End Class
