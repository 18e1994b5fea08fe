Option Explicit On
Imports Utilities

Partial Public Class FrmOrderProcess
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes all three grids from the first table of each DataSet, appending rows after whatever
    ''' the grids already hold, so calling it twice duplicates entries. The tax and adjustment
    ''' sections depend on the form's TranType; for anything other than "INV" both lower grids are
    ''' hidden and the product grid is made taller instead.
    ''' </summary>
    Private Sub Fill_ProdDetGrd(ByVal DSProdDet As DataSet, ByVal dstaxdata As DataSet, ByVal dsadjustdata As DataSet)
        Dim TotalTax As Double
        Dim oUtil As New Utilities.Utilities
        Try
            For Indx As Integer = 0 To DSProdDet.Tables(0).Rows.Count - 1
                ' Growing Rows by one and then pointing Row at the last index makes every
                ' set_TextMatrix below target the newly added row.
                GrdProductDetails.Rows = GrdProductDetails.Rows + 1
                GrdProductDetails.Row = GrdProductDetails.Rows - 1
                With DSProdDet.Tables(0).Rows(Indx)
                    GrdProductDetails.set_TextMatrix(GrdProductDetails.Row, 2, .Item("Prod_id"))
                    GrdProductDetails.set_TextMatrix(GrdProductDetails.Row, 1, .Item("DOC_ID"))
                    GrdProductDetails.set_TextMatrix(GrdProductDetails.Row, 3, .Item("Prod_Code"))
                    GrdProductDetails.set_TextMatrix(GrdProductDetails.Row, 4, .Item("Prod_Name"))
                    GrdProductDetails.set_TextMatrix(GrdProductDetails.Row, 5, .Item("UOM"))
                    GrdProductDetails.set_TextMatrix(GrdProductDetails.Row, 6, .Item("lob_name"))
                    GrdProductDetails.set_TextMatrix(GrdProductDetails.Row, 7, .Item("batch_id"))
                    ' Null manufacturing or expiry dates become empty cells; other values go
                    ' through DateInUIFormat.
                    If IsDBNull(.Item("mfg_date")) = True Then
                        GrdProductDetails.set_TextMatrix(GrdProductDetails.Row, 8, "")
                    Else

                        GrdProductDetails.set_TextMatrix(GrdProductDetails.Row, 8, oUtil.DateInUIFormat(.Item("mfg_date")))
                    End If

                    If IsDBNull(.Item("exp_date")) = True Then
                        GrdProductDetails.set_TextMatrix(GrdProductDetails.Row, 9, "")
                    Else
                        GrdProductDetails.set_TextMatrix(GrdProductDetails.Row, 9, oUtil.DateInUIFormat(.Item("exp_date")))
                    End If

                    GrdProductDetails.set_TextMatrix(GrdProductDetails.Row, 10, .Item("out_qty"))
                    GrdProductDetails.set_TextMatrix(GrdProductDetails.Row, 11, .Item("free_qty"))
                    GrdProductDetails.set_TextMatrix(GrdProductDetails.Row, 12, .Item("rate"))
                    GrdProductDetails.set_TextMatrix(GrdProductDetails.Row, 13, .Item("shipper_no"))
                End With
            Next
            ' Freight is taken from the first product row only, and Val turns non-numeric text
            ' into 0.
            If DSProdDet.Tables(0).Rows.Count > 0 Then
                txtDocFreight.Text = Val(DSProdDet.Tables(0).Rows(0).Item("FREIGHT"))

            End If
            If TranType = "INV" Then
                For Indx As Integer = 0 To dstaxdata.Tables(0).Rows.Count - 1
                    ' A tax element is listed only if its value is positive or its name starts
                    ' with "ROUNDING", so a rounding line of -0.40 still appears while a
                    ' zero-valued element is skipped.
                    If Val(dstaxdata.Tables(0).Rows(Indx).Item("ele_value")) > 0 Or Mid(dstaxdata.Tables(0).Rows(Indx).Item("ele_name"), 1, 8) = "ROUNDING" Then
                        GrdTaxDetails.Rows = GrdTaxDetails.Rows + 1
                        GrdTaxDetails.Row = GrdTaxDetails.Rows - 1
                        GrdTaxDetails.set_TextMatrix(GrdTaxDetails.Row, 1, dstaxdata.Tables(0).Rows(Indx).Item("ele_name"))
                        ' A null rate is shown as 0.
                        GrdTaxDetails.set_TextMatrix(GrdTaxDetails.Row, 2, IIf(IsDBNull(dstaxdata.Tables(0).Rows(Indx).Item("ele_rate")) = True, 0, dstaxdata.Tables(0).Rows(Indx).Item("ele_rate")))
                        ' The "#.00" pattern keeps two decimals, so 1234.5 shows as 1234.50.
                        GrdTaxDetails.set_TextMatrix(GrdTaxDetails.Row, 3, Format(dstaxdata.Tables(0).Rows(Indx).Item("ele_value"), "#.00"))
                        ' Only an Effect of "A" (ignoring surrounding spaces) shows "+"; every other code shows "-".
                        GrdTaxDetails.set_TextMatrix(GrdTaxDetails.Row, 4, IIf(Trim(dstaxdata.Tables(0).Rows(Indx).Item("Effect")) = "A", "+", "-"))
                        ' Rows whose ele_ID is "10" are displayed but left out of the running
                        ' total.
                        If dstaxdata.Tables(0).Rows(Indx).Item("ele_ID") <> "10" Then
                            ' Additive elements are added and all others subtracted; for 100 (A),
                            ' 20 (A) and 5 (any other code) the total is 100 + 20 - 5 = 115.
                            TotalTax = TotalTax + IIf(Trim(dstaxdata.Tables(0).Rows(Indx).Item("Effect")) = "A", dstaxdata.Tables(0).Rows(Indx).Item("ele_value"), 0 - (dstaxdata.Tables(0).Rows(Indx).Item("ele_value")))
                        End If
                    End If
                Next
                ' The TOTAL row is appended after the loop, so it is always the last row and is
                ' added even when no element qualified, showing the zero total.
                GrdTaxDetails.Rows = GrdTaxDetails.Rows + 1
                GrdTaxDetails.Row = GrdTaxDetails.Rows - 1
                GrdTaxDetails.set_TextMatrix(GrdTaxDetails.Row, 1, "TOTAL")
                GrdTaxDetails.set_TextMatrix(GrdTaxDetails.Row, 3, Format(TotalTax, "#.00"))
            Else
                GrdTaxDetails.Visible = False
                GrdAdjusted.Visible = False
                GrdProductDetails.Height = 505
            End If

            If TranType = "INV" Then
                ' Both the table count and the row count are checked, so an adjustment DataSet
                ' with no tables or an empty table leaves GrdAdjusted untouched.
                If dsadjustdata.Tables.Count > 0 Then
                    If dsadjustdata.Tables(0).Rows.Count > 0 Then
                        For Indx As Integer = 0 To dsadjustdata.Tables(0).Rows.Count - 1
                            GrdAdjusted.Rows = GrdAdjusted.Rows + 1
                            GrdAdjusted.Row = GrdAdjusted.Rows - 1
                            With dsadjustdata.Tables(0).Rows(Indx)
                                GrdAdjusted.set_TextMatrix(GrdAdjusted.Row, 1, .Item("DOC_TYPE"))
                                GrdAdjusted.set_TextMatrix(GrdAdjusted.Row, 2, .Item("Doc_No"))
                                GrdAdjusted.set_TextMatrix(GrdAdjusted.Row, 3, oUtil.DateInUIFormat(.Item("Doc_Date")))
                                ' A positive cAmount is shown; otherwise DAmount is shown. For
                                ' example, cAmount 0 and DAmount 250 displays 250.00, with digit
                                ' grouping from FormatNumber.
                                If Val(dsadjustdata.Tables(0).Rows(Indx).Item("cAmount")) > 0 Then
                                    GrdAdjusted.set_TextMatrix(GrdAdjusted.Row, 4, FormatNumber(.Item("CAmount"), 2))
                                Else
                                    GrdAdjusted.set_TextMatrix(GrdAdjusted.Row, 4, FormatNumber(.Item("DAmount"), 2))
                                End If
                            End With
                        Next
                    End If
                End If
            Else
                GrdTaxDetails.Visible = False
                GrdAdjusted.Visible = False
                GrdProductDetails.Height = 505
            End If
        Catch ex As Exception
            ' Any failure is rethrown as an ApplicationException whose message joins the original
            ' text, the form's type name and the name of the method that failed.
            Throw New ApplicationException(ex.Message + ControlChars.NewLine + TypeName(Me) + ":" + ex.TargetSite.Name)
        Finally

        End Try
        oUtil = Nothing
    End Sub
    ''' <summary>
    ''' Re-adds the invoice page and removes the product and commission pages, so the next use of
    ''' the form starts from the invoice view. Add places tpInvoice at the end of the tab
    ''' collection.
    ''' </summary>
    Private Sub CmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClose.Click
        tabOrderProcess.TabPages.Add(tpInvoice)
        tabOrderProcess.TabPages.Remove(tpProduct)
        tabOrderProcess.TabPages.Remove(TabCommission)
    End Sub

End Class
