Imports System.Data.OleDb
Imports BusServices
Imports BusServices.WsRetGoodAdv
Imports DosPrinting
Imports Utilities.Utilities
Imports Microsoft.Reporting.WinForms
Imports System.Data.SqlClient




Partial Public Class FrmRGA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reverses the displayed advice. It first checks the current month and any existing credit
    ''' note, then validates every detail line for stock and scrap, then asks for confirmation.
    ''' Finally it rebuilds the dataset from the grid, calls DeleteRGA and resets the form. Any
    ''' failure on a line stops the whole reversal before anything is deleted.
    ''' </summary>
    Private Sub cmdRevRGA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRevRGA.Click

        Try
            Dim intMsgBox As Integer
            Dim strStatustag As String = ""
            Dim objUtilities As New Utilities.Utilities()
            Dim bsBatch As bsBatch
            Dim cn_qty As Double
            Dim i As Integer
            Dim loop1 As Integer
            Dim bsRevDC As bsRevDC
            Dim rga As bsRGA
            Dim rgaInvoice As String
            Dim dsbatch As DataSet
            Dim dsrga As DataSet
            Dim objBsRGA As ObjRetGoodAdv
            Me.Cursor = Cursors.AppStarting
            bsRevDC = New bsRevDC
            rga = New bsRGA
            Dim strMsg As String
            bsBatch = New bsBatch
            rgaInvoice = Me.flxList.TextMatrix(flxList.Row, 1)

            ' Passes the login date, the advice date from column 4, characters 9 to 12 of the
            ' advice number and the location. For example, a 16-character number gives its 9th to
            ' 12th characters as the segment.
            If bsRevDC.IsInvCurrentMonth(gStrLoginDate, objUtilities.returnAsDateType(Me.flxList.TextMatrix(flxList.Row, 4)), Mid(Me.flxList.TextMatrix(flxList.Row, 1), 9, 4), gStrLocCode) = False Then
                MsgBox("Invoice Not Of Current Month", MsgBoxStyle.Information, "Message")
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            If UCase(gstrDeleteConvertedRGA) = "FALSE" Then
                ' A non-empty column 13 means a credit note exists for this row, so reversal stops
                ' here.
                If Me.flxList.TextMatrix(flxList.Row, 13) <> "" Then
                    MsgBox("This RGA can't be reversed as Credit Note is already generated against this RGA", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If
            End If
            ' Rows = 1 means header only. With no detail lines nothing is validated and no
            ' confirmation is shown.
            If Me.fgDet.Rows > 1 Then
                dsbatch = New DataSet
                For i = 1 To Me.fgDet.Rows - 1
                    ' Fetches the current batch stock for this line's product and batch. Only the
                    ' first returned row is used.
                    dsbatch = bsBatch.GetBatchesQtyRate(gStrLocCode, Trim(Me.fgDet.TextMatrix(i, 11)), gStrCompCode, Trim(Me.fgDet.TextMatrix(i, 1)), Trim(Me.fgDet.TextMatrix(i, 5)), "N", gStrLocState, False, False)
                    If dsbatch.Tables(0).Rows.Count > 0 Then
                        cn_qty = 0
                        ' A zero or non-numeric avl_qty gives cn_qty 0. Any positive return
                        ' quantity is then blocked for reasons that update stock.
                        cn_qty = IIf(Val(dsbatch.Tables(0).Rows(0).Item("avl_qty")) = 0, 0, dsbatch.Tables(0).Rows(0).Item("avl_qty"))
                        ' Only lines with a return quantity in column 17 are checked. Blank lines
                        ' pass through untouched.
                        If Trim(Me.fgDet.TextMatrix(i, 17)) <> "" Then
                            If adoReasonsRs.Tables(0).Rows.Count > 0 Then
                                ' A reason ID missing from the table matches no row; such a line
                                ' is taken as one that did not update stock and passes unchecked.
                                adoReasonsRs.Tables(0).DefaultView.RowFilter = "source_id='R' AND REASON_ID ='" & Trim(Me.fgDet.TextMatrix(i, 29)) & "'"
                                ' Only stock-updating reasons need the returned goods still on
                                ' hand to undo the return. For example, returned 10 with 6
                                ' available is blocked, while returned 6 with 6 available passes.
                                If adoReasonsRs.Tables(0).DefaultView.Count > 0 AndAlso adoReasonsRs.Tables(0).DefaultView.Item(0).Item("update_stock") = "Y" Then
                                    If Val(Trim(Me.fgDet.TextMatrix(i, 17))) <= cn_qty Then
                                        If Trim(Me.fgDet.TextMatrix(i, 29)) <> "" Then
                                            ' With the flag on, the scrap check covers three
                                            ' reason codes; otherwise it covers two.
                                            If gblnExpiredRGAPrivodor Then
                                                If Trim(Me.fgDet.TextMatrix(i, 29)) = "R000001" Or Trim(Me.fgDet.TextMatrix(i, 29)) = "R000005" Or Trim(Me.fgDet.TextMatrix(i, 29)) = "R000006" Then
                                                    ' IsCheckScrap gets product, batch, reason, the
                                                    ' advice ID held in txtRgaNo.Tag, company and LOB.
                                                    ' True means the batch was already scrapped, so
                                                    ' reversal stops.
                                                    If rga.IsCheckScrap(Trim(Me.fgDet.TextMatrix(i, 1)), Trim(Me.fgDet.TextMatrix(i, 5)), Trim(Me.fgDet.TextMatrix(i, 29)), txtRgaNo.Tag, gStrCompCode, gStrLOBCode) Then
                                                        MsgBox("This RGA can't be reversed as " & vbCrLf & "Product:  " & Trim(Me.fgDet.TextMatrix(i, 3)) & vbCrLf & "BatchNo : " & Trim(Me.fgDet.TextMatrix(i, 5)) & " is already processed for Scrap.", MsgBoxStyle.Information, "Message")
                                                        Exit Sub
                                                    End If
                                                End If
                                            Else

                                                If Trim(Me.fgDet.TextMatrix(i, 29)) = "R000001" Or Trim(Me.fgDet.TextMatrix(i, 29)) = "R000005" Then
                                                    If rga.IsCheckScrap(Trim(Me.fgDet.TextMatrix(i, 1)), Trim(Me.fgDet.TextMatrix(i, 5)), Trim(Me.fgDet.TextMatrix(i, 29)), txtRgaNo.Tag, gStrCompCode, gStrLOBCode) Then
                                                        MsgBox("This RGA can't be reversed as " & vbCrLf & "Product:  " & Trim(Me.fgDet.TextMatrix(i, 3)) & vbCrLf & "BatchNo : " & Trim(Me.fgDet.TextMatrix(i, 5)) & " is already processed for Scrap.", MsgBoxStyle.Information, "Message")
                                                        Exit Sub
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Else
                                        MsgBox("This RGA can't be reversed as Stock is not available for " & vbCrLf & "Product:  " & Trim(Me.fgDet.TextMatrix(i, 3)) & vbCrLf & "BatchNo : " & Trim(Me.fgDet.TextMatrix(i, 5)), MsgBoxStyle.Information, "Message")
                                        Exit Sub
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
                ' Reached only after every line passed. Answering No leaves the advice as it was.
                intMsgBox = MsgBox("RGA No. - " & Me.txtRgaNo.Text & "  will be reversed. " & vbCrLf & "Continue - ?", MsgBoxStyle.YesNo, "Meesage")
                If intMsgBox = MsgBoxResult.Yes Then
                    dsrga = New DataSet
                    strMsg = ""
                    ' GetDataSetRGA shapes dsrga and FillGrdData copies the grid into it. A
                    ' non-empty message from FillGrdData aborts before DeleteRGA is called.
                    GetDataSetRGA(dsrga)
                    strMsg = FillGrdData(dsrga)
                    If strMsg <> "" Then
                        MsgBox(strMsg, MsgBoxStyle.Critical, "Message")
                        Return
                    End If
                    objBsRGA = New ObjRetGoodAdv()
                    objBsRGA = setBsProperties()
                    ' Mid from position 5 drops the first four characters of the displayed advice
                    ' number. An empty return means success; any text is an error that is shown
                    ' without resetting the form.
                    strStatustag = rga.DeleteRGA(txtRgaNo.Tag, Me.TxtStatus.Tag, Mid(Me.txtRgaNo.Text, 5, Len(txtRgaNo.Text)), CmbCustCode.SelectedItem.col2, gStrCompCode, gStrLOBCode, gStrLocCode, dsrga, adoReasonsRs, objBsRGA, gstrCurrency, gstrExchangeRate)
                    If strStatustag <> "" Then
                        MsgBox(strStatustag, MsgBoxStyle.Critical, "Message")
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                    ' Clears the form after a successful reversal.
                    CmdCancel_Click(sender, e)
                Else
                    If loop1 = 7 Then
                        txtRgaNo.Focus()
                        Exit Sub
                    End If
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub
    Private Sub txtCartonRefNo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCartonRefNo.KeyPress

    End Sub

    Private Sub txtCartonNo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCartonNo.KeyPress

    End Sub
    Private Sub txtProductCartonRefNo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtProductCartonRefNo.KeyPress
    End Sub

    Private Sub txtProductCartonNo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtProductCartonNo.KeyPress
    End Sub

    Private Sub txtProductCartonNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProductCartonNo.TextChanged
        ' Copies each keystroke's trimmed, upper-cased value into column 27 of the current detail
        ' row, so the grid always matches the box.
        Me.fgDet.TextMatrix(Me.fgDet.Row, 27) = UCase(Trim(Me.txtProductCartonNo.Text))
    End Sub

    Private Sub txtProductCartonRefNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProductCartonRefNo.TextChanged
        ' Same as above for column 26.
        Me.fgDet.TextMatrix(Me.fgDet.Row, 26) = UCase(Trim(Me.txtProductCartonRefNo.Text))
    End Sub

    ''' <summary>
    ''' Replaces the detail grid with every line of one invoice chosen in frmFullInvoiceRtns. It
    ''' does this by driving the normal entry controls line by line, so each line takes the same
    ''' path as manual entry.
    ''' </summary>
    Private Sub cmdFullInvReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFullInvReturn.Click
        Dim dr As DataRow
        Dim dsFullInv As New DataSet
        Dim li_row As Integer
        Dim objFrmFullInvoice As New frmFullInvoiceRtns
        Try
            If CmbCustCode.SelectedItem Is Nothing Or CmbCustName.SelectedItem Is Nothing Then
                MsgBox("Please Select Customer!!!", MsgBoxStyle.OkOnly)
                Me.CmbCustName.Focus()
                Exit Sub
            End If
            If MsgBox("This will remove existing entries on the grid (if they exist). Do you want to continue?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' Setting Rows to 1 then 2 discards all detail lines and leaves one blank entry
                ' row below the header.
                Me.fgDet.Rows = 1
                Me.fgDet.Rows = 2
                objFrmFullInvoice.mstrCustID = CmbCustCode.SelectedItem.col2
                ' An empty dataset goes in; the dialog's filled dataset is read back after it
                ' closes.
                objFrmFullInvoice.mdstInvoiceDetails = dsFullInv
                objFrmFullInvoice.gstrReasonsForRGAApproval = gstrReasonsForRGAApproval
                objFrmFullInvoice.mblnRGARequest = blnRGARequest
                objFrmFullInvoice.ShowDialog()

                dsFullInv = objFrmFullInvoice.mdstInvoiceDetails

                If objFrmFullInvoice.mblnOkClicked Then
                    li_row = 1
                    ' li_row starts at 1 and is raised before use. For example, three invoice
                    ' lines give grid sizes 2, 3 and 4, with the current row set to 1, 2 and 3 in
                    ' turn.
                    For Each dr In dsFullInv.Tables(0).Rows
                        With Me.fgDet
                            li_row = li_row + 1
                            .Rows = li_row
                            .Row = li_row - 1
                            ' The Focus calls before each assignment follow the order a user would
                            ' take, so the controls' own enter and leave handlers run as they
                            ' would in manual entry.
                            Me.CmbProduct.Focus()
                            CmbProduct.Text = dr("Prod_Name")
                            txtBatchNumber.Focus()
                            txtBatchNumber.Text = dr("BATCH_ID")
                            CmdView.Focus()
                            ' Pressing View loads the chosen product and batch before invoice,
                            ' quantities and reason are filled in.
                            CmdView.PerformClick()

                            CmbInvoice.Focus()
                            ' Invoice number and reason come from the dialog, so they are the same
                            ' for every line.
                            CmbInvoice.Text = objFrmFullInvoice.txtInvoiceNo.Text
                            TxtRetQty.Focus()
                            TxtRetQty.Text = dr("OUT_QTY")
                            TxtRetFree.Text = dr("FREE_QTY")
                            CmbReason.Focus()
                            CmbReason.Text = objFrmFullInvoice.cmbReason.Text

                        End With

                    Next dr

                    blnfullInvReturn = True
                    Set_ControlVisible(False)
                Else
                    ' A cancelled dialog shows the entry controls again, while the grid stays
                    ' cleared.
                    Set_ControlVisible(True)
                End If

            End If
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try

    End Sub

    Private Sub cmdBatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBatch.Click

        Try
            ' The batch list is rebuilt for the product's col3 value only when a product is chosen
            ' and the batch combo setting is on.
            If CmbProduct.SelectedItem IsNot Nothing And UCase(gblnIsBatchComboVisible) = "TRUE" Then
                cmbBatchNo.Items.Clear()
                FillBatch(CmbProduct.SelectedItem.col3)
                cmbBatchNo.Focus()
            End If

        Catch ex As Exception
            Me.txtInformation.Text = "ERROR : " & ex.Message
            ' Wraps the error with the form's type name and the failing method's name before
            ' passing it up.
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Reads every file picked in FrmRGAScan into objScanDoc, keeping the same order as the
    ''' dialog's rows. Closing the dialog without a dataset leaves earlier scans in place.
    ''' </summary>
    Private Sub cmdAttachScanDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAttachScanDoc.Click
        Try
            Dim dsFileName As DataSet
            Dim objFrmRGAScan As FrmRGAScan
            Dim Scandata() As Byte
            Dim i As Integer
            Dim NumBytes As Integer
            Dim fStream As System.IO.FileStream
            dsFileName = New DataSet
            objFrmRGAScan = New FrmRGAScan
            objFrmRGAScan.ShowDialog()
            dsFileName = objFrmRGAScan.dsFileName
            If dsFileName Is Nothing Then
                Exit Sub
            End If
            If dsFileName.Tables(0).Rows.Count > 0 Then
                ReDim objScanDoc(dsFileName.Tables(0).Rows.Count - 1)
                For i = 0 To dsFileName.Tables(0).Rows.Count - 1
                    If dsFileName.Tables(0).Rows(i)("FILE") <> "" Then
                        ' The file path in FILE is opened read-only. The whole length is read in
                        ' one call and the stream is closed before the next file.
                        fStream = New System.IO.FileStream(dsFileName.Tables(0).Rows(i)("FILE"), System.IO.FileMode.Open, System.IO.FileAccess.Read)
                        NumBytes = Convert.ToInt32(fStream.Length)
                        ReDim Scandata(NumBytes - 1)
                        fStream.Read(Scandata, 0, NumBytes)
                        fStream.Close()
                        ' Stores the bytes at the index matching the dataset row.
                        objScanDoc.SetValue(Scandata, i)
                    End If
                Next
            End If

        Catch ex As Exception
            Me.txtInformation.Text = "ERROR : " & ex.Message
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Sub

    Private Sub flxList_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles flxList.KeyPressEvent
        ' Search runs only when the list has data rows. FlexFind adds the typed key to the
        ' criteria label and moves within flxList. The label is hidden again once the criteria
        ' become empty.
        If Me.flxList.Rows > 1 Then
            Me.lblSearch.Visible = True
            Me.lblSearchCriteria.Visible = True
            FlexFind(flxList, Me.lblSearchCriteria, e.keyAscii)
            If Len(lblSearchCriteria.Text) = 0 Then
                Me.lblSearch.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Collects every flxList row marked "Y" in column 18 and hands their advice numbers to
    ''' CreditNoteStrDocId. It then resets the form.
    ''' </summary>
    Private Sub cmdCreditNoteBulk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreditNoteBulk.Click
        Dim StrDoc_id As String
        Dim StrUsr_docno_lst As String

        Dim bsRetGoodAdv As BusServices.WsRetGoodAdv.ObjRetGoodAdv
        bsRetGoodAdv = New BusServices.WsRetGoodAdv.ObjRetGoodAdv
        Dim objBsRGA As BusServices.WsRetGoodAdv.fnaLoginInf
        objBsRGA = New BusServices.WsRetGoodAdv.fnaLoginInf
        Try
            Me.Cursor = Cursors.AppStarting
            For Me.IntRows = 1 To Me.flxList.Rows - 1
                If Me.flxList.TextMatrix(IntRows, 18) = "Y" Then
                    ' Each selected advice adds a leading comma to both lists. For example, rows
                    ' A1 and B2 give ",A1,B2" for StrUsr_docno_lst.
                    StrDoc_id = String.Concat(StrDoc_id, ",", "''" & Me.flxList.TextMatrix(IntRows, 1) & "''")
                    StrUsr_docno_lst = String.Concat(StrUsr_docno_lst, ",", Me.flxList.TextMatrix(IntRows, 1))
                End If
            Next Me.IntRows
            StrDoc_id = Mid(StrDoc_id, 2, Len(StrDoc_id))
            ' Dropping the first character removes the leading comma, so ",A1,B2" becomes "A1,B2".
            ' With nothing selected the list is an empty string.
            StrUsr_docno_lst = Mid(StrUsr_docno_lst, 2, Len(StrUsr_docno_lst))
            StrDoc_id = "'(" & StrDoc_id & ")'"
            ' Runs one credit note for each advice number in the comma list.
            CreditNoteStrDocId(StrUsr_docno_lst)
            bsRetGoodAdv.DocType = "CRNT"
            bsRetGoodAdv.SubDocType = "CN"
            CmdCancel_Click(sender, e)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A failed transaction date check shows its message and raises no credit note. Past it, for
    ''' each advice number it skips advices already converted. Otherwise it loads the advice's
    ''' document data, fills bsRetGoodAdv and the shared pstr values, and opens the billing form
    ''' modally. Advices are handled one at a time in list order, and a message for one does not
    ''' stop the rest.
    ''' </summary>
    Private Function CreditNoteStrDocId(ByVal StrDoc_id As String)
        Try

            Dim objclsbilling As New FrmBilling
            Dim bsRGA As New bsRGA
            Dim StrDoc_id_code() As String
            Dim bsRetGoodAdv As BusServices.WsRetGoodAdv.ObjRetGoodAdv
            Dim WsRetGoodAdv As BusServices.WsRetGoodAdv.WsRetGoodAdv
            WsRetGoodAdv = New BusServices.WsRetGoodAdv.WsRetGoodAdv
            bsRetGoodAdv = New BusServices.WsRetGoodAdv.ObjRetGoodAdv
            Dim pdtTXDate As Date
            Dim objBsRGA As BusServices.WsRetGoodAdv.fnaLoginInf
            Dim strValiDate As String

            Dim objBsOrdEntry As New bsOrderEntry()
            Dim objUtility As New Utilities.Utilities
            objBsRGA = New BusServices.WsRetGoodAdv.fnaLoginInf
            strValiDate = ""
            ' A non-empty date check result stops before any credit note; pdtTXDate, as it stands
            ' after the call, is shown in UI date format beside the message.
            strValiDate = objBsOrdEntry.ValidateTransactDate(gStrCompCode, gStrLocCode, gStrLoginDate, pdtTXDate, gStrLOBCode)
            If strValiDate <> "" Then
                MsgBox(strValiDate & " " & objUtility.DateInUIFormat(pdtTXDate), MsgBoxStyle.Information, "Error Message")
                Me.Cursor = Cursors.Default
                Exit Function
            End If
            ' An empty input gives one empty element, so the loop runs once.
            StrDoc_id_code = Split(StrDoc_id, ",")
            For IntRows = 0 To UBound(StrDoc_id_code)
                Dim RSRGADtl, rsRGADocId As DataSet
                rsRGADocId = New DataSet
                RSRGADtl = New DataSet
                ' Already converted advices only raise a message, and the loop moves on to the
                ' next number.
                If bsRGA.IsRGAConverted(StrDoc_id_code(IntRows)) = True Then
                    MsgBox("This RGA is already converted to Credit Note / RGA FRC", MsgBoxStyle.Critical, "Message")
                Else
                    ' The returned dataset has a "Document" table whose first row supplies tax
                    ' base, user number, account and return value below.
                    rsRGADocId = WsRetGoodAdv.RGAStrDocId(StrDoc_id_code(IntRows))
                    If rsRGADocId.Tables(0).Rows.Count > 0 Then
                        GetGridRGADataSet(RSRGADtl)
                        ' AddRgaDataToDataSet merges the document rows into the grid-shaped
                        ' dataset, and setBsRGAProperties builds the object from the result.
                        RSRGADtl = AddRgaDataToDataSet(RSRGADtl, rsRGADocId)
                        bsRetGoodAdv = setBsRGAProperties(RSRGADtl, StrDoc_id_code(IntRows))
                        objBsRGA = setLoginProperties()
                        bsRetGoodAdv.DocType = "CRNT"
                        bsRetGoodAdv.SubDocType = "CN"
                        gstrBillingElementsFor = "RGA"

                        ' These shared values describe the advice currently being converted. They
                        ' are set again before each billing dialog.
                        pstrDocID = StrDoc_id_code(IntRows)
                        pstrBillBase = rsRGADocId.Tables("Document").Rows(0).Item("TAX_BASE")
                        pstrDocNo = rsRGADocId.Tables("Document").Rows(0).Item("USER_DOC_NO")
                        pstrDocType = "CRNT"
                        pstrACC = rsRGADocId.Tables("Document").Rows(0).Item("ACC_ID")
                        pstrACC_ID = rsRGADocId.Tables("Document").Rows(0).Item("ACC_ID")
                        pstrDocDesc = rsRGADocId.Tables("Document").Rows(0).Item("ACC_NAME")
                        With bsRetGoodAdv
                            .StrPklCustID = rsRGADocId.Tables("Document").Rows(0).Item("ACC_ID")
                            .StrPklID = StrDoc_id_code(IntRows)
                            .StrPklCustBillBase = rsRGADocId.Tables("Document").Rows(0).Item("TAX_BASE")
                            .strPklCustName = rsRGADocId.Tables("Document").Rows(0).Item("ACC_NAME")
                            .StrPklLOBID = Mid(StrDoc_id_code(IntRows), 9, 4)
                            .CONST_DOCTYPE_CN_Price_Overcharged = "CRNT"
                            .TRANSTYPE = "CRNT"
                            .SUBTRANSTYPE = "CN"
                            .DocType = pstrDocType
                            .TotalAmt = Val(rsRGADocId.Tables("Document").Rows(0).Item("RGA_FRC_VALUE"))
                            .gstrLocState = gStrLocState
                        End With

                        ' A return value of zero or less raises no credit note. For example,
                        ' RGA_FRC_VALUE "0.00" shows the message and moves to the next advice.
                        If Val(Trim(rsRGADocId.Tables("Document").Rows(0).Item("RGA_FRC_VALUE"))) <= 0 Then
                            MsgBox("Can't raise Credit Note for zero value return...", MsgBoxStyle.Information, "Message")
                            Me.Cursor = Cursors.Default
                        Else
                            ' The same FrmBilling instance is shown again for every advice in the
                            ' list.
                            objclsbilling.ShowDialog()
                        End If
                    End If
                End If
                ' Both datasets are released at the end of each pass and recreated at the top of
                ' the next.
                rsRGADocId = Nothing
                RSRGADtl = Nothing
            Next
            bsRetGoodAdv = Nothing
            objBsRGA = Nothing
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function
End Class
