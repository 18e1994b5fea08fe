' Builds the tax breakdown of a goods receipt from its lines and reads saved breakdowns back.
' BillingElements loads the element master once and decides from the location and supplier states
' whether local or central rates apply. It turns each line into element rows through AddElement,
' then folds those rows into one total per element and rate. NewTaxTable gives the per-line and
' the summed tables the same columns, which lets ImportRow copy rows between them.
Namespace WsPurchaseGrn

    ''' <summary>Tax calculation and tax lookups of goods receipts.</summary>
    Partial Public Class WsPurchaseGrn

        ''' <summary>
        ''' Shared column layout of TaxDataProductWise and TaxDetails. ELE_TYPE holds the element's
        ''' BASIS4CAL, and FORMULA stays empty in the rows built here.
        ''' </summary>
        Private Shared Function NewTaxTable(ByVal strName As String) As DataTable
            Dim dt As New DataTable(strName)
            For Each strCol As String In New String() {"PROD_ID", "BATCH_ID"}
                dt.Columns.Add(strCol, GetType(String))
            Next
            dt.Columns.Add("SEQ_ID", GetType(Integer))
            dt.Columns.Add("ELE_ID", GetType(String))
            dt.Columns.Add("ELE_NAME", GetType(String))
            dt.Columns.Add("ELE_POSITION", GetType(Integer))
            dt.Columns.Add("EFFECT", GetType(String))
            dt.Columns.Add("ELE_TYPE", GetType(String))
            dt.Columns.Add("ELE_RATE", GetType(Double))
            dt.Columns.Add("BASED_ON", GetType(Double))
            dt.Columns.Add("ELE_VALUE", GetType(Double))
            dt.Columns.Add("FORMULA", GetType(String))
            dt.Columns.Add("ACC_ID", GetType(String))
            Return dt
        End Function

        ''' <summary>
        ''' The billing elements of a receipt's lines (first table of dsLines: PROD_ID, BATCH_ID,
        ''' IN_QTY, FREE_QTY, Rate, PROD_VAL, DISC_RATE): per line the goods value (01), the trade
        ''' discount (02) and the input tax (05) at the product's local rate, or its central rate
        ''' when the supplier is in another state, plus a round off (98) row. Tables
        ''' TaxDataProductWise, TaxDetails (their sum per element and rate) and Elements (the
        ''' element master with IsEditable).
        ''' </summary>
        Public Function BillingElements(ByVal dsLines As DataSet, ByVal strDocId As String, ByVal strLocId As String, ByVal strCustId As String, ByVal strLobId As String, ByVal strCompId As String, ByVal strYear As String, ByVal strSuppId As String, ByVal strFlag As String) As DataSet
            Try
                Dim dsResult As DataSet = Db.GetDataSet("Elements", "SELECT ELE_ID, ELE_NAME, ELE_POSITION, EFFECT, BASIS4CAL, IFNULL(ACC_ID, '') AS ACC_ID, IFNULL(IS_EDITABLE, 'N') AS IsEditable FROM SndHoElement ORDER BY ELE_POSITION")
                Dim dtElements As DataTable = dsResult.Tables("Elements")
                ' A location with no state reads as empty. A supplier that is missing or has no
                ' state takes the location's state, so it counts as local; blnLocal is also true
                ' when the supplier state is empty.
                Dim strLocState As String = CStr(bsBatchMaster.Nz(Db.Scalar("SELECT LOC_STATE FROM SndHoLocation WHERE LOC_ID = ?", strLocId), ""))
                Dim strSuppState As String = CStr(bsBatchMaster.Nz(Db.Scalar("SELECT STATE_ID FROM SndAccounts WHERE ACC_ID = ?", strSuppId), strLocState))
                Dim blnLocal As Boolean = (strSuppState = "" OrElse strSuppState = strLocState)
                Dim dtProd As DataTable = NewTaxTable("TaxDataProductWise")
                Dim intSeq As Integer = 0
                For Each drLine As DataRow In dsLines.Tables(0).Rows
                    Dim strProd As String = CStr(bsBatchMaster.Nz(drLine("PROD_ID"), ""))
                    Dim strBatch As String = CStr(bsBatchMaster.Nz(drLine("BATCH_ID"), ""))
                    ' PROD_VAL is the line's gross value. Only when it is zero or absent is gross
                    ' recomputed as billed quantity times rate, free goods excluded: IN_QTY 12,
                    ' FREE_QTY 2 and Rate 50 give 500.
                    Dim dblGross As Double = Val(CStr(bsBatchMaster.Nz(drLine("PROD_VAL"), "")))
                    If dblGross = 0 Then dblGross = (Val(CStr(bsBatchMaster.Nz(drLine("IN_QTY"), ""))) - Val(CStr(bsBatchMaster.Nz(drLine("FREE_QTY"), "")))) * Val(CStr(bsBatchMaster.Nz(drLine("Rate"), "")))
                    Dim dblDiscRate As Double = Val(CStr(bsBatchMaster.Nz(drLine("DISC_RATE"), "")))
                    ' Discount and tax are each rounded to 2 decimals, and tax is charged on the
                    ' value after discount. With gross 500, DISC_RATE 10 and a tax rate of 12, the
                    ' discount is 50 and the tax is 450 × 12 / 100 = 54.
                    Dim dblDisc As Double = Math.Round(dblGross * dblDiscRate / 100, 2)
                    ' Uses LTAX_RATE for a local supplier and CST_RATE otherwise, for the product
                    ' at the receiving location and company. A product with no tax row gets rate 0
                    ' and therefore tax 0.
                    Dim objRate As Object = Db.Scalar("SELECT " & If(blnLocal, "LTAX_RATE", "CST_RATE") & " FROM SndHoProductTax WHERE PROD_ID = ? AND LOC_ID = ? AND COM_ID = ?", strProd, strLocId, strCompId)
                    Dim dblTaxRate As Double = CDbl(bsBatchMaster.Nz(objRate, 0))
                    Dim dblTax As Double = Math.Round((dblGross - dblDisc) * dblTaxRate / 100, 2)
                    ' SEQ_ID numbers the lines from 1 in input order and ties each line's element
                    ' rows together.
                    intSeq += 1
                    AddElement(dtProd, dtElements, strProd, strBatch, intSeq, "01", 0, dblGross, dblGross)
                    ' The discount row appears only for a nonzero discount, while the goods and
                    ' tax rows are added for every line, even at zero.
                    If dblDisc <> 0 Then AddElement(dtProd, dtElements, strProd, strBatch, intSeq, "02", dblDiscRate, dblGross, dblDisc)
                    AddElement(dtProd, dtElements, strProd, strBatch, intSeq, "05", dblTaxRate, dblGross - dblDisc, dblTax)
                    ' A single zero round-off row is attached to the first line only, so the
                    ' receipt has one 98 row; an empty dsLines produces no rows at all.
                    If intSeq = 1 Then AddElement(dtProd, dtElements, strProd, strBatch, intSeq, "98", 0, 0, 0)
                Next
                dsResult.Tables.Add(dtProd)
                Dim dtSum As DataTable = NewTaxTable("TaxDetails")
                For Each drTax As DataRow In dtProd.Rows
                    ' Rows are grouped by element and rate, so tax at 5 and at 12 stay separate
                    ' while two lines taxed at 12 merge. The rate is formatted with the invariant
                    ' culture so the filter always uses a dot as its decimal separator.
                    Dim drFound() As DataRow = dtSum.Select("ELE_ID = '" & CStr(drTax("ELE_ID")) & "' AND ELE_RATE = " & CDbl(drTax("ELE_RATE")).ToString(Globalization.CultureInfo.InvariantCulture))
                    If drFound.Length = 0 Then
                        ' The first row of a group is copied with its product and batch blanked,
                        ' since the total belongs to no single line. Its name, position and
                        ' account come from that first row.
                        dtSum.ImportRow(drTax)
                        dtSum.Rows(dtSum.Rows.Count - 1)("PROD_ID") = ""
                        dtSum.Rows(dtSum.Rows.Count - 1)("BATCH_ID") = ""
                    Else
                        ' Later rows of the group only add their base and value: bases 450 and 300
                        ' with taxes 54 and 36 give 750 and 90.
                        drFound(0)("BASED_ON") = CDbl(drFound(0)("BASED_ON")) + CDbl(drTax("BASED_ON"))
                        drFound(0)("ELE_VALUE") = CDbl(drFound(0)("ELE_VALUE")) + CDbl(drTax("ELE_VALUE"))
                    End If
                Next
                dsResult.Tables.Add(dtSum)
                Return dsResult
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        Private Shared Sub AddElement(ByVal dt As DataTable, ByVal dtElements As DataTable, ByVal strProd As String, ByVal strBatch As String, ByVal intSeq As Integer, ByVal strEleId As String, ByVal dblRate As Double, ByVal dblBasedOn As Double, ByVal dblValue As Double)
            ' An element id missing from SndHoElement produces no row, so both the breakdown and
            ' the totals simply lack that element.
            Dim drEle() As DataRow = dtElements.Select("ELE_ID = '" & strEleId & "'")
            If drEle.Length = 0 Then Exit Sub
            Dim dr As DataRow = dt.NewRow
            dr("PROD_ID") = strProd
            dr("BATCH_ID") = strBatch
            dr("SEQ_ID") = intSeq
            dr("ELE_ID") = strEleId
            dr("ELE_NAME") = drEle(0)("ELE_NAME")
            dr("ELE_POSITION") = drEle(0)("ELE_POSITION")
            dr("EFFECT") = drEle(0)("EFFECT")
            dr("ELE_TYPE") = drEle(0)("BASIS4CAL")
            dr("ELE_RATE") = dblRate
            ' Base and value are rounded to 2 decimals again here, whatever the caller passed.
            dr("BASED_ON") = Math.Round(dblBasedOn, 2)
            dr("ELE_VALUE") = Math.Round(dblValue, 2)
            dr("FORMULA") = ""
            dr("ACC_ID") = drEle(0)("ACC_ID")
            dt.Rows.Add(dr)
        End Sub

        ''' <summary>The saved tax elements of one product and batch of a receipt (table TaxDetails).</summary>
        Public Function GetGRNProductwiseTax(ByVal strDocId As String, ByVal strProdId As String, ByVal strBatchId As String) As DataSet
            Try
                ' The WHERE clause is appended directly to the text TaxDetailsSql returns, and
                ' rows are ordered by position, then element id.
                Return Db.GetDataSet("TaxDetails", bsPurchaseGrn.TaxDetailsSql() & "WHERE DOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ? ORDER BY ELE_POSITION, ELE_ID", strDocId, strProdId, strBatchId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
