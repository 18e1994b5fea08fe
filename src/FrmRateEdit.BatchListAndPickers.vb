Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Partial Public Class FrmRateEdit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fetches the open batches for the selected location and product, and optionally a batch
    ''' number. It then fetches all their rate rows in one call and writes one grid row per
    ''' batch-and-state pair. Both IbisLocation and icmbprod_name need a selected item, because
    ''' SelectedItem.col2 is read on each. If either is Nothing, the call fails and the error is
    ''' rethrown as an ApplicationException.
    ''' </summary>
    Public Sub ListData()
        Dim objbatchmaster As New BusServices.bsBatchMaster
        Try

            Dim ds As New DataSet
            Dim objDataSet As New DataSet
            Dim intLoop As Integer
            Dim intLoop1, intCount As Integer


            ' Going to 1 and then 2 rows drops old data and leaves a single blank row 1. Each
            ' match adds a row before writing into it, so the grid ends with one spare blank row.
            ' For example, two rate matches give Rows = 4, with data in rows 1 and 2 and row 3
            ' empty.
            fgrBatch.Rows = 1
            fgrBatch.Rows = 2
            ' The batch number is trimmed on both sides. An empty box sends "" so the service is
            ' not asked for one batch.
            If Not (txtSearchBatch_No.Text) = "" Then
                ds = objbatchmaster.OpenBatches((IbisLocation.SelectedItem.col2), (icmbprod_name.SelectedItem.col2), LTrim(RTrim(txtSearchBatch_No.Text)), gStrCompCode, gStrLOBCode)
            Else
                ds = objbatchmaster.OpenBatches((IbisLocation.SelectedItem.col2), (icmbprod_name.SelectedItem.col2), "", gStrCompCode, gStrLOBCode)
            End If
            ' Rates are only fetched when at least one open batch came back; otherwise the grid
            ' stays at the blank layout set above.
            If ds.Tables(0).DefaultView.Count > 0 Then
                If Not (txtSearchBatch_No.Text) = "" Then
                    ' One rate query covers every batch. It is narrowed per batch below with
                    ' RowFilter instead of querying once per batch.
                    objDataSet = objbatchmaster.OpenBatchRate("", (icmbprod_name.SelectedItem.col2), LTrim(RTrim(txtSearchBatch_No.Text)), IbisLocation.SelectedItem.col2, False)
                Else
                    objDataSet = objbatchmaster.OpenBatchRate("", (icmbprod_name.SelectedItem.col2), "", IbisLocation.SelectedItem.col2, False)
                End If
                ' Sorting by batch_id makes the grid list batches in id order, with each batch's
                ' state rows kept together.
                ds.Tables(0).DefaultView.Sort = "batch_id"
                For intLoop = 0 To ds.Tables(0).DefaultView.Count - 1
                    ' Clears the previous batch's filter before building the next one.
                    objDataSet.Tables(0).DefaultView.RowFilter = ""
                    ' With a state picked, rows must match both the batch and that state. For
                    ' example, batch B1 and state value 5 give "BATCH_ID = 'B1' AND STATE_ID='5'".
                    ' With no state picked, every state of the batch is kept.
                    If Not icmbState.SelectedItem Is Nothing Then
                        objDataSet.Tables(0).DefaultView.RowFilter = "BATCH_ID = '" & ds.Tables(0).DefaultView(intLoop).Item("BATCH_ID") & "' AND STATE_ID='" & icmbState.SelectedValue & "'"
                    Else
                        objDataSet.Tables(0).DefaultView.RowFilter = "BATCH_ID = '" & ds.Tables(0).DefaultView(intLoop).Item("BATCH_ID") & "'"
                    End If
                    ' This tests the unfiltered table, so a batch whose filter matches nothing
                    ' still enters the block; its inner loop simply runs zero times.
                    If objDataSet.Tables(0).Rows.Count > 0 Then
                        ' Within one batch, state rows appear in state-name order.
                        objDataSet.Tables(0).DefaultView.Sort = "STATE_NAME"
                        For intCount = 0 To objDataSet.Tables(0).DefaultView.Count - 1
                            ' intLoop1 is the running grid row across all batches, separate from
                            ' the batch index intLoop and the rate index intCount.
                            fgrBatch.Rows = fgrBatch.Rows + 1
                            intLoop1 = intLoop1 + 1
                            ' Column layout: 1 mark flag, 2 state name or (ALL), 3 state id, 4
                            ' batch id, 5–6 dates, 7–10 MRP/UED/NRP/TRF, 11 ACC_NAME, 12–20
                            ' RATE1–RATE9, 21 REASON_NAME, 22 batch id again.
                            fgrBatch.set_TextMatrix(intLoop1, 4, IIf(Not IsDBNull(ds.Tables(0).DefaultView(intLoop).Item("BATCH_ID")), ds.Tables(0).DefaultView(intLoop).Item("BATCH_ID"), ""))
                            fgrBatch.set_TextMatrix(intLoop1, 3, IIf(Not IsDBNull(objDataSet.Tables(0).DefaultView(intCount).Item("STATE_ID")), objDataSet.Tables(0).DefaultView(intCount).Item("STATE_ID"), ""))
                            ' IIf evaluates both of its branches, so this outer If is what keeps
                            ' CDate from receiving DBNull. A null date leaves the cell blank.
                            If Not IsDBNull(ds.Tables(0).DefaultView(intLoop).Item("MFG_DATE")) Then
                                fgrBatch.set_TextMatrix(intLoop1, 5, IIf(Not IsDBNull(ds.Tables(0).DefaultView(intLoop).Item("MFG_DATE")), CDate(ds.Tables(0).DefaultView(intLoop).Item("MFG_DATE")), ""))
                            End If
                            If Not IsDBNull(ds.Tables(0).DefaultView(intLoop).Item("EXP_DATE")) Then
                                fgrBatch.set_TextMatrix(intLoop1, 6, IIf(Not IsDBNull(ds.Tables(0).DefaultView(intLoop).Item("EXP_DATE")), CDate(ds.Tables(0).DefaultView(intLoop).Item("EXP_DATE")), ""))
                            End If
                            ' The ".00" format gives two decimals without a forced leading zero:
                            ' 12.5 becomes "12.50" and 0.5 becomes ".50".
                            fgrBatch.set_TextMatrix(intLoop1, 7, IIf(Not IsDBNull(objDataSet.Tables(0).DefaultView(intCount).Item("MRP")), Format(objDataSet.Tables(0).DefaultView(intCount).Item("MRP"), ".00"), ""))
                            fgrBatch.set_TextMatrix(intLoop1, 8, IIf(Not IsDBNull(objDataSet.Tables(0).DefaultView(intCount).Item("UED")), Format(objDataSet.Tables(0).DefaultView(intCount).Item("UED"), ".00"), ""))
                            fgrBatch.set_TextMatrix(intLoop1, 9, IIf(Not IsDBNull(objDataSet.Tables(0).DefaultView(intCount).Item("NRP")), Format(objDataSet.Tables(0).DefaultView(intCount).Item("NRP"), ".00"), ""))
                            fgrBatch.set_TextMatrix(intLoop1, 10, IIf(Not IsDBNull(objDataSet.Tables(0).DefaultView(intCount).Item("TRF")), Format(objDataSet.Tables(0).DefaultView(intCount).Item("TRF"), ".00"), ""))
                            fgrBatch.set_TextMatrix(intLoop1, 11, IIf(Not IsDBNull(ds.Tables(0).DefaultView(intLoop).Item("ACC_NAME")), ds.Tables(0).DefaultView(intLoop).Item("ACC_NAME"), ""))
                            fgrBatch.set_TextMatrix(intLoop1, 21, IIf(Not IsDBNull(ds.Tables(0).DefaultView(intLoop).Item("REASON_NAME")), ds.Tables(0).DefaultView(intLoop).Item("REASON_NAME"), ""))
                            ' RATEn lands in column 11 + n. RATE1 goes to column 12 and RATE9 to
                            ' column 20.
                            For intLoop2 As Integer = 1 To 9
                                fgrBatch.set_TextMatrix(intLoop1, 12 + intLoop2 - 1, IIf(Not IsDBNull(objDataSet.Tables(0).DefaultView(intCount).Item("RATE" & CStr(intLoop2))), Format(objDataSet.Tables(0).DefaultView(intCount).Item("RATE" & CStr(intLoop2)), ".00"), ""))
                            Next
                            ' A batch whose ISUCP is "N" shows "(ALL)" in the state-name column
                            ' instead of the rate row's own state name.
                            If ds.Tables(0).DefaultView(intLoop).Item("ISUCP") = "N" Then
                                fgrBatch.set_TextMatrix(intLoop1, 2, "(ALL)")
                            Else
                                fgrBatch.set_TextMatrix(intLoop1, 2, IIf(Not IsDBNull(objDataSet.Tables(0).DefaultView(intCount).Item("STATE_NAME")), objDataSet.Tables(0).DefaultView(intCount).Item("STATE_NAME"), ""))

                            End If
                            fgrBatch.set_TextMatrix(intLoop1, 22, IIf(Not IsDBNull(ds.Tables(0).DefaultView(intLoop).Item("BATCH_ID")), ds.Tables(0).DefaultView(intLoop).Item("BATCH_ID"), ""))
                        Next
                    End If
                Next intLoop
            End If
        Catch ex As Exception
            ' Callers get the message plus the form's type name and the failing method's name as
            ' one string.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Sub
    Private Sub Label1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.TextChanged

    End Sub

    ''' <summary>
    ''' Caps Lbl1 at 15 characters. LSet cuts the text to that length. The assignment raises
    ''' TextChanged again, but the second pass sees exactly 15 and stops.
    ''' </summary>
    Private Sub Lbl1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lbl1.TextChanged
        With Me
            If Len(.Lbl1.Text) > 15 Then
                .Lbl1.Text = LSet(.Lbl1.Text, 15) & ""
            End If
        End With
    End Sub

    ''' <summary>
    ''' A cleared selection raises this with no item, hence the early exit before col3 is read.
    ''' </summary>
    Private Sub icmbprod_name_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles icmbprod_name.SelectedIndexChanged
        If icmbprod_name.SelectedItem Is Nothing Then
            Exit Sub
        End If
        cmbProdCode.Text = icmbprod_name.SelectedItem.col3
    End Sub

    ''' <summary>
    ''' Emptying the product text also empties the grid down to its header row and clears the
    ''' location, so no batches from the old product remain.
    ''' </summary>
    Private Sub icmbprod_name_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles icmbprod_name.TextChanged
        If (icmbprod_name.Text) = "" Then
            icmbprod_name.Text = ""
            fgrBatch.Rows = 1
            IbisLocation.Text = ""
        End If
    End Sub

    Private Sub icmbprod_name_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles icmbprod_name.Click
    End Sub

    ''' <summary>
    ''' Any click on the location picker drops the listed batches, so rows from one location are
    ''' never shown under another.
    ''' </summary>
    Private Sub IbisLocation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IbisLocation.Click
        fgrBatch.Rows = 1
    End Sub

    ''' <summary>
    ''' Returns the screen to its start state. It hides the entry frame, unlocks the product and
    ''' location pickers, empties and shrinks the grid, and disables Save. blnEnableSave is always
    ''' True here, so CmdEdit depends only on mblnCanEdit. The state pick is cleared so the next
    ''' ListData lists every state.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Dim ContlCounter As Integer
        Dim blnEnableSave As Boolean
        blnEnableSave = True

        Try

            mblnEditFlag = False
            ClearForm()
            fraEntry.Visible = False
            icmbprod_name.Enabled = True
            cmbProdCode.Enabled = True
            IbisLocation.Enabled = True
            fgrBatch.Rows = 1
            icmbprod_name.Text = ""
            cmbProdCode.Text = ""
            IbisLocation.Text = ""
            fgrBatch.Height = 480
            CmdSave.Enabled = False
            CmdEdit.Enabled = blnEnableSave And mblnCanEdit
            cmdView.Enabled = True
            txtInformation.Text = ""
            icmbState.SelectedIndex = (-1)
            icmbState.Text = ""


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub
    ''' <summary>
    ''' Loads the product list once and feeds two controls from the same table. icmbprod_name is
    ''' filled while the view is sorted by name, with five columns in the order given below.
    ''' cmbProdCode is then bound to the same DefaultView re-sorted by code. The binding is made
    ''' even when the table is empty.
    ''' </summary>
    Public Sub FillProducts()
        Dim objbatchmaster As BusServices.bsBatchMaster
        Dim objUtilities As Utilities.Utilities
        Dim colProdHeadings(4) As String
        Dim idrBrandName As DataRow
        Dim objDataset As DataSet
        Try
            objUtilities = New Utilities.Utilities
            objbatchmaster = New BusServices.bsBatchMaster
            dstProduct = objbatchmaster.FillComboData

            icmbprod_name.Text = ""
            cmbProdCode.Text = ""

            icmbprod_name.Items.Clear()
            cmbProdCode.Items.Clear()

            If dstProduct.Tables(0).DefaultView.Count > 0 Then

                dstProduct.Tables(0).DefaultView.Sort = "PROD_NAME"
                colProdHeadings(0) = "PROD_NAME"
                colProdHeadings(1) = "PROD_ID"
                colProdHeadings(2) = "PROD_CODE"
                colProdHeadings(3) = "BATCH_ITEM"
                colProdHeadings(4) = "PROD_EXP_MONTH"

                ' Must run before the sort changes to PROD_CODE, since both controls read the same
                ' DefaultView.
                objUtilities.Fill_IBISCombo(icmbprod_name, dstProduct.Tables(0), colProdHeadings)


            End If
            dstProduct.Tables(0).DefaultView.Sort = "PROD_CODE"
            ' Binding to the DefaultView keeps the PROD_CODE sort in the list, with Prod_Code
            ' shown and Prod_Id as the value.
            cmbProdCode.DataSource = dstProduct.Tables(0).DefaultView
            cmbProdCode.ValueMember = "Prod_Id"
            cmbProdCode.DisplayMember = "Prod_Code"

            objUtilities = Nothing
            objbatchmaster = Nothing
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' One ListLocations call returns two tables: table 0 fills lstState and table 1 fills
    ''' lvwLocation. Every item starts checked, so both toggle buttons start with "Deselect All"
    ''' captions to match. A separate location list from the product-mapping service fills
    ''' IbisLocation, the picker that ListData reads.
    ''' </summary>
    Public Sub FillLocations()
        Dim ds As New DataSet
        Dim objbsitem As ListViewItem
        Dim objUtilities As New Utilities.Utilities
        Dim objbatchmaster As New BusServices.bsBatchMaster
        Dim objProductMapping As New BusServices.bsProductMapping
        Dim dsLoc As New DataSet
        Dim colLoc(2) As String
        Dim gIntCurIdx As Integer
        Dim objItem As Object
        Try
            ds = objbatchmaster.ListLocations(gStrLocCode, "")
            lstState.Items.Clear()
            For gIntCurIdx = 0 To ds.Tables(0).DefaultView.Count - 1
                ' Each item shows and tags the state name and carries STATE_ID as its first
                ' sub-item.
                objbsitem = lstState.Items.Add(ds.Tables(0).DefaultView(gIntCurIdx)("STATE_NAME"))
                objbsitem.Tag = ds.Tables(0).DefaultView(gIntCurIdx)("STATE_NAME")
                objbsitem.SubItems.Add(ds.Tables(0).DefaultView(gIntCurIdx)("STATE_ID"))
                objbsitem.Checked = True
                objbsitem = Nothing
            Next gIntCurIdx
            cmdSelectAll.Text = "Deselect All &States"
            lvwLocation.Items.Clear()


            For gIntCurIdx = 0 To ds.Tables(1).DefaultView.Count - 1
                ' Location items follow the same pattern: LOC_NAME as text and tag, LOC_ID as the
                ' sub-item.
                objItem = lvwLocation.Items.Add(ds.Tables(1).DefaultView(gIntCurIdx)("LOC_NAME"))
                objItem.Tag = ds.Tables(1).DefaultView(gIntCurIdx)("LOC_NAME")
                objItem.SubItems.Add(ds.Tables(1).DefaultView(gIntCurIdx)("LOC_ID"))
                objItem.Checked = True
                objItem = Nothing
            Next gIntCurIdx
            cmdLocations.Text = "Deselect All &Locations"


            dsLoc = objProductMapping.FillLocation(gStrCompCode)
            IbisLocation.Items.Clear()
            If dsLoc.Tables(0).DefaultView.Count > 0 Then

                dsLoc.Tables(0).DefaultView.Sort = "LOC_NAME"
                colLoc(0) = "LOC_NAME"
                colLoc(1) = "LOC_ID"
                ' LOC_ID fills both the second and third combo columns, since this list has no
                ' other value to carry.
                colLoc(2) = "LOC_ID"

                objUtilities.Fill_IBISCombo(IbisLocation, dsLoc, colLoc)

                ' Any location code other than "HDOF" gets its own location name preselected; with
                ' "HDOF" the picker is left empty for the user.
                If gStrLocCode <> "HDOF" Then
                    IbisLocation.Text = gstrLocationName
                End If


            End If

            objUtilities = Nothing
            objbatchmaster = Nothing
            objProductMapping = Nothing
            dsLoc = Nothing


        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the list for ListManufType("M") into icmbmanuf_type as name, id and source id. The
    ''' combo is left empty when no rows come back.
    ''' </summary>
    Private Sub FillManufType()
        Dim ds As New DataSet
        Dim objUtilities As New Utilities.Utilities
        Dim objbatchmaster As New BusServices.bsBatchMaster
        Dim colList(2) As String
        Try
            ds = objbatchmaster.ListManufType("M")
            icmbmanuf_type.Items.Clear()
            If ds.Tables(0).DefaultView.Count > 0 Then
                colList(0) = "REASON_NAME"
                colList(1) = "REASON_ID"
                colList(2) = "SOURCE_ID"
                objUtilities.Fill_IBISCombo(icmbmanuf_type, ds, colList)
            End If
            ds = Nothing
            objUtilities = Nothing
            objbatchmaster = Nothing
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Fills icmbmanuf_name with accounts as name, id and code. The combo is cleared first, so
    ''' repeated calls do not duplicate entries.
    ''' </summary>
    Public Sub FillManufName()
        Dim ds As New DataSet
        Dim objbatchmaster As New BusServices.bsBatchMaster
        Dim objUtilities As New Utilities.Utilities
        Dim colList(2) As String
        Try
            ds = objbatchmaster.ListManufName()
            icmbmanuf_name.Items.Clear()
            If ds.Tables(0).DefaultView.Count > 0 Then
                colList(0) = "ACC_NAME"
                colList(1) = "ACC_ID"
                colList(2) = "ACC_CODE"
                objUtilities.Fill_IBISCombo(icmbmanuf_name, ds.Tables(0), colList)
            End If
            ds = Nothing
            objbatchmaster = Nothing
            objUtilities = Nothing
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Clicking column 1 flips that row's mark between Y and N; any other value, including blank,
    ''' becomes Y. With flexFillRepeat and ColSel set to 22, the colours apply from column 1 through
    ''' 22, which recolours the whole row. For example, clicking a blank row 3 marks it Y and turns
    ''' columns 1–22 bisque. Errors here are ignored.
    ''' </summary>
    Private Sub fgrBatch_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fgrBatch.ClickEvent
        Dim strStatus As String
        Dim strColor As Color
        Try

            If fgrBatch.Col = 1 Then
                If fgrBatch.get_TextMatrix(fgrBatch.Row, 1) = "Y" Then
                    fgrBatch.set_TextMatrix(fgrBatch.Row, 1, "N")
                Else
                    fgrBatch.set_TextMatrix(fgrBatch.Row, 1, "Y")
                End If
                If fgrBatch.get_TextMatrix(fgrBatch.Row, 1) = "Y" Then
                    fgrBatch.FillStyle = MSFlexGridLib.FillStyleSettings.flexFillRepeat
                    fgrBatch.HighLight = MSFlexGridLib.HighLightSettings.flexHighlightNever
                    fgrBatch.ColSel = 22
                    fgrBatch.CellForeColor = Color.DarkSlateBlue
                    fgrBatch.CellBackColor = Color.Bisque

                Else
                    fgrBatch.FillStyle = MSFlexGridLib.FillStyleSettings.flexFillRepeat
                    fgrBatch.HighLight = MSFlexGridLib.HighLightSettings.flexHighlightNever
                    fgrBatch.ColSel = 22
                    fgrBatch.CellForeColor = Color.Black
                    fgrBatch.CellBackColor = Color.White
                End If


            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Outside edit mode, a key press while the selection ends at column 4, the batch id column,
    ''' shows the search labels. LblSearch is hidden again when Lbl1 holds no text.
    ''' </summary>
    Private Sub fgrBatch_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles fgrBatch.KeyPressEvent
        With Me
            If mblnEditFlag = False Then
                If .fgrBatch.ColSel = 4 Then
                    .LblSearch.Visible = True
                    .Lbl1.Visible = True
                    If Len(.Lbl1.Text) = 0 Then
                        LblSearch.Visible = False
                    End If
                End If
            End If
        End With
    End Sub


End Class
