Imports BusServices
Imports Utilities
Partial Public Class FrmPurchase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the header row (row 0). EnterCell uses the same column numbers to place editors and
    ''' AddgrdToDataset uses them to read values, so moving a column means changing all three.
    ''' </summary>
    Public Sub SetFlxOrdColLabels()
        With grdGrn
            .TextMatrix(0, 8) = "Products"
            .TextMatrix(0, 9) = "Team"
            .TextMatrix(0, 10) = "Batch No."
            ' Only one quantity layout gets labels; in the SYTENIA layout columns 13 and 14 keep
            ' whatever header they already had.
            If UCase(gstrMasterAsPerSYTENIA) = "TRUE" Then
                .TextMatrix(0, 15) = "Bill Qty"
            Else
                .TextMatrix(0, 14) = "Recd Qty"
                .TextMatrix(0, 13) = "STN Qty"
            End If

            .TextMatrix(0, 16) = "F. Qty"
            .TextMatrix(0, 17) = "Disc %"
            .TextMatrix(0, 11) = "Mfg Date"
            .TextMatrix(0, 12) = "Exp Date"
            .TextMatrix(0, 19) = "MRP"
            .TextMatrix(0, 22) = "Rate"
            .TextMatrix(0, 36) = "Value"
            .TextMatrix(0, 35) = "Looses"
            .TextMatrix(0, 34) = "Cartons"
            ' The PO. No. header is written only when per-line purchase orders are in use, which
            ' is the same condition that shows cmbPONo in EnterCell.
            If UCase(gstrPONoInGRN) = "TRUE" And gstrTransferMode = "P" Then
                .TextMatrix(0, 4) = "PO. No."
            End If
            .TextMatrix(0, 44) = "Tax"
        End With
    End Sub

    ''' <summary>
    ''' Uses the same columns as the labels. Text-like columns (codes, names, team, batch, dates, PO
    ''' number, tax) get alignment 1, and quantities, rates and values get 7.
    ''' </summary>
    Public Sub SetFlxOrdColAlignment()
        With grdGrn
            .ColAlignment(7) = 1
            .ColAlignment(6) = 1
            .ColAlignment(8) = 1
            .ColAlignment(9) = 1
            .ColAlignment(10) = 1
            ' Follows the same SYTENIA switch as SetFlxOrdColLabels, so only the labelled
            ' quantity columns are aligned.
            If UCase(gstrMasterAsPerSYTENIA) = "TRUE" Then
                .ColAlignment(15) = 7
            Else
                .ColAlignment(14) = 7
                .ColAlignment(13) = 7
            End If
            .ColAlignment(16) = 7
            .ColAlignment(17) = 7
            .ColAlignment(11) = 1
            .ColAlignment(12) = 1
            .ColAlignment(19) = 7
            .ColAlignment(22) = 7
            .ColAlignment(36) = 7
            .ColAlignment(35) = 7
            .ColAlignment(34) = 7
            .ColAlignment(4) = 1
            .ColAlignment(44) = 1
        End With
    End Sub

    ''' <summary>
    ''' Lays editors over the newly entered grid row, in add mode only. Which editors appear depends
    ''' on the transfer mode, the SAP-import flag and the invoice-reference check box. SetControl
    ''' moves each editor onto its cell, and the editor is filled from the grid text so it shows the
    ''' row's current value.
    ''' </summary>
    Private Sub grdGrn_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdGrn.EnterCell
        If mblnAddFlag Then
            Try
                If (blnIsInEnterCell = True) Then
                    ' SAP-import path for modes other than T and N: only received quantity (column
                    ' 14) and, when enabled, cartons (34) and looses (35) get editors.
                    If gstrTransferMode <> "T" And gstrTransferMode <> "N" And UCase(gblnPurchasegrnforSapImport) = "TRUE" Then
                        If blnIsInEnterCell = True Then
                            blnIsInEnterCell = False
                            ' This branch shows the received-quantity box when the flag is True
                            ' and hides it when False, as the T-mode branch below does.
                            ' Both branches still position and fill the box.
                            If gblnRecQtyEditableInGRN = True Then
                                txtRecQty.Visible = True
                                txtRecQty.ReadOnly = False
                            Else
                                txtRecQty.Visible = False
                            End If
                            SetControl(txtRecQty, grdGrn.Row, 14, grdGrn)
                            txtRecQty.Text = grdGrn.TextMatrix(grdGrn.Row, 14)
                            If UCase(gstrCartonsInGRN) = "TRUE" Then
                                txtCartons.Visible = True
                                txtCartons.ReadOnly = False
                                txtLooses.Visible = True
                                txtLooses.ReadOnly = False
                                SetControl(txtCartons, grdGrn.Row, 34, grdGrn)
                                txtCartons.Text = grdGrn.TextMatrix(grdGrn.Row, 34)
                                SetControl(txtLooses, grdGrn.Row, 35, grdGrn)
                                txtLooses.Text = grdGrn.TextMatrix(grdGrn.Row, 35)
                            End If
                            blnIsInEnterCell = True
                        End If
                    Else
                        ' The non-SAP path outside T mode uses the generic grid controls. With
                        ' per-line POs, it also points cmbPONo at the row's stored PO number.
                        If gstrTransferMode <> "T" Then
                            GridControls(True)
                            SetGridControl(grdGrn.Row)
                            AssignGridValue(grdGrn)
                            If UCase(gstrPONoInGRN) = "TRUE" And gstrTransferMode = "P" Then
                                If grdGrn.TextMatrix(grdGrn.Row, 4) <> "" Then
                                    ' FindString returns -1 when no item starts with the stored
                                    ' number, which leaves the combo unselected.
                                    cmbPONo.SelectedIndex = cmbPONo.FindString(grdGrn.TextMatrix(grdGrn.Row, 4))
                                Else
                                    ' A row with no PO yet clears both the text and the selection,
                                    ' so the previous row's PO is not carried over.
                                    cmbPONo.Text = ""
                                    cmbPONo.SelectedIndex = -1
                                End If
                            End If

                        Else
                            ' T mode gets the same received-quantity, cartons and looses editors
                            ' as the SAP path, but the quantity box is always made writable.
                            If blnIsInEnterCell = True Then
                                blnIsInEnterCell = False
                                If gblnRecQtyEditableInGRN = False Then
                                    txtRecQty.Visible = False
                                Else
                                    txtRecQty.Visible = True
                                End If
                                txtRecQty.ReadOnly = False
                                SetControl(txtRecQty, grdGrn.Row, 14, grdGrn)
                                txtRecQty.Text = grdGrn.TextMatrix(grdGrn.Row, 14)
                                If UCase(gstrCartonsInGRN) = "TRUE" Then
                                    txtCartons.Visible = True
                                    txtCartons.ReadOnly = False
                                    txtLooses.Visible = True
                                    txtLooses.ReadOnly = False
                                    SetControl(txtCartons, grdGrn.Row, 34, grdGrn)
                                    txtCartons.Text = grdGrn.TextMatrix(grdGrn.Row, 34)
                                    SetControl(txtLooses, grdGrn.Row, 35, grdGrn)
                                    txtLooses.Text = grdGrn.TextMatrix(grdGrn.Row, 35)
                                End If
                                blnIsInEnterCell = True
                            End If

                        End If
                    End If

                    ' And binds tighter than Or, so this reads as (not T and the SAP flag is
                    ' "FALSE") or mode N. In mode N the invoice-reference editors therefore appear
                    ' whatever the SAP flag is.
                    If gstrTransferMode <> "T" And UCase(gblnPurchasegrnforSapImport) = "FALSE" Or gstrTransferMode = "N" Then
                        ' With an invoice reference, the row's rate (22), received (14), bill
                        ' (15), discount (17), free (16) and DC (13) quantities all become
                        ' editable. Without one, only the rate box is hidden and the other editors
                        ' keep their earlier state.
                        If chkWithInvocieRef.Checked = True Then
                            txtRate.Visible = True
                            txtRate.ReadOnly = False
                            SetControl(txtRate, grdGrn.Row, 22, grdGrn)
                            txtRate.Text = grdGrn.TextMatrix(grdGrn.Row, 22)
                            txtRecQty.Visible = True
                            txtRecQty.ReadOnly = False
                            SetControl(txtRecQty, grdGrn.Row, 14, grdGrn)
                            txtRecQty.Text = grdGrn.TextMatrix(grdGrn.Row, 14)
                            txtBillQty.Visible = True
                            txtBillQty.ReadOnly = False
                            SetControl(txtBillQty, grdGrn.Row, 15, grdGrn)
                            txtBillQty.Text = grdGrn.TextMatrix(grdGrn.Row, 15)
                            txtDiscRate.Visible = True
                            txtDiscRate.ReadOnly = False
                            SetControl(txtDiscRate, grdGrn.Row, 17, grdGrn)
                            txtDiscRate.Text = grdGrn.TextMatrix(grdGrn.Row, 17)
                            txtFreeQty.Visible = True
                            txtFreeQty.ReadOnly = False
                            SetControl(txtFreeQty, grdGrn.Row, 16, grdGrn)
                            txtFreeQty.Text = grdGrn.TextMatrix(grdGrn.Row, 16)
                            '------------------------------------------------------------For DC Qty Working On Chk WithInvoice
                            txtDcQty.Visible = True
                            txtDcQty.ReadOnly = False
                            SetControl(txtDcQty, grdGrn.Row, 13, grdGrn)
                            txtDcQty.Text = grdGrn.TextMatrix(grdGrn.Row, 13)
                        Else
                            txtRate.Visible = False
                        End If
                    End If

                    ' Same condition as the PO header, so the combo is placed only when the PO
                    ' column is labelled.
                    If UCase(gstrPONoInGRN) = "TRUE" And gstrTransferMode = "P" Then
                        cmbPONo.Visible = True
                        SetControl(cmbPONo, grdGrn.Row, 4, grdGrn)
                    End If
                    blnIsInEnterCell = True
                    ' Focus moves to the product combo after placement, so typing starts in the
                    ' product selector rather than in the grid.
                    cmbProduct.Focus()
                End If
            Catch Ex As Exception
                ' Errors are reported in txtInformation, tagged with where they came from, and in
                ' a message box. They are not rethrown, so the form keeps running.
                txtInformation.Text = "On:EnterCell of Grd" & Ex.Message
                MsgBox(Ex.Message, MsgBoxStyle.Critical, "Error")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Changing supplier in add mode empties the grid down to one blank entry row and hides the
    ''' editors, so no lines from the previous supplier's orders remain.
    ''' </summary>
    Private Sub cmbSource_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSource.SelectedIndexChanged
        If UCase(gstrPONoInGRN) = "TRUE" And gstrTransferMode = "P" And mblnAddFlag Then
            ' Setting Rows to 1 drops every data row under the header; setting it to 2 then adds
            ' back a single empty row for entry.
            grdGrn.Rows = 1
            grdGrn.Rows = 2
            GridControls(False)
        End If
    End Sub

    ''' <summary>
    ''' Runs after the supplier combo has been validated. With per-line POs, it reloads the PO combo
    ''' from that supplier's open orders.
    ''' </summary>
    Private Sub cmbSource_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbSource.Validated
        ' VB's Or evaluates both sides; either no selection or empty text stops here with a
        ' message, leaving the PO combo as it was.
        If cmbSource.SelectedIndex = -1 Or cmbSource.Text = "" Then
            MsgBox("Selected Supplier does not Exist", MsgBoxStyle.Information, "Message")
            Exit Sub
        End If
        If UCase(gstrPONoInGRN) = "TRUE" And gstrTransferMode = "P" Then
            grdGrn.Rows = 1
            grdGrn.Rows = 2
            Dim objPurchaseGrn As New BusServices.bsPurchaseGrn
            Dim dstPONo As New DataSet
            Try
                ' The business layer is asked for orders using the supplier item's col2 value and
                ' gStrLocCode; the first table of the result feeds the combo.
                dstPONo = objPurchaseGrn.GetPONo(cmbSource.SelectedItem.col2, gStrLocCode)
                Dim UtilityObj As New Utilities.Utilities
                Dim pks(1) As String
                If dstPONo.Tables(0).Rows.Count > 0 Then
                    ' Adds one extra FREE entry with an all-zero id and 0 in the second column, so
                    ' the PO combo offers it next to the real orders. It is added only when at
                    ' least one real order exists.
                    If UCase(gstrBatchesFromPO) = "TRUE" And gstrTransferMode = "P" Then
                        Dim drnewRow As DataRow
                        drnewRow = dstPONo.Tables(0).NewRow
                        drnewRow.Item(0) = "00000000-0000-0000-0000-000000000000"
                        drnewRow.Item(1) = 0
                        drnewRow.Item(2) = "FREE"
                        drnewRow.Item(3) = "FREE"
                        dstPONo.Tables(0).Rows.Add(drnewRow)
                    End If
                    ' These two column names are passed as pks to Fill_IBISCombo together with the
                    ' dataset.
                    pks(0) = "DocumentNumber"
                    pks(1) = "PurchaseOrderID"
                    UtilityObj.Fill_IBISCombo(cmbPONo, dstPONo, pks)
                Else
                    ' With no open orders, both the PO and product combos are emptied so nothing
                    ' from the previous supplier can be picked.
                    cmbPONo.Items.Clear()
                    cmbProduct.Items.Clear()
                End If
                objPurchaseGrn = Nothing
                dstPONo = Nothing
                UtilityObj = Nothing
            Catch Ex As Exception
                ' The failure is rethrown with the form's type name and the failing method's name
                ' appended, and it propagates to whatever raised Validated.
                Throw New ApplicationException(Ex.Message & vbNewLine & TypeName(Me) & ":" & Ex.TargetSite.Name)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Opens the tax breakdown dialog. In add mode the entries are validated first, and the grid
    ''' and header are handed over as datasets. In view mode only the document id from the first
    ''' data row (column 33) is passed. If the dialog reports a transaction, the form leaves add
    ''' mode and is cleared.
    ''' </summary>
    Private Sub cmdTaxDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTaxDetails.Click
        Try
            ' The busy cursor is reset on every exit path, including a failed validation and the
            ' catch block. It is also reset before ShowDialog, so the modal dialog does not open
            ' with it.
            Me.Cursor = Cursors.AppStarting
            If mblnAddFlag = True Then
                If ValidateField() = False Then
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            End If
            Dim objTaxDetailsForm As New FrmTaxDetails
            objTaxDetailsForm.txtProdValue.Text = Me.txtGrnValue.Text
            objTaxDetailsForm.AddFlag = mblnAddFlag
            objTaxDetailsForm.gblnLocalsap = CStr(gblnLocalsap)
            objTaxDetailsForm.gstrTransferMode = gstrTransferMode
            objTaxDetailsForm.gDocType = gDocType
            If mblnAddFlag Then
                ' The line table is a snapshot built from the grid at this point; the dialog works
                ' on that table, not on the grid.
                objTaxDetailsForm.GridDst = AddgrdToDataset(grdGrn)
                objTaxDetailsForm.HeaderDst = AddHeaderToDataset()
                objTaxDetailsForm.GRNTaxDetails = dstTaxDetails
            Else
                ' Rows > 1 means there is at least one data row below the header; an empty grid
                ' opens the dialog without a docId.
                If grdGrn.Rows > 1 Then
                    objTaxDetailsForm.docId = grdGrn.TextMatrix(1, 33)
                End If
                objTaxDetailsForm.GRNTaxDetails = dstTaxDetails
            End If
            Me.Cursor = Cursors.Default
            objTaxDetailsForm.ShowDialog()
            ' A completed transaction in the dialog ends this entry. Add mode is turned off before
            ' ClearForm, so later cell entries place no editors.
            If objTaxDetailsForm.blnIsTransaction = True Then
                mblnAddFlag = False
                ClearForm()
            End If
            objTaxDetailsForm.Dispose()
            objTaxDetailsForm = Nothing
        Catch Ex As Exception
            Me.Cursor = Cursors.Default
            txtInformation.Text = Ex.Message
            MsgBox(Ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Copies every grid row that has a product id in column 6 into a new PurchaseGrn table inside
    ''' a new dataset. Rows with an empty column 6, such as the blank entry row, are skipped. Most
    ''' values are copied as text.
    ''' </summary>
    Function AddgrdToDataset(ByVal flxGrn As AxMSFlexGridLib.AxMSFlexGrid) As DataSet
        Dim thisDataSet As New DataSet
        Dim thisDataTable As New DataTable
        Dim UTObj As Utilities.Utilities
        UTObj = New Utilities.Utilities
        Try
            With thisDataTable
                With .Columns
                    .Add("UOM", Type.GetType("System.String"))
                    .Add("INDENT_ID", Type.GetType("System.String"))
                    .Add("PROD_ID", Type.GetType("System.String"))
                    .Add("PROD_CODE", Type.GetType("System.String"))
                    .Add("PROD_NAME", Type.GetType("System.String"))
                    .Add("LOB_NAME", Type.GetType("System.String"))
                    .Add("BATCH_ID", Type.GetType("System.String"))
                    .Add("IN_QTY", Type.GetType("System.String"))
                    .Add("REF_QTY", Type.GetType("System.String"))
                    ' FREE_QTY and DISC_RATE are the only numeric columns, so their grid text must
                    ' convert to Double.
                    .Add("FREE_QTY", Type.GetType("System.Double"))
                    .Add("DISC_RATE", Type.GetType("System.Double"))
                    .Add("NRP", Type.GetType("System.String"))
                    .Add("MRP", Type.GetType("System.String"))
                    .Add("UED", Type.GetType("System.String"))
                    .Add("TRF", Type.GetType("System.String"))
                    .Add("Rate", Type.GetType("System.String"))
                    .Add("RATE1", Type.GetType("System.String"))
                    .Add("RATE2", Type.GetType("System.String"))
                    .Add("RATE3", Type.GetType("System.String"))
                    .Add("RATE4", Type.GetType("System.String"))
                    .Add("RATE5", Type.GetType("System.String"))
                    .Add("RATE6", Type.GetType("System.String"))
                    .Add("RATE7", Type.GetType("System.String"))
                    .Add("RATE8", Type.GetType("System.String"))
                    .Add("RATE9", Type.GetType("System.String"))
                    .Add("MFG_DATE", Type.GetType("System.String"))
                    .Add("EXP_DATE", Type.GetType("System.String"))
                    .Add("BATCH_ITEM", Type.GetType("System.String"))
                    .Add("DOC_ID", Type.GetType("System.String"))
                    .Add("PROD_VAL", Type.GetType("System.String"))
                    .Add("GRA_UNITS", Type.GetType("System.String"))
                    .Add("MFG_NAME", Type.GetType("System.String"))
                    .Add("UCP", Type.GetType("System.String"))
                    .Add("LOB_ID", Type.GetType("System.String"))
                    .Add("IS_BARCODE", Type.GetType("System.String"))
                    .Add("avl_qty", Type.GetType("System.String"))
                    .Add("CARTONS", Type.GetType("System.String"))
                    .Add("LOOSES", Type.GetType("System.String"))
                    .Add("PO_ID", Type.GetType("System.String"))
                    .Add("PO_NO", Type.GetType("System.String"))
                    .Add("StandardID", Type.GetType("System.String"))

                End With
            End With

            With thisDataTable
                .TableName = "PurchaseGrn"
            End With
            Dim strMonth As String
            Dim strDay As String
            thisDataSet.Tables.Add(thisDataTable)
            ' Row 0 is the header, so data starts at row 1; a grid with only the header yields an
            ' empty table.
            For intCtr As Integer = 1 To flxGrn.Rows - 1
                Dim drNewRow As DataRow
                If flxGrn.TextMatrix(intCtr, 6) <> "" Then
                    drNewRow = thisDataSet.Tables("PurchaseGrn").NewRow
                    With flxGrn
                        drNewRow("UOM") = .TextMatrix(intCtr, 1)
                        drNewRow("INDENT_ID") = .TextMatrix(intCtr, 2)
                        drNewRow("PROD_ID") = .TextMatrix(intCtr, 6)
                        drNewRow("PROD_CODE") = .TextMatrix(intCtr, 7)
                        drNewRow("PROD_NAME") = .TextMatrix(intCtr, 8)
                        drNewRow("LOB_NAME") = .TextMatrix(intCtr, 9)
                        drNewRow("BATCH_ID") = .TextMatrix(intCtr, 10)
                        ' IN_QTY takes column 13 (labelled STN Qty) and REF_QTY takes column 14
                        ' (Recd Qty); the Bill Qty column 15 is not copied.
                        drNewRow("IN_QTY") = .TextMatrix(intCtr, 13)
                        drNewRow("REF_QTY") = .TextMatrix(intCtr, 14)
                        ' An empty cell becomes 0, and other text is converted when stored, e.g.
                        ' "2.5" becomes 2.5. Text that is not a number throws and is rethrown
                        ' below as an ApplicationException.
                        drNewRow("FREE_QTY") = IIf(.TextMatrix(intCtr, 16) = "", 0, .TextMatrix(intCtr, 16))
                        drNewRow("DISC_RATE") = IIf(.TextMatrix(intCtr, 17) = "", 0, .TextMatrix(intCtr, 17))
                        drNewRow("NRP") = .TextMatrix(intCtr, 18)
                        drNewRow("MRP") = .TextMatrix(intCtr, 19)
                        drNewRow("UED") = .TextMatrix(intCtr, 20)
                        drNewRow("TRF") = .TextMatrix(intCtr, 21)
                        drNewRow("Rate") = .TextMatrix(intCtr, 22)
                        drNewRow("RATE1") = .TextMatrix(intCtr, 23)
                        drNewRow("RATE2") = .TextMatrix(intCtr, 24)
                        drNewRow("RATE3") = .TextMatrix(intCtr, 25)
                        drNewRow("RATE4") = .TextMatrix(intCtr, 26)
                        drNewRow("RATE5") = .TextMatrix(intCtr, 27)
                        drNewRow("RATE6") = .TextMatrix(intCtr, 28)
                        drNewRow("RATE7") = .TextMatrix(intCtr, 29)
                        drNewRow("RATE8") = .TextMatrix(intCtr, 30)
                        drNewRow("RATE9") = .TextMatrix(intCtr, 31)
                        drNewRow("BATCH_ITEM") = .TextMatrix(intCtr, 32)
                        ' Dates are filled only for batch items marked "Y"; other rows leave
                        ' MFG_DATE and EXP_DATE as DBNull.
                        If drNewRow("BATCH_ITEM") = "Y" Then
                            ' On the SAP-import path the grid holds full dates, which are
                            ' formatted directly. The expiry date first goes through
                            ' returnExpiryDate, and that result is then formatted.
                            If gstrTransferMode <> "T" And UCase(gblnPurchasegrnforSapImport) = "TRUE" Then
                                drNewRow("MFG_DATE") = UTObj.DateInDBFormat(.TextMatrix(intCtr, 11))
                                drNewRow("EXP_DATE") = UTObj.returnExpiryDate(.TextMatrix(intCtr, 12))
                                drNewRow.Item("EXP_DATE") = UTObj.DateInDBFormat(drNewRow.Item("EXP_DATE"))
                            Else


                                ' Outside T mode without SAP import, the grid holds only month and
                                ' year. "01/" is prefixed to give the first of that month, so
                                ' mm/yyyy becomes 01/mm/yyyy, before the same formatting; the
                                ' expiry likewise passes through returnExpiryDate first.
                                If gstrTransferMode <> "T" Then
                                    strDay = "01" & "/" & .TextMatrix(intCtr, 11)
                                    drNewRow("MFG_DATE") = UTObj.DateInDBFormat(strDay)
                                    strMonth = "01" & "/" & .TextMatrix(intCtr, 12)
                                    strMonth = UTObj.returnExpiryDate(strMonth)
                                    drNewRow("EXP_DATE") = UTObj.DateInDBFormat(strMonth)
                                Else
                                    ' T mode treats the cells as full dates, the same as the
                                    ' SAP-import path.
                                    drNewRow("MFG_DATE") = UTObj.DateInDBFormat(.TextMatrix(intCtr, 11))
                                    drNewRow("EXP_DATE") = UTObj.returnExpiryDate(.TextMatrix(intCtr, 12))
                                    drNewRow.Item("EXP_DATE") = UTObj.DateInDBFormat(drNewRow.Item("EXP_DATE"))
                                End If
                            End If
                        End If
                        drNewRow("DOC_ID") = .TextMatrix(intCtr, 33)
                        drNewRow("PROD_VAL") = .TextMatrix(intCtr, 36)
                        drNewRow("GRA_UNITS") = .TextMatrix(intCtr, 37)
                        drNewRow("MFG_NAME") = .TextMatrix(intCtr, 38)
                        drNewRow("UCP") = .TextMatrix(intCtr, 39)
                        ' A blank UCP cell is stored as "N", so this column never carries an empty
                        ' string.
                        If drNewRow("UCP") = "" Then
                            drNewRow("UCP") = "N"
                        End If
                        drNewRow("LOB_ID") = .TextMatrix(intCtr, 40)
                        drNewRow("IS_BARCODE") = .TextMatrix(intCtr, 41)
                        drNewRow("CARTONS") = .TextMatrix(intCtr, 34)
                        drNewRow("LOOSES") = .TextMatrix(intCtr, 35)
                        ' PO_ID comes from column 3 and PO_NO from column 4, the column whose text
                        ' EnterCell looks up in cmbPONo.
                        drNewRow("PO_ID") = .TextMatrix(intCtr, 3)
                        drNewRow("PO_NO") = .TextMatrix(intCtr, 4)
                        drNewRow("StandardID") = .TextMatrix(intCtr, 43)
                    End With
                    thisDataSet.Tables("PurchaseGrn").Rows.Add(drNewRow)
                End If
            Next

            ' The dataset is returned through the function name; clearing the local variable
            ' afterwards does not affect the returned reference.
            AddgrdToDataset = thisDataSet
            thisDataSet = Nothing
        Catch ex As Exception
            ' Any failure, including a bad numeric conversion, is rethrown with the form's type
            ' name and the failing method name, and cmdTaxDetails_Click shows it.
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

End Class
