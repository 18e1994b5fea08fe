Partial Public Class FrmCRDE
    Inherits Form

    '-----------------------------------
    Public Function AddGrdToDataset(ByRef objWSCDMisc() As BusServices.WSCDMiscelleanous.CustomerDetails) As DataSet
        ' Turns every chosen grid line into one row of a single-table dataset. It also grows
        ' objWSCDMisc so that element N belongs to table row N, and attaches to that element any
        ' tax details saved as XML for the line's invoice. The caller gets the dataset as the
        ' return value and the customer details through the ByRef array.
        Dim MyDataTable As New DataTable
        Dim intGrid As Integer
        ' Number of lines kept so far. It is both the next array index and the index of the next
        ' table row.
        Dim intDataset As Integer = 0
        Dim mdblReceiptAmt As Double

        Dim AddGrdToDatasetRet As New DataSet
        Try
            With MyDataTable.Columns
                .Add("InvId", Type.GetType("System.String"))
                .Add("InvNo", Type.GetType("System.String"))
                .Add("InvDate", Type.GetType("System.DateTime"))
                .Add("ProdId", Type.GetType("System.String"))
                .Add("Batch", Type.GetType("System.String"))
                .Add("Qty", Type.GetType("System.String"))
                .Add("Octroi", Type.GetType("System.String"))
                .Add("OctroiDiff", Type.GetType("System.String"))
                .Add("STax", Type.GetType("System.String"))
                .Add("STaxDiff", Type.GetType("System.String"))
                .Add("DiscRate", Type.GetType("System.String"))
                .Add("DiscRateDiff", Type.GetType("System.String"))
                ' DiscPrice and the six GST columns are Double rather than String. Blank grid text
                ' is therefore stored as 0, and non-blank text is converted to a number when
                ' assigned.
                .Add("DiscPrice", Type.GetType("System.Double"))
                .Add("DiscPriceDiff", Type.GetType("System.String"))
                .Add("Price", Type.GetType("System.String"))
                .Add("FreeQty", Type.GetType("System.String"))
                .Add("YesNo", Type.GetType("System.String"))
                .Add("CustNo", Type.GetType("System.String"))
                .Add("DocValue", Type.GetType("System.String"))
                .Add("OverDueDays", Type.GetType("System.String"))
                .Add("InterestRate", Type.GetType("System.String"))
                .Add("OverDueAmt", Type.GetType("System.String"))
                .Add("ReceiptDate", Type.GetType("System.String"))
                .Add("ReceiptAmt", Type.GetType("System.String"))
                .Add("InvAmt", Type.GetType("System.String"))
                .Add("CHQ_NO", Type.GetType("System.String"))
                .Add("CDType", Type.GetType("System.String"))
                .Add("TotalOverDueDays", Type.GetType("System.String"))
                .Add("IntDBAmt", Type.GetType("System.String"))
                .Add("Pricediff", Type.GetType("System.String"))
                .Add("UED", Type.GetType("System.String"))
                .Add("SPPrice", Type.GetType("System.String"))
                .Add("StckMargin", Type.GetType("System.String"))
                .Add("OldPTD", Type.GetType("System.String"))
                .Add("NewPTD", Type.GetType("System.String"))
                .Add("ReceiptID", Type.GetType("System.String"))
                .Add("CGST", Type.GetType("System.Double"))
                .Add("SGST", Type.GetType("System.Double"))
                .Add("IGST", Type.GetType("System.Double"))
                .Add("CGSTAMT", Type.GetType("System.Double"))
                .Add("SGSTAMT", Type.GetType("System.Double"))
                .Add("IGSTAMT", Type.GetType("System.Double"))
            End With
            AddGrdToDatasetRet.Tables.Add(MyDataTable)

            'Credit note tax details are stored in xml wrt invoice id
            Dim sCrDbNotePath As String = gstrFilePath_IbisParameter & "CrdNdebN"
            If Not (System.IO.Directory.Exists(sCrDbNotePath)) Then
                System.IO.Directory.CreateDirectory(sCrDbNotePath)
            End If

            Dim dsTaxData As DataSet
            ' Runs from row 1 to the last row. With only the blank row left by the Delete
            ' handlers, this is a single pass that finds nothing to keep.
            For intGrid = 1 To flxCNDN.Rows - 1
                With flxCNDN
                    ' A line is kept only when its invoice id is not blank and column 49 reads Y
                    ' in either case. Because this is VB "And", both tests are always evaluated.
                    If .get_TextMatrix(intGrid, 3).Trim() <> "" And UCase(.get_TextMatrix(intGrid, 49).Trim()) = "Y" Then

                        Dim MyDataRow As DataRow
                        MyDataRow = AddGrdToDatasetRet.Tables(0).NewRow
                        ' The array grows by one element for each kept line, and earlier elements
                        ' are preserved. If no line is kept, the array passed in is returned
                        ' unchanged.
                        ReDim Preserve objWSCDMisc(intDataset)
                        MyDataRow("InvId") = .get_TextMatrix(intGrid, 3).Trim()
                        MyDataRow("InvNo") = .get_TextMatrix(intGrid, 1).Trim()
                        ' InvDate is a DateTime column, so a blank grid date is replaced by
                        ' gConstMinDate. Non-blank text is converted on assignment, and text that
                        ' cannot be converted raises an exception caught below.
                        If .get_TextMatrix(intGrid, 4).Trim() <> "" Then
                            MyDataRow("InvDate") = .get_TextMatrix(intGrid, 4).Trim()
                        Else
                            MyDataRow("InvDate") = gConstMinDate
                        End If
                        MyDataRow("ProdId") = .get_TextMatrix(intGrid, 7).Trim()
                        MyDataRow("Batch") = .get_TextMatrix(intGrid, 10).Trim()
                        'Qty
                        If gstrCDReasonType = "C000017" Then
                            MyDataRow("Qty") = IIf(.get_TextMatrix(intGrid, 13).Trim() = "", "0", .get_TextMatrix(intGrid, 13).Trim())
                            MyDataRow("PriceDiff") = IIf(.get_TextMatrix(intGrid, 26).Trim() = "", "0", .get_TextMatrix(intGrid, 26).Trim()) 'PriceDiff
                            MyDataRow("UED") = IIf(.get_TextMatrix(intGrid, 18).Trim() = "", "0", .get_TextMatrix(intGrid, 18).Trim()) 'UED
                            MyDataRow("SPPrice") = IIf(.get_TextMatrix(intGrid, 21).Trim() = "", "0", .get_TextMatrix(intGrid, 21).Trim()) 'SPPrice
                            MyDataRow("StckMargin") = IIf(.get_TextMatrix(intGrid, 22).Trim() = "", "0", .get_TextMatrix(intGrid, 22).Trim()) 'StckMargin
                            MyDataRow("FreeQty") = IIf(.get_TextMatrix(intGrid, 14).Trim() = "", "0", .get_TextMatrix(intGrid, 14).Trim()) 'FreeQty
                            MyDataRow("OldPTD") = IIf(.get_TextMatrix(intGrid, 19).Trim() = "", "0", .get_TextMatrix(intGrid, 19).Trim()) 'OldPTD
                            MyDataRow("NewPTD") = IIf(.get_TextMatrix(intGrid, 20).Trim() = "", "0", .get_TextMatrix(intGrid, 20).Trim()) 'NewPTD
                        Else
                            MyDataRow("Qty") = IIf(.get_TextMatrix(intGrid, 11).Trim() = "", "0", .get_TextMatrix(intGrid, 11).Trim())
                            MyDataRow("PriceDiff") = IIf(.get_TextMatrix(intGrid, 26).Trim() = "", "0", .get_TextMatrix(intGrid, 26).Trim()) 'PriceDiff
                            MyDataRow("UED") = "0" 'UED
                            MyDataRow("SPPrice") = "0" 'SPPrice
                            MyDataRow("StckMargin") = "0" 'StckMargin
                            MyDataRow("FreeQty") = IIf(.get_TextMatrix(intGrid, 12).Trim() = "", "0", .get_TextMatrix(intGrid, 12).Trim()) 'FreeQty
                            MyDataRow("OldPTD") = "0" 'OldPTD
                            MyDataRow("NewPTD") = "0" 'NewPTD
                        End If
                        ' Blank figure columns default to "0". The matching Diff columns are
                        ' copied as they are, so they may be stored blank.
                        MyDataRow("Octroi") = IIf(.get_TextMatrix(intGrid, 32).Trim() = "", "0", .get_TextMatrix(intGrid, 32).Trim())
                        MyDataRow("OctroiDiff") = .get_TextMatrix(intGrid, 33).Trim()
                        MyDataRow("STax") = IIf(.get_TextMatrix(intGrid, 27).Trim() = "", "0", .get_TextMatrix(intGrid, 27).Trim())
                        MyDataRow("STaxDiff") = .get_TextMatrix(intGrid, 31).Trim()
                        MyDataRow("DiscRate") = IIf(.get_TextMatrix(intGrid, 36).Trim() = "", "0", .get_TextMatrix(intGrid, 36).Trim())
                        MyDataRow("DiscRateDiff") = .get_TextMatrix(intGrid, 37).Trim()
                        MyDataRow("DiscPrice") = IIf(.get_TextMatrix(intGrid, 34).Trim() = "", 0, .get_TextMatrix(intGrid, 34).Trim())
                        MyDataRow("DiscPriceDiff") = .get_TextMatrix(intGrid, 35).Trim()
                        MyDataRow("Price") = IIf(.get_TextMatrix(intGrid, 16).Trim() = "", "0", .get_TextMatrix(intGrid, 16).Trim())
                        MyDataRow("YesNo") = .get_TextMatrix(intGrid, 49).Trim()
                        MyDataRow("CustNo") = .get_TextMatrix(intGrid, 5).Trim()
                        ' Column 50 must hold a number: CDbl on blank or non-numeric text throws,
                        ' and the handler below reports it. DocValue stores this converted value
                        ' in a String column.
                        mdblReceiptAmt = CDbl(.get_TextMatrix(intGrid, 50).Trim())
                        MyDataRow("DocValue") = mdblReceiptAmt
                        ' Unlike the columns above, these columns are compared without trimming,
                        ' so text made only of spaces is stored rather than replaced by "0".
                        MyDataRow("OverDueDays") = IIf(.get_TextMatrix(intGrid, 45) = "", "0", .get_TextMatrix(intGrid, 45))
                        MyDataRow("InterestRate") = IIf(.get_TextMatrix(intGrid, 46) = "", "0", .get_TextMatrix(intGrid, 46))
                        MyDataRow("OverDueAmt") = IIf(.get_TextMatrix(intGrid, 44) = "", "0", .get_TextMatrix(intGrid, 44))
                        MyDataRow("ReceiptDate") = .get_TextMatrix(intGrid, 41)
                        MyDataRow("ReceiptAmt") = IIf(.get_TextMatrix(intGrid, 43) = "", "0", .get_TextMatrix(intGrid, 43))
                        MyDataRow("InvAmt") = IIf(.get_TextMatrix(intGrid, 39) = "", "0", .get_TextMatrix(intGrid, 39))
                        MyDataRow("CHQ_NO") = .get_TextMatrix(intGrid, 40)
                        MyDataRow("CDType") = .get_TextMatrix(intGrid, 42)
                        MyDataRow("TotalOverDueDays") = IIf(.get_TextMatrix(intGrid, 47) = "", "0", .get_TextMatrix(intGrid, 47))
                        MyDataRow("IntDBAmt") = IIf(.get_TextMatrix(intGrid, 52) = "", "0", .get_TextMatrix(intGrid, 52))
                        MyDataRow("ReceiptID") = IIf(.get_TextMatrix(intGrid, 58) = "", "", .get_TextMatrix(intGrid, 58))

                        MyDataRow("CGST") = IIf(.get_TextMatrix(intGrid, 28) = "", "0", .get_TextMatrix(intGrid, 28))
                        MyDataRow("SGST") = IIf(.get_TextMatrix(intGrid, 29) = "", "0", .get_TextMatrix(intGrid, 29))
                        MyDataRow("IGST") = IIf(.get_TextMatrix(intGrid, 30) = "", "0", .get_TextMatrix(intGrid, 30))
                        MyDataRow("CGSTAMT") = IIf(.get_TextMatrix(intGrid, 54) = "", "0", .get_TextMatrix(intGrid, 54))
                        MyDataRow("SGSTAMT") = IIf(.get_TextMatrix(intGrid, 55) = "", "0", .get_TextMatrix(intGrid, 55))
                        MyDataRow("IGSTAMT") = IIf(.get_TextMatrix(intGrid, 56) = "", "0", .get_TextMatrix(intGrid, 56))
                        ' The table row is added before the matching array element is created.
                        ' Both therefore share the index held in intDataset.
                        AddGrdToDatasetRet.Tables(0).Rows.Add(MyDataRow)

                        ' A new details object is created for every kept line, even when no tax
                        ' file exists, so no element in the used range is left Nothing.
                        objWSCDMisc(intDataset) = New BusServices.WSCDMiscelleanous.CustomerDetails
                        dsTaxData = New DataSet
                        ' When TaxData<InvId>.xml exists it is loaded into dstTax. Otherwise
                        ' dstTax keeps whatever a new CustomerDetails holds.
                        If IO.File.Exists(sCrDbNotePath & "/" & "TaxData" & MyDataRow("InvId") & ".xml") Then
                            dsTaxData.ReadXml(sCrDbNotePath & "/" & "TaxData" & MyDataRow("InvId") & ".xml")
                            objWSCDMisc(intDataset).dstTax = dsTaxData

                        Else

                        End If

                        'POD Tax retrive
                        If IO.File.Exists(sCrDbNotePath & "/" & "SalesTax" & MyDataRow("InvId") & ".xml") Then
                            ' A fresh DataSet is used so that dstSalesTax never refers to the same
                            ' object as dstTax.
                            dsTaxData = New DataSet
                            dsTaxData.ReadXml(sCrDbNotePath & "/" & "SalesTax" & MyDataRow("InvId") & ".xml")
                            objWSCDMisc(intDataset).dstSalesTax = dsTaxData

                        Else

                        End If

                        ' Advanced only for kept lines, so skipped grid rows leave no gaps in the
                        ' table or the array.
                        intDataset = intDataset + 1
                    End If
                End With
            Next

            Return AddGrdToDatasetRet
        Catch ex As Exception
            ' The new exception carries the original message plus the form's type name and the
            ' name of the failing method. The original exception is not attached.
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function


    ''' <summary>
    ''' Runs AllowNumbersOnly first. It then blocks a decimal point if the box already has one. For
    ''' the three percentage reasons, it also blocks any key that would make the text exceed 100.
    ''' </summary>
    Private Sub txtAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAmount.KeyPress
        AllowNumbersOnly(e)


        Dim strCheck As String
        strCheck = txtAmount.Text
        Dim iposition As Integer
        If e.KeyChar = "." Then
            iposition = txtAmount.Text.IndexOf(e.KeyChar)
            If iposition = -1 Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If

        ' The test value is the current text with the key appended at the end. For example, "95"
        ' followed by "7" gives 957 and the key is blocked. "10" followed by "0" gives 100 and is
        ' allowed. "100" followed by "." gives 100 by Val and is also allowed.
        If gstrCDReasonType = "C000003" Or gstrCDReasonType = "D000003" Or gstrCDReasonType = "C000005" Then
            strCheck = strCheck & e.KeyChar
            If Val(strCheck) > 100 Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Delete clears the customer and the invoice list, and resets the grid to its header plus one
    ''' empty line.
    ''' </summary>
    Private Sub cmbCustomer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbCustomer.KeyDown
        If e.KeyCode = Keys.Delete Then
            ' Setting Rows to 1 drops every data row. Setting it back to 2 adds a single empty
            ' line, so all old content is gone.
            flxCNDN.Rows = 1
            flxCNDN.Rows = 2
            cmbInvoice.Items.Clear()
            cmbInvoice.Text = ""
            cmbCustomer.Text = ""
            cmbCustomer.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Delete here resets only the grid and leaves the combo's own text alone.
    ''' </summary>
    Private Sub cmbRga_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbRga.KeyDown
        If e.KeyCode = Keys.Delete Then
            flxCNDN.Rows = 1
            flxCNDN.Rows = 2
        End If
    End Sub

    ''' <summary>
    ''' Delete or Backspace in the amount box discards all grid lines. KeyDown fires before
    ''' KeyPress, so the grid is already cleared when the keystroke is checked.
    ''' </summary>
    Private Sub txtAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAmount.KeyDown
        If e.KeyCode = Keys.Delete Or e.KeyCode = Keys.Back Then
            flxCNDN.Rows = 1
            flxCNDN.Rows = 2
        End If
    End Sub

    Private Sub txtAmount_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmount.Validated
    End Sub
    ''' <summary>
    ''' Opens the tax details dialog modally for the document id kept in txtDocNo.Tag, passing the
    ''' credit-note flag. Any error is shown both in txtInformation and in a message box.
    ''' </summary>
    Private Sub cmdTaxDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTaxDetails.Click
        Dim clsFrmTax As New FrmTax
        Try
            clsFrmTax.Doc_Id = txtDocNo.Tag
            clsFrmTax.blnCn = gblnCN
            clsFrmTax.ShowDialog()
        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        Finally
            clsFrmTax.Dispose()
        End Try
    End Sub
End Class
