#Region "Imports"
Imports BusServices
#End Region
Partial Public Class FrmArap
    Inherits System.Windows.Forms.Form
#Region "Variables And Constants"

#Region "Public Variables"
#End Region

#Region "Private Variables"
#End Region

#End Region

#Region "User Defined Methods"

#Region "PaintRows"
    ''' <summary>
    ''' Paints a block of cells white with blue text. Rows run inclusive from fromrow to torow, but
    ''' columns stop at tocol - 1, so fromcol 1 and tocol 5 paints columns 1 to 4. fg is late-bound,
    ''' so any grid exposing row, col and the cell colour properties works.
    ''' </summary>
    Private Sub PaintFgRows(ByVal fg As Object, ByVal fromrow As Long, ByVal torow As Long, ByVal fromcol As Long, ByVal tocol As Long)
        Try
            Dim curRow, curCol As Integer
            ' CellBackColor and CellForeColor act on the current cell, so the loop has to move the
            ' selection; the starting cell is saved first so it can be put back.
            curRow = fg.row
            curCol = fg.col
            fg.BackColor = Color.White
            Dim r, c As Long
            For r = fromrow To torow
                For c = fromcol To tocol - 1
                    fg.row = r
                    fg.col = c
                    fg.CellBackColor = Color.White
                    fg.CellForeColor = Color.Blue
                Next
            Next
            ' Restoring the cursor means painting leaves the user's position in the grid
            ' unchanged.
            fg.row = curRow
            fg.col = curCol
        Catch ex As Exception
            ' The rethrown text is the original message, a new line, then the form type name and
            ' the failing method name, so a caller's message box shows where the error happened.
            Throw New ApplicationException(ex.Message & ControlChars.NewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
#End Region

#Region "ShowArapDetails"
    ''' <summary>
    ''' Loads the ARAP documents for AccountId, the view transact and sequence IDs, the call source,
    ''' and the company and location codes through bsARAP. It writes each document's amounts,
    ''' balances and Dr/Cr markers into flxArap by the column layout noted on the grid field. The
    ''' debit and credit branches mirror each other, with the opposite-side ARAP amount acting as
    ''' the adjusted amount.
    ''' </summary>
    Private Sub ShowArapDetails()
        Try
            Dim objBusArap As New bsARAP        'Object Variable Created for BusArap Class in BusServices Dll
            Dim dstARAP As New DataSet              'Dataset to hold ARAP Data
            dstARAP = objBusArap.ViewArapDocuments(AccountId, ViewTransactID, ViewSeqID, CallArapFromAmtOrDeduc, gStrCompCode, gStrLocCode)       'Function calling from BusArap Class for Retriving Data Corresponding to the Transact ID  
            ' An empty first table leaves the grid untouched.
            If dstARAP.Tables(0).Rows.Count > 0 Then        'If the data is returned from the function and stored into the dataset then proceed
                For IntRows = 0 To dstARAP.Tables(0).Rows.Count - 1
                    ' One extra row is allowed for the header row 0.
                    flxArap.Rows = dstARAP.Tables(0).Rows.Count + 1     'Adjusting the Rows Count in FlexGrid for showing the returned records from dataset in Grid
                    Dim IntLoopRows As Integer
                    For IntLoopRows = IntRows + 1 To IntRows + 1        'Grid row that holds the current dataset record
                        flxArap.set_TextMatrix(IntLoopRows, 23, dstARAP.Tables(0).Rows(IntRows).Item("ArapTransactID"))
                        flxArap.set_TextMatrix(IntLoopRows, 24, dstARAP.Tables(0).Rows(IntRows).Item("ArapSeqID"))
                        flxArap.set_TextMatrix(IntLoopRows, 3, CType(dstARAP.Tables(0).Rows(IntRows).Item("ArapTransactID"), String))
                        flxArap.set_TextMatrix(IntLoopRows, 27, CType(dstARAP.Tables(0).Rows(IntRows).Item("ArapTransactID"), String))
                        flxArap.set_TextMatrix(IntLoopRows, 4, CType(dstARAP.Tables(0).Rows(IntRows).Item("Doc_ID"), String))
                        flxArap.set_TextMatrix(IntLoopRows, 5, CType(dstARAP.Tables(0).Rows(IntRows).Item("Acc_ID"), String))
                        flxArap.set_TextMatrix(IntLoopRows, 2, CType(dstARAP.Tables(0).Rows(IntRows).Item("Lob_Id"), String))
                        flxArap.set_TextMatrix(IntLoopRows, 6, CType(dstARAP.Tables(0).Rows(IntRows).Item("TransactLobID"), String))
                        flxArap.set_TextMatrix(IntLoopRows, 1, dstARAP.Tables(0).Rows(IntRows).Item("Doc_Type"))
                        flxArap.set_TextMatrix(IntLoopRows, 8, dstARAP.Tables(0).Rows(IntRows).Item("Doc_Date"))
                        ' A DBNull due date is shown blank, because TextMatrix needs text.
                        flxArap.set_TextMatrix(IntLoopRows, 9, IIf(IsDBNull(dstARAP.Tables(0).Rows(IntRows).Item("Due_Date")), "", dstARAP.Tables(0).Rows(IntRows).Item("Due_Date")))

                        If flxArap.get_TextMatrix(IntLoopRows, 1) = "Bank Receipt" Or flxArap.get_TextMatrix(IntLoopRows, 1) = "Bank Payment" Or flxArap.get_TextMatrix(IntLoopRows, 1) = "Journal" Or dstARAP.Tables(0).Rows(IntRows).Item("doc_sub_type") = "OB" Then
                            flxArap.set_TextMatrix(IntLoopRows, 7, CType(dstARAP.Tables(0).Rows(IntRows).Item("User_Doc_No"), String))
                        Else
                            flxArap.set_TextMatrix(IntLoopRows, 7, CType(dstARAP.Tables(0).Rows(IntRows).Item("User_Doc_No"), String))
                        End If

                        ' Zero amounts are left blank rather than "0.00". Val then reads a blank
                        ' as 0, and that is how the debit and credit branches below know which
                        ' side the document is on.
                        flxArap.set_TextMatrix(IntLoopRows, 12, IIf(dstARAP.Tables(0).Rows(IntRows).Item("DAmount") = 0, "", Format(dstARAP.Tables(0).Rows(IntRows).Item("DAmount"), "0.00")))
                        flxArap.set_TextMatrix(IntLoopRows, 13, IIf(dstARAP.Tables(0).Rows(IntRows).Item("CAmount") = 0, "", Format(dstARAP.Tables(0).Rows(IntRows).Item("CAmount"), "0.00")))

                        ' Debit document: what has been set against it is ArapCreditAmt. For
                        ' example, DAmount 1000 and ArapCreditAmt 400 give a document amount of
                        ' 1000.00, an adjusted amount of 400.00, and an unadjusted debit balance
                        ' and balance of 600.00.
                        If Val(flxArap.get_TextMatrix(IntLoopRows, 12)) <> 0 Then
                            flxArap.set_TextMatrix(IntLoopRows, 17, "Dr")
                            flxArap.set_TextMatrix(IntLoopRows, 19, "Dr")
                            flxArap.set_TextMatrix(IntLoopRows, 11, "Dr")

                            ' A zero adjusted amount is stored as 0 rather than blank, so the CDbl
                            ' subtractions that follow still parse the cell.
                            flxArap.set_TextMatrix(IntLoopRows, 14, IIf(dstARAP.Tables(0).Rows(IntRows).Item("ArapCreditAmt") = 0, 0, Format(dstARAP.Tables(0).Rows(IntRows).Item("ArapCreditAmt"), "0.00")))

                            flxArap.set_TextMatrix(IntLoopRows, 10, Format(flxArap.get_TextMatrix(IntLoopRows, 12), "0.00"))
                            flxArap.set_TextMatrix(IntLoopRows, 16, Format(CDbl(flxArap.get_TextMatrix(IntLoopRows, 12)) - CDbl(flxArap.get_TextMatrix(IntLoopRows, 14)), "0.00"))

                            ' A fully adjusted document shows a plain 0 balance, and anything else
                            ' is formatted to two decimals.
                            flxArap.set_TextMatrix(IntLoopRows, 18, IIf((CDbl(flxArap.get_TextMatrix(IntLoopRows, 12)) - CDbl(flxArap.get_TextMatrix(IntLoopRows, 14))) = 0, 0, Format(CDbl(flxArap.get_TextMatrix(IntLoopRows, 12)) - CDbl(flxArap.get_TextMatrix(IntLoopRows, 14)), "0.00")))
                            ' For "BR" with cash discount, the adjusted Dr amount is net of the
                            ' discount: ArapCreditAmt 400 and Discount 50 give "350.00".
                            If (gblnCashDiscountForARAP Or gblnCashDiscPerForARAP) And CallArapTrasaction = "BR" Then
                                flxArap.set_TextMatrix(IntLoopRows, 20, IIf(dstARAP.Tables(0).Rows(IntRows).Item("ArapCreditAmt") = 0, 0, Format(dstARAP.Tables(0).Rows(IntRows).Item("ArapCreditAmt") - IIf(dstARAP.Tables(0).Rows(IntRows).Item("Discount") = 0, 0, dstARAP.Tables(0).Rows(IntRows).Item("Discount")), "0.00")))
                            Else
                                flxArap.set_TextMatrix(IntLoopRows, 20, IIf(dstARAP.Tables(0).Rows(IntRows).Item("ArapCreditAmt") = 0, 0, Format(dstARAP.Tables(0).Rows(IntRows).Item("ArapCreditAmt"), "0.00")))
                            End If
                        End If
                        ' Credit document: ArapDebitAmt is the adjusted amount. Credit 750 and
                        ' adjusted 250 put 500.00 into the unadjusted credit balance in column 15
                        ' and the balance in column 18, and 250.00 into adjusted Cr in column 21.
                        If Val(flxArap.get_TextMatrix(IntLoopRows, 13)) <> 0 Then
                            flxArap.set_TextMatrix(IntLoopRows, 17, "Cr")
                            flxArap.set_TextMatrix(IntLoopRows, 19, "Cr")
                            flxArap.set_TextMatrix(IntLoopRows, 11, "Cr")
                            flxArap.set_TextMatrix(IntLoopRows, 14, IIf(dstARAP.Tables(0).Rows(IntRows).Item("ArapDebitAmt") = 0, 0, Format(dstARAP.Tables(0).Rows(IntRows).Item("ArapDebitAmt"), "0.00")))
                            flxArap.set_TextMatrix(IntLoopRows, 10, Format(flxArap.get_TextMatrix(IntLoopRows, 13), "0.00"))
                            flxArap.set_TextMatrix(IntLoopRows, 15, Format(CDbl(flxArap.get_TextMatrix(IntLoopRows, 13)) - CDbl(flxArap.get_TextMatrix(IntLoopRows, 14)), "0.00"))
                            flxArap.set_TextMatrix(IntLoopRows, 18, IIf((CDbl(flxArap.get_TextMatrix(IntLoopRows, 13)) - CDbl(flxArap.get_TextMatrix(IntLoopRows, 14))) = 0, 0, Format(CDbl(flxArap.get_TextMatrix(IntLoopRows, 13)) - CDbl(flxArap.get_TextMatrix(IntLoopRows, 14)), "0.00")))
                            flxArap.set_TextMatrix(IntLoopRows, 21, IIf(dstARAP.Tables(0).Rows(IntRows).Item("ArapDebitAmt") = 0, 0, Format(dstARAP.Tables(0).Rows(IntRows).Item("ArapDebitAmt"), "0.00")))
                        End If

                        ' The discount is filled only when a cash discount flag is set, and a zero
                        ' discount is shown blank.
                        If gblnCashDiscountForARAP Or gblnCashDiscPerForARAP Then
                            flxArap.set_TextMatrix(IntLoopRows, 28, IIf(dstARAP.Tables(0).Rows(IntRows).Item("Discount") = 0, "", Format(dstARAP.Tables(0).Rows(IntRows).Item("Discount"), "0.00")))
                        End If
                    Next
                    If IntRows < dstARAP.Tables(0).Rows.Count - 1 Then flxArap.Rows = flxArap.Rows + 1
                Next
            End If
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & ControlChars.NewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
#End Region

#Region "VisibleControls"
    ''' <summary>
    ''' True gives the editing screen, with totals, OK and Cancel. False gives a view-only screen:
    ''' the totals are hidden, the grid is disabled and only Close is offered.
    ''' </summary>
    Private Sub VisibleControls(ByVal blnVisible As Boolean)

        lblTotDebitBal.Visible = blnVisible
        txtTotDebitBal.Visible = blnVisible
        lblTotCreditBal.Visible = blnVisible
        txtTotCreditBal.Visible = blnVisible
        lblAdjustableAmt.Visible = blnVisible
        txtTotAdjustableAmt.Visible = blnVisible
        lblTotAdjustedAmt.Visible = blnVisible
        txtAdjustedAmt.Visible = blnVisible
        lblTotDebitAmt.Visible = blnVisible
        txtTotBalanceAmt.Visible = blnVisible
        lblTotals.Visible = blnVisible
        txtTotalAdjustDebits.Visible = blnVisible
        Label1.Visible = blnVisible
        txtTotalAdjustCredits.Visible = blnVisible
        cmdOK.Visible = blnVisible
        cmdCancel.Visible = blnVisible
        ' Close is always the opposite of OK and Cancel, so exactly one way out of the form is
        ' visible.
        cmdClose.Visible = Not (blnVisible)
        flxArap.Enabled = blnVisible
    End Sub
#End Region

#Region "FunctionMainFlxColName"
    ''' <summary>
    ''' Sets the grid to 34 columns, hides columns by giving them width 0, and writes the headers in
    ''' row 0. It produces one of three layouts: ViewArap, a "View" transaction, or normal editing.
    ''' The cash discount columns are added on top only for "BR".
    ''' </summary>
    Private Sub MainFgColName()
        Try
            With flxArap                        'Naming the Columns in the grid 
                ' The column indices used by ShowArapDetails, up to 28, must stay below this
                ' count, or the grid rejects the TextMatrix calls.
                .Cols = 34
                .set_ColWidth(0, 250)
                .set_ColWidth(3, 0)
                .set_ColWidth(27, 0)
                .set_ColWidth(4, 0)
                .set_ColWidth(5, 0)
                .set_ColWidth(6, 0)
                .set_ColWidth(12, 0)
                .set_ColWidth(13, 0)
                .set_ColWidth(26, 0)
                .set_ColWidth(25, 0)
                .set_ColWidth(15, 0)
                .set_ColWidth(16, 0)
                .set_ColWidth(23, 0)
                .set_ColWidth(31, 0)
                .set_ColWidth(32, 0)
                .set_ColWidth(33, 0)
                .set_ColWidth(24, 0)
                ' Column 1 is hidden here, but both branches below give it a width again, so
                ' document type stays visible.
                .set_ColWidth(1, 0)
                .set_ColWidth(8, 1100)
                .set_ColWidth(9, 950)
                'Setting the Column Positions and Setting Appropriate Column Names and Column Width
                If ViewArap Then
                    .set_ColWidth(7, 1500)
                    .set_ColWidth(22, 0)
                    .set_ColWidth(14, 0)
                    .set_TextMatrix(0, 14, "T.Adjusted Amt")
                    .set_ColWidth(17, 0)
                    .set_ColWidth(19, 0)
                    .set_ColWidth(11, 250)
                    .set_ColWidth(2, 0)
                    .set_ColWidth(1, 1200)
                    .set_ColWidth(10, 1500)
                    .set_ColWidth(18, 0)
                    .set_ColWidth(21, 1625)
                    .set_ColWidth(20, 1525)
                    .set_TextMatrix(0, 10, "Document Amt")
                    .set_TextMatrix(0, 18, "UnAdjusted Balance")
                    .set_TextMatrix(0, 20, "Adjusted DrAmt")
                    .set_TextMatrix(0, 21, "Adjusted CrAmt")
                Else
                    .set_ColWidth(7, 1500)
                    ' With a cash discount on "BR", column 14 is hidden because the discount and
                    ' closing amount columns take its place.
                    If (gblnCashDiscountForARAP Or gblnCashDiscPerForARAP) And CallArapTrasaction = "BR" Then 'Showing the Hidden Colum
                        .set_ColWidth(14, 0)
                    Else
                        .set_ColWidth(14, 1000)
                    End If

                    .set_TextMatrix(0, 14, "Adj Amount")
                    .set_ColWidth(17, 0)
                    .set_ColWidth(19, 250)
                    .set_ColWidth(11, 250)
                    .set_ColWidth(2, 0)
                    .set_ColWidth(1, 1200)
                    .set_ColWidth(10, 1000)
                    .set_ColWidth(18, 1100)


                    ' A "View" call hides the adjusted amounts and Y/N, and instead shows the LOB
                    ' column under the header "Sales Org.".
                    If CallArapTrasaction <> "View" Then
                        .set_ColWidth(21, 1000)
                        .set_ColWidth(20, 1000)
                        .set_ColWidth(22, 400)
                    Else
                        .set_ColWidth(21, 0)
                        .set_ColWidth(20, 0)
                        .set_ColWidth(22, 0)
                        .set_ColWidth(7, 1400)
                        If (gblnCashDiscountForARAP Or gblnCashDiscPerForARAP) And CallArapTrasaction = "BR" Then 'Showing the Hidden Column
                            .set_ColWidth(14, 0)
                        Else
                            .set_ColWidth(14, 1500)
                        End If

                        .set_ColWidth(1, 1300)
                        .set_ColWidth(10, 1500)
                        .set_ColWidth(18, 1500)
                        .set_TextMatrix(0, 2, "Sales Org.")
                        .set_ColWidth(2, 1000)
                        .set_ColWidth(8, 1200)
                        .set_ColWidth(9, 1200)
                        .set_ColWidth(17, 250)
                    End If
                    .set_TextMatrix(0, 10, "Doc.Amount")
                    .set_TextMatrix(0, 18, "UnAdj.Balance")
                    .set_TextMatrix(0, 20, "Dr Amount")
                    .set_TextMatrix(0, 21, "Cr Amount")
                End If

                ' The discount column is shown only for "BR". Alignment 7 is right-centre and 1 is
                ' left-centre in the MSFlexGrid alignment constants.
                If gblnCashDiscountForARAP And CallArapTrasaction = "BR" Then   'Showing the Hidden Columns
                    .set_ColWidth(28, 900)
                    .set_TextMatrix(0, 28, "Cash Disc.")
                    .set_ColAlignment(28, 7)
                    ' In ViewArap mode the closing amount column keeps its header but gets width
                    ' 0, so it stays hidden.
                    If Not ViewArap = True Then
                        .set_ColWidth(30, 1000)
                        .set_TextMatrix(0, 30, "Closing Amt.")
                        .set_ColAlignment(30, 7)
                    Else
                        .set_ColWidth(30, 0)
                        .set_TextMatrix(0, 30, "Closing Amt.")
                        .set_ColAlignment(30, 7)
                    End If
                Else
                    .set_ColWidth(28, 0)
                    .set_ColWidth(30, 0)
                End If
                ' The percentage flag shows everything the plain discount flag does, plus the CD.%
                ' column 29.
                If gblnCashDiscPerForARAP And CallArapTrasaction = "BR" Then    'Showing the Hidden Columns
                    .set_ColWidth(28, 900)
                    .set_TextMatrix(0, 28, "Cash Disc.")
                    .set_ColAlignment(28, 7)
                    .set_ColWidth(29, 600)
                    .set_TextMatrix(0, 29, "CD.%")
                    .set_ColAlignment(29, 7)
                    If Not ViewArap = True Then
                        .set_ColWidth(30, 1000)
                        .set_TextMatrix(0, 30, "Closing Amt.")
                        .set_ColAlignment(30, 7)
                    Else
                        .set_ColWidth(30, 0)
                        .set_TextMatrix(0, 30, "Closing Amt.")
                        .set_ColAlignment(30, 7)
                    End If
                Else
                    .set_ColWidth(29, 0)
                    .set_ColWidth(30, 0)
                End If

                ' Identifier and text columns are left-aligned (1) and amount columns
                ' right-aligned (7).
                .set_ColAlignment(27, 1)
                .set_ColAlignment(3, 1)
                .set_ColAlignment(5, 1)
                .set_ColAlignment(4, 1)
                .set_ColAlignment(2, 1)
                .set_ColAlignment(1, 1)
                .set_ColAlignment(7, 1)
                .set_ColAlignment(8, 1)
                .set_ColAlignment(9, 1)
                .set_ColAlignment(10, 7)
                .set_ColAlignment(12, 7)
                .set_ColAlignment(13, 7)
                .set_ColAlignment(14, 7)
                .set_ColAlignment(18, 7)
                .set_ColAlignment(16, 7)
                .set_ColAlignment(15, 7)
                .set_ColAlignment(17, 1)
                .set_ColAlignment(20, 7)
                .set_ColAlignment(21, 7)
                .set_ColAlignment(22, 1)
                .set_ColAlignment(23, 1)
                .set_ColAlignment(24, 1)

                .set_TextMatrix(0, 4, "DocID")
                .set_TextMatrix(0, 2, "LOB")
                .set_TextMatrix(0, 1, "Document Type")
                .set_TextMatrix(0, 7, "DocNo")
                .set_TextMatrix(0, 8, "Doc.Date")
                .set_TextMatrix(0, 9, "Due Date")
                .set_TextMatrix(0, 12, "Debit Amt")
                .set_TextMatrix(0, 13, "Credit Amt")
                .set_TextMatrix(0, 16, "UnAdj.DebitBalance")
                .set_TextMatrix(0, 15, "UnAdj.CreditBalance")
                ' The Dr/Cr marker columns have blank headers because they sit beside their amount
                ' columns.
                .set_TextMatrix(0, 17, "")
                .set_TextMatrix(0, 19, "")
                .set_TextMatrix(0, 11, "")
                .set_TextMatrix(0, 22, "Y/N")
                .set_TextMatrix(0, 3, "TransactID")
                .set_TextMatrix(0, 5, "TranAccountID")
                .set_TextMatrix(0, 23, "ArapTransactID")
                .set_TextMatrix(0, 24, "ArapSeqID")
                .set_TextMatrix(0, 27, "SeqID")
                
            End With

            'For this company's invoices, widen the amount columns
            If gstrISCompanyName = "Evtaren" And CallArapTrasaction = "IN" Then
                ' When the company name check above matches and the transaction is "IN", the four
                ' visible amount columns are widened to 1200 twips, overriding the widths set in
                ' the With block.
                flxArap.set_ColWidth(10, 1200)
                flxArap.set_ColWidth(18, 1200)
                flxArap.set_ColWidth(21, 1200)
                flxArap.set_ColWidth(20, 1200)
            End If

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & ControlChars.NewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
#End Region

#Region "ClearAdjustmentsFromDataset"
    ''' <summary>
    ''' Undoes the user's adjustments for the account's LOB by zeroing the adjusted debit, adjusted
    ''' credit and discount and blanking yn. Rows of other LOBs keep their adjustments. A null
    ''' dataset or one with no tables does nothing.
    ''' </summary>
    Private Sub ClearAdjustmentsFromDataset()
        Try

            If Not dstARAP Is Nothing Then
                If dstARAP.Tables.Count > 0 Then
                    Dim IntRows As Integer

                    For IntRows = 0 To dstARAP.Tables(0).Rows.Count - 1
                        With dstARAP.Tables(0)
                            If .Rows(IntRows).Item("DocLobID") = AccLobID Then
                                .Rows(IntRows).Item("AdjustDebitAmount") = 0
                                .Rows(IntRows).Item("AdjustCreditAmount") = 0
                                .Rows(IntRows).Item("Discount") = 0
                                ' Blanking yn removes the row's Y/N mark as well as its amounts.
                                .Rows(IntRows).Item("yn") = ""
                            End If
                        End With
                    Next
                End If
            End If

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & ControlChars.NewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
#End Region


#End Region

#Region "Buttons"

#Region "Cancel Button Click"
    ''' <summary>
    ''' If the grid has only its header row, this empties the LOB's table and takes the final amount
    ''' from lblAmt. Otherwise it asks for confirmation before clearing the adjustments. Choosing
    ''' Cancel in the prompt leaves the form open and the data unchanged.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            'check to see if any credits have been adjusted
            'if the dataset has no adjustments then continue

            If flxArap.Rows = 1 Then
                'Clear the dataset properly
                If Not dstARAP Is Nothing Then
                    Dim IntRows As Integer

                    ' With no document rows there is nothing to confirm, so the table named after
                    ' AccLobID is emptied outright.
                    For IntRows = 0 To dstARAP.Tables.Count - 1
                        'compare the tabkle name with the lob id.
                        If dstARAP.Tables(IntRows).TableName = AccLobID Then
                            dstARAP.Tables(IntRows).Clear()
                        End If
                    Next
                End If
                ' Commas are stripped before conversion: "1,250.5" becomes 1250.5, which formats
                ' to "1250.50" and is stored as 1250.5.
                mdblFinalARAPAmount = CDbl(Format(CDbl(Replace(lblAmt.Text, ",", "", , , CompareMethod.Binary)) + 0, "0.00"))
            Else
                ' Only OK goes on; Exit Sub skips Close, so the form stays open with the
                ' adjustments intact.
                If MsgBox("Adjustment Data Will Be Lost", MsgBoxStyle.OkCancel, "Message") = MsgBoxResult.Ok Then
                    BlnCancelValue = True

                    'clears the adjustments from the dataset
                    'this is called when cancel button is pressed
                    ClearAdjustmentsFromDataset()

                    ' Outside the "BR" cash discount case, mdblFinalARAPAmount keeps whatever
                    ' value it already had.
                    If (gblnCashDiscountForARAP Or gblnCashDiscPerForARAP) And CallArapTrasaction = "BR" Then
                        ' The ".00" format keeps two decimals, so 1250 is stored as 1250.00.
                        mdblFinalARAPAmount = CDbl(Format(CDbl(lblAmt.Text), ".00"))
                    End If
                Else
                    Exit Sub
                End If


            End If
            ' Reached both from the empty-grid path and after a confirmed cancel.
            Close()

        Catch ex As Exception
            ' Unlike the helper methods, which rethrow, this event handler reports errors in a
            ' message box and leaves the form open.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
#End Region

#Region "CloseButtonClick"

    ''' <summary>
    ''' Close is only visible in the view-only state set by VisibleControls, where there are no
    ''' adjustments to discard.
    ''' </summary>
    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Close()
    End Sub
#End Region

#End Region

End Class
