Imports BusServices
Imports System.Data.SqlClient
Imports System.io
Imports System.Xml
Imports Microsoft.Office.Interop
Imports System.Drawing.Printing

Imports Microsoft.Reporting.WinForms

Partial Public Class FrmCRDE
    Inherits System.Windows.Forms.Form

#Region "PrivateSubs"
    'Non- Contiguous Fill
    Public Sub FillFgr(ByVal dstInvDetails As DataSet)
        ''Maintain Transaction History
        Dim objCD As New BusServices.bsCDMiscelleanous
        Dim objUtilitues As New Utilities.Utilities

        'For Spprice
        Dim dblSpPrice As Double
        Dim objSpPrice As New WSCDMiscelleanous.WSCDMiscelleanous
        Dim SPDocId As String

        Try
            Dim drI As DataRow
            Dim blnAllow As Boolean
            ' SPDocId stays empty when no doctor is selected, but the special-price lookup further
            ' down runs only when CmbDoctors.Text is non-empty.
            If IsNothing(CmbDoctors.SelectedItem) Then
                SPDocId = ""
            Else
                SPDocId = CmbDoctors.SelectedValue
            End If
            ' The grid is reset to one fixed row plus one blank data row. Each accepted invoice
            ' line fills the current row and then appends a new blank row, so the grid always ends
            ' with one empty trailing row.
            flxCNDN.Rows = 2
            flxCNDN.MergeCol(6) = True
            ' The three difference columns are added to the incoming table so the per-line
            ' differences can be written back to each DataRow and saved to the XML file at the
            ' end. Columns.Add throws on a duplicate name, so the same dataset cannot be passed in
            ' twice.
            dstInvDetails.Tables(0).Columns.Add("PriceDiff", Type.GetType("System.Double"))
            dstInvDetails.Tables(0).Columns.Add("SalesTaxDiff", Type.GetType("System.Double"))
            dstInvDetails.Tables(0).Columns.Add("DiscRateDiff", Type.GetType("System.Double"))

            'Sorting In DataTable
            If Not gstrCDReasonType = "D000004" Then
                dstInvDetails.Tables(0).DefaultView.Sort = "DocID,DocDate,ProdName"
            Else
                dstInvDetails.Tables(0).DefaultView.Sort = "DocID,DocDate"
            End If
            '--check the condition
            For Each drI In dstInvDetails.Tables(0).Select("", dstInvDetails.Tables(0).DefaultView.Sort)
                ' The special price is reset for every line. When the lookup is skipped, it stays
                ' 0 and grid column 21 is left blank.
                dblSpPrice = 0
                ' The D000004 reason (the date-range message below) takes the overdue-interest
                ' path in the Else branch. Every other reason uses the product-line path.
                If Not gstrCDReasonType = "D000004" Then
                    ' Lines are accepted by default, so reasons with no filter case, such as
                    ' C000005 and C000017, put every line in the grid.
                    blnAllow = True
                    Select Case gstrCDReasonType
                        Case "C000002"
                            ' For a price reason with a non-zero amount, a line is kept only when
                            ' its price is strictly above the entered amount. For example, price
                            ' 100 with amount 92.5 is kept, while price 92.5 or 90 is dropped.
                            If ((drI("DOCID") <> "") Or (Val(drI("Qty")) > 0) Or (Val(drI("PRICE")) > 0)) Then
                                If (txtAmount.Text <> "") And (Val(txtAmount.Text) <> 0) Then
                                    If ((Val(Val(drI("PRICE")) - Val(txtAmount.Text)) = 0) Or (Val(drI("PRICE"))) < Val(txtAmount.Text)) Then
                                        blnAllow = False
                                    Else
                                        blnAllow = True
                                    End If
                                End If
                            End If
                        Case "C000003"
                            ' A line with no positive tax in STax, CGST, SGST or IGST is dropped.
                            ' Otherwise, because of the ElseIf chain, only the first positive tax
                            ' in that order is compared with the amount. The line is dropped when
                            ' that tax minus the amount rounds to 0 or less. For example, CGST 9
                            ' and amount 5 gives 4, so the line is kept; amount 9 gives 0, so it
                            ' is dropped.
                            If (Val(drI("STax")) <= 0) And (Val(drI("CGST")) <= 0) And (Val(drI("SGST")) <= 0) And (Val(drI("IGST")) <= 0) Then
                                blnAllow = False
                            ElseIf ((Val(drI("STax")) > 0) AndAlso (Math.Round((Val(drI("STax")) - Val(If(Not Trim(txtAmount.Text) = "", CDbl(txtAmount.Text), 0))), 2) <= 0)) Then
                                blnAllow = False
                            ElseIf ((Val(drI("CGST")) > 0) AndAlso (Math.Round((Val(drI("CGST")) - Val(If(Not Trim(txtAmount.Text) = "", CDbl(txtAmount.Text), 0))), 2) <= 0)) Then
                                blnAllow = False
                            ElseIf ((Val(drI("SGST")) > 0) AndAlso (Math.Round((Val(drI("SGST")) - Val(If(Not Trim(txtAmount.Text) = "", CDbl(txtAmount.Text), 0))), 2) <= 0)) Then
                                blnAllow = False
                            ElseIf ((Val(drI("IGST")) > 0) AndAlso (Math.Round((Val(drI("IGST")) - Val(If(Not Trim(txtAmount.Text) = "", CDbl(txtAmount.Text), 0))), 2) <= 0)) Then
                                blnAllow = False
                            End If
                        Case "C000005"
                        Case "D000002"
                            ' A blank amount leaves the line accepted. Otherwise CInt(True) is -1
                            ' in VB, so the test passes only when the amount exceeds the price.
                            ' For example, amount 110 against price 100 is kept, and amount 100 is
                            ' not.
                            If Not txtAmount.Text.Trim() = "" Then
                                If CInt(Val(txtAmount.Text) > Val(drI("Price"))) < 0 Then
                                    blnAllow = True
                                Else
                                    blnAllow = False
                                End If
                            End If
                        Case "D000003"
                            ' Unlike the credit tax case, a blank amount rejects every line, and
                            ' only STax is compared: the line is kept only when the amount is
                            ' greater than STax.
                            If Not txtAmount.Text.Trim() = "" Then
                                If Val(txtAmount.Text) - Val(drI("STax")) <= 0 Then
                                    blnAllow = False
                                End If
                            Else
                                blnAllow = False
                            End If
                    End Select
                    If blnAllow Then
                        With flxCNDN
                            ' The displayed document number is the prefix built from the location,
                            ' LOB and company codes followed by the row's DocNo. Grid column 3
                            ' keeps the raw DocID.
                            .TextMatrix(.Row, 1) = objCD.ConcatinateToDocNo(gStrLocCode, gStrLOBCode, gStrCompCode) & drI("DocNo")
                            .TextMatrix(.Row, 3) = drI("DocID")
                            .TextMatrix(.Row, 4) = CDate(drI("DocDate")).ToString("dd/MM/yyyy")
                            .TextMatrix(.Row, 5) = drI("AccId")
                            .TextMatrix(.Row, 6) = drI("AccName")
                            .TextMatrix(.Row, 7) = drI("ProdID")
                            .TextMatrix(.Row, 9) = drI("ProdName")
                            .TextMatrix(.Row, 10) = drI("Batch")
                            .TextMatrix(.Row, 11) = Val(drI("Qty"))
                            .TextMatrix(.Row, 12) = Val(drI("FreeQty"))
                            .TextMatrix(.Row, 16) = Val(drI("Price"))
                            .TextMatrix(.Row, 17) = drI("MRP")
                            .TextMatrix(.Row, 25) = drI("ProductValue")
                            .TextMatrix(.Row, 27) = Val(drI("STax"))
                            .TextMatrix(.Row, 32) = drI("Octroi")

                            .TextMatrix(.Row, 34) = drI("DiscPrice")
                            .TextMatrix(.Row, 36) = drI("DiscRate")
                            .TextMatrix(.Row, 8) = drI("UCP")
                            .TextMatrix(.Row, 18) = drI("UED")
                            .TextMatrix(.Row, 23) = drI("STCK_MARGIN")
                            .TextMatrix(.Row, 19) = drI("PTD")

                            ' Difference columns are filled only when an amount was entered. With
                            ' a blank amount, column 26 and the other difference cells keep
                            ' whatever the row already held.
                            If Not txtAmount.Text = "" Then
                                Select Case gstrCDReasonType
                                    Case "C000002", "D000002"
                                        ' gblnCN sets the sign of the price difference. A credit
                                        ' note uses price minus amount, and a debit note uses
                                        ' amount minus price, both rounded to 2 places. For
                                        ' example, price 100 with amount 92.5 gives 7.5 as a
                                        ' credit, and amount 110 gives 10 as a debit.
                                        If gblnCN Then
                                            .TextMatrix(.Row, 26) = Math.Round((drI("Price") - Val(If(Not Trim(txtAmount.Text) = "", CDbl(txtAmount.Text), 0))), 2)
                                        Else
                                            .TextMatrix(.Row, 26) = _
                                                Math.Round((Val(If(Not Trim(txtAmount.Text) = "", CDbl(txtAmount.Text), 0)) - drI("Price")), 2)
                                        End If

                                        ' The difference is read back from the grid cell, so the
                                        ' DataRow, and therefore the saved XML, holds exactly the
                                        ' rounded value shown in the grid.
                                        drI("PriceDiff") = flxCNDN.TextMatrix(flxCNDN.Row, 26)
                                        .TextMatrix(.Row, 31) = 0
                                        .TextMatrix(.Row, 33) = 0
                                        .TextMatrix(.Row, 35) = 0
                                        .TextMatrix(.Row, 37) = 0
                                        .TextMatrix(.Row, 53) = drI("DISC_PER")
                                        .TextMatrix(.Row, 28) = drI("CGST")
                                        .TextMatrix(.Row, 29) = drI("SGST")
                                        .TextMatrix(.Row, 30) = drI("IGST")
                                    ' For tax reasons, the amount itself becomes the tax
                                    ' difference in column 31, not tax minus amount. The price and
                                    ' discount cells are zeroed, but the row's CGST, SGST and IGST
                                    ' stay visible.
                                    Case "C000003", "D000003"
                                        If gblnCN Then
                                            .TextMatrix(.Row, 31) = (Math.Round((Val(If(Not Trim(txtAmount.Text) = "", CDbl(txtAmount.Text), 0))), 2))
                                        Else
                                            .TextMatrix(.Row, 31) = Math.Round(Val(Trim(txtAmount.Text)), 2)
                                        End If
                                        drI("SalesTaxDiff") = flxCNDN.TextMatrix(flxCNDN.Row, 31)
                                        .TextMatrix(.Row, 26) = 0
                                        .TextMatrix(.Row, 33) = 0
                                        .TextMatrix(.Row, 35) = 0
                                        .TextMatrix(.Row, 37) = 0
                                        .TextMatrix(.Row, 53) = 0
                                        .TextMatrix(.Row, 28) = drI("CGST")
                                        .TextMatrix(.Row, 29) = drI("SGST")
                                        .TextMatrix(.Row, 30) = drI("IGST")
                                        .TextMatrix(.Row, 57) = 0
                                        drI("PriceDiff") = 0
                                    ' For C000005, the entered amount is recorded as the
                                    ' discount-rate difference. Every other difference and all
                                    ' three GST columns are zeroed, so only column 37 carries a
                                    ' value.
                                    Case "C000005"
                                        .TextMatrix(.Row, 37) = Val(txtAmount.Text)
                                        drI("DiscRateDiff") = flxCNDN.TextMatrix(flxCNDN.Row, 37)
                                        .TextMatrix(.Row, 26) = 0
                                        .TextMatrix(.Row, 31) = 0
                                        .TextMatrix(.Row, 33) = 0
                                        .TextMatrix(.Row, 35) = 0
                                        .TextMatrix(.Row, 53) = 0
                                        .TextMatrix(.Row, 28) = 0
                                        .TextMatrix(.Row, 29) = 0
                                        .TextMatrix(.Row, 30) = 0
                                        .TextMatrix(.Row, 57) = 0
                                End Select
                            End If

                            'Add Code For spPrice
                            If gstrCDReasonType = "C000017" Then
                                If Not CmbDoctors.Text = "" Then
                                    ' The selected reference number is passed to the lookup only
                                    ' when the reference number is mandatory. Otherwise an empty
                                    ' reference is sent.
                                    If gblnIsRefNoMandatoryForSPPriceandPDCN Then
                                        dblSpPrice = objSpPrice.getSpPrice(drI("AccId"), SPDocId, drI("ProdID"), cmbRefNo.SelectedValue)
                                    Else
                                        dblSpPrice = objSpPrice.getSpPrice(drI("AccId"), SPDocId, drI("ProdID"), "")
                                    End If
                                End If
                                .TextMatrix(.Row, 15) = Val(drI("Qty"))
                                .TextMatrix(.Row, 26) = ""
                                .TextMatrix(.Row, 31) = 0
                                .TextMatrix(.Row, 33) = 0
                                .TextMatrix(.Row, 35) = 0
                                .TextMatrix(.Row, 13) = ""
                                .TextMatrix(.Row, 22) = ""
                                ' A zero or negative result from the lookup is treated as no
                                ' special price, and the cell is left blank.
                                If dblSpPrice > 0 Then
                                    .TextMatrix(.Row, 21) = Val(dblSpPrice)
                                Else
                                    .TextMatrix(.Row, 21) = ""
                                End If
                                .TextMatrix(.Row, 20) = ""
                                drI("PriceDiff") = 0
                            End If
                            ' Moving to the newly appended row means the next accepted line
                            ' overwrites that blank row instead of the one just filled.
                            .Rows = .Rows + 1
                            .Row = .Rows - 1
                        End With
                    End If
                Else
                    ' Overdue lines are accepted only when they have a non-empty DocID and a
                    ' positive interest rate. Nothing else from the reason filter above applies
                    ' here.
                    If Not (IsDBNull(drI("DocID")) OrElse drI("DocID") = "") And drI("InterestRate") > 0 Then
                        With flxCNDN

                            .TextMatrix(.Row, 1) = objCD.ConcatinateToDocNo(gStrLocCode, gStrLOBCode, gStrCompCode) & drI("DocNo")
                            .TextMatrix(.Row, 3) = drI("DocID")
                            .TextMatrix(.Row, 4) = objUtilitues.DateInUIFormat(drI("DocDate"))
                            .TextMatrix(.Row, 5) = drI("AccId")
                            .TextMatrix(.Row, 6) = drI("AccName")
                            .TextMatrix(.Row, 46) = drI("InterestRate")
                            .TextMatrix(.Row, 39) = Val(drI("InvAmt"))
                            .TextMatrix(.Row, 38) = CDate(drI("InvDuedate")).ToString("dd/MM/yyyy")
                            .TextMatrix(.Row, 40) = IIf(IsDBNull(drI("CHQ_NO")), "-", drI("CHQ_NO"))
                            ' The global flag picks the base for the interest calculation in
                            ' column 44: the receipt amount or the overdue amount. Column 43
                            ' always shows the receipt amount.
                            If gblnDebitNoteInterestOnReceiptAmt Then
                                .TextMatrix(.Row, 44) = Val(drI("ReceiptAmt"))
                            Else
                                .TextMatrix(.Row, 44) = Val(drI("OverDueAmt"))
                            End If
                            .TextMatrix(.Row, 45) = drI("OverDueDays")
                            ' Nullable fields become an empty string or "-" so the grid never
                            ' receives DBNull. ReceiptDate is written only when present, so its
                            ' cell otherwise keeps its previous text.
                            .TextMatrix(.Row, 48) = IIf(IsDBNull(drI("ODStartDate")), "", objUtilitues.DateInUIFormat(drI("ODStartDate")))
                            .TextMatrix(.Row, 42) = IIf(IsDBNull(drI("CDType")), "", drI("CDType"))
                            .TextMatrix(.Row, 43) = drI("ReceiptAmt")
                            If Not IsDBNull(drI("ReceiptDate")) Then
                                .TextMatrix(.Row, 41) = CDate(drI("ReceiptDate")).ToString("dd/MM/yyyy")
                            End If

                            .TextMatrix(.Row, 50) = drI("IntDBAmt")
                            .TextMatrix(.Row, 58) = IIf(IsDBNull(drI("ReceiptID")), "", drI("ReceiptID"))
                            .TextMatrix(.Row, 59) = drI("TAX_BASE")


                            ' Following the CGST/SGST/IGST column layout used above, TAX_BASE "O"
                            ' puts the whole dblGSTper into the IGST column. Any other value
                            ' splits it equally between CGST and SGST; for example, 18 gives 9 and
                            ' 9.
                            If drI("TAX_BASE") = "O" Then
                                .TextMatrix(.Row, 30) = dblGSTper
                                .TextMatrix(.Row, 28) = 0
                                .TextMatrix(.Row, 29) = 0
                            Else
                                .TextMatrix(.Row, 30) = 0
                                .TextMatrix(.Row, 28) = dblGSTper / 2
                                .TextMatrix(.Row, 29) = dblGSTper / 2
                            End If
                        End With
                        flxCNDN.Rows = flxCNDN.Rows + 1
                        flxCNDN.Row = flxCNDN.Rows - 1
                    End If
                End If
            Next
            ' Rows of 2 or fewer means no line was accepted, because every accepted line adds a
            ' row. For example, three accepted lines leave 5 rows. In this case the message
            ' matches the reason, and the sub exits before any XML is written.
            If flxCNDN.Rows <= 2 Then
                Me.Cursor = Cursors.Arrow
                Select Case gstrCDReasonType
                    Case "C000002", "D000002"
                        MessageBox.Show("Invoices not available for the specified Price.", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    Case "C000003", "D000003"
                        MessageBox.Show("Invoices not available for the specified Tax.", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    Case "C000005"
                        MessageBox.Show("Invoices not available for the specified Customer.", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    Case "D000004"
                        MsgBox("Invoices not available within the specified Date Range.", MsgBoxStyle.Information, "Message")
                        Exit Sub
                    Case Else
                        MsgBox("Invoices not available for the specified Customer.", MsgBoxStyle.Information, "Message")
                        Exit Sub
                End Select
            End If
            ' The file name is appended straight to the configured path with no separator, so that
            ' path value must already end with one.
            Dim strFilePath As String = gstrFilePath_IbisParameter
            If File.Exists(strFilePath & "CNDNGrd") Then
                File.Delete(strFilePath & "CNDNGrd")
            End If
            'Write recordset to XML file.
            dstInvDetails.Tables(0).WriteXml(strFilePath & "CNDNGrd.xml")
        Catch ex As Exception
            ' Any failure is rethrown with the original message plus the form's type name and the
            ' failing method's name. The original exception is not attached as an inner exception,
            ' so its stack trace is lost.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Sub
#End Region

End Class
