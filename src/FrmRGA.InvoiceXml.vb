Imports BusServices
Imports BusServices.bsPrinting
Imports BusServices.bsMiscelleanous
Imports BusServices.bsPartyMaster
Imports BusServices.bsProductMaster
Imports System.Xml
Imports System.Xml.XPath

Partial Public Class FrmRGA
    Inherits System.Windows.Forms.Form

    '--to create rga XML output file after discount calc in save function
    Public Sub CreateRGAInvTax(ByVal DSTemp As DataSet, ByVal ds As DataSet, ByVal dsTax As DataSet, ByVal StrFilePath As String, ByVal StrName As String, ByVal strRateType As String)
        Dim dblTotQty As Double, dblTotRate As Double
        ' Opened before the Try, so the target file is created or overwritten even if the dataset
        ' turns out to be empty.
        Dim objXmlTxr As New System.Xml.XmlTextWriter(StrFilePath, System.Text.Encoding.UTF8)
        Dim strBatchId As String = ""
        Dim strExpDate As String = ""
        Dim MfgDt As String = ""

        Dim intCount As Integer
        Dim StrLoc As String, strPrdId As String
        Dim dblMrp As Double, dblRate As Double, dblOldSalesTax As Double
        Dim StrRow As DataRow
        Dim DebitRow As DataRow
        Dim Expdts As DateTime
        Dim Dr As DataRowView
        Dim strUOM As String
        Try
            'This code creates Xml File From DataSet This code added for RGA stock and sales verification
            objXmlTxr.WriteStartDocument(True)
            objXmlTxr.WriteStartElement(StrName)
            intCount = 1
            If IsNothing(ds) OrElse IsNothing(ds.Tables("BatchRate")) Then
                objXmlTxr.WriteEndElement()
                objXmlTxr.WriteEndDocument()
                objXmlTxr.Flush()
                objXmlTxr.Close()
                objXmlTxr = Nothing
                Exit Sub
            End If

            ' One child element is written per BatchRate row.
            For Each StrRow In ds.Tables("BatchRate").Rows
                'This code creates Xml File From DataSet This code added for RGA stock and sales verification
                If UCase(gblnLocationWisePricing) = "TRUE" Then
                    StrLoc = IIf(IsDBNull(StrRow("Loc_id")) = True, "NULL", StrRow("Loc_id"))
                Else
                    StrLoc = "ALL"
                End If
                strPrdId = IIf(IsDBNull(StrRow("Prod_id")) = True, "NULL", StrRow("Prod_id"))
                dblMrp = IIf(IsDBNull(StrRow("MRP")) = True, 0, StrRow("MRP"))
                If UCase(gstrAVGRateforLegacyRGA) = "TRUE" Then
                    ' Rows whose USER_DOC_NO is 'Inv' are excluded from the average, matching the
                    ' "Inv" marker used in the invoice combo.
                    DSTemp.Tables("Distri").DefaultView.RowFilter = "USER_DOC_NO <> 'Inv'"
                    For intcnt As Integer = 0 To DSTemp.Tables("Distri").DefaultView.Count - 1
                        Dr = DSTemp.Tables("Distri").DefaultView.Item(intcnt)
                        dblTotQty = dblTotQty + Dr.Item("OUT_QTY")
                        ' Value counts only the paid quantity (OUT_QTY - FREE_QTY), but the
                        ' divisor uses full OUT_QTY. For rows 10 out/2 free at 50 and 5 out/0 free
                        ' at 40, this gives 8*50+5*40=600 over 15, a rate of 40.
                        dblTotRate = dblTotRate + ((Dr.Item("OUT_QTY") - Dr.Item("FREE_QTY")) * Dr.Item("Rate"))
                        Dr = Nothing
                    Next
                    ' With no quantity to divide by, the rate falls back to the BatchRate column
                    ' named by strRateType.
                    If dblTotQty = 0 Then
                        dblRate = IIf(IsDBNull(StrRow(strRateType)) = True, 0, StrRow(strRateType))
                    Else
                        dblRate = Math.Round(dblTotRate / dblTotQty, 2)
                    End If
                Else
                    dblRate = IIf(IsDBNull(StrRow(strRateType)) = True, 0, StrRow(strRateType))
                End If

                strBatchId = IIf(IsDBNull(StrRow("Batch_id")) = True, "NULL", StrRow("Batch_id"))
                ' BatchRate may lack the MFG_DATE or EXP_DATE column altogether; the attribute is
                ' then still written, but empty.
                If ds.Tables("BatchRate").Columns("MFG_DATE") Is Nothing Then
                    MfgDt = ""
                Else
                    If IsDBNull(StrRow("MFG_DATE")) Then
                        MfgDt = ""
                    Else
                        ' Assigning the Date to a String uses the current culture's format,
                        ' whereas the expiry date below is always written as dd/MM/yyyy.
                        MfgDt = CDate(StrRow("MFG_DATE"))
                    End If
                End If
                If ds.Tables("BatchRate").Columns("EXP_DATE") Is Nothing Then
                    strExpDate = ""
                Else
                    If IsDBNull(StrRow("EXP_DATE")) Then
                        strExpDate = ""
                    Else
                        Expdts = StrRow("EXP_DATE")
                        strExpDate = Expdts.ToString("dd/MM/yyyy")
                    End If
                End If

                ' The element name is "LP" plus location plus product id, e.g. "LPALLP01" without
                ' location pricing. The reader must receive this same name as strparamid to find
                ' the element.
                objXmlTxr.WriteStartElement("LP" & StrLoc & strPrdId)
                ' Attribute order is significant. ReadInvoiceRGAInvTax_XMLFile reads attributes by
                ' position, not by name, in this order: Prod_id, MRP, Price, Batch_id, MFG_DATE,
                ' EXP_DATE, OldSalesTax, UOM, disc_price.
                objXmlTxr.WriteAttributeString("Prod_id", strPrdId)
                objXmlTxr.WriteAttributeString("MRP", dblMrp)

                objXmlTxr.WriteAttributeString("Price", dblRate)
                objXmlTxr.WriteAttributeString("Batch_id", strBatchId)
                objXmlTxr.WriteAttributeString("MFG_DATE", MfgDt)
                objXmlTxr.WriteAttributeString("EXP_DATE", strExpDate)

                ' The first tax row with the same Prod_id supplies OldSalesTax and UOM and ends
                ' the search. Each non-matching row before it resets both to 0 and "", so with no
                ' match those defaults are written.
                If dsTax.Tables(0).Rows.Count > 0 Then
                    For Each DebitRow In dsTax.Tables(0).Rows
                        If IIf(IsDBNull(StrRow("Prod_id")) = True, "NULL", StrRow("Prod_id")) = IIf(IsDBNull(DebitRow("Prod_id")) = True, "NULL", DebitRow("Prod_id")) Then
                            dblOldSalesTax = IIf(IsDBNull(DebitRow("OldSalesTax")) = True, 0, DebitRow("OldSalesTax"))
                            strUOM = IIf(IsDBNull(DebitRow("UOM")) = True, "NULL", DebitRow("UOM"))
                            Exit For
                        Else
                            dblOldSalesTax = 0
                            strUOM = ""
                        End If
                    Next
                    objXmlTxr.WriteAttributeString("OldSalesTax", dblOldSalesTax)
                    objXmlTxr.WriteAttributeString("UOM", strUOM)
                Else
                    objXmlTxr.WriteAttributeString("OldSalesTax", CStr(0))
                    objXmlTxr.WriteAttributeString("UOM", "")
                End If
                ' disc_price is written with the same rate as Price; the reader puts it in grid
                ' column 32.
                objXmlTxr.WriteAttributeString("disc_price", dblRate)
                objXmlTxr.WriteEndElement()
            Next
            objXmlTxr.WriteEndElement()
            objXmlTxr.WriteEndDocument()
            objXmlTxr.Flush()
            objXmlTxr.Close()
            objXmlTxr = Nothing
        Catch ex As Exception
            ' The root and document are closed before rethrowing, so whatever was written so far
            ' is still flushed to the file.
            txtInformation.Text = "ERROR Occured : " & ex.Message

            objXmlTxr.WriteEndElement()
            objXmlTxr.WriteEndDocument()
            objXmlTxr.Flush()
            objXmlTxr.Close()
            objXmlTxr = Nothing
            ' Wraps the message with the form's type name and the failing method's name.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Sub
    ''' <summary>
    ''' Reads the first table of the invoice-list XML into a new "RGAProduct" table of four string
    ''' columns, each defaulting to "", and loads it into CmbInvoice. No Return statement is
    ''' executed, so the Hashtable result is Nothing.
    ''' </summary>
    Public Function ReadRGAInvNo_XMLFile(ByVal StrFilePath As String) As Hashtable
        Try
            Dim dtInvoices As DataTable
            Dim dsCNInv As New DataSet
            Dim DsCNdn As New DataSet
            dtInvoices = DsCNdn.Tables.Add("RGAProduct")
            dtInvoices.Columns.Add("USER_DOC_NO", Type.GetType("System.String"))
            dtInvoices.Columns("USER_DOC_NO").DefaultValue = ""
            dtInvoices.Columns.Add("DOC_NO", Type.GetType("System.String"))
            dtInvoices.Columns("DOC_NO").DefaultValue = ""
            dtInvoices.Columns.Add("DOC_ID", Type.GetType("System.String"))
            dtInvoices.Columns("DOC_ID").DefaultValue = ""
            dtInvoices.Columns.Add("DOC_DATE", Type.GetType("System.String"))
            dtInvoices.Columns("DOC_DATE").DefaultValue = ""
            Dim Drw As DataRow

            dsCNInv.ReadXml(StrFilePath)
            For IntRows = 0 To dsCNInv.Tables(0).Rows.Count - 1

                Drw = DsCNdn.Tables(0).NewRow()
                ' USER_DOC_NO, DOC_NO and DOC_ID must exist in the file's first table; a missing
                ' column throws and is rethrown as ApplicationException.
                Drw("USER_DOC_NO") = dsCNInv.Tables(0).Rows(IntRows)("USER_DOC_NO")
                Drw("DOC_NO") = dsCNInv.Tables(0).Rows(IntRows)("DOC_NO")
                Drw("DOC_ID") = dsCNInv.Tables(0).Rows(IntRows)("DOC_ID")
                ' Only DOC_DATE tolerates DBNull, becoming "".
                Drw("DOC_DATE") = IIf(IsDBNull(dsCNInv.Tables(0).Rows(IntRows)("DOC_DATE")), "", dsCNInv.Tables(0).Rows(IntRows)("DOC_DATE"))
                DsCNdn.Tables(0).Rows.Add(Drw)
            Next

            Dim Utils As New Utilities.Utilities()
            ' Column order here sets the combo's columns; ReadInvoiceRGA_XMLFile later reads
            ' SelectedItem.col3 from it.
            Utils.Fill_IBISCombo(CmbInvoice, DsCNdn, _
            New String(3) {"user_doc_no", "Doc_No", "Doc_id", "DOC_DATE"})

        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message

            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Fills the entry fields for the current grid row from invoice line details in three steps.
    ''' First comes the first line matching strparamid. Next, quantities already returned or
    ''' awaiting approval are subtracted. Last, price and tax are replaced by the latest
    ''' credit/debit note, if any. StrFilter is shared by all three lookup tables; when left empty,
    ''' the first row of each is used.
    ''' </summary>
    Public Sub ReadInvoiceRGA_XMLFile(ByVal StrFilePath As String, ByVal strparamid As String, Optional ByVal StrFilter As String = "")
        Try
            Dim dsCNInv As New DataSet
            Dim Utils As New Utilities.Utilities()
            dsCNInv.ReadXml(StrFilePath)
            If Not dsCNInv Is Nothing Then
                Dim Dr As DataRowView
                If dsCNInv.Tables(0).Rows.Count > 0 Then
                    ' strparamid is a DataView RowFilter expression, not a bare id.
                    dsCNInv.Tables(0).DefaultView.RowFilter = strparamid
                    If dsCNInv.Tables(0).DefaultView.Count > 0 Then
                        Dr = dsCNInv.Tables(0).DefaultView.Item(0)
                        fgDet.set_TextMatrix(fgDet.Row, 11, Dr.Item("Lob_Id")) 'FROMLOB_ID
                        ' For the "Inv" entry there is no invoice quantity to return against, so
                        ' both invoice quantities are zero.
                        If CmbInvoice.Text = "Inv" Then
                            TxtInvFree.Text = 0
                            TxtInvQty.Text = 0
                        Else
                            If mblnRgaOnNetRate = True Then
                                TxtInvFree.Text = 0
                            Else
                                TxtInvFree.Text = Dr.Item("FREE_QTY")
                            End If
                            TxtInvQty.Text = Dr.Item("OUT_QTY")
                        End If

                        If mblnRgaOnNetRate = True AndAlso (Dr.Item("OUT_QTY") - Dr.Item("FREE_QTY")) <> 0 Then
                            ' In net-rate mode, the value of free goods is spread over paid units:
                            ' rate 90 with OUT_QTY 12 and FREE_QTY 2 shows 90*12/10 = 108. MRP is
                            ' scaled the same way.
                            TxtMrp.Text = Dr.Item("MRP") * Dr.Item("OUT_QTY") / (Dr.Item("OUT_QTY") - Dr.Item("FREE_QTY"))
                            TxtPrice.Text = Dr.Item("Rate") * Dr.Item("OUT_QTY") / (Dr.Item("OUT_QTY") - Dr.Item("FREE_QTY"))
                        Else
                            TxtMrp.Text = Dr.Item("MRP")
                            TxtPrice.Text = Dr.Item("Rate")
                        End If
                        TxtTax.Text = Dr.Item("TAX_RATE")
                        txtCashdisc.Text = Dr.Item("DISC_PER")
                        txtSpDisc.Text = Dr.Item("SP_DISC")
                        If UCase(gstrDiscPerInRGA) = "TRUE" Then
                            txtDiscRate.Text = Dr.Item("DISC_RATE")
                        Else
                            fgDet.set_TextMatrix(fgDet.Row, 24, Dr.Item("DISC_RATE"))
                        End If
                        fgDet.set_TextMatrix(fgDet.Row, 10, Dr.Item("UOM"))
                        fgDet.set_TextMatrix(fgDet.Row, 33, Dr.Item("OCT_RATE"))
                        ' The "Inv" entry has no document date, so column 8 is cleared, and
                        ' GetInvoiceGSTDetails below is not reached for it.
                        If CmbInvoice.Text = "Inv" Then
                            fgDet.set_TextMatrix(fgDet.Row, 8, "")
                        Else
                            fgDet.set_TextMatrix(fgDet.Row, 8, Utils.DateInUIFormat((Dr.Item("DOC_DATE"))))
                        End If

                        ' Only MFG_DATE's presence is checked; EXP_DATE is read in the same branch
                        ' and must exist whenever MFG_DATE does.
                        If dsCNInv.Tables(0).Columns("MFG_DATE") Is Nothing Then
                            fgDet.set_TextMatrix(fgDet.Row, 13, "")
                            fgDet.set_TextMatrix(fgDet.Row, 14, "")
                        Else
                            fgDet.set_TextMatrix(fgDet.Row, 13, Utils.DateInUIFormat((Dr.Item("MFG_DATE"))))
                            fgDet.set_TextMatrix(fgDet.Row, 14, Utils.DateInUIFormat((Dr.Item("EXP_DATE"))))
                        End If
                        fgDet.set_TextMatrix(fgDet.Row, 9, Dr.Item("SEQ_ID"))
                        If UCase(GSTMiscChargeForNonSaleableReturn) = "TRUE" Then
                            ' Column 43 receives the numeric value of the tax text just set from
                            ' TAX_RATE.
                            fgDet.set_TextMatrix(fgDet.Row, 43, Val(TxtTax.Text)) 'gst_rate
                        Else
                            fgDet.set_TextMatrix(fgDet.Row, 43, "") 'gst_rate
                        End If
                        Dr = Nothing
                    End If
                End If
                Dim Drw As DataRowView
                ' The "Inv" path resets the return quantities too, not just the invoice
                ' quantities.
                If CmbInvoice.Text = "Inv" Then
                    TxtInvFree.Text = 0
                    TxtInvQty.Text = 0
                    TxtRetQty.Text = 0
                    TxtRetFree.Text = 0
                    If gstrInstitutionRGAAcrossLOB = "TRUE" Then
                        Dim objMisc As New bsMiscelleanous
                        Dim ds As New DataSet
                        ' Loads the products filtered by grid column 1, then keeps only rows with
                        ' INV='Y' and a line of business other than gStrLOBCode. The first such
                        ' row's Lob_Id replaces the one set in column 11 above.
                        ds = objMisc.FillProducts(fgDet.get_TextMatrix(fgDet.Row, 1), gStrLocCode, "F", "Y", "Y", "%", gStrCompCode, "", "")
                        If ds.Tables(0).Rows.Count > 0 Then
                            ds.Tables(0).DefaultView.RowFilter = "INV ='Y' and LOB_ID <>'" & gStrLOBCode & "'   "
                            If ds.Tables(0).DefaultView.Count > 0 Then
                                fgDet.set_TextMatrix(fgDet.Row, 11, ds.Tables(0).DefaultView.Item(0).Item("Lob_Id"))
                            Else
                                MsgBox("Main Division mapping missing ", MsgBoxStyle.Critical, "Message")
                                ' Leaves after the message without raising an error; the caller
                                ' sees a normal return.
                                Exit Sub
                            End If
                        Else
                            MsgBox("Main Division mapping missing ", MsgBoxStyle.Critical, "Message")
                            Exit Sub
                        End If
                    End If
                Else
                    ' The remaining returnable quantity is the invoice quantity minus the first
                    ' matching row of each deduction table. For example, OUT_QTY 20, QTY 5 already
                    ' returned and QTY 3 awaiting approval leaves 12. The subtraction is
                    ' late-bound text arithmetic on the box contents.
                    If Not dsCNInv Is Nothing Then
                        If Not dsCNInv.Tables("RGAQTYDetails") Is Nothing Then
                            If dsCNInv.Tables("RGAQTYDetails").Rows.Count > 0 Then
                                dsCNInv.Tables("RGAQTYDetails").DefaultView.RowFilter = StrFilter
                                If dsCNInv.Tables("RGAQTYDetails").DefaultView.Count > 0 Then
                                    Drw = dsCNInv.Tables("RGAQTYDetails").DefaultView.Item(0)

                                    If mblnRgaOnNetRate = True Then
                                        ' Net-rate mode already folded free goods into the price,
                                        ' so the free quantity stays zero instead of being
                                        ' reduced.
                                        TxtInvFree.Text = 0
                                    Else
                                        TxtInvFree.Text = TxtInvFree.Text - Drw.Item("FQTY")
                                    End If
                                    TxtInvQty.Text = TxtInvQty.Text - Drw.Item("QTY")
                                    Drw = Nothing
                                End If
                            End If
                        End If
                        If Not dsCNInv.Tables("RGAApprovalQtyDetails") Is Nothing Then
                            If dsCNInv.Tables("RGAApprovalQtyDetails").Rows.Count > 0 Then
                                dsCNInv.Tables("RGAApprovalQtyDetails").DefaultView.RowFilter = StrFilter
                                If dsCNInv.Tables("RGAApprovalQtyDetails").DefaultView.Count > 0 Then
                                    Drw = dsCNInv.Tables("RGAApprovalQtyDetails").DefaultView.Item(0)
                                    If mblnRgaOnNetRate = True Then
                                        TxtInvFree.Text = 0
                                    Else
                                        TxtInvFree.Text = TxtInvFree.Text - Drw.Item("FQTY")
                                    End If
                                    TxtInvQty.Text = TxtInvQty.Text - Drw.Item("QTY")
                                    Drw = Nothing
                                End If
                            End If
                        End If
                    End If
                End If

                ' Only a real invoice, not the "Inv" entry, continues to the GST and credit/debit
                ' note steps.
                If CmbInvoice.Text = "Inv" Then
                Else
                    ' Uses the selected combo item's col3, the invoice text, and grid columns 1, 5
                    ' and 8. Column 8 was filled with the document date above, so that step must
                    ' come first.
                    GetInvoiceGSTDetails(CmbInvoice.SelectedItem.col3, CmbInvoice.Text, fgDet.get_TextMatrix(fgDet.Row, 1), fgDet.get_TextMatrix(fgDet.Row, 5), fgDet.get_TextMatrix(fgDet.Row, 8))
                    If Not dsCNInv Is Nothing Then
                        If Not dsCNInv.Tables("CNDNDetails") Is Nothing Then
                            If dsCNInv.Tables("CNDNDetails").Rows.Count > 0 Then
                                dsCNInv.Tables("CNDNDetails").DefaultView.RowFilter = StrFilter
                                ' Sorting by CNDN_SEQ descending makes row 0 the highest sequence,
                                ' whose price and tax overwrite those taken from the invoice line.
                                dsCNInv.Tables("CNDNDetails").DefaultView.Sort = "CNDN_SEQ DESC"
                                If dsCNInv.Tables("CNDNDetails").DefaultView.Count > 0 Then
                                    Drw = dsCNInv.Tables("CNDNDetails").DefaultView.Item(0)
                                    TxtPrice.Text = Drw.Item("Price")
                                    TxtTax.Text = Drw.Item("STAX_RATE")
                                    fgDet.set_TextMatrix(fgDet.Row, 32, Drw.Item("PRICE")) 'INV_RATE
                                    Drw = Nothing
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message

            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Reads back a file written by CreateRGAInvTax. It selects the element /StrName/strparamid and
    ''' copies its attributes to the fields by position. Position 2 (MRP) goes to TxtMrp and 3
    ''' (Price) to TxtPrice. Positions 5 and 6 (dates) go to grid columns 13 and 14, 7 (OldSalesTax)
    ''' to TxtTax, 8 (UOM) to column 10 and 9 (disc_price) to column 32. Any change to the writer's
    ''' attribute order shifts every field.
    ''' </summary>
    Public Sub ReadInvoiceRGAInvTax_XMLFile(ByVal StrFilePath As String, ByVal strparamid As String, ByVal StrName As String)

        Try
            Dim Doc As XmlDocument
            Dim expr As XPath.XPathExpression
            Dim expr1 As XPath.XPathNavigator
            Dim expr2 As XPath.XPathNodeIterator
            Doc = New XmlDocument
            Doc.Load(StrFilePath)
            expr1 = Doc.CreateNavigator
            ' strparamid must be the element name written by CreateRGAInvTax, such as "LPALLP01";
            ' only the first matching element is used.
            expr = expr1.Compile("/" & StrName & "/" & strparamid)
            ' A location path compiles to a node set, so only the NodeSet case does any work; the
            ' other cases are intentionally empty.
            Select Case expr.ReturnType
                Case XPath.XPathResultType.Boolean
                Case XPath.XPathResultType.String
                Case XPath.XPathResultType.Number
                Case XPath.XPathResultType.NodeSet
                    expr2 = expr1.Select(expr)
                    expr2.MoveNext()
                    ' The first attribute is Prod_id and is skipped by the next move, leaving the
                    ' navigator on MRP.
                    expr2.Current.MoveToFirstAttribute()
                    expr2.Current.MoveToNextAttribute()
                    If expr2.Current.Name <> "" Then
                        TxtMrp.Text = expr2.Current.Value
                    End If
                    expr2.Current.MoveToNextAttribute()
                    If expr2.Current.Name <> "" Then
                        TxtPrice.Text = expr2.Current.Value
                    End If
                    ' Two moves pass over Batch_id to reach MFG_DATE.
                    expr2.Current.MoveToNextAttribute()
                    expr2.Current.MoveToNextAttribute()
                    If expr2.Current.Name <> "" Then
                        fgDet.set_TextMatrix(fgDet.Row, 13, expr2.Current.Value)
                    End If
                    expr2.Current.MoveToNextAttribute()
                    If expr2.Current.Name <> "" Then
                        fgDet.set_TextMatrix(fgDet.Row, 14, expr2.Current.Value)
                    End If
                    expr2.Current.MoveToNextAttribute()
                    If expr2.Current.Name <> "" Then
                        TxtTax.Text = expr2.Current.Value
                    End If
                    expr2.Current.MoveToNextAttribute()
                    If expr2.Current.Name <> "" Then
                        fgDet.set_TextMatrix(fgDet.Row, 10, expr2.Current.Value)
                    End If
                    expr2.Current.MoveToNextAttribute()
                    If expr2.Current.Name <> "" Then
                        fgDet.set_TextMatrix(fgDet.Row, 32, expr2.Current.Value)
                    End If
                    ' The file carries no discounts, so both discount fields are reset to zero.
                    txtCashdisc.Text = "0"
                    txtSpDisc.Text = "0"
                    ' Returns the navigator from the attribute to its element; nothing reads it
                    ' afterwards.
                    expr2.Current.MoveToParent()
            End Select
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message

            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

End Class
