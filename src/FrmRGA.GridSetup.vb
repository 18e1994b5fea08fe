Imports BusServices
Imports System.Xml

Partial Public Class FrmRGA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lays out all four grids: column count, alignment, header captions and widths for fgDet, then
    ''' the document list, the product help grid and the offer-ratio grid. Widths are in twips, and
    ''' a width of 0 hides a column, so many fgDet columns carry data without being seen. The
    ''' settings fields must be loaded before this call, because they decide which discount, carton
    ''' and batch columns get width.
    ''' </summary>
    Public Sub SetFlxGrid()
        Try
            With fgDet
                .FixedCols = 1

                ' 44 columns gives indices 0 to 43, so every index used below must stay under 44;
                ' column 0 is the fixed column.
                .Cols = 44

                ' Text columns (product, batch, invoice, reason) get one alignment, and the
                ' quantity, price, tax and value columns get another.
                .set_ColAlignment(3, 1)
                .set_ColAlignment(5, 1)
                .set_ColAlignment(7, 1)
                .set_ColAlignment(16, 7)
                .set_ColAlignment(15, 7)
                .set_ColAlignment(18, 7)
                .set_ColAlignment(17, 7)
                .set_ColAlignment(19, 7)
                .set_ColAlignment(20, 7)
                .set_ColAlignment(21, 7)
                .set_ColAlignment(25, 7)
                .set_ColAlignment(28, 1)
                .set_ColAlignment(22, 7)   ''For Cash Disc.
                .set_ColAlignment(23, 7)  ''For Sp Disc.
                ' Disc% column 24 is aligned and captioned only when schemes on legacy invoices
                ' are allowed; otherwise its header stays blank and its width is set to 0 further
                ' down.
                If UCase(gstrAllowSchemeOnRGALegacyInv) = "TRUE" Then
                    .set_ColAlignment(24, 7) 'Disc%'
                End If
                .set_ColAlignment(37, 1)

                Dim objbsMisc As New BusServices.bsMiscelleanous
                .set_TextMatrix(0, 3, "Product Name")
                objbsMisc = Nothing
                .set_TextMatrix(0, 5, "Batch No")
                .set_TextMatrix(0, 7, "Invoice No")
                .set_TextMatrix(0, 8, "Inv.Dt.")
                ' Column 6 has no caption; the later width blocks size it as the narrow invoice
                ' checking column.
                .set_TextMatrix(0, 6, "")
                .set_TextMatrix(0, 16, "Inv Free")
                .set_TextMatrix(0, 14, "Exp Date")
                .set_TextMatrix(0, 15, "Inv Qty")
                .set_TextMatrix(0, 18, "Ret Free")
                .set_TextMatrix(0, 17, "Ret Qty")
                .set_TextMatrix(0, 19, "MRP")
                .set_TextMatrix(0, 20, "Price")
                .set_TextMatrix(0, 21, "Tax%")
                .set_TextMatrix(0, 25, "Value")
                .set_TextMatrix(0, 28, "Reason")
                .set_TextMatrix(0, 22, "Cash%")
                .set_TextMatrix(0, 23, "Sp%")
                If UCase(gstrAllowSchemeOnRGALegacyInv) = "TRUE" Then
                    .set_TextMatrix(0, 24, "Disc%")
                End If
                ' Columns 37 and 40 to 43 get captions but are hidden below, so their headers
                ' exist only to name the data held there.
                .set_TextMatrix(0, 37, "VAT_REIMBURSE")
                .set_TextMatrix(0, 40, "Cgst")
                .set_TextMatrix(0, 41, "Sgst")
                .set_TextMatrix(0, 42, "Igst")
                .set_TextMatrix(0, 43, "Misc Charge")

                ' Widths from here are defaults that the following blocks overwrite. For any
                ' column set in several blocks, the last block reached wins.
                .set_ColWidth(0, 250)

                ' Columns 1, 2, 4, 9 to 13 and 29 to 43 are hidden here, along with 24 until the
                ' scheme setting below; they carry row data without being shown.
                .set_ColWidth(1, 0)
                .set_ColWidth(35, 0)
                .set_ColWidth(2, 0)
                .set_ColWidth(3, 2300)
                .set_ColWidth(16, 670)
                .set_ColWidth(7, 1150)
                .set_ColWidth(15, 650)

                .set_ColWidth(11, 0)
                .set_ColWidth(12, 0)
                .set_ColWidth(13, 0)
                .set_ColWidth(19, 700)
                .set_ColWidth(20, 700)
                .set_ColWidth(28, 1300)

                .set_ColWidth(18, 650)
                .set_ColWidth(17, 650)
                .set_ColWidth(9, 0)
                .set_ColWidth(10, 0)

                .set_ColWidth(34, 0)
                .set_ColWidth(24, 0)
                .set_ColWidth(32, 0)
                .set_ColWidth(30, 0)
                .set_ColWidth(33, 0)
                .set_ColWidth(29, 0)
                .set_ColWidth(31, 0)
                .set_ColWidth(36, 0)
                .set_ColWidth(37, 0)
                .set_ColWidth(38, 0)
                .set_ColWidth(39, 0)
                .set_ColWidth(40, 0)
                .set_ColWidth(41, 0)
                .set_ColWidth(42, 0)
                .set_ColWidth(43, 0)
                .set_ColWidth(4, 0)

                ' Both branches hide carton columns 26 and 27 and set the same widths for columns
                ' 5, 25, 21, 6, 14 and 8. The batch combo branch also widens column 4, narrows Inv
                ' Free and Ret Free to 600, and gives the header row a taller, word-wrapped
                ' height.
                If UCase(gblnIsBatchComboVisible) = "TRUE" Then

                    .set_ColWidth(26, 0)
                    .set_ColWidth(27, 0)

                    .set_ColWidth(5, 1600)
                    .set_ColWidth(25, 800)
                    .set_ColWidth(21, 650)
                    .set_ColWidth(6, 300)
                    .set_ColWidth(14, 1000)
                    .set_ColWidth(8, 1000)
                    .set_ColWidth(4, 300)
                    .set_ColWidth(16, 600)
                    .set_ColWidth(18, 600)
                    .set_RowHeight(0, 400)
                    .WordWrap = True
                Else
                    .set_ColWidth(26, 0)
                    .set_ColWidth(27, 0)

                    .set_ColWidth(5, 1600)
                    .set_ColWidth(25, 800)
                    .set_ColWidth(21, 650)
                    .set_ColWidth(6, 300)
                    .set_ColWidth(14, 1000)
                    .set_ColWidth(8, 1000)
                End If

                ' Runs after the batch block and overwrites columns 5, 25, 21, 6, 14 and 8 in both
                ' branches. For example, with the batch combo on and cartons off, Batch No ends at
                ' 1600 while column 4 stays at 300.
                If UCase(gstrCartonDetailsinRGA) = "TRUE" Then

                    .set_ColWidth(26, 600)
                    .set_ColWidth(27, 600)
                    .set_TextMatrix(0, 26, "PC Ref.No")
                    .set_TextMatrix(0, 27, "No. Of PC")

                    .set_ColWidth(5, 1200)  'Batch No.
                    .set_ColWidth(25, 600) 'Value
                    .set_ColWidth(21, 550) 'Tax
                    .set_ColWidth(6, 200)  'Invoice Checking
                    .set_ColWidth(14, 900) 'Expiry Date
                    .set_ColWidth(8, 900)  'Invoice Date
                    .set_RowHeight(0, 400)
                    .set_ColWidth(16, 600) ' Inv. Free Qty
                    .set_ColWidth(15, 600) ' Inv. Qty
                    .set_ColWidth(18, 600) 'Ret. Free Qty
                    .set_ColWidth(17, 600) 'Ret. Qty
                    .WordWrap = True
                Else
                    .set_ColWidth(26, 0)
                    .set_ColWidth(27, 0)

                    .set_ColWidth(5, 1600)
                    .set_ColWidth(25, 800)
                    .set_ColWidth(21, 650)
                    .set_ColWidth(6, 300)
                    .set_ColWidth(14, 1000)
                    .set_ColWidth(8, 1000)
                End If

                ' Runs after the carton block, so with cash and special discounts on, Batch No
                ' ends at 1450 and Value at 750 whichever carton setting is used. Otherwise the
                ' Cash% and Sp% columns are hidden.
                If UCase(gstrSpCashDiscountInRGA) = "TRUE" Then
                    .set_ColWidth(14, 950)  'Expiry Date
                    .set_ColWidth(8, 1000) 'Invoice Date
                    .set_ColWidth(5, 1450)  'Batch No.-1450
                    .set_ColWidth(23, 450)  'Sp Disc  -470 minimize width
                    .set_ColWidth(22, 475) 'Cash Disc
                    .set_ColWidth(21, 450)  'Tax
                    .set_ColWidth(28, 1100)  'Reason Code/Reason-1500   minimize width
                    .set_ColWidth(25, 750) 'Value
                    '-------------------------------------
                    .set_ColWidth(16, 600) ' Inv Free
                    .set_ColWidth(15, 600) ' Inv Qty
                    .set_ColWidth(18, 600) ' Ret. Free
                    .set_ColWidth(17, 600) ' Ret. Qty
                    .set_ColWidth(14, 950)  'Expiry Date
                    .set_ColWidth(8, 1000) 'Invoice Date
                    '---------------------------------------
                    .set_ColWidth(0, 100)   ''Slno -200
                Else
                    .set_ColWidth(23, 0) 'Sp Disc
                    .set_ColWidth(22, 0) 'Cash Disc
                End If

                ' Two checks on the same setting run in sequence. When it is "TRUE", the second
                ' check leaves Disc% at 475 and hides Sp% (column 23), even if the discount block
                ' gave Sp% 450. When it is not, Disc% stays hidden.
                If UCase(gstrAllowSchemeOnRGALegacyInv) = "TRUE" Then
                    .set_ColWidth(24, 450)
                Else
                    .set_ColWidth(24, 0)
                End If

                If UCase(gstrAllowSchemeOnRGALegacyInv) = "TRUE" Then
                    .set_ColWidth(24, 475)
                    .set_ColWidth(23, 0)
                Else
                    .set_ColWidth(24, 0)
                End If

            End With

            ' Document list, one row per return document. Column 9 holds the account id and is
            ' hidden; column 14 is captioned Status but hidden, so the visible status is column
            ' 17. Columns 21 to 23 keep the grid's default width, since none is set for them.
            With flxList
                .FixedCols = 1

                .Cols = 24

                .set_ColWidth(0, 350)

                .set_ColAlignment(3, 1)
                .set_ColAlignment(4, 1)
                .set_ColAlignment(5, 1)
                .set_ColAlignment(6, 1)
                .set_ColAlignment(7, 1)
                .set_ColAlignment(8, 1)
                .set_ColAlignment(9, 1)
                .set_ColAlignment(10, 1)
                .set_ColAlignment(11, 7)
                .set_ColAlignment(12, 1)

                .set_ColWidth(1, 0)
                .set_ColWidth(2, 0)
                .set_ColWidth(3, 1200)
                .set_ColWidth(4, 1200)
                .set_ColWidth(5, 1200)
                .set_ColWidth(6, 1200)
                .set_ColWidth(7, 1200)
                .set_ColWidth(8, 1200)
                .set_ColWidth(9, 0)
                .set_ColWidth(10, 3500)
                .set_ColWidth(11, 1800)
                .set_ColWidth(12, 1200)
                .set_ColWidth(13, 0)
                .set_ColWidth(14, 0)
                .set_ColWidth(15, 0)
                .set_ColWidth(16, 0)
                .set_ColWidth(17, 1000)
                .set_ColWidth(18, 400)
                .set_ColWidth(19, 0)
                .set_ColWidth(20, 0)

                .set_TextMatrix(0, 3, "RGA No")
                .set_TextMatrix(0, 4, "RGA Date")
                .set_TextMatrix(0, 5, "Ref No")
                .set_TextMatrix(0, 6, "Ref Date")
                .set_TextMatrix(0, 7, "LR No")
                .set_TextMatrix(0, 8, "LR Date")
                .set_TextMatrix(0, 9, "ACC_ID")
                .set_TextMatrix(0, 10, "Name")
                .set_TextMatrix(0, 11, "RGA Value")
                .set_TextMatrix(0, 12, "Remarks")

                .set_TextMatrix(0, 17, "Status")
                .set_TextMatrix(0, 14, "Status")
                .set_TextMatrix(0, 18, "Print")
            End With

            ' Product help grid showing code, name and batches, with column 0 as the fixed column.
            With GrdProdHelp
                .FixedCols = 1

                .Cols = 4

                .set_ColWidth(0, 350)
                .set_ColAlignment(1, 1)
                .set_ColAlignment(2, 1)
                .set_ColAlignment(3, 1)

                .set_ColWidth(1, 1500)
                .set_ColWidth(2, 4500)
                .set_ColWidth(3, 2000)

                .set_TextMatrix(0, 1, "Product Code")
                .set_TextMatrix(0, 2, "Product Name")
                .set_TextMatrix(0, 3, "Batches")
            End With

            ' Offer-ratio grid. Columns 1 to 3 are hidden, so only batches, offer ratio, quantity
            ' plus free value and total are shown.
            With GrdProdRatio
                .FixedCols = 1

                .Cols = 8

                .set_ColWidth(0, 350)
                .set_ColAlignment(1, 1)
                .set_ColAlignment(2, 1)
                .set_ColAlignment(3, 1)
                .set_ColAlignment(4, 1)
                .set_ColAlignment(5, 1)
                .set_ColAlignment(6, 1)
                .set_ColAlignment(7, 1)

                .set_ColWidth(1, 0)
                .set_ColWidth(2, 0)
                .set_ColWidth(3, 0)
                .set_ColWidth(4, 2000)
                .set_ColWidth(5, 2000)
                .set_ColWidth(6, 3000)
                .set_ColWidth(7, 2000)

                .set_TextMatrix(0, 4, "Batches")
                .set_TextMatrix(0, 5, "Offer Ratio")
                .set_TextMatrix(0, 6, "Qty + Free Value")
                .set_TextMatrix(0, 7, "Total")
            End With

        Catch ex As Exception
            ' Shows the error text on the form, then rethrows with the form's type name and the
            ' failing method's name appended, so the caller sees where the error arose. The same
            ' pattern ends each method below except fgDet_EnterCell.
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides the fgDet row editors together, then applies per-setting exceptions. Passing
    ''' True makes them visible subject to the settings; a full-invoice return forces everything
    ''' hidden.
    ''' </summary>
    Private Sub Set_ControlVisible(ByVal BlnValue As Boolean)
        Dim blnTempValue As Boolean

        Try
            ' Set True before every use, so each "BlnValue And blnTempValue" below follows
            ' BlnValue alone.
            blnTempValue = True
            If blnfullInvReturn Then
                BlnValue = False
            End If

            CmbProduct.Visible = BlnValue
            ' The final visibility of txtBatchNumber and cmbBatchNo is settled by the batch-combo
            ' check further down, which overrides this line.
            txtBatchNumber.Visible = BlnValue
            CmbInvoice.Visible = BlnValue
            CmdView.Visible = BlnValue
            cmdBatch.Visible = BlnValue
            TxtInvFree.Visible = BlnValue
            TxtInvQty.Visible = BlnValue
            TxtRetQty.Visible = BlnValue
            ' Ret Free shows only when free quantities may be returned; for example, BlnValue True
            ' with gblnRgaReturnFreeQty False keeps it hidden.
            TxtRetFree.Visible = gblnRgaReturnFreeQty And BlnValue
            TxtMrp.Visible = BlnValue
            TxtPrice.Visible = BlnValue
            TxtTax.Visible = BlnValue
            TxtValue.Visible = BlnValue
            CmbReason.Visible = BlnValue
            If gblnIsBatchComboVisible = "TRUE" Then
                cmbBatchNo.Visible = BlnValue And blnTempValue
                txtBatchNumber.Visible = False
            Else
                txtBatchNumber.Visible = BlnValue And blnTempValue
                cmbBatchNo.Visible = False
            End If
            ' This setting can show only the cash discount box. This method hides txtSpDisc when
            ' the setting is off and never makes it visible.
            If gstrSpCashDiscountInRGA = "TRUE" Then
                txtCashdisc.Visible = BlnValue And blnTempValue
            Else
                txtCashdisc.Visible = False
                txtSpDisc.Visible = False
            End If
            If UCase(gstrCartonDetailsinRGA) = "TRUE" Then
                txtProductCartonNo.Visible = BlnValue And blnTempValue
                txtProductCartonRefNo.Visible = BlnValue And blnTempValue
            Else
                txtProductCartonNo.Visible = False
                txtProductCartonRefNo.Visible = False
            End If

            If gstrDiscPerInRGA = "TRUE" Then
                txtDiscRate.Visible = BlnValue And blnTempValue
            Else
                txtDiscRate.Visible = False
            End If

            ' In EDIT mode with tax editing allowed, the product, invoice, batch and reason
            ' editors and both buttons are hidden after the steps above. The row's other editors
            ' keep the visibility already set.
            If UCase(gstrAllowToEditTaxInRGA) = "TRUE" And _StrMode = "EDIT" Then
                CmbProduct.Visible = False
                CmbInvoice.Visible = False
                CmdView.Visible = False
                cmdBatch.Visible = False
                CmbReason.Visible = False
                txtBatchNumber.Visible = False
            End If

        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when a customer is chosen and its col1 value is not empty. Otherwise it shows a
    ''' message, moves focus to the customer combo and returns False. No selection and a blank col1
    ''' give the same message, so callers cannot tell the two cases apart.
    ''' </summary>
    Private Function Validate_CustName() As Boolean
        Try
            Validate_CustName = True
            ' SelectedItem is checked for Nothing first, because reading col1 with no selection
            ' would raise an error.
            If CmbCustName.SelectedItem IsNot Nothing Then
                If CmbCustName.SelectedItem.col1 = "" Then
                    MsgBox("Customer Cannot Be Blank", MsgBoxStyle.Information, "Message")
                    Validate_CustName = False
                    CmbCustName.Focus()
                    Exit Function
                End If
            Else
                MsgBox("Customer Cannot Be Blank", MsgBoxStyle.Information, "Message")
                Validate_CustName = False
                CmbCustName.Focus()
                Exit Function
            End If

        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' In ADD mode with the header reason-type combo enabled, clicking the lines grid with no
    ''' reason type chosen prompts for one and moves focus to that combo. It only warns; nothing
    ''' else in this handler depends on the result.
    ''' </summary>
    Private Sub fgDet_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fgDet.ClickEvent
        Try
            If _StrMode = "ADD" Then
                If UCase(gstrViewReasonTypeComboOnRGAHeader) = "TRUE" Then
                    If cmbReasonType.Text = "" Then
                        MsgBox("Select Reason Type.", MsgBoxStyle.Information, "Message")
                        cmbReasonType.Focus()
                        Exit Sub
                    End If
                End If

            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Reacts to the user moving to a cell of the lines grid: it repositions and shows the row
    ''' editors, recalculates, then decides which invoice-derived boxes can be edited. When a
    ''' product and batch are present, it builds the invoice lookup file name and, outside EDIT
    ''' mode, reads it. When the product code or batch is blank, it clears the row instead.
    ''' </summary>
    Private Sub fgDet_EnterCell(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fgDet.EnterCell
        Dim intRowTemp As Integer
        Try

            If blnfullInvReturn Then Exit Sub

            ' The row is saved before any helper runs, so the clearing branch below writes to the
            ' row that was entered.
            intRowTemp = fgDet.Row
            ' The whole body runs only when this flag is already True; it is set True again below
            ' and never set False here.
            If blnIsInEnterCell Then
                IntGrdCol = fgDet.Col
                HorizontallyAlignAllControlsOnGrid()
                Set_ControlVisible(True)
                CalcluateValue()
                blnIsInEnterCell = True
                ' Both combos need a selection. If either is empty, only the edit state of the
                ' boxes is decided, from the invoice combo text.
                If Not CmbProduct.SelectedItem Is Nothing And Not CmbInvoice.SelectedItem Is Nothing Then
                    If CmbProduct.SelectedItem.col1 <> "" And Not Trim(txtBatchNumber.Text) = "" Then
                        Dim strXMLFileName_RGA As String
                        Dim strXMLFileName_RGA_XS As String
                        ' The file name is "P" + product col2 + trimmed batch + "RGA", with spaces,
                        ' slashes and colons turned into hyphens so it forms one file name. For example,
                        ' col2 "A12" and batch "B 01/2" give "PA12B-01-2RGA.xml".
                        strXMLFileName_RGA = "P" & CmbProduct.SelectedItem.col2 & Trim(txtBatchNumber.Text) & "RGA" & ".xml"
                        strXMLFileName_RGA_XS = "P" & CmbProduct.SelectedItem.col2 & Trim(txtBatchNumber.Text) & "RGA"

                        strXMLFileName_RGA = Replace(strXMLFileName_RGA, " ", "-")
                        strXMLFileName_RGA_XS = Replace(strXMLFileName_RGA_XS, " ", "-")

                        strXMLFileName_RGA = Replace(strXMLFileName_RGA, "/", "-")
                        strXMLFileName_RGA_XS = Replace(strXMLFileName_RGA_XS, "/", "-")
                        strXMLFileName_RGA = Replace(strXMLFileName_RGA, ":", "-")
                        strXMLFileName_RGA_XS = Replace(strXMLFileName_RGA_XS, ":", "-")

                        ' In EDIT mode the invoice list is not reloaded from the product file
                        ' under the ProductData folder.
                        If _StrMode <> "EDIT" Then
                            ReadRGAInvNo_XMLFile(gstrFilePath_IbisParameter & "ProductData\" & strXMLFileName_RGA)
                        End If
                        blnIsInEnterCell = True
                        HorizontallyAlignControlOnGrid(CmbInvoice, fgDet)
                        ' "Inv" in the invoice combo means the line is not tied to an invoice, so
                        ' invoice quantity, free, return free, MRP, price and tax are all typed
                        ' in. Any other text means an invoice supplies them, so those boxes are
                        ' locked, except price and tax, which follow their settings.
                        If Not CmbInvoice.Text = "Inv" Then
                            TxtInvFree.Enabled = False
                            TxtInvQty.Enabled = False
                            TxtRetFree.Enabled = False
                            TxtMrp.Enabled = False
                            If UCase(RateEditableForRGAWithInvRef) = "TRUE" Then
                                TxtPrice.Enabled = True
                            Else
                                TxtPrice.Enabled = False
                            End If
                            If UCase(gstrAllowToEditTaxInRGA) = "TRUE" Then
                                TxtTax.Enabled = True
                            Else
                                TxtTax.Enabled = False
                            End If
                        Else
                            TxtInvFree.Enabled = True
                            TxtInvQty.Enabled = True
                            TxtRetFree.Enabled = True
                            TxtMrp.Enabled = True
                            TxtPrice.Enabled = True ' first time default should be true because there is not invoice 
                            TxtTax.Enabled = True
                        End If
                    Else
                        ' Reached when a product is selected but its code or the batch is blank.
                        ' The invoice combo is emptied, the row's product, invoice, quantity,
                        ' price, tax, value, reason and VAT reimburse cells are cleared or zeroed,
                        ' and focus returns to the product combo so the user picks again.
                        CmbInvoice.Text = ""
                        CmbInvoice.Items.Clear()
                        fgDet.set_TextMatrix(intRowTemp, 1, "")
                        fgDet.set_TextMatrix(intRowTemp, 3, "")
                        fgDet.set_TextMatrix(intRowTemp, 7, "")
                        fgDet.set_TextMatrix(intRowTemp, 16, 0)
                        fgDet.set_TextMatrix(intRowTemp, 15, 0)
                        fgDet.set_TextMatrix(intRowTemp, 18, 0)
                        fgDet.set_TextMatrix(intRowTemp, 17, 0)
                        fgDet.set_TextMatrix(intRowTemp, 19, 0)
                        fgDet.set_TextMatrix(intRowTemp, 20, 0)
                        fgDet.set_TextMatrix(intRowTemp, 21, 0)
                        fgDet.set_TextMatrix(intRowTemp, 25, 0)
                        fgDet.set_TextMatrix(intRowTemp, 28, "")
                        fgDet.set_TextMatrix(intRowTemp, 37, "")
                        CmbProduct.Focus()
                    End If
                Else
                    ' Same rule as above, applied when the product or invoice has no selection.
                    ' The text is trimmed here, so " Inv " still counts as no invoice.
                    If Not LTrim(RTrim(CmbInvoice.Text)) = "Inv" Then
                        TxtInvFree.Enabled = False
                        TxtInvQty.Enabled = False
                        TxtRetFree.Enabled = False
                        TxtMrp.Enabled = False
                        If UCase(RateEditableForRGAWithInvRef) = "TRUE" Then
                            TxtPrice.Enabled = True
                        Else
                            TxtPrice.Enabled = False
                        End If
                        If UCase(gstrAllowToEditTaxInRGA) = "TRUE" Then
                            TxtTax.Enabled = True
                        Else
                            TxtTax.Enabled = False
                        End If
                    Else
                        TxtInvFree.Enabled = True
                        TxtInvQty.Enabled = True
                        TxtRetFree.Enabled = True
                        TxtMrp.Enabled = True
                        TxtPrice.Enabled = True
                        TxtTax.Enabled = True
                    End If
                End If
                ' Applied last, after Set_ControlVisible, so in EDIT mode without a return request
                ' these editors stay hidden whatever the settings above chose.
                If _StrMode = "EDIT" And blnRGARequest = False Then
                    CmdView.Visible = False
                    CmbInvoice.Visible = False
                    CmbReason.Visible = False
                    CmbProduct.Visible = False
                    txtBatchNumber.Visible = False
                    TxtValue.Visible = False
                End If
            End If
        Catch ex As Exception
            ' Unlike the other methods, this one reports the error in a message box and does not
            ' rethrow, so a failure is not passed on beyond this event.
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
End Class
