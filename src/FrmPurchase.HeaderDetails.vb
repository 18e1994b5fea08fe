Partial Public Class FrmPurchase
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Builds a one-row, one-table DataSet that carries the receipt header for saving. Every column
    ''' is typed as String, so dates go in as short date strings in the current culture, and amounts
    ''' go in as the raw textbox text. If no source is selected, SelectedItem is Nothing and the
    ''' access throws; that error comes back as the ApplicationException below.
    ''' </summary>
    Public Function AddHeaderToDataset() As DataSet
        Dim dtblHead As New DataTable
        AddHeaderToDataset = New DataSet
        Try
            With dtblHead.Columns
                .Add("Doc_Date", System.Type.GetType("System.String"))
                .Add("Ref_No", System.Type.GetType("System.String"))
                .Add("Ref_Date", System.Type.GetType("System.String"))
                .Add("Source", System.Type.GetType("System.String"))
                .Add("AccId", System.Type.GetType("System.String"))
                .Add("Gp_No", System.Type.GetType("System.String"))
                .Add("Gp_Date", System.Type.GetType("System.String"))
                .Add("Lr_No", System.Type.GetType("System.String"))
                .Add("Lr_Date", System.Type.GetType("System.String"))
                .Add("Transporter", System.Type.GetType("System.String"))
                .Add("StnValue", System.Type.GetType("System.String"))
                .Add("NoofShippers", System.Type.GetType("System.String"))
                .Add("Remark", System.Type.GetType("System.String"))
                .Add("GrnValue", System.Type.GetType("System.String"))
                .Add("TaxableCharges", System.Type.GetType("System.String"))
                .Add("UnloadingRate", System.Type.GetType("System.String"))
                .Add("OtherCharges", System.Type.GetType("System.String"))
                .Add("STNID", System.Type.GetType("System.String"))
                .Add("REASON_ID", System.Type.GetType("System.String"))
            End With

            Dim drow As DataRow = dtblHead.NewRow()

            drow("Doc_Date") = dtpGrnDate.Value.ToShortDateString
            drow("Ref_No") = txtRefNo.Text
            drow("Ref_Date") = dtpRefDte.Value.ToShortDateString
            drow("Source") = cmbSource.SelectedItem.col1
            drow("AccId") = cmbSource.SelectedItem.col2
            drow("Gp_No") = txtGpNo.Text

            drow("Gp_Date") = dtpGpDte.Value.ToShortDateString
            drow("Lr_No") = txtLrNo.Text

            drow("Lr_Date") = dtpLrDte.Value.ToShortDateString
            drow("Transporter") = txtTransporter.Text
            drow("StnValue") = txtStnValue.Text
            drow("NoofShippers") = txtShippers.Text
            drow("Remark") = txtRemark.Text
            drow("GrnValue") = txtGrnValue.Text
            drow("TaxableCharges") = txtTaxablecharges.Text
            drow("UnloadingRate") = txtUnloadingRate.Text
            drow("OtherCharges") = txtOtherCharges.Text

            ' The Tag holds the DOC_ID that FillHeaderDetails stored when the note was loaded, so
            ' STNID stays empty until View has filled the header.
            drow("STNID") = txtRefNo.Tag 'STn No
            ' With no reason selected, REASON_ID is stored as an empty string instead of Nothing,
            ' so the column always holds a value.
            If cmbReason.SelectedValue Is Nothing Then
                drow("REASON_ID") = ""
            Else
                drow("REASON_ID") = cmbReason.SelectedValue
            End If
            dtblHead.Rows.Add(drow)
            AddHeaderToDataset.Tables.Add(dtblHead)
        Catch ex As Exception
            ' The new message adds the form's type name and the name of the method that threw, so
            ' the caller can tell where the failure happened.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Commits the value typed in txtDcQty to column 13 of the current grid row and recalculates
    ''' column 36 of that row. Delete clears only column 13.
    ''' </summary>
    Private Sub txtDcQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDcQty.KeyDown
        Dim grd1 As AxMSFlexGridLib.AxMSFlexGrid
        If e.KeyCode = Keys.Enter Then
            ' Only non-empty numeric text is written. Either way, Enter moves focus on to
            ' txtRecQty.
            If txtDcQty.Text <> "" And IsNumeric(txtDcQty.Text) Then
                grdGrn.set_TextMatrix(grdGrn.Row, 13, txtDcQty.Text)
                'Total Value

                grd1 = grdGrn
                ' Val turns blank or non-numeric cells into 0, and multiplication binds first.
                ' With column 13 = 100, column 16 = 2 and column 22 = 5, column 36 becomes 100 -
                ' 2*5 = 90.
                grdGrn.set_TextMatrix(grdGrn.Row, 36, Val(grd1.get_TextMatrix(grd1.Row, 13)) - Val(grd1.get_TextMatrix(grd1.Row, 16)) * Val(grd1.get_TextMatrix(grd1.Row, 22)))
                grd1 = Nothing
            End If
            txtRecQty.Focus()
        ElseIf e.KeyCode = Keys.Delete Then
            If grdGrn.get_TextMatrix(grdGrn.Row, 13) <> "" Then
                grdGrn.set_TextMatrix(grdGrn.Row, 13, "")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads an in-transit note into the form, and only in add mode. It finds the note by reference
    ''' number and transfer mode, fills the header from it, then reads the note's stock-ledger lines
    ''' into the grid. It also keeps the tax details for later use.
    ''' </summary>
    Private Sub cmdView_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdView.Click
        Dim blnStatus As Boolean = True
        Dim objbsIntDeptGrn As New BusServices.bsIntDeptGRN
        Dim dstSupplierGrnDetails As New DataSet
        Dim dstStockDetails As New DataSet
        Dim objPurchaseGrn As New BusServices.bsPurchaseGrn

        Dim strDeptStateCode As String

        Try
            If mblnAddFlag Then
                'Delete if any unsaved records for the location/trf_mode/doc_id
                If txtRefNo.Text <> "" Then
                    ' The lookup uses the login location and company, the typed reference number
                    ' and the current transfer mode.
                    dstSupplierGrnDetails = objbsIntDeptGrn.OpenGrnInTransit(gStrLocCode, gStrCompCode, txtRefNo.Text, gstrTransferMode)
                    If gstrStnOrderToPackListLobWise = "TRUE" And gstrTransferMode = "T" Then
                        ' Keeps only notes whose LR date is on or before the login date. With the
                        ' LOB-wise packing-list parameter exactly "TRUE" and transfer mode "T",
                        ' the filter also limits the notes to the login LOB.
                        dstSupplierGrnDetails.Tables(0).DefaultView.RowFilter = "LR_DATE <='" & gStrLoginDate & "' AND LOB_ID='" & gStrLOBCode & "'"
                    Else
                        dstSupplierGrnDetails.Tables(0).DefaultView.RowFilter = "LR_DATE <='" & gStrLoginDate & "'"
                    End If
                    If dstSupplierGrnDetails.Tables(0).DefaultView.Count > 0 Then
                        FillHeaderDetails(dstSupplierGrnDetails.Tables(0).DefaultView(0).Row)
                        ' The ledger query needs the receiving location's state, which is read
                        ' from the location's LOC_STATE column.
                        strDeptStateCode = objPurchaseGrn.GetLocationColumn(gStrCompCode, gStrLocCode, "LOC_STATE")
                        dstStockDetails = objbsIntDeptGrn.OpenInTransitStockLedger(gStrLOBCode, strDeptStateCode, gStrLocCode, gStrCompCode, dstSupplierGrnDetails.Tables(0).DefaultView(0).Row.Item("Doc_Id"))

                        If dstStockDetails.Tables("CommonTbl").Rows.Count > 0 Then
                            FillDetailsGrid(dstStockDetails, "CommonTbl")
                            ' Save is enabled only when the note has stock lines and mblnCanSave
                            ' allows saving.
                            CmdSave.Enabled = blnStatus And mblnCanSave
                        End If
                        ' View is disabled once a note is found, even one without lines, so the
                        ' same form cannot load a second note over the first.
                        cmdView.Enabled = False
                        If dstStockDetails.Tables("TaxDetails").Rows.Count > 0 Then
                            ' The whole result set is copied, not just the TaxDetails table. When
                            ' that table is empty, dstTaxDetails keeps whatever it held before.
                            dstTaxDetails = dstStockDetails.Copy
                        End If
                    Else
                        MessageBox.Show("Invalid STN Number" & vbCrLf & "Please check the Ref. No.,LR Date and Login Company." _
                        , "Snd", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                    End If
                Else
                    MsgBox("Enter Stn No", MsgBoxStyle.Information, "Message")
                End If
            End If
        Catch ex As Exception
            ' Errors here are shown to the user rather than rethrown, and the cleanup below still
            ' runs.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        dstSupplierGrnDetails = Nothing
        dstStockDetails = Nothing
        objbsIntDeptGrn = Nothing
        objPurchaseGrn = Nothing
    End Sub

    ''' <summary>
    ''' Copies one in-transit note row into the header controls. It works out the transit days, then
    ''' locks the fields that came from the note.
    ''' </summary>
    Private Sub FillHeaderDetails(ByVal drow As DataRow)
        Dim objUtility As New Utilities.Utilities
        Dim objPurchaseGrn As New BusServices.bsIntDeptGRN
        Dim intListCount As Integer
        Dim GpDate As Date
        Dim GrnDate As Date

        Try
            ' In add mode the GRN number and date are left for the user. In any other mode they
            ' come from the saved document.
            If mblnAddFlag = False Then
                txtGrnNo.Text = drow.Item("User_Doc_No")
                dtpGrnDate.Text = drow.Item("DOC_DATE")
                dtpGrnDate.Checked = True
            End If
            ' The note's DOC_ID is kept in the Tag so AddHeaderToDataset can save it as STNID.
            txtRefNo.Tag = Trim(drow.Item("DOC_ID"))
            txtRefNo.Text = Trim(drow.Item("Ref_No"))
            dtpRefDte.Value = objUtility.DateInUIFormat(drow.Item("REF_DATE"))
            dtpRefDte.Checked = True
            txtGpNo.Text = drow.Item("GP_NO")
            dtpGpDte.Value = objUtility.DateInUIFormat(drow.Item("GP_DATE"))
            dtpGpDte.Checked = True
            txtLrNo.Text = drow.Item("LR_NO")
            dtpLrDte.Value = objUtility.DateInUIFormat(drow.Item("LR_DATE"))

            dtpLrDte.Checked = True
            txtTransporter.Text = drow.Item("CARRIER")
            ' Both the STN value and the GRN value start from DOC_VALUE with two decimals. For
            ' example, 1500 shows as "1500.00".
            txtStnValue.Text = Format(drow.Item("DOC_VALUE"), ".00")

            ' Val reads only the leading number, so a missing or non-numeric shipper count shows
            ' as 0. The checkField check later rejects that count.
            txtShippers.Text = Val(drow.Item("NO_OF_SHIPPERS"))

            ' A null Remarks value becomes an empty string. The other columns are assigned without
            ' any null check.
            txtRemark.Text = IIf(IsDBNull(drow.Item("Remarks")) = True, "", drow.Item("Remarks"))
            txtGrnValue.Text = Format(drow.Item("DOC_VALUE"), ".00")

            ' The unloading rate box is filled from the row's TAX_AMOUNT column.
            txtUnloadingRate.Text = drow.Item("TAX_AMOUNT")

            txtOtherCharges.Text = drow.Item("OTHER_CHARGES")
            ' The reason is fixed by the note, so the combo is locked after it is set.
            cmbReason.Text = drow.Item("Reason_Name")
            cmbReason.Enabled = False


            ' The first and last branches are the same: they look up the account name by ACC_ID
            ' and set ValueMember to that id. Only a non-"T" mode without the SAP import parameter
            ' uses ACC_NAME straight from the row and re-reads REF_NO without trimming it.
            If (gstrTransferMode <> "T" And UCase(gblnPurchasegrnforSapImport) = "TRUE") Then
                cmbSource.Text = objPurchaseGrn.GetLocAccName(gStrCompCode, drow.Item("ACC_ID"), gstrTransferMode, gStrLocCode)
                cmbSource.ValueMember = drow.Item("ACC_ID")
            ElseIf (gstrTransferMode <> "T") Then
                cmbSource.Text = drow.Item("ACC_NAME")
                txtRefNo.Text = drow.Item("REF_NO")
            Else
                cmbSource.Text = objPurchaseGrn.GetLocAccName(gStrCompCode, drow.Item("ACC_ID"), gstrTransferMode, gStrLocCode)
                cmbSource.ValueMember = drow.Item("ACC_ID")
            End If

            txtTaxablecharges.Text = drow.Item("TAXABLE_CHARGES")

            intListCount = cmbSource.SelectedIndex

            ' Transit days are counted from the LR date to the GRN date. For example, LR on the
            ' 1st and GRN on the 4th gives 3.
            If Trim(dtpLrDte.Value) <> vbNullString And Trim(dtpGrnDate.Value) <> vbNullString Then
                GrnDate = Trim(dtpGrnDate.Value)
                GpDate = Trim(dtpLrDte.Value)
                txtTranDays.Text = DateDiff(DateInterval.Day, GpDate, GrnDate)
            End If

            ' Locks the note-derived fields. This must run before the SAP import override below,
            ' or that override would be undone.
            AssignProperty(True)

            ' With the SAP import parameter TRUE in any case, the LR number and transporter are
            ' opened again for editing.
            If UCase(gblnPurchasegrnforSapImport) = "TRUE" Then
                txtLrNo.ReadOnly = False
                txtTransporter.ReadOnly = False
            End If


        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

        objUtility = Nothing
        objPurchaseGrn = Nothing
    End Sub

    ''' <summary>
    ''' Passing True makes the note-derived header fields read-only, and passing False makes them
    ''' editable again.
    ''' </summary>
    Public Sub AssignProperty(ByVal status As Boolean)
        txtLrNo.ReadOnly = status
        txtGpNo.ReadOnly = status
        txtRefNo.ReadOnly = status
        txtTransporter.ReadOnly = status
        txtGrnNo.ReadOnly = status
        txtStnValue.ReadOnly = status
        txtShippers.ReadOnly = status

    End Sub

    ''' <summary>
    ''' Starts checkField, checkBatch and checkDatabase on three separate threads, in that order,
    ''' and does not wait for any of them to finish.
    ''' </summary>
    Public Function ValidByThread() As Boolean
        Dim SaveBatch As System.Threading.Thread
        Dim SaveField As System.Threading.Thread
        Dim SaveDatabase As System.Threading.Thread

        SaveBatch = New System.Threading.Thread(AddressOf checkBatch)
        SaveField = New System.Threading.Thread(AddressOf checkField)
        SaveDatabase = New System.Threading.Thread(AddressOf checkDatabase)

        SaveField.Start()
        SaveBatch.Start()
        SaveDatabase.Start()
    End Function

    ''' <summary>
    ''' Checks the header before saving. Checks run in a fixed order, and the first failure shows a
    ''' message, usually moves focus to the field at fault, and exits. Later checks are then
    ''' skipped.
    ''' </summary>
    Public Sub checkField()
        Dim objUtility As New Utilities.Utilities
        Dim objParameter As New BusServices.bsMiscelleanous
        Dim gblnGRNDateValidaiton As String
        Dim strXmlFilePath As String
        Try
            If dtpGrnDate.Value.Date < CDate(objUtility.DateInDBFormat(gStrLoginDate)).Date Then
                MsgBox("GRN Date Cannot be less than Login Date.", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If

            If Trim(txtRefNo.Text) = "" Then
                MsgBox("Enter STN Number.", MsgBoxStyle.Information, "Message")
                txtRefNo.Focus()
                Exit Sub
            End If

            If dtpRefDte.Checked = False Then
                MsgBox("Enter Stn Date", MsgBoxStyle.OkOnly, "Message")
                dtpRefDte.Focus()
                Exit Sub
            End If

            ' The date-order parameter is read from IbisParameters.xml for the login company, LOB
            ' and location. When it is "TRUE" in any case, it turns on the checks that compare
            ' dates with the GRN date.
            strXmlFilePath = ModGlobal.gstrFilePath_IbisParameter & "IbisParameters.xml"
            gblnGRNDateValidaiton = objParameter.returnParamValue(ModGlobal.gStrCompCode, ModGlobal.gStrLOBCode, ModGlobal.gStrLocCode, "gblnGRNDateValidaiton", strXmlFilePath, "")

            If UCase(gblnGRNDateValidaiton) = "TRUE" Then
                If dtpRefDte.Value > dtpGrnDate.Value Then
                    MsgBox("STN Date should be less than GRN Date.", MsgBoxStyle.Information, "Message")
                    dtpRefDte.Focus()
                    Exit Sub
                End If
            End If

            ' An empty source is caught first. Typed text that matches no list item leaves
            ' SelectedItem as Nothing, which the next check catches.
            If cmbSource.Text = "" Then
                MsgBox("Select Supplier.", MsgBoxStyle.Information, "Message")
                cmbSource.Focus()
                Exit Sub
            End If

            If cmbSource.SelectedItem Is Nothing Then
                MsgBox("Invalid Supplier.", MsgBoxStyle.Information, "Message")
                cmbSource.Focus()
                Exit Sub
            End If

            If Trim(txtGpNo.Text) = "" Then
                MsgBox("Enter Excise Gate Pass Number.", MsgBoxStyle.Information, "Message")
                txtGpNo.Focus()
                Exit Sub
            End If

            If dtpGpDte.Checked = True Then
                If UCase(gblnGRNDateValidaiton) = "TRUE" Then
                    If dtpGpDte.Value > dtpGrnDate.Value Then
                        MsgBox("Excise Gate Pass Date should be less than GRN Date.", MsgBoxStyle.Information, "Message")
                        Exit Sub
                    End If
                End If
            Else
                MsgBox("Enter Excise Gate Pass Date", MsgBoxStyle.Information, "Message")
                dtpGpDte.Focus()
                Exit Sub
            End If

            If txtLrNo.Text = "" Then
                MsgBox("Enter Lorry Receipt Number.", MsgBoxStyle.Information, "Message")
                txtLrNo.Focus()
                Exit Sub
            End If


            If dtpLrDte.Checked = False Then
                MsgBox("Enter Lorry Receipt Date.", MsgBoxStyle.Information, "Message")
                dtpLrDte.Focus()
                Exit Sub
            End If

            ' The dates must run in order: STN date, then gate pass date, then LR date. For
            ' example, STN on the 1st, gate pass on the 2nd and LR on the 3rd passes, while LR on
            ' the 1st fails here.
            If dtpGpDte.Checked = True Then
                If dtpGpDte.Value < dtpRefDte.Value Then
                    MsgBox("Excise Gatepass Date cannot be less than STN Date.", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If
                If dtpGpDte.Value > dtpLrDte.Value Then
                    MsgBox("Lorry Receipt Date should be greater than Excise Gatepass Date.", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If
            End If

            If UCase(gblnGRNDateValidaiton) = "TRUE" Then
                If dtpLrDte.Value > dtpGrnDate.Value Then
                    MsgBox("Lorry Receipt Date cannot be greater than GRN Date.", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If
            End If

            ' This check runs whatever the parameter says, so an LR date before the STN date is
            ' always rejected.
            If dtpLrDte.Value < dtpRefDte.Value Then
                MsgBox("Lorry Receipt Date cannot be less than STN Date.", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If

            If Trim(txtTransporter.Text) = "" Then
                MsgBox("Enter Transporter.", MsgBoxStyle.Information, "Message")
                txtTransporter.Focus()
                Exit Sub
            End If


            If Trim(txtShippers.Text) = "" Then
                MsgBox("Enter number of shippers.", MsgBoxStyle.Information, "Message")
                txtShippers.Focus()
                Exit Sub
            End If

            ' Val gives 0 for text that is not a number, so "abc" fails here, while "3 boxes"
            ' reads as 3 and passes.
            If Val(txtShippers.Text) <= 0 Then
                MsgBox("Invalid number of shippers.", MsgBoxStyle.Information, "Message")
                txtShippers.Focus()
                Exit Sub
            End If

            If Trim(txtStnValue.Text) = "" Then
                MsgBox("Enter STN Value.", MsgBoxStyle.Information, "Message")
                txtStnValue.Focus()
                Exit Sub
            End If

            ' Uses the same Val rule, so a zero, negative or non-numeric STN value is rejected.
            If Val(txtStnValue.Text) <= 0 Then
                MsgBox("Enter STN Value.", MsgBoxStyle.Information, "Message")
                txtStnValue.Focus()
                Exit Sub
            End If

        Catch ex As Exception
            ' Errors are wrapped with the form and method names, the same way as in
            ' AddHeaderToDataset.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
        ' Reached only when every check passes, since each failure exits before this line. The
        ' thread then pauses for half a second before it ends.
        System.Threading.Thread.Sleep(500)
    End Sub

End Class
