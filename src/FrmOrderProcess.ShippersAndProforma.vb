Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System.String
Imports DosPrinting
Imports BusServices
Imports BusServices.CLS
Imports BusServices.LISTING
Partial Public Class FrmOrderProcess
    Inherits System.Windows.Forms.Form

    Private Sub ChkPrintAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPrintAll.CheckedChanged
        Dim i As Integer

        ' Row 0 is the header, so only data rows are marked or unmarked. Column 34 is addressed by
        ' literal index, not through Col.
        For i = 1 To FgrInvoice.Rows - 1
            If ChkPrintAll.Checked = True Then
                FgrInvoice.TextMatrix(i, 34) = "Y"
            Else
                FgrInvoice.TextMatrix(i, 34) = ""
            End If
        Next

    End Sub
    Private Sub TxtRoadPermit_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRoadPermit.TextChanged

        ' Every keystroke is copied at once into column 21 of whichever invoice row is current, so
        ' the box must sit on that row while it is edited.
        FgrInvoice.TextMatrix(FgrInvoice.Row, 21) = TxtRoadPermit.Text

    End Sub
    Private Sub cmbRoadPermit_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRoadPermit.SelectedIndexChanged
        ' Same target column as the free-text permit box; only one of the two is placed on the
        ' grid, depending on gstrRoadPermitFromMaster.
        FgrInvoice.TextMatrix(FgrInvoice.Row, 21) = cmbRoadPermit.Text
    End Sub
    Private Sub CmdSaveTextFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSaveTextFile.Click
        Dim strPath As String
        Dim i As Integer
        Dim strInvoiceNo As String
        Dim Value As String
        Dim strMessage As String
        Dim objInvoicePrint As bsInvoicePrint
        Dim objProformaInvoice As bsSTNPCS
        Try
            If MsgBox("Do You Wish To Save in the Text File ", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Message") = MsgBoxResult.Yes Then
                Me.Cursor = Cursors.AppStarting
                For i = 1 To FgrInvoice.Rows - 1
                    If Me.FgrInvoice.TextMatrix(i, Col.ChkTag) = "Y" Then
                        ' Builds two lists from the checked rows. For DocIds A1 and B2 this gives
                        ' ",''A1'',''B2''" here and ",A1,B2" in Value.
                        strInvoiceNo = strInvoiceNo & ",''" & Me.FgrInvoice.TextMatrix(i, Col.DocId) & "''"
                        Value = Value & "," & Me.FgrInvoice.TextMatrix(i, Col.DocId) & ""
                    End If
                Next
                If Strings.Trim(strInvoiceNo) = "" Then MsgBox("No " & IIf(TranType = "INV", "Invoice", "STN") & " Selected For Print", MsgBoxStyle.Information, "Message") : Exit Sub
                ' Mid from position 2 drops the leading comma. For an empty list this line is
                ' never reached, because of the check above.
                strInvoiceNo = Mid(strInvoiceNo, 2, Len(strInvoiceNo))
                Value = Mid(Value, 2, Len(Value))
                ' Completes the quoted form, e.g. "'(''A1'',''B2'')'". Value stays the plain
                ' "A1,B2".
                strInvoiceNo = "'(" & strInvoiceNo & ")'"
                SaveDailog.Filter = "(*.txt)|*.txt|All files (*.*)|*.*"
                SaveDailog.ShowDialog()
                strPath = SaveDailog.FileName
                ' If the path is empty nothing is printed, yet the message below still runs and
                ' shows an empty strMessage.
                If strPath <> "" Then
                    ' Plain invoices go through bsInvoicePrint. STNs and invoices whose sub-type
                    ' contains "G" go through bsSTNPCS. Any other TranType prints nothing.
                    If TranType = "INV" And gstrSubTranType.Contains("G") = False Then
                        objInvoicePrint = New bsInvoicePrint
                        strMessage = objInvoicePrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strInvoiceNo, 66, 602, "B", "D", "SndRptInvoiceDocument", gstrFilePath_IbisParameter, Value, BlnValue, strPath)
                        objInvoicePrint = Nothing

                    ElseIf TranType = "STN" Or (TranType = "INV" And gstrSubTranType.Contains("G")) Then
                        objProformaInvoice = New bsSTNPCS
                        strMessage = objProformaInvoice.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strInvoiceNo, 66, 603, "B", "D", "SndRptProformaInvoiceDocument", gstrFilePath_IbisParameter, Value, strPath)
                        objProformaInvoice = Nothing
                    End If
                End If
            Else
                Exit Sub
            End If
            MsgBox(strMessage, MsgBoxStyle.Information, "Message")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    Private Sub VerticallyAlignAllControlsonGrid()
        ' Column positions are taken from the grid's current layout, so the pass is skipped until
        ' the form is marked loaded.
        If mblnIsLoaded = False Then Exit Sub
        mblnAligningControlsOnGrid = True
        Try

            VerticallyAlignControlOnGrid(FgrInvoice, Col.LrNo, TxtLrNo)
            VerticallyAlignControlOnGrid(FgrInvoice, Col.LrDate, DtpLr)

            VerticallyAlignControlOnGrid(FgrInvoice, Col.Shipper, TxtShiper)
            VerticallyAlignControlOnGrid(FgrInvoice, Col.Transport, CmbTransport)
            VerticallyAlignControlOnGrid(FgrInvoice, Col.Freight, TxtFreight)
            ' Non-STN documents without "G" in the sub-type get the cash discount box. The others
            ' get a road permit control, text or combo as chosen by gstrRoadPermitFromMaster, plus
            ' the vehicle number box.
            If TranType <> "STN" And gstrSubTranType.Contains("G") = False Then
                VerticallyAlignControlOnGrid(FgrInvoice, Col.CashDiscount, TxtCashDisc)
            Else
                If UCase(gstrRoadPermitFromMaster) = "FALSE" Then
                    VerticallyAlignControlOnGrid(FgrInvoice, Col.RoadPermitNo, TxtRoadPermit)
                    VerticallyAlignControlOnGrid(FgrInvoice, Col.Vehicle_No, TxtVehicleNo)
                Else
                    VerticallyAlignControlOnGrid(FgrInvoice, Col.RoadPermitNo, cmbRoadPermit)
                    VerticallyAlignControlOnGrid(FgrInvoice, Col.Vehicle_No, TxtVehicleNo)
                End If
            End If

            ' These three are placed for every document type. The product grid's shipper box is
            ' placed here too, so one pass covers both grids.
            VerticallyAlignControlOnGrid(FgrInvoice, Col.CashDiscountPer, txtCashDiscPer)
            VerticallyAlignControlOnGrid(FgrInvoice, Col.CSTDiscount, txtCSTDiscount)
            VerticallyAlignControlOnGrid(GrdProductDetails, PCol.Shippers, TxtShippers)
        Catch ex As Exception
            ' Rewraps the error with the form's type name and the failing method, which callers
            ' show in a message box.
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
        ' Reached only when no exception escapes, so a failed pass leaves the flag set.
        mblnAligningControlsOnGrid = False
    End Sub
    Private Sub GrdProductDetails_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrdProductDetails.EnterCell
        ' Row 0 is the product grid's header and never takes the shipper box.
        If GrdProductDetails.Row = 0 Then Exit Sub
        Try
            If mblnEnterCellProd = True Then
                HorizontallyAlignControlOnGrid(TxtShippers, GrdProductDetails)
                TxtShippers.Visible = True
                mblnEnterCellProd = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub
    Private Sub TxtShippers_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtShippers.TextChanged
        ' Val keeps only the leading number, so "12abc" is stored as 12 and "abc" as 0. The target
        ' is column 13 by literal index.
        GrdProductDetails.TextMatrix(GrdProductDetails.Row, 13) = Val(TxtShippers.Text)
    End Sub
    Private Function CreateDataSet() As System.Data.DataSet
        Dim dsTemp As System.Data.DataSet
        Dim DTable2 As DataTable
        Dim dr As DataRow
        Dim CRow As Integer
        Try
            dsTemp = New System.Data.DataSet
            ' A single table named "Details" with five string columns. Each defaults to "" so
            ' unset fields are never DBNull.
            DTable2 = dsTemp.Tables.Add("Details")

            With DTable2.Columns
                .Add("doc_id", Type.GetType("System.String"))
                .Item("doc_id").DefaultValue = ""
                .Add("prod_id", Type.GetType("System.String"))
                .Item("prod_id").DefaultValue = ""
                .Add("BatchNo", Type.GetType("System.String"))
                .Item("BatchNo").DefaultValue = ""
                .Add("ShipperNo", Type.GetType("System.String"))
                .Item("shipperno").DefaultValue = ""
                .Add("Freight", Type.GetType("System.String"))
                .Item("Freight").DefaultValue = ""
            End With

            ' One DataRow per product grid row, skipping header row 0. An empty grid yields an
            ' empty table.
            For CRow = 1 To GrdProductDetails.Rows - 1
                dr = dsTemp.Tables(0).NewRow
                ' DataTable column lookup ignores case when names are unique, so "PROD_ID" and
                ' "DOC_ID" resolve to the columns added as "prod_id" and "doc_id".
                dr("PROD_ID") = GrdProductDetails.TextMatrix(CRow, PCol.ProdID)
                dr("DOC_ID") = GrdProductDetails.TextMatrix(CRow, PCol.DocID)
                ' BatchNo is filled from the grid's SageID column.
                dr("BatchNo") = GrdProductDetails.TextMatrix(CRow, PCol.SageID)
                dr("ShipperNo") = GrdProductDetails.TextMatrix(CRow, PCol.Shippers)
                ' The same document-level freight goes on every row. Val turns "250.5" into 250.5
                ' and non-numeric text into 0, then stores it as a string.
                dr("Freight") = Val(Me.txtDocFreight.Text)
                dsTemp.Tables(0).Rows.Add(dr)
            Next
            CreateDataSet = dsTemp
            DTable2 = Nothing
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    Private Sub CmdSaveClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSaveClose.Click

        Dim objOrderProcess As bsOrderProcess
        Dim DSInvdetails As System.Data.DataSet
        Dim temp As String
        Try
            If MsgBox("Do You Wish To Save The Shippers Details", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Message") = MsgBoxResult.Yes Then
                objOrderProcess = New bsOrderProcess
                DSInvdetails = New DataSet
                DSInvdetails = CreateDataSet()
                ' UpdateShippers reports through its return value: an empty string means success
                ' and any other text is shown as the error.
                temp = objOrderProcess.UpdateShippers(DSInvdetails)

                If temp <> "" Then
                    MsgBox(temp, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Message")
                Else
                    MsgBox("Shippers Data Saved Successfully.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                End If
                DSInvdetails = Nothing
                objOrderProcess = Nothing
            End If
            ' Runs whether or not the user chose to save: the invoice tab is restored and the
            ' product tab removed.
            tabOrderProcess.TabPages.Add(tpInvoice)
            tabOrderProcess.SelectedTab = tpInvoice
            tabOrderProcess.TabPages.Remove(tpProduct)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    Private Sub TxtShippers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtShippers.KeyDown
        Try
            If e.KeyValue = 110 Then
                TxtShippers.Text = TxtShippers.Text
            End If
            If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
                ' Enter or Down on the last row does nothing more, since TextChanged has already
                ' copied the value into the grid.
                If GrdProductDetails.Rows - 1 = GrdProductDetails.Row Then
                    Exit Sub
                Else
                    ' The typed value is written back only for rows that carry a product ID. The
                    ' cursor then moves down and the box is repositioned either way.
                    If Strings.Trim(GrdProductDetails.TextMatrix(GrdProductDetails.Row, PCol.ProdID)) <> "" Then
                        TxtShippers.BringToFront()
                        TxtShippers.Visible = True
                        ' This path writes the raw text to literal column 13, while the Up path
                        ' below writes to PCol.Shippers and TextChanged stores the Val result.
                        GrdProductDetails.TextMatrix(GrdProductDetails.Row, 13) = TxtShippers.Text
                    End If
                    GrdProductDetails.Row = GrdProductDetails.Row + 1
                    HorizontallyAlignControlOnGrid(TxtShippers, GrdProductDetails)
                End If
            ElseIf e.KeyCode = Keys.Up Then
                ' Row 1 is the first data row, so Up stops there rather than moving onto the
                ' header.
                If GrdProductDetails.Row = 1 Then
                    Exit Sub
                Else
                    If Strings.Trim(GrdProductDetails.TextMatrix(GrdProductDetails.Row, PCol.ProdID)) <> "" Then
                        TxtShippers.BringToFront()
                        TxtShippers.Visible = True
                        GrdProductDetails.TextMatrix(GrdProductDetails.Row, PCol.Shippers) = Me.TxtShippers.Text

                    End If
                    GrdProductDetails.Row = GrdProductDetails.Row - 1
                    HorizontallyAlignControlOnGrid(TxtShippers, GrdProductDetails)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    Private Sub CmdProformaInvoice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdProformaInvoice.Click
        Dim lstrInvoice As String
        Dim objOrderProcess As New bsOrderProcess
        Dim lstrCheckIfProformaInvoice As String
        Dim i As Integer

        For i = 1 To FgrInvoice.Rows - 1
            ' Each checked row is checked by its InvoiceNo, while printing uses DocId. Only the
            ' exact string "False" rejects a row. The first rejection stops the check and keeps
            ' the choice panel hidden.
            If Me.FgrInvoice.TextMatrix(i, Col.ChkTag) = "Y" Then
                lstrInvoice = ""
                lstrInvoice = Me.FgrInvoice.TextMatrix(i, Col.InvoiceNo)
                lstrCheckIfProformaInvoice = objOrderProcess.CheckIfProformaInvoice(lstrInvoice)

                If lstrCheckIfProformaInvoice = "False" Then
                    MsgBox("Selected Document is not a proforma Invoice", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If

            End If
        Next
        ' Also shown when no row is checked; PrintProformaInvoice then reports that nothing is
        ' selected.
        GrpProformaInv.Visible = True
    End Sub
    Private Sub CmdPrInvCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPrInvCancel.Click
        GrpProformaInv.Visible = False
        ' Clearing both options means an OK click without a new choice takes the hide-and-exit
        ' branch.
        optPrintProformaInv.Checked = False
        optSaveProformaInv.Checked = False
    End Sub
    Private Sub cmdPrInvOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrInvOk.Click
        Dim strPath As String
        Try
            Me.Cursor = Cursors.AppStarting
            ' PrintProformaInvoice catches and reports its own errors, so this Catch sees only
            ' failures from the dialog or the UI steps here.
            If optPrintProformaInv.Checked = True Then
                PrintProformaInvoice()
            ElseIf optSaveProformaInv.Checked = True Then
                'open save file dialog box
                SaveDailog.Filter = "(*.txt)|*.txt|All files (*.*)|*.*"
                SaveDailog.ShowDialog()
                strPath = SaveDailog.FileName
                ' The chosen path is passed as the target file; the print option uses the default
                ' "" instead.
                PrintProformaInvoice(strPath)
                Me.Cursor = Cursors.AppStarting
            Else
                GrpProformaInv.Visible = False
                Exit Sub
            End If
            GrpProformaInv.Visible = False
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    Private Sub PrintProformaInvoice(Optional ByVal strFilename As String = "")
        Dim i As Integer
        Dim objprintProformaInvoice As bsProformaInv
        Dim strMessage As String
        Dim strInvoiceNo As String
        Dim Value As String

        Try
            ' Builds the same doubled-quote and plain DocId lists as the text-file save, from the
            ' checked rows.
            For i = 1 To FgrInvoice.Rows - 1
                If Me.FgrInvoice.TextMatrix(i, Col.ChkTag) = "Y" Then
                    strInvoiceNo = strInvoiceNo & ",''" & Me.FgrInvoice.TextMatrix(i, Col.DocId) & "''"
                    Value = Value & "," & Me.FgrInvoice.TextMatrix(i, Col.DocId) & ""
                End If
            Next

            If Strings.Trim(strInvoiceNo) = "" Then MsgBox("No " & IIf(TranType = "INV", "Invoice", "STN") & " Selected ", MsgBoxStyle.Information, "Message") : Exit Sub
            strInvoiceNo = Mid(strInvoiceNo, 2, Len(strInvoiceNo))
            Value = Mid(Value, 2, Len(Value))
            strInvoiceNo = "'(" & strInvoiceNo & ")'"
            ' Only STNs are printed here. For any other TranType the lists are built but nothing
            ' is printed, and an empty message is shown.
            If TranType = "STN" Then
                objprintProformaInvoice = New bsProformaInv
                ' The company name is set on the object before PrintDocument is called.
                objprintProformaInvoice.StrCompanyName = gstrISCompanyName
                strMessage = objprintProformaInvoice.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strInvoiceNo, 58, 652, "B", "D", "SndRptProformaInvoiceDocument", gstrFilePath_IbisParameter, Value, strFilename)
                objprintProformaInvoice = Nothing
            End If
            MsgBox(strMessage, MsgBoxStyle.Information, "Message")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    Private Sub CmbTransport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbTransport.KeyDown
        ' KeyDown fires before the key changes the text, so this copies the transporter as it
        ' stood before the keystroke. Without a matched item the cell and the selection are
        ' cleared.
        If CmbTransport.Text <> "" And IsNothing(CmbTransport.SelectedItem) = False Then
            FgrInvoice.TextMatrix(FgrInvoice.Row, 13) = CmbTransport.Text
        Else
            FgrInvoice.TextMatrix(FgrInvoice.Row, 13) = ""
            CmbTransport.SelectedIndex = -1
        End If
    End Sub
    Private Sub CmbTransport_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbTransport.Validated
        If IsNothing(CmbTransport.SelectedItem) = False And CmbTransport.Text <> "" Then
            FgrInvoice.TextMatrix(FgrInvoice.Row, 13) = CmbTransport.Text
            ' On validation the name goes to column 13 and the selected item's col2 to column 14.
            ' Free text that matches no item clears both cells.
            FgrInvoice.TextMatrix(FgrInvoice.Row, 14) = CmbTransport.SelectedItem.col2
        Else
            FgrInvoice.TextMatrix(FgrInvoice.Row, 13) = ""
            FgrInvoice.TextMatrix(FgrInvoice.Row, 14) = ""
            CmbTransport.SelectedIndex = -1
        End If
    End Sub
    Private Sub FgrInvoice_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles FgrInvoice.Resize
        Try
            If mblnIsLoaded = False Then Exit Sub
            ' Rows > 1 means at least one data row under the header. The alignment errors rethrown
            ' as ApplicationException surface here as a message box.
            If FgrInvoice.Rows > 1 Then
                Call VerticallyAlignAllControlsonGrid()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    Private Sub VerticallyAlignControlOnGrid(ByVal flx As AxMSFlexGridLib.AxMSFlexGrid, _
    ByVal EnumValue As Integer, ByVal cntl As Object)

        Try
            ' A column index beyond the grid's last column is ignored, so controls for columns the
            ' grid lacks are left where they are.
            If EnumValue > flx.Cols - 1 Then Exit Sub
            ' The control's Tag records the grid column it covers.
            cntl.Tag = EnumValue
            ' The grid measures in twips and the control in pixels, at 15 twips per pixel. A
            ' 1515-twip column gives (1515 - 15) / 15 = 100 pixels.
            cntl.Width = (flx.ColWidth(EnumValue) - 15) / 15
            ' Same conversion for the column's offset. ColPos 3015 places the control 1 + flx.Left
            ' + 200 pixels from the form edge.
            cntl.Left = 1 + flx.Left + (flx.ColPos(EnumValue) - 15) / 15
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    Private Sub HorizontallyAlignAllControlsOnGrid()
        Try
            With FgrInvoice
                HorizontallyAlignControlOnGrid(Me.TxtLrNo, FgrInvoice)
                HorizontallyAlignControlOnGrid(Me.DtpLr, FgrInvoice)
                HorizontallyAlignControlOnGrid(Me.TxtShiper, FgrInvoice)
                HorizontallyAlignControlOnGrid(Me.CmbTransport, FgrInvoice)
                ' This three-way split mirrors the vertical pass, but sub-type "RT" is matched
                ' exactly and gets no discount controls, while "G" is matched anywhere in the
                ' sub-type.
                If TranType = "STN" Or (TranType = "INV" And gstrSubTranType.Contains("G")) Then
                    If UCase(gstrRoadPermitFromMaster) = "FALSE" Then
                        HorizontallyAlignControlOnGrid(Me.TxtRoadPermit, FgrInvoice)
                    Else
                        HorizontallyAlignControlOnGrid(Me.cmbRoadPermit, FgrInvoice)
                    End If

                    HorizontallyAlignControlOnGrid(Me.TxtVehicleNo, FgrInvoice)
                ElseIf TranType = "INV" And gstrSubTranType = "RT" Then
                    '--DIO fields are not shown for this invoice type
                Else
                    HorizontallyAlignControlOnGrid(Me.TxtCashDisc, FgrInvoice)
                    HorizontallyAlignControlOnGrid(Me.txtCashDiscPer, FgrInvoice)
                    HorizontallyAlignControlOnGrid(Me.txtCSTDiscount, FgrInvoice)
                End If
                ' Freight is aligned for every document type, after the type-specific controls.
                HorizontallyAlignControlOnGrid(Me.TxtFreight, FgrInvoice)
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
End Class
