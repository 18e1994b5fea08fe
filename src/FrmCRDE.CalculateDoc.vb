Imports BS = BusServices

Partial Public Class FrmCRDE
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Results go back only through objWSCDMisc, which is resized in place. Any entries the caller
    ''' passed beyond index 0 are dropped by the first ReDim.
    ''' </summary>
    Public Function calculateDoc(ByRef objWSCDMisc() As BusServices.WSCDMiscelleanous.CustomerDetails)

        Dim jo, d2, k, c, c1, c2 As Integer
        Dim flg As Boolean
        Dim dstTemp, dstTax_PerCusInv, dstsales_tax_PerCusInv As DataSet
        Dim dsr As DataRow

        Dim Offset, arow As Integer
        Dim CustDocCount As Integer = 0
        ' ReDim Preserve to upper bound 0 leaves one slot and keeps element 0 of a passed array.
        ' From here on CustDocCount always indexes the next free slot.
        ReDim Preserve objWSCDMisc(CustDocCount)
        Dim AggItemBasic As Double
        ' Folder prefix for the saved tax files. Each file name is this prefix, a slash, a kind
        ' name (TaxData, SalesTax or ProductTax), the cleaned invoice-product-batch key and .xml.
        Dim strFinalCustNo As String = gstrFilePath_IbisParameter & "CrdNdebN"
        ' With reason D000004 the second loop below builds one entry per customer and invoice from
        ' the grid's own GST amounts and returns. Any other reason runs the first loop, which
        ' groups by customer only, then jumps to NextStep for the tax totals.
        Try
            'For not calculating based on previous data in Credit Notes
            If (gstrCDReasonType <> "D000004") Then
                '[Start] Added Code for R3-29398
                For k = 1 To flxCNDN.Rows - 1
                    ' Slot CustDocCount gets a new object for every grid row, used or not, so a
                    ' skipped row leaves the next free slot blank for the next row.
                    objWSCDMisc(CustDocCount) = New BusServices.WSCDMiscelleanous.CustomerDetails
                    flg = False
                    ' Only rows whose column 49 trims to Y take part, here and in the tax passes.
                    If flxCNDN.TextMatrix(k, 49).Trim = "Y" Then
                        ' Scans every slot, the fresh one included, for an entry with this row's
                        ' customer number. A hit means the customer is already listed.
                        For c = 0 To objWSCDMisc.Length - 1
                            If objWSCDMisc(c).CustNo = flxCNDN.TextMatrix(k, 5).Trim Then
                                flg = True
                                Exit For
                            End If
                        Next
                        If flg = False Then
                            ' The first ticked row of a customer supplies the invoice, product and
                            ' batch that the tax passes later turn into file keys. Example: ticked
                            ' rows for customers A, A, B give entries A and B, each holding the
                            ' invoice of its first row.
                            objWSCDMisc(CustDocCount).CustNo = flxCNDN.TextMatrix(k, 5).Trim
                            objWSCDMisc(CustDocCount).InvoiceId = flxCNDN.TextMatrix(k, 3).Trim
                            objWSCDMisc(CustDocCount).Prod_ID = flxCNDN.TextMatrix(k, 7)
                            objWSCDMisc(CustDocCount).Batch_ID = flxCNDN.TextMatrix(k, 10)
                            ' Grows the array by one while keeping existing entries, so it always
                            ' ends one slot past the last customer added.
                            ReDim Preserve objWSCDMisc(CustDocCount + 1)
                            CustDocCount = CustDocCount + 1
                        End If
                    End If
                Next
                ' Drops the spare slot past the last customer added.
                If CustDocCount > 0 Then ReDim Preserve objWSCDMisc(CustDocCount - 1)
                '[End] Added Code for R3-29398
                GoTo NextStep
            End If
            '[Start] Added Code for R3-26570
            For k = 1 To flxCNDN.Rows - 1
                objWSCDMisc(CustDocCount) = New BusServices.WSCDMiscelleanous.CustomerDetails
                flg = False
                If flxCNDN.TextMatrix(k, 49).Trim = "Y" Then
                    ' In this path an entry stands for one customer and invoice pair, so another
                    ' row of the same invoice finds a match instead of adding an entry.
                    For c = 0 To objWSCDMisc.Length - 1
                        If objWSCDMisc(c).CustNo = flxCNDN.TextMatrix(k, 5).Trim Then
                            If objWSCDMisc(c).InvoiceId = flxCNDN.TextMatrix(k, 3).Trim Then
                                objWSCDMisc(c).CGSTAMT = objWSCDMisc(c).CGSTAMT + CDbl(flxCNDN.TextMatrix(k, 54))
                                objWSCDMisc(c).SGSTAMT = objWSCDMisc(c).SGSTAMT + CDbl(flxCNDN.TextMatrix(k, 55))
                                objWSCDMisc(c).IGSTAMT = objWSCDMisc(c).IGSTAMT + CDbl(flxCNDN.TextMatrix(k, 56))
                                flg = True
                                Exit For
                            End If
                        End If
                    Next
                    If flg = False Then
                        objWSCDMisc(CustDocCount).CustNo = flxCNDN.TextMatrix(k, 5).Trim
                        ' DocValue is taken from column 52 through Val, which reads the leading
                        ' number and gives 0 for empty or non-numeric text.
                        objWSCDMisc(CustDocCount).DocValue = Val(objWSCDMisc(CustDocCount).DocValue) + Val(flxCNDN.TextMatrix(k, 52).Trim)
                        ' Unlike Val, CDbl throws on an empty or non-numeric GST cell, and that
                        ' ends the whole call through the Catch below.
                        objWSCDMisc(CustDocCount).CGSTAMT = CDbl(flxCNDN.TextMatrix(k, 54))
                        objWSCDMisc(CustDocCount).SGSTAMT = CDbl(flxCNDN.TextMatrix(k, 55))
                        objWSCDMisc(CustDocCount).IGSTAMT = CDbl(flxCNDN.TextMatrix(k, 56))
                        objWSCDMisc(CustDocCount).InvoiceId = flxCNDN.TextMatrix(k, 3).Trim
                        objWSCDMisc(CustDocCount).Prod_ID = flxCNDN.TextMatrix(k, 7)
                        objWSCDMisc(CustDocCount).Batch_ID = flxCNDN.TextMatrix(k, 10)
                        ReDim Preserve objWSCDMisc(CustDocCount + 1)
                        ' After this loop the function returns. No tax file is read, and DocValue
                        ' keeps the column 52 value instead of the column 50 sum.
                        CustDocCount = CustDocCount + 1
                    End If
                End If
            Next
            '[End] Added Code for R3-26570
            Exit Function
' NextStep is reached only for reasons other than D000004, with one entry per customer. The three
' passes below each walk every entry against every grid row.
NextStep:

            '//////////////////To save Calculated Tax In Hidden Ds (dstTax) for that perticular Customer////////////
            '---------------------------------------------------------------------------------------------
            Dim bool As Boolean

            ' Counts ticked rows seen in the tax pass. It starts at 0 and is never reset between
            ' customers, so after the first customer it is above 1 whenever any row was ticked.
            Dim chargesCalculated As Integer
            Dim rowCount As Integer
            Dim dstTaxDummy As DataSet
            Dim currentInvoice As String
            ' Starts empty and is replaced by a cleared copy of a product tax file when one
            ' exists.
            Dim dstProductTax_PerCusInv As New DataSet

            ' First pass: for each customer, builds one table of tax elements summed over that
            ' customer's ticked rows and stores it in dstTax.
            For c = 0 To objWSCDMisc.Length - 1
                bool = False
                ' Offset is left at 0 for the second pass; the table layout is taken from this
                ' entry's own invoice, product and batch.
                Offset = 0
                dstTemp = New DataSet
                currentInvoice = ""
                currentInvoice = objWSCDMisc(c).InvoiceId & objWSCDMisc(c).Prod_ID & objWSCDMisc(c).Batch_ID
                ' Spaces and slashes become hyphens so the key can sit in a file name. Example:
                ' invoice INV/7, product P 2 and batch B1 give INV-7P-2B1 and the file
                ' TaxDataINV-7P-2B1.xml.
                currentInvoice = Replace(currentInvoice, " ", "-") ' For Handling path separator
                currentInvoice = Replace(currentInvoice, "/", "-") ' For Handling path separator

                If (IO.File.Exists(strFinalCustNo & "/TaxData" & currentInvoice & ".xml") = True) Then
                    dstTemp.ReadXml(strFinalCustNo & "/TaxData" & currentInvoice & ".xml")
                    ' The copy keeps the columns, and clearing the rows leaves an empty table to
                    ' sum into. If the file is missing, dstTax_PerCusInv keeps whatever table it
                    ' held before.
                    dstTax_PerCusInv = dstTemp.Copy
                    dstTax_PerCusInv.Tables(0).Rows.Clear()
                Else
                End If

                ' Every grid row's tax file is read before the tick and customer checks. A missing
                ' file leaves dstTemp without tables, and Tables(0) then throws if that row is
                ' ticked for this customer.
                For jo = 1 To flxCNDN.Rows - 1
                    dstTemp = New DataSet
                    currentInvoice = ""
                    currentInvoice = flxCNDN.TextMatrix(jo, 3) & flxCNDN.TextMatrix(jo, 7) & flxCNDN.TextMatrix(jo, 10)
                    currentInvoice = Replace(currentInvoice, " ", "-") ' For Handling path separator
                    currentInvoice = Replace(currentInvoice, "/", "-") ' For Handling path separator

                    If (IO.File.Exists(strFinalCustNo & "/TaxData" & currentInvoice & ".xml") = True) Then
                        dstTemp.ReadXml(strFinalCustNo & "/TaxData" & currentInvoice & ".xml") ' Dataset for each product in the Credit Note
                    Else
                    End If

                    If flxCNDN.TextMatrix(jo, 49).Trim = "Y" Then          'if IBQty >0 for that particular Doc then only process for Tax                       

                        chargesCalculated = chargesCalculated + 1
                        If objWSCDMisc(c).CustNo = flxCNDN.TextMatrix(jo, 5).Trim Then

                            ' Each row of this product's file is one tax element to merge into the
                            ' customer's table.
                            For c1 = 0 To dstTemp.Tables(0).Rows.Count - 1 ' Calculated value of Tax
                                ' if row of the calc tax exists then add the charges 
                                ' else create new row and add the charges in dsTax_PerCusInv
                                ' Identify if Row of the Tax type exists 
                                If jo > 1 Then

                                    ' For every grid row after the first, look for an element with
                                    ' the same ElId and ElPC, treating DBNull as an empty string
                                    ' on both sides.
                                    For c2 = 0 To dstTax_PerCusInv.Tables(0).Rows.Count - 1

                                        If IIf(IsDBNull(dstTax_PerCusInv.Tables(0).Rows(c2).Item("ElId")) = True, "", dstTax_PerCusInv.Tables(0).Rows(c2).Item("ElId")) = IIf(IsDBNull(dstTemp.Tables(0).Rows(c1).Item("ElId")) = True, "", dstTemp.Tables(0).Rows(c1).Item("ElId")) And IIf(IsDBNull(dstTax_PerCusInv.Tables(0).Rows(c2).Item("ElPC")) = True, "", dstTax_PerCusInv.Tables(0).Rows(c2).Item("ElPC")) = IIf(IsDBNull(dstTemp.Tables(0).Rows(c1).Item("ElPC")) = True, "", dstTemp.Tables(0).Rows(c1).Item("ElPC")) Then

                                            'Tax Row Exists
                                            dstTax_PerCusInv.Tables(0).Rows(c2).Item("ElId") = dstTemp.Tables(0).Rows(c1).Item("ElId")
                                            dstTax_PerCusInv.Tables(0).Rows(c2).Item("ElPC") = dstTemp.Tables(0).Rows(c1).Item("ElPC")
                                            dstTax_PerCusInv.Tables(0).Rows(c2).Item("ElPos") = dstTemp.Tables(0).Rows(c1).Item("ElPos")
                                            dstTax_PerCusInv.Tables(0).Rows(c2).Item("Effect") = dstTemp.Tables(0).Rows(c1).Item("Effect")
                                            dstTax_PerCusInv.Tables(0).Rows(c2).Item("Basis4Cal") = dstTemp.Tables(0).Rows(c1).Item("Basis4Cal")
                                            ' ElVal is summed with Val, so DBNull or non-numeric
                                            ' text counts as 0.
                                            dstTax_PerCusInv.Tables(0).Rows(c2).Item("ElVal") = Val(dstTax_PerCusInv.Tables(0).Rows(c2).Item("ElVal")) + Val(dstTemp.Tables(0).Rows(c1).Item("ElVal"))
                                            ' NetVal is summed the same way. Example: stored
                                            ' NetVal 100 and incoming NetVal 105 give 205.
                                            dstTax_PerCusInv.Tables(0).Rows(c2).Item("NetVal") = Val(dstTax_PerCusInv.Tables(0).Rows(c2).Item("NetVal")) + Val(dstTemp.Tables(0).Rows(c1).Item("NetVal"))
                                            bool = True
                                            Exit For

                                        Else
                                            ' bool is set on every compared row, so after the loop
                                            ' it is True only when Exit For found a match.
                                            bool = False
                                        End If
                                    Next c2

                                    If bool = False Then
                                        ' With more than one ticked row counted, the new element
                                        ' goes to the appended row. Otherwise it is addressed by
                                        ' c1, its position in the file.
                                        If chargesCalculated > 1 Then
                                            ' With no match, c2 has run past the last row and
                                            ' equals the row count, so after the Add, Rows(c2) is
                                            ' the new row. Example: with 3 rows and no match, c2
                                            ' is 3 and the new row has index 3.
                                            dsr = dstTax_PerCusInv.Tables(0).NewRow()
                                            dstTax_PerCusInv.Tables(0).Rows.Add(dsr)
                                            dstTax_PerCusInv.Tables(0).Rows(c2).Item("ElId") = dstTemp.Tables(0).Rows(c1).Item("ElId")
                                            dstTax_PerCusInv.Tables(0).Rows(c2).Item("ElPC") = dstTemp.Tables(0).Rows(c1).Item("ElPC")
                                            dstTax_PerCusInv.Tables(0).Rows(c2).Item("ElPos") = dstTemp.Tables(0).Rows(c1).Item("ElPos")
                                            dstTax_PerCusInv.Tables(0).Rows(c2).Item("Effect") = dstTemp.Tables(0).Rows(c1).Item("Effect")
                                            dstTax_PerCusInv.Tables(0).Rows(c2).Item("Basis4Cal") = dstTemp.Tables(0).Rows(c1).Item("Basis4Cal")
                                            dstTax_PerCusInv.Tables(0).Rows(c2).Item("ElVal") = dstTax_PerCusInv.Tables(0).Rows(c2).Item("ElVal") + dstTemp.Tables(0).Rows(c1).Item("ElVal")
                                            dstTax_PerCusInv.Tables(0).Rows(c2).Item("NetVal") = dstTax_PerCusInv.Tables(0).Rows(c2).Item("NetVal") + dstTemp.Tables(0).Rows(c1).Item("NetVal")
                                        Else
                                            dsr = dstTax_PerCusInv.Tables(0).NewRow()
                                            dstTax_PerCusInv.Tables(0).Rows.Add(dsr)
                                            dstTax_PerCusInv.Tables(0).Rows(c1).Item("ElId") = dstTemp.Tables(0).Rows(c1).Item("ElId")
                                            dstTax_PerCusInv.Tables(0).Rows(c1).Item("ElPC") = dstTemp.Tables(0).Rows(c1).Item("ElPC")
                                            dstTax_PerCusInv.Tables(0).Rows(c1).Item("ElPos") = dstTemp.Tables(0).Rows(c1).Item("ElPos")
                                            dstTax_PerCusInv.Tables(0).Rows(c1).Item("Effect") = dstTemp.Tables(0).Rows(c1).Item("Effect")
                                            dstTax_PerCusInv.Tables(0).Rows(c1).Item("Basis4Cal") = dstTemp.Tables(0).Rows(c1).Item("Basis4Cal")
                                            dstTax_PerCusInv.Tables(0).Rows(c1).Item("ElVal") = dstTax_PerCusInv.Tables(0).Rows(c1).Item("ElVal") + dstTemp.Tables(0).Rows(c1).Item("ElVal")
                                            dstTax_PerCusInv.Tables(0).Rows(c1).Item("NetVal") = dstTax_PerCusInv.Tables(0).Rows(c1).Item("NetVal") + dstTemp.Tables(0).Rows(c1).Item("NetVal")
                                        End If
                                    End If

                                Else
                                    ' On grid row 1 the table starts cleared, so appending in file
                                    ' order makes Rows(c1) the row just added.
                                    dsr = dstTax_PerCusInv.Tables(0).NewRow()
                                    dstTax_PerCusInv.Tables(0).Rows.Add(dsr)
                                    dstTax_PerCusInv.Tables(0).Rows(c1).Item("ElId") = dstTemp.Tables(0).Rows(c1).Item("ElId")
                                    dstTax_PerCusInv.Tables(0).Rows(c1).Item("ElPC") = dstTemp.Tables(0).Rows(c1).Item("ElPC")
                                    dstTax_PerCusInv.Tables(0).Rows(c1).Item("ElPos") = dstTemp.Tables(0).Rows(c1).Item("ElPos")
                                    dstTax_PerCusInv.Tables(0).Rows(c1).Item("Effect") = dstTemp.Tables(0).Rows(c1).Item("Effect")
                                    dstTax_PerCusInv.Tables(0).Rows(c1).Item("Basis4Cal") = dstTemp.Tables(0).Rows(c1).Item("Basis4Cal")
                                    dstTax_PerCusInv.Tables(0).Rows(c1).Item("ElVal") = dstTax_PerCusInv.Tables(0).Rows(c1).Item("ElVal") + dstTemp.Tables(0).Rows(c1).Item("ElVal")
                                    dstTax_PerCusInv.Tables(0).Rows(c1).Item("NetVal") = dstTax_PerCusInv.Tables(0).Rows(c1).Item("NetVal") + dstTemp.Tables(0).Rows(c1).Item("NetVal")
                                End If
                            Next c1
                        End If
                    End If
                Next jo

                ' The summed table is kept on the entry. The next pass reads its Basis4Cal, ElId
                ' and ElPC to choose sales tax rows.
                objWSCDMisc(c).dstTax = dstTax_PerCusInv

                '---------------------------------------------------------------------------------------------
            Next c
            '---------------------------------------------------------------------------------------------
            '//////////////////End////////////

            '//////////////////To save Calculated Product Values Of Sales Tax Oly  In Hidden Ds (dstSalesTax) for that perticular Customer////////////
            '---------------------------------------------------------------------------------------------
            Dim bool_st As Boolean = True

            ' Second pass: for each customer, sums sales tax for elements computed on basis P or V
            ' and gathers all product tax rows.
            For c = 0 To objWSCDMisc.Length - 1
                dstTemp = New DataSet
                currentInvoice = ""
                ' The first pass left Offset at 0, and it rises by one per entry at the end of
                ' this loop, so here it equals c and each entry uses its own key.
                currentInvoice = objWSCDMisc(Offset).InvoiceId & objWSCDMisc(Offset).Prod_ID & objWSCDMisc(Offset).Batch_ID
                currentInvoice = Replace(currentInvoice, " ", "-") ' For Handling path separator
                currentInvoice = Replace(currentInvoice, "/", "-") ' For Handling path separator

                If (IO.File.Exists(strFinalCustNo & "/SalesTax" & currentInvoice & ".xml") = True) Then
                    dstTemp.ReadXml(strFinalCustNo & "/SalesTax" & currentInvoice & ".xml")
                    ' This raw file is replaced on the entry at the end of the loop by the summed
                    ' table.
                    objWSCDMisc(c).dstSalesTax = dstTemp
                    dstsales_tax_PerCusInv = dstTemp.Copy
                    dstsales_tax_PerCusInv.Tables(0).Rows.Clear()
                    ' The cleared copy gets one blank row. New elements are written into the last
                    ' row and another blank row is appended, so the table always ends with one
                    ' blank row.
                    dsr = dstsales_tax_PerCusInv.Tables(0).NewRow()
                    dstsales_tax_PerCusInv.Tables(0).Rows.Add(dsr)
                Else
                End If

                dstTaxDummy = New DataSet
                currentInvoice = ""
                currentInvoice = objWSCDMisc(Offset).InvoiceId & objWSCDMisc(Offset).Prod_ID & objWSCDMisc(Offset).Batch_ID
                currentInvoice = Replace(currentInvoice, " ", "-") ' For Handling path separator
                currentInvoice = Replace(currentInvoice, "/", "-") ' For Handling path separator

                If (IO.File.Exists(strFinalCustNo & "/ProductTax" & currentInvoice & ".xml") = True) Then
                    dstTaxDummy.ReadXml(strFinalCustNo & "/ProductTax" & currentInvoice & ".xml")
                    ' The product tax file for the same key only supplies the columns of the table
                    ' that collects that customer's rows.
                    dstProductTax_PerCusInv = dstTaxDummy.Copy
                    dstProductTax_PerCusInv.Tables(0).Rows.Clear()
                Else
                End If

                For jo = 1 To flxCNDN.Rows - 1
                    If flxCNDN.TextMatrix(jo, 49).Trim = "Y" Then          'if IBQty >0 for that particular Doc then only process for Tax                       

                        ' Only rows of this entry's customer feed its sales and product tax.
                        If objWSCDMisc(c).CustNo = flxCNDN.TextMatrix(jo, 5).Trim Then

                            dstTemp = New DataSet
                            currentInvoice = ""
                            currentInvoice = flxCNDN.TextMatrix(jo, 3) & flxCNDN.TextMatrix(jo, 7) & flxCNDN.TextMatrix(jo, 10)
                            currentInvoice = Replace(currentInvoice, " ", "-") ' For Handling path separator
                            currentInvoice = Replace(currentInvoice, "/", "-") ' For Handling path separator

                            If (IO.File.Exists(strFinalCustNo & "/SalesTax" & currentInvoice & ".xml") = True) Then
                                dstTemp.ReadXml(strFinalCustNo & "/SalesTax" & currentInvoice & ".xml") ' Dataset for each product in the Credit Note
                            Else
                            End If

                            For d2 = 0 To objWSCDMisc(c).dstTax.Tables(0).Rows.Count - 1
                                If IsDBNull(objWSCDMisc(c).dstTax.Tables(0).Rows(d2).Item("Basis4Cal")) = False Then
                                    ' Only elements of the summed tax table whose Basis4Cal is P
                                    ' or V are looked up in the sales tax file.
                                    If objWSCDMisc(c).dstTax.Tables(0).Rows(d2).Item("Basis4Cal") = "P" Or objWSCDMisc(c).dstTax.Tables(0).Rows(d2).Item("Basis4Cal") = "V" Then
                                        For k = 0 To dstTemp.Tables(0).Rows.Count - 1
                                            ' Sales tax rows are matched on their ElId and PC
                                            ' against the element's ElId and ElPC, with DBNull in
                                            ' the file counting as an empty string.
                                            If objWSCDMisc(c).dstTax.Tables(0).Rows(d2).Item("ElId") = IIf(IsDBNull(dstTemp.Tables(0).Rows(k).Item("ElId")) = True, "", dstTemp.Tables(0).Rows(k).Item("ElId")) And objWSCDMisc(c).dstTax.Tables(0).Rows(d2).Item("ElPC") = IIf(IsDBNull(dstTemp.Tables(0).Rows(k).Item("PC")) = True, "", dstTemp.Tables(0).Rows(k).Item("PC")) Then
                                                For rowCount = 0 To dstsales_tax_PerCusInv.Tables(0).Rows.Count - 1
                                                    ' Looks for the same ElId and PC already present in
                                                    ' the customer's sales tax table.
                                                    If IIf(IsDBNull(dstsales_tax_PerCusInv.Tables(0).Rows(rowCount).Item("ElId")) = True, "", dstsales_tax_PerCusInv.Tables(0).Rows(rowCount).Item("ElId")) = IIf(IsDBNull(dstTemp.Tables(0).Rows(k).Item("ElId")) = True, "", dstTemp.Tables(0).Rows(k).Item("ElId")) And IIf(IsDBNull(dstsales_tax_PerCusInv.Tables(0).Rows(rowCount).Item("PC")) = True, "", dstsales_tax_PerCusInv.Tables(0).Rows(rowCount).Item("PC")) = IIf(IsDBNull(dstTemp.Tables(0).Rows(k).Item("PC")) = True, "", dstTemp.Tables(0).Rows(k).Item("PC")) Then
                                                        ' BaseVal and ElVal are added with Val. Example:
                                                        ' stored BaseVal 200 and ElVal 10, plus incoming 300
                                                        ' and 15, give 500 and 25.
                                                        dstsales_tax_PerCusInv.Tables(0).Rows(rowCount).Item("BaseVal") = Val(dstsales_tax_PerCusInv.Tables(0).Rows(rowCount).Item("BaseVal")) + Val(dstTemp.Tables(0).Rows(k).Item("BaseVal"))
                                                        dstsales_tax_PerCusInv.Tables(0).Rows(rowCount).Item("pc") = dstTemp.Tables(0).Rows(k).Item("PC")
                                                        dstsales_tax_PerCusInv.Tables(0).Rows(rowCount).Item("ElVal") = Val(dstsales_tax_PerCusInv.Tables(0).Rows(rowCount).Item("ElVal")) + Val(dstTemp.Tables(0).Rows(k).Item("ElVal"))
                                                        bool_st = True
                                                        Exit For
                                                    Else
                                                        bool_st = False
                                                    End If
                                                Next
                                                If bool_st = False Then
                                                    ' With no match, the blank last row is filled from
                                                    ' the file row, and a fresh blank row is appended
                                                    ' after it.
                                                    dstsales_tax_PerCusInv.Tables(0).Rows(dstsales_tax_PerCusInv.Tables(0).Rows.Count - 1).Item("ElId") = dstTemp.Tables(0).Rows(k).Item("ElId")
                                                    dstsales_tax_PerCusInv.Tables(0).Rows(dstsales_tax_PerCusInv.Tables(0).Rows.Count - 1).Item("BaseVal") = dstTemp.Tables(0).Rows(k).Item("BaseVal")
                                                    dstsales_tax_PerCusInv.Tables(0).Rows(dstsales_tax_PerCusInv.Tables(0).Rows.Count - 1).Item("pc") = dstTemp.Tables(0).Rows(k).Item("pc")
                                                    dstsales_tax_PerCusInv.Tables(0).Rows(dstsales_tax_PerCusInv.Tables(0).Rows.Count - 1).Item("ElVal") = dstTemp.Tables(0).Rows(k).Item("ElVal")
                                                    dsr = dstsales_tax_PerCusInv.Tables(0).NewRow()
                                                    dstsales_tax_PerCusInv.Tables(0).Rows.Add(dsr)
                                                End If
                                            End If
                                        Next
                                    End If
                                End If
                            Next


                            ' Product tax rows are not summed. Every row of every ticked product's
                            ' file is copied in, so two products with three rows each give six
                            ' rows.
                            Dim dstTaxNoCalc As New DataSet
                            currentInvoice = ""
                            currentInvoice = flxCNDN.TextMatrix(jo, 3) & flxCNDN.TextMatrix(jo, 7) & flxCNDN.TextMatrix(jo, 10)
                            currentInvoice = Replace(currentInvoice, " ", "-") ' For Handling path separator
                            currentInvoice = Replace(currentInvoice, "/", "-") ' For Handling path separator

                            If (IO.File.Exists(strFinalCustNo & "/ProductTax" & currentInvoice & ".xml") = True) Then
                                dstTaxNoCalc.ReadXml(strFinalCustNo & "/ProductTax" & currentInvoice & ".xml")

                                For arow = 0 To dstTaxNoCalc.Tables(0).Rows.Count - 1
                                    ' ImportRow adds a copy of the row, keeping its values, to the
                                    ' customer's table.
                                    dstProductTax_PerCusInv.Tables(0).ImportRow(dstTaxNoCalc.Tables(0).Rows(arow))
                                Next arow
                            Else
                            End If

                        End If
                    End If
                Next jo

                ' Both assignments replace what the entry held. If this entry had no SalesTax
                ' file, the table from the previous entry is stored again.
                objWSCDMisc(c).dstSalesTax = dstsales_tax_PerCusInv
                objWSCDMisc(c).dstProductTax = dstProductTax_PerCusInv

                ' Keeps Offset equal to c for the next entry.
                Offset = Offset + 1
            Next c

            '---------------------------------------------------------------------------------------------
            '//////////////////End////////////

            For c = 0 To objWSCDMisc.Length - 1
                ' Third pass: DocValue becomes the sum of column 50 over the customer's ticked
                ' rows.
                AggItemBasic = 0

                For k = 1 To flxCNDN.Rows - 1
                    ' Here the tick cell is compared without Trim, so only a cell that is exactly
                    ' Y counts.
                    If flxCNDN.TextMatrix(k, 49) = "Y" Then

                        If Trim(flxCNDN.TextMatrix(k, 5)) = objWSCDMisc(c).CustNo Then
                            ' Adding the cell text converts it to Double, and an empty or
                            ' non-numeric cell throws into the Catch. Example: ticked rows of
                            ' 100.50 and 49.50 for one customer give DocValue 150.
                            AggItemBasic += flxCNDN.TextMatrix(k, 50)
                        End If
                    End If
                Next k
                ' Overwrites any earlier DocValue. An entry that matches no ticked row gets 0.
                objWSCDMisc(c).DocValue = AggItemBasic
            Next c

        Catch ex As Exception
            ' Any failure is rethrown as ApplicationException. It carries only the original
            ' message, a line break, the form's type name and the name of the method that threw;
            ' the original exception is not attached.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Function

End Class
