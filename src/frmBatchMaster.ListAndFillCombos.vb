Option Strict Off
Option Explicit On

Imports BusServices
Imports System.Data.SqlClient


Partial Public Class frmBatchMaster
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds the grid from two result sets: batch headers from OpenBatches and per-batch rate rows
    ''' from OpenBatchRate, joined in memory on BATCH_ID. It gives one grid line per batch and
    ''' state. Nothing is listed unless a location is picked, and a product must also be picked
    ''' because its col2 is read without a check.
    ''' </summary>
    Public Sub ListData()
        Dim objBatchEntry As New bsBatchMaster
        Dim i, ind, cnt, intRate As Integer
        Dim objDataSet As New DataSet
        Dim dmsDataSet As New DataSet
        Dim strBatch_id As String

        Try
            With Me

                ' Dropping to one row clears all data lines, and going back to two leaves one
                ' blank line. Rows are then appended before row i is written, so i=1 lands on row
                ' 1 and the blank line always stays last. Two state lines, for example, leave Rows
                ' at 4, with rows 1 and 2 filled and row 3 blank.
                .fgrBatch.Rows = 1
                .fgrBatch.Rows = 2
                If IbisLocation.SelectedItem IsNot Nothing Then
                    ' A trimmed batch number narrows the query to that batch, and an empty box
                    ' passes "" to list every batch for the location and product.
                    If txtSearchBatch_No.Text <> "" Then
                        objDataSet = objBatchEntry.OpenBatches(IbisLocation.SelectedItem.col2, .icmbprod_name.SelectedItem.col2, LTrim(RTrim(txtSearchBatch_No.Text)), gStrCompCode, gStrLOBCode)
                    Else
                        objDataSet = objBatchEntry.OpenBatches(IbisLocation.SelectedItem.col2, .icmbprod_name.SelectedItem.col2, "", gStrCompCode, gStrLOBCode)
                    End If

                    ' The UCP box decides which batches are shown, using the ISUCP flag: 'Y' when
                    ' checked and 'N' otherwise.
                    If ChkProdUCP.Checked Then
                        objDataSet.Tables(0).DefaultView.RowFilter = "ISUCP='Y'"
                    Else
                        objDataSet.Tables(0).DefaultView.RowFilter = "ISUCP='N'"
                    End If
                    If objDataSet.Tables(0).DefaultView.Count > 0 Then
                        If txtSearchBatch_No.Text <> "" Then
                            dmsDataSet = objBatchEntry.OpenBatchRate("", icmbprod_name.SelectedItem.col2, LTrim(RTrim(txtSearchBatch_No.Text)), IbisLocation.SelectedItem.col2, False)
                        Else
                            dmsDataSet = objBatchEntry.OpenBatchRate("", icmbprod_name.SelectedItem.col2, "", IbisLocation.SelectedItem.col2, False)
                        End If
                        ' UCP batches carry a rate row per state, and the others carry one row
                        ' with STATE_ID 'ALL'. This filter only serves the count check below,
                        ' because the loop replaces it for each batch.
                        If ChkProdUCP.Checked Then

                            dmsDataSet.Tables(0).DefaultView.RowFilter = " STATE_ID <> 'ALL'"

                        Else
                            dmsDataSet.Tables(0).DefaultView.RowFilter = " STATE_ID = 'ALL'"
                        End If

                        If dmsDataSet.Tables(0).DefaultView.Count > 0 Then
                            ' Sorting by batch_id keeps every state line of a batch together in
                            ' the grid.
                            objDataSet.Tables(0).DefaultView.Sort = "batch_id"
                            For cnt = 0 To objDataSet.Tables(0).DefaultView.Count - 1
                                dmsDataSet.Tables(0).DefaultView.RowFilter = ""
                                ' The filter is rebuilt for each batch so that only that batch's
                                ' rate rows are visible. When a state is picked, the match is
                                ' narrowed to that STATE_ID.
                                If icmbState.SelectedItem IsNot Nothing Then
                                    dmsDataSet.Tables(0).DefaultView.RowFilter = "BATCH_ID = '" & objDataSet.Tables(0).DefaultView(cnt).Item("BATCH_ID") & "' AND STATE_ID='" & icmbState.SelectedValue & "'"
                                Else
                                    dmsDataSet.Tables(0).DefaultView.RowFilter = "BATCH_ID = '" & objDataSet.Tables(0).DefaultView(cnt).Item("BATCH_ID") & "'"
                                End If
                                ' The inner loop walks the filtered view, so a batch with no
                                ' matching rate rows adds no grid line.
                                If dmsDataSet.Tables(0).Rows.Count > 0 Then
                                    ' State lines within one batch appear in state-name order.
                                    dmsDataSet.Tables(0).DefaultView.Sort = "STATE_NAME"
                                    For ind = 0 To dmsDataSet.Tables(0).DefaultView.Count - 1
                                        ' Each rate row of the current batch adds one grid line,
                                        ' and the batch's header fields are repeated on every
                                        ' line.
                                        .fgrBatch.Rows = .fgrBatch.Rows + 1
                                        i = i + 1
                                        .fgrBatch.set_TextMatrix(i, 3, IIf(Not IsDBNull(objDataSet.Tables(0).DefaultView(cnt).Item("BATCH_ID")), objDataSet.Tables(0).DefaultView(cnt).Item("BATCH_ID"), ""))
                                        .fgrBatch.set_TextMatrix(i, 2, IIf(Not IsDBNull(dmsDataSet.Tables(0).DefaultView(ind).Item("STATE_ID")), dmsDataSet.Tables(0).DefaultView(ind).Item("STATE_ID"), ""))
                                        .fgrBatch.set_TextMatrix(i, 4, IIf(Not IsDBNull(objDataSet.Tables(0).DefaultView(cnt).Item("REF_NO")), objDataSet.Tables(0).DefaultView(cnt).Item("REF_NO"), ""))
                                        ' Null dates leave the cell empty. Otherwise CDate turns
                                        ' the value into a date before it is written.
                                        If Not IsDBNull(objDataSet.Tables(0).DefaultView(cnt).Item("REF_DATE")) Then
                                            .fgrBatch.set_TextMatrix(i, 5, IIf(Not IsDBNull(objDataSet.Tables(0).DefaultView(cnt).Item("REF_DATE")), CDate(objDataSet.Tables(0).DefaultView(cnt).Item("REF_DATE")), ""))
                                        End If
                                        If Not IsDBNull(objDataSet.Tables(0).DefaultView(cnt).Item("MFG_DATE")) Then
                                            .fgrBatch.set_TextMatrix(i, 6, IIf(Not IsDBNull(objDataSet.Tables(0).DefaultView(cnt).Item("MFG_DATE")), CDate(objDataSet.Tables(0).DefaultView(cnt).Item("MFG_DATE")), ""))
                                        End If
                                        If Not IsDBNull(objDataSet.Tables(0).DefaultView(cnt).Item("EXP_DATE")) Then
                                            .fgrBatch.set_TextMatrix(i, 7, IIf(Not IsDBNull(objDataSet.Tables(0).DefaultView(cnt).Item("EXP_DATE")), CDate(objDataSet.Tables(0).DefaultView(cnt).Item("EXP_DATE")), ""))
                                        End If
                                        ' Prices are formatted with two decimals, so 12.5 shows as
                                        ' "12.50" and 0.5 as ".50". Null prices leave the cell
                                        ' blank.
                                        .fgrBatch.set_TextMatrix(i, 8, IIf(Not IsDBNull(dmsDataSet.Tables(0).DefaultView(ind).Item("MRP")), Format(dmsDataSet.Tables(0).DefaultView(ind).Item("MRP"), ".00"), ""))
                                        .fgrBatch.set_TextMatrix(i, 9, IIf(Not IsDBNull(dmsDataSet.Tables(0).DefaultView(ind).Item("UED")), Format(dmsDataSet.Tables(0).DefaultView(ind).Item("UED"), ".00"), ""))
                                        .fgrBatch.set_TextMatrix(i, 10, IIf(Not IsDBNull(dmsDataSet.Tables(0).DefaultView(ind).Item("NRP")), Format(dmsDataSet.Tables(0).DefaultView(ind).Item("NRP"), ".00"), ""))
                                        .fgrBatch.set_TextMatrix(i, 11, IIf(Not IsDBNull(dmsDataSet.Tables(0).DefaultView(ind).Item("TRF")), Format(dmsDataSet.Tables(0).DefaultView(ind).Item("TRF"), ".00"), ""))
                                        .fgrBatch.set_TextMatrix(i, 12, IIf(Not IsDBNull(objDataSet.Tables(0).DefaultView(cnt).Item("ACC_NAME")), objDataSet.Tables(0).DefaultView(cnt).Item("ACC_NAME"), ""))
                                        .fgrBatch.set_TextMatrix(i, 22, IIf(Not IsDBNull(objDataSet.Tables(0).DefaultView(cnt).Item("REASON_NAME")), objDataSet.Tables(0).DefaultView(cnt).Item("REASON_NAME"), ""))
                                        ' RATE1 to RATE9 go to columns 13 to 21: intRate 1 lands
                                        ' in column 13 and intRate 9 in column 21.
                                        For intRate = 1 To 9
                                            .fgrBatch.set_TextMatrix(i, 13 + intRate - 1, IIf(Not IsDBNull(dmsDataSet.Tables(0).DefaultView(ind).Item("RATE" & intRate)), Format(dmsDataSet.Tables(0).DefaultView(ind).Item("RATE" & intRate), ".00"), ""))

                                        Next
                                        ' Non-UCP lines show "(ALL)" instead of a state name,
                                        ' matching their single 'ALL' rate row.
                                        If Not ChkProdUCP.Checked Then
                                            .fgrBatch.set_TextMatrix(i, 1, "(ALL)")
                                        Else
                                            .fgrBatch.set_TextMatrix(i, 1, IIf(Not IsDBNull(dmsDataSet.Tables(0).DefaultView(ind).Item("STATE_NAME")), dmsDataSet.Tables(0).DefaultView(ind).Item("STATE_NAME"), ""))
                                        End If
                                        .fgrBatch.set_TextMatrix(i, 23, IIf(Not IsDBNull(objDataSet.Tables(0).DefaultView(cnt).Item("BATCH_ID")), objDataSet.Tables(0).DefaultView(cnt).Item("BATCH_ID"), ""))
                                    Next
                                End If
                            Next
                        End If


                    End If


                End If

            End With

        Catch ex As Exception
            ' The failure is rethrown with the form's type name and the name of the failing method
            ' appended to the message. The original exception is not attached, so its stack trace
            ' is lost to callers.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub



#Region " Methods for Filling ComboBoxes"

    Private Sub Label1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.TextChanged

    End Sub

    ''' <summary>
    ''' Captions longer than 15 characters are cut to 15 by LSet. Setting Text raises this event
    ''' again, but the new length is 15, so the handler stops there.
    ''' </summary>
    Private Sub Lbl1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lbl1.TextChanged
        With Me
            If Len(.Lbl1.Text) > 15 Then
                .Lbl1.Text = LSet(.Lbl1.Text, 15) & ""
            End If
        End With
    End Sub

    ''' <summary>
    ''' Keeps the product-code box in step with the chosen product name by copying the item's col3
    ''' into its text.
    ''' </summary>
    Private Sub icmbprod_name_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles icmbprod_name.SelectedIndexChanged
        With icmbprod_name
            If .SelectedItem IsNot Nothing Then
                cmbProdCode.Text = .SelectedItem.col3
            End If

        End With

    End Sub
    ''' <summary>
    ''' Emptying the product name also clears the grid and the location text, so no rows are left
    ''' from an earlier product.
    ''' </summary>
    Private Sub icmbprod_name_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles icmbprod_name.TextChanged
        With Me

            If .icmbprod_name.Text = "" Then
                .icmbprod_name.Text = ""
                .fgrBatch.Rows = 1
                .IbisLocation.Text = ""
            End If

        End With
    End Sub

    Private Sub icmbprod_name_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles icmbprod_name.Click

    End Sub


    ''' <summary>
    ''' Any click on the location picker empties the grid, so rows from the previous location can't
    ''' stay beside a new choice.
    ''' </summary>
    Private Sub IbisLocation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles IbisLocation.Click
        With Me
            .fgrBatch.Rows = 1
        End With

    End Sub

    ''' <summary>
    ''' Returns the screen to browse mode: add and edit state are cleared, the entry frame is
    ''' hidden, the pickers are reset and only View and Add stay available.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Dim blnCanList As Boolean = True

        Try

            mblnAddFlag = False
            mblnEditFlag = False
            _StrMode = ""

            BrowseState()
            fraEntry.Visible = False

            icmbprod_name.Enabled = True
            cmbProdCode.Enabled = True
            icmbprod_name.SelectedIndex = -1
            cmbProdCode.SelectedIndex = -1

            ' When gStrLocCode is "HDOF", the location picker stays enabled and is cleared.
            ' Otherwise it is disabled and keeps its current text.
            If gStrLocCode = "HDOF" Then
                IbisLocation.Enabled = True
                IbisLocation.SelectedIndex = -1
                IbisLocation.Text = ""
            Else
                IbisLocation.Enabled = False
            End If

            ' Leaves the header plus one blank line, the same starting state ListData sets up.
            fgrBatch.Rows = 2
            icmbprod_name.Text = ""
            cmbProdCode.Text = ""
            icmbprod_name.Focus()
            icmbState.Text = ""

            icmbState.SelectedIndex = -1
            fgrBatch.Height = 480

            CmdSave.Enabled = False
            ' blnCanList is always True here, so Add is enabled exactly when mblnCanAdd is set.
            CmdAdd.Enabled = blnCanList And mblnCanAdd
            cmdView.Enabled = True
            txtInformation.Text = ""
            txtSearchBatch_No.Text = ""
            TxtRefNo.Text = ""
            DtpRefDate.Checked = False
            grpBatch.Visible = False

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        ' The cursor is reset even after an error, because the Catch shows a message box and does
        ' not rethrow.
        Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Loads products once and feeds both pickers from the same table view. The name picker is
    ''' filled while the view is sorted by PROD_NAME. The view is then re-sorted by PROD_CODE and
    ''' bound to the code combo, so it stays code-ordered afterwards.
    ''' </summary>
    Public Sub FillProducts()
        Dim strComboFields(4) As String
        Dim objUtilFill As New Utilities.Utilities
        Dim objBatchMaster As New BusServices.bsBatchMaster
        Dim strParamArray() As String
        Dim strTableName As String
        Dim empDataSet As DataSet
        Dim ind As Integer

        Try
            With Me
                dstProduct = objBatchMaster.FillComboData
                .icmbprod_name.Text = ""
                .cmbProdCode.Text = ""
                .icmbprod_name.Items.Clear()
                ' Items are cleared before DataSource is set, because a bound combo's item list
                ' cannot be changed directly.
                .cmbProdCode.Items.Clear()
                If dstProduct.Tables(0).DefaultView.Count > 0 Then
                    dstProduct.Tables(0).DefaultView.Sort = "PROD_NAME"
                    With objUtilFill
                        strParamArray = New String() {"PROD_NAME", "PROD_ID", "PROD_CODE", "BATCH_ITEM", "PROD_EXP_MONTH"}
                        .Fill_IBISCombo(CType(Me.icmbprod_name, Object), dstProduct.Tables(0), strParamArray)
                    End With
                End If
                ' The sort and binding run even when no products came back, which leaves both
                ' pickers empty.
                dstProduct.Tables(0).DefaultView.Sort = "PROD_CODE"
                .cmbProdCode.DataSource = dstProduct.Tables(0).DefaultView
                .cmbProdCode.ValueMember = "Prod_ID"
                .cmbProdCode.DisplayMember = "Prod_Code"
                objUtilFill = Nothing
                objBatchMaster = Nothing
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the state and location check lists from the two tables returned by ListLocations:
    ''' table 0 holds states and table 1 holds locations. It then fills the location picker from
    ''' FillLocation, sorted by LOC_NAME.
    ''' </summary>
    Public Sub FillLocations()

        Dim dstStateLoc As New DataSet
        Dim ind As Integer

        Dim objBatchEntry As New bsBatchMaster
        Dim objUtilFill As New Utilities.Utilities
        Dim objProductEntry As New bsProductMapping
        Dim strParamArray() As String
        Dim objLVI As ListViewItem, objtmp As Object, objtmp1 As Object

        Dim objDataSet As DataSet
        objDataSet = New DataSet
        Dim strTableName As String

        Try
            With Me
                dstStateLoc = objBatchEntry.ListLocations(gStrLocCode, "")
                .lstState.Items.Clear()
                For ind = 0 To dstStateLoc.Tables(0).DefaultView.Count - 1
                    objLVI = lstState.Items.Add(dstStateLoc.Tables(0).DefaultView(ind).Item("STATE_NAME"))
                    objLVI.Tag = dstStateLoc.Tables(0).DefaultView(ind).Item("STATE_NAME")
                    objLVI.SubItems.Add(dstStateLoc.Tables(0).DefaultView(ind).Item("STATE_ID"))
                    ' Every state starts checked, which is why the button caption below offers to
                    ' deselect them all.
                    objLVI.Checked = True
                    objLVI = Nothing
                Next

                cmdSelectAll.Text = "Deselect All &States"

                lvwLocation.Items.Clear()
                For ind = 0 To dstStateLoc.Tables(1).DefaultView.Count - 1
                    objtmp = lvwLocation.Items.Add(dstStateLoc.Tables(1).DefaultView(ind).Item("LOC_NAME"))
                    objtmp.Tag = dstStateLoc.Tables(1).DefaultView(ind).Item("LOC_NAME")
                    objtmp.SubItems.Add(dstStateLoc.Tables(1).DefaultView(ind).Item("LOC_ID"))
                    ' Locations also start checked, which matches the "Deselect All &Locations"
                    ' caption set next.
                    objtmp.Checked = True
                    objtmp = Nothing
                Next

                .cmdLocations.Text = "Deselect All &Locations"
                objDataSet = objProductEntry.FillLocation(gStrCompCode)
                IbisLocation.Items.Clear()
                If objDataSet.Tables(0).DefaultView.Count > 0 Then
                    objDataSet.Tables(0).DefaultView.Sort = "LOC_NAME"
                    With objUtilFill
                        strParamArray = New String() {"LOC_NAME", "LOC_ID", "LOC_ID"}
                        .Fill_IBISCombo(CType((Me.IbisLocation), Object), objDataSet, strParamArray)
                    End With
                    ' Outside "HDOF" the picker is preset to the current location name.
                    If gStrLocCode <> "HDOF" Then
                        IbisLocation.Text = gstrLocationName
                    End If
                End If

            End With

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

        ' These releases sit after the Try block, so they run only when nothing was rethrown.
        objUtilFill = Nothing
        objBatchEntry = Nothing
        objProductEntry = Nothing
        objDataSet = Nothing

    End Sub

    ''' <summary>
    ''' Fills the manufacture-type picker from ListManufType("M"), showing REASON_NAME with
    ''' REASON_ID and SOURCE_ID alongside. The picker is left empty when no rows come back.
    ''' </summary>
    Private Sub FillManufType()
        Dim objDataSet As New DataSet
        Dim objUtilFill As New Utilities.Utilities
        Dim objBatchEntry As New bsBatchMaster
        Dim strParamArray() As String

        With Me
            Try
                objDataSet = objBatchEntry.ListManufType("M")
                .icmbmanuf_type.Items.Clear()
                If objDataSet.Tables(0).DefaultView.Count > 0 Then
                    strParamArray = New String() {"REASON_NAME", "REASON_ID", "SOURCE_ID"}
                    objUtilFill.Fill_IBISCombo(icmbmanuf_type, objDataSet, strParamArray)
                End If

            Catch ex As Exception
                Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
            End Try
        End With
        objDataSet = Nothing
        objUtilFill = Nothing
        objBatchEntry = Nothing
    End Sub
#End Region

End Class
