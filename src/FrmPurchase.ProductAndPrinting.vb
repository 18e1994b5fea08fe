Option Strict Off
Option Explicit On

Partial Public Class FrmPurchase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Exports the grid of the visible tab. The details tab sends grdGrn, with the reference number
    ''' added to the file name and title; any other tab sends the grdFind list. A non-empty string
    ''' returned by CreateExcelFile is shown as the error.
    ''' </summary>
    Private Sub CmdPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdPrint.Click
        Try
            Dim oUtilities As New Utilities.Utilities
            Dim strMsg As String = ""
            Me.Cursor = Cursors.AppStarting
            If tbGrn.SelectedTab.Name = tbDetails.Name Then
                strMsg = oUtilities.CreateExcelFile(CType(Me.grdGrn, Object), gstrFilePath_IbisParameter, Me.Text & Trim(txtRefNo.Text), "GRN Details : STN No : - " & Trim(txtRefNo.Text), gstrISCompanyName)
            Else
                strMsg = oUtilities.CreateExcelFile(CType(Me.grdFind, Object), gstrFilePath_IbisParameter, Me.Text, "GRN List : ", gstrISCompanyName)
            End If
            If strMsg <> "" Then
                MsgBox(strMsg, MsgBoxStyle.Critical, "Message")
            End If
            oUtilities = Nothing
            ' The cursor is reset on both the normal path and the error path, so a failed export
            ' does not leave the busy cursor showing.
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Copies the selected product into the current grdGrn row, then looks up its UOM, UCP and
    ''' batch flag in ProductGRN.xml. Depending on the batch settings it refills cmbBatch or sets
    ''' the balance quantity. With no selection, it clears the quantity boxes and the row's product
    ''' and batch columns.
    ''' </summary>
    Private Sub cmbProduct_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProduct.Validated
        Try
            Dim strProdUCP As String
            Dim strProdUOM As String
            Dim strBatchItem As String
            Dim oUtilities As New Utilities.Utilities
            If cmbProduct.SelectedItem Is Nothing = False Then
                ' Column 8 receives col1 here and again below; col3 goes to 6 and col2 to 7.
                grdGrn.set_TextMatrix(grdGrn.Row, 8, CStr(cmbProduct.SelectedItem.col1))
                grdGrn.set_TextMatrix(grdGrn.Row, 6, CStr(cmbProduct.SelectedItem.col3))
                grdGrn.set_TextMatrix(grdGrn.Row, 7, CStr(cmbProduct.SelectedItem.col2))
                grdGrn.set_TextMatrix(grdGrn.Row, 8, CStr(cmbProduct.SelectedItem.col1))
                ' Reads the source row at SelectedIndex, so the combo's index must line up with
                ' SourceDataTable's row order.
                grdGrn.set_TextMatrix(grdGrn.Row, 9, CStr(Me.cmbProduct.SourceDataTable.Rows(Me.cmbProduct.SelectedIndex).Item("LOB_NAME")))
                grdGrn.set_TextMatrix(grdGrn.Row, 45, CStr(Me.cmbProduct.SourceDataTable.Rows(Me.cmbProduct.SelectedIndex).Item("CONV_FACTOR")))
                Dim oXMLDs As New System.Xml.XmlDataDocument
                Dim ds As New DataSet
                ' The file is read again on every validation, and only its first table is used.
                ds.ReadXml(gstrFilePath_IbisParameter & "ProductGRN.xml")
                Dim GRNSTK As String

                If UCase(gstrBatchesFromPO) = "TRUE" Then
                    ' Outside a FREE PO, the row must match both product and batch on the
                    ' concatenated key. For example, product "P01" with col5 "B7" matches the text
                    ' "P01B7".
                    If Me.cmbPONo.SelectedItem.col1 <> "FREE" Then
                        ' Condition changed where next product uses previous supply
                        ds.Tables(0).DefaultView.RowFilter = "PROD_ID+BATCH_ID = '" & Me.cmbProduct.SelectedItem.col3 + Me.cmbProduct.SelectedItem.col5 & "'"
                    Else
                        ds.Tables(0).DefaultView.RowFilter = "PROD_ID = '" & Me.cmbProduct.SelectedItem.col3 & "'"

                    End If
                Else
                    ds.Tables(0).DefaultView.RowFilter = "PROD_ID = '" & Me.cmbProduct.SelectedItem.col3 & "'"
                End If

                ' Takes the first row of the filtered view, so at least one row must match; an
                ' empty view throws, and the error is shown by the Catch below.
                strProdUCP = CStr(ds.Tables(0).DefaultView(0).Item("UCP"))
                strProdUOM = CStr(ds.Tables(0).DefaultView(0).Item("UOM"))
                strBatchItem = CStr(ds.Tables(0).DefaultView(0).Item("BATCH_ITEM"))

                grdGrn.set_TextMatrix(grdGrn.Row, 1, Trim(CStr(strProdUOM)))
                grdGrn.set_TextMatrix(grdGrn.Row, 39, Trim(CStr(strProdUCP)))
                grdGrn.set_TextMatrix(grdGrn.Row, 32, strBatchItem)

                ' The batch list is rebuilt only when batches come from the PO and the transfer
                ' mode is "P"; in every other case the balance quantity is set instead.
                If UCase(gstrBatchesFromPO) = "TRUE" _
                    And gstrTransferMode = "P" Then
                    '' Added Later To Get The Prev Supply Batch Pending Qty
                    If Me.cmbPONo.SelectedItem.col1 = "FREE" Then
                        ' For a FREE PO, batches come from the batch service rather than the XML.
                        ' The call passes "%" for the batch, presumably to match all batches, and
                        ' the UCP just read.
                        Dim ws As New BusServices.WsBatch.WsBatch
                        Dim ds2 As New DataSet
                        ds2 = ws.GetBatchesQtyRate(ModGlobal.gStrLocCode, Me.cmbProduct.SelectedItem.col4, ModGlobal.gStrCompCode, Me.cmbProduct.SelectedItem.col3, "%", strProdUCP, ModGlobal.gStrLocState, False, False)
                        ' With no rows returned, cmbBatch is refilled empty, so it keeps nothing
                        ' from the previous product.
                        If ds2.Tables.Count > 0 Then
                            Dim fields(2) As String
                            fields(0) = "BATCH_ID"
                            fields(1) = "BATCH_ID"
                            fields(2) = "PROD_ID"
                            oUtilities.Fill_IBISCombo(Me.cmbBatch, ds2, fields)

                        End If
                    Else
                        Dim fields(2) As String
                        fields(0) = "BATCH_ID"
                        fields(1) = "StandardId"
                        fields(2) = "PROD_ID"
                        ' Fills cmbBatch only with the ProductGRN.xml rows that passed the
                        ' product-and-batch filter above.
                        oUtilities.Fill_IBISCombo(Me.cmbBatch, ds.Tables(0).DefaultView.ToTable, fields)
                    End If
                Else
                    If UCase(gstrPONoInGRN) = "TRUE" _
                                   And gstrTransferMode = "P" Then
                        ' Uses BalanceQty from the same first filtered row.
                        GRNSTK = CStr(ds.Tables(0).DefaultView(0).Item("BalanceQty"))
                        grdGrn.set_TextMatrix(grdGrn.Row, 5, GRNSTK)
                    Else
                        grdGrn.set_TextMatrix(grdGrn.Row, 5, "0")
                    End If
                End If

                ' A batch flag of "N" means the product has no batches. In that case the batch
                ' becomes "NA", the batch box is hidden and the rate is filled at once. Otherwise
                ' focus moves to the batch box so the batch can be entered before the rate.
                If grdGrn.get_TextMatrix(grdGrn.Row, 32) = "N" Then
                    grdGrn.set_TextMatrix(grdGrn.Row, 10, "NA")
                    txtBatchId.Visible = False
                    FillRate(grdGrn.get_TextMatrix(grdGrn.Row, 10))
                Else
                    txtBatchId.Focus()
                End If
                ds = Nothing
            Else
                ' With no product selected, the typed quantities and the row's product, batch and
                ' related columns are wiped, so stale values are not kept on the row.
                txtDcQty.Clear()
                txtRecQty.Clear()
                txtFreeQty.Clear()
                With grdGrn
                    .set_TextMatrix(.Row, 13, "")
                    .set_TextMatrix(.Row, 14, "")
                    .set_TextMatrix(.Row, 16, "")
                    .set_TextMatrix(.Row, 36, "")
                    .set_TextMatrix(.Row, 10, "")
                    .set_TextMatrix(.Row, 22, "")
                    .set_TextMatrix(.Row, 19, "")
                    .set_TextMatrix(.Row, 9, "")
                    .set_TextMatrix(.Row, 8, "")
                    .set_TextMatrix(.Row, 6, "")
                    .set_TextMatrix(.Row, 7, "")

                End With
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub cmbSource_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSource.GotFocus
        txtInformation.Text = "Select Source"
    End Sub

    ''' <summary>
    ''' Builds the receipt-number list and a date range, picks a command number from gDocType and a
    ''' layout class from gstrPrintingCompCode, then calls that class's PrintDocument.
    ''' </summary>
    Private Sub CmdDosPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDosPrint.Click
        If MsgBox("Do You Wish To Dos Print..", MsgBoxStyle.YesNo, "Message") = MsgBoxResult.Yes Then
            Dim i As Integer
            Dim strDocId As String
            Dim strGatePassNo As String
            Dim blnFindList As Boolean
            Dim vFindPrint As Object
            Dim strCommand As String

            If tbGrn.SelectedTab Is tbFind Then
                ' Row 0 is the header, so the scan starts at 1.
                For i = 1 To grdFind.Rows - 1
                    If grdFind.get_TextMatrix(i, 8) = "Y" Then
                        ' Each receipt is wrapped in doubled single quotes. For example, receipts
                        ' G1 and G2 give ",''G1'',''G2''" here and "G1,G2" in strGatePassNo once
                        ' the leading comma is removed.
                        strDocId = strDocId & ",''" & grdFind.get_TextMatrix(i, 2) & "''"
                        strGatePassNo = strGatePassNo & "," & grdFind.get_TextMatrix(i, 2) & ""
                    End If
                Next
                ' Mid from position 2 drops the leading comma. With no rows marked, both strings
                ' stay empty and strDocId becomes "'()'".
                strDocId = Mid(strDocId, 2, Len(strDocId))
                strGatePassNo = Mid(strGatePassNo, 2, Len(strGatePassNo))
                ' The result for G1 and G2 is "'(''G1'',''G2'')'".
                strDocId = "'(" & strDocId & ")'"
                blnFindList = True
            Else
                ' On the details tab only the open receipt, kept in txtGrnNo.Tag, is printed.
                strDocId = "'(''" & txtGrnNo.Tag & "'')'"
                strGatePassNo = txtGrnNo.Tag
                blnFindList = False

            End If
            ' A single receipt prints with both range dates set to its own receipt date; a list
            ' print keeps the dates the user chose.
            If blnFindList = False Then
                dtpFromDate.Value = dtpGrnDate.Value
                dtpToDate.Value = dtpGrnDate.Value
            End If
            If gDocType = "PGRN" Then
                strCommand = CStr(627)
            ElseIf gDocType = "TGRN" Then
                strCommand = CStr(628)
            ElseIf gDocType = "FGRN" Then
                strCommand = CStr(629)
            End If

            ' vFindPrint is typed Object, so PrintDocument is resolved at run time, which Option
            ' Strict Off allows. Several codes share one layout class.
            If gstrPrintingCompCode = "WNPL" Then
                vFindPrint = New DosPrinting.bsGRNPrint
            ElseIf gstrPrintingCompCode = "ELDP" Then
                vFindPrint = New DosPrinting.bsGrnElder
            ElseIf gstrPrintingCompCode = "ZENP" Then
                vFindPrint = New DosPrinting.bsGRNZen
            ElseIf gstrPrintingCompCode = "NORNEREN" Then
                vFindPrint = New DosPrinting.bsGRNNorneren
            ElseIf gstrPrintingCompCode = "TBLT" Then
                vFindPrint = New DosPrinting.bsGRNTablet
            ElseIf gstrPrintingCompCode = "TBHP" Then
                vFindPrint = New DosPrinting.bsGRNTablet
            ElseIf gstrPrintingCompCode = "HEXN" Then
                vFindPrint = New DosPrinting.bsGRNHexagon
            ElseIf gstrPrintingCompCode = "CHFL" Then
                vFindPrint = New DosPrinting.bsGRNMicroMivivioDalravo
            ElseIf gstrPrintingCompCode = "MASH" Then
                vFindPrint = New DosPrinting.bsGRNMicroMivivioDalravo
            ElseIf gstrPrintingCompCode = "GLEN" Then
                vFindPrint = New DosPrinting.bsGRNFentafen
            ElseIf gstrPrintingCompCode = "ADGL" Then
                vFindPrint = New DosPrinting.bsGRNAdd
            ElseIf gstrPrintingCompCode = "BSVL" Then
                vFindPrint = New DosPrinting.bsGRNbsv
            ElseIf gstrPrintingCompCode = "BESN" Then
                vFindPrint = New DosPrinting.bsGRNAlmerix
            ElseIf gstrPrintingCompCode = "SDMN" Then
                vFindPrint = New DosPrinting.bsGRNSted
            ElseIf gstrPrintingCompCode = "MDMR" Then
                vFindPrint = New DosPrinting.bsGRNGarvoro
            ElseIf gstrPrintingCompCode = "MOLE" Then
                vFindPrint = New DosPrinting.bsGRNZenririx
            ElseIf gstrPrintingCompCode = "VSCN" Then
                vFindPrint = New DosPrinting.bsGRNGarvefen
            ElseIf gstrPrintingCompCode = "ELAN" Then
                vFindPrint = New DosPrinting.bsGRNElan
            ElseIf gstrPrintingCompCode = "EMNX" Then
                vFindPrint = New DosPrinting.bsGRNDorrilio
            ElseIf gstrPrintingCompCode = "SLPL" Then
                vFindPrint = New DosPrinting.bsGRNNorbenia
            Else
                vFindPrint = New DosPrinting.bsGRNPrint
            End If
            ' Only the HEXN and MASH layouts get the from and to dates as two extra arguments,
            ' formatted MM/dd/yyyy; all others get the shorter argument list.
            If gstrPrintingCompCode = "HEXN" Then
                vFindPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strDocId, 66, strCommand, "B", "D", "Dos Print Doc", "SndRptGrnDocument", gstrFilePath_IbisParameter, strGatePassNo, Format(Me.dtpFromDate.Value, "MM/dd/yyyy"), Format(Me.dtpToDate.Value, "MM/dd/yyyy"))
            ElseIf gstrPrintingCompCode = "MASH" Then
                vFindPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strDocId, 66, strCommand, "B", "D", "Dos Print Doc", "SndRptGrnDocument", gstrFilePath_IbisParameter, strGatePassNo, Format(Me.dtpFromDate.Value, "MM/dd/yyyy"), Format(Me.dtpToDate.Value, "MM/dd/yyyy"))
            Else
                vFindPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strDocId, 66, strCommand, "B", "D", "Dos Print Doc", "SndRptGrnDocument", gstrFilePath_IbisParameter, strGatePassNo)
            End If
            vFindPrint = Nothing
        End If

    End Sub

    Private Sub grdGrn_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdGrn.Enter

    End Sub

End Class
