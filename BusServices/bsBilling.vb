''' <summary>
''' Billing elements of a document: from its product lines it works out the gross value, the
''' discount, the sales tax (one tax row a rate, and one a product line), the rounding and the net
''' value, in the three DataSets the billing dialog draws and the posting services save.
''' Element rows (table Element): DocNo, ElId, ElDesc, ElPos, BASIS4CAL, ElPC, ElVal, EFFECT,
''' ProductWise, Rounding, NetVal, DocVal. Tax rows (table Tax): BaseVal, DocNo, ElId, PC, ElVal,
''' ElType, Slab. Product tax rows (table ProductTax): BaseVal, DocNo, ElId, PC, ElVal, ElType,
''' Formula, ProdId, BatchId, MaindocId.
''' A line's tax rate is its own (TAX_PER / TAX_RATE / staxRate), else the product's rate in
''' SndHoProductTax for the bill base (or for any base).
''' </summary>
Partial Public Class bsBilling

    Public Const EL_GROSS As String = "01"
    Public Const EL_DISCOUNT As String = "03"
    Public Const EL_TAX As String = "06"
    Public Const EL_ROUNDING As String = "10"
    Public Const EL_NET As String = "20"

    ''' <summary>Pack list (DocID = the pack list id): lines from SndPackListDetail.</summary>
    Public Function AssignParameters(ByVal objBilling As WsPackList.FnaBilling, ByVal objLogin As WsPackList.fnaLoginData, ByRef dsElement As DataSet, ByRef dsTax As DataSet, ByRef dsProductTax As DataSet) As String
        Try
            Dim dsLines As DataSet = Db.GetDataSet("Lines", "SELECT PROD_ID, BATCH_ID, QTY, FREE_QTY, RATE, DISC_PER, TAX_PER FROM SndPackListDetail WHERE PKL_ID = ?", objBilling.DocID)
            Calculate(dsLines.Tables(0), objBilling.DocID, objBilling.BillBase, dsElement, dsTax, dsProductTax)
            Return ""
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Quick invoice: lines from the caller's grid DataSet.</summary>
    Public Function AssignParametersQuickInvoice(ByVal objBilling As WsPackList.FnaBilling, ByVal objLogin As WsPackList.fnaLoginData, ByRef dsElement As DataSet, ByRef dsTax As DataSet, ByRef dsProductTax As DataSet, ByVal dsQuickInvoice As DataSet) As String
        Try
            Calculate(QuickInvoiceLines(dsQuickInvoice), objBilling.DocID, objBilling.BillBase, dsElement, dsTax, dsProductTax)
            Return ""
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Sales return: lines of the return document in SndDocDetail.</summary>
    Public Function AssignParametersRGA(ByVal objBilling As WsRetGoodAdv.FnaBillingElem, ByVal objLogin As WsRetGoodAdv.fnaLoginInf, ByRef dsElement As DataSet, ByRef dsTax As DataSet, ByRef dsProductTax As DataSet) As String
        Try
            Dim dsLines As DataSet = Db.GetDataSet("Lines", "SELECT PROD_ID, BATCH_ID, QTY, FREE_QTY, RATE, DISC_PER, TAX_PER FROM SndDocDetail WHERE DOC_ID = ?", objBilling.DocID)
            Calculate(dsLines.Tables(0), objBilling.DocID, objBilling.BillBase, dsElement, dsTax, dsProductTax)
            Return ""
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Purchase return: lines from the caller's grid DataSet (PROD_ID, BATCH_ID, QTY, Price, TAX_RATE, DISC_RATE).</summary>
    Public Function AssignParametersPurReturn(ByVal objBilling As WsPurchaseReturn.FnaBillingElemPurReturn, ByVal objLogin As WsPurchaseReturn.fnaLoginInfoPurReturn, ByRef dsElement As DataSet, ByRef dsTax As DataSet, ByRef dsProductTax As DataSet, ByVal dsDocData As DataSet) As String
        Try
            Dim dt As DataTable = Nothing
            If dsDocData IsNot Nothing AndAlso dsDocData.Tables.Count > 0 Then dt = dsDocData.Tables(0)
            Calculate(dt, objBilling.DocID, objBilling.BillBase, dsElement, dsTax, dsProductTax)
            Return ""
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Credit or debit note: one product line (price times quantity at the line's rates).</summary>
    Public Function billingElements(ByRef dsElement As DataSet, ByRef dsTax As DataSet, ByVal objLine As WSCDMiscelleanous.CnDnBillingElement, ByRef dsProductTax As DataSet) As String
        Try
            Dim dt As DataTable = NewLineTable()
            dt.Rows.Add(objLine.prodId, objLine.batchId, objLine.Qty, objLine.FreeQty, objLine.price, objLine.discRate, objLine.staxRate)
            Calculate(dt, objLine.docId, objLine.billBase, dsElement, dsTax, dsProductTax)
            Return ""
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    Private Shared Function NewLineTable() As DataTable
        Dim dt As New DataTable("Lines")
        dt.Columns.Add("PROD_ID", GetType(String))
        dt.Columns.Add("BATCH_ID", GetType(String))
        dt.Columns.Add("QTY", GetType(Double))
        dt.Columns.Add("FREE_QTY", GetType(Double))
        dt.Columns.Add("RATE", GetType(Double))
        dt.Columns.Add("DISC_PER", GetType(Double))
        dt.Columns.Add("TAX_PER", GetType(Double))
        Return dt
    End Function

    ''' <summary>The layout of the element table (also the empty table the return services hand out).</summary>
    Public Shared Function NewElementTable() As DataTable
        Dim dt As New DataTable("Element")
        dt.Columns.Add("DocNo", GetType(String))
        dt.Columns.Add("ElId", GetType(String))
        dt.Columns.Add("ElDesc", GetType(String))
        dt.Columns.Add("ElPos", GetType(String))
        dt.Columns.Add("BASIS4CAL", GetType(String))
        dt.Columns.Add("ElPC", GetType(Double))
        dt.Columns.Add("ElVal", GetType(Double))
        dt.Columns.Add("EFFECT", GetType(String))
        dt.Columns.Add("ProductWise", GetType(String))
        dt.Columns.Add("Rounding", GetType(Double))
        dt.Columns.Add("NetVal", GetType(Double))
        dt.Columns.Add("DocVal", GetType(Double))
        Return dt
    End Function

    Public Shared Function NewTaxTable() As DataTable
        Dim dt As New DataTable("Tax")
        dt.Columns.Add("BaseVal", GetType(Double))
        dt.Columns.Add("DocNo", GetType(String))
        dt.Columns.Add("ElId", GetType(String))
        dt.Columns.Add("PC", GetType(Double))
        dt.Columns.Add("ElVal", GetType(Double))
        dt.Columns.Add("ElType", GetType(String))
        dt.Columns.Add("Slab", GetType(String))
        Return dt
    End Function

    Public Shared Function NewProductTaxTable() As DataTable
        Dim dt As New DataTable("ProductTax")
        dt.Columns.Add("BaseVal", GetType(Double))
        dt.Columns.Add("DocNo", GetType(String))
        dt.Columns.Add("ElId", GetType(String))
        dt.Columns.Add("PC", GetType(Double))
        dt.Columns.Add("ElVal", GetType(Double))
        dt.Columns.Add("ElType", GetType(String))
        dt.Columns.Add("Formula", GetType(String))
        dt.Columns.Add("ProdId", GetType(String))
        dt.Columns.Add("BatchId", GetType(String))
        dt.Columns.Add("MaindocId", GetType(String))
        Return dt
    End Function

    ''' <summary>The value of the first of the named columns the row has (0 / "" when none or null).</summary>
    Private Shared Function Pick(ByVal dr As DataRow, ByVal ParamArray strNames() As String) As Object
        For Each strName As String In strNames
            If dr.Table.Columns.Contains(strName) AndAlso Not IsDBNull(dr(strName)) AndAlso CStr(dr(strName)) <> "" Then Return dr(strName)
        Next
        Return Nothing
    End Function

    ''' <summary>The product's tax rate for the bill base in SndHoProductTax (0 when it has none).</summary>
    Public Shared Function ProductTaxRate(ByVal strProdId As String, ByVal strBillBase As String) As Double
        Dim obj As Object = Db.Scalar("SELECT TAX_PER FROM SndHoProductTax WHERE PROD_ID = ? ORDER BY CASE WHEN IFNULL(TAX_BASE, '') = ? THEN 0 ELSE 1 END LIMIT 1", strProdId, If(strBillBase, ""))
        If obj Is Nothing OrElse IsDBNull(obj) Then Return 0
        Return CDbl(obj)
    End Function

    ''' <summary>Works out the elements of the lines into the three DataSets (each gets one table).</summary>
    Public Shared Sub Calculate(ByVal dtLines As DataTable, ByVal strDocNo As String, ByVal strBillBase As String, ByRef dsElement As DataSet, ByRef dsTax As DataSet, ByRef dsProductTax As DataSet)
        If dsElement Is Nothing Then dsElement = New DataSet
        If dsTax Is Nothing Then dsTax = New DataSet
        If dsProductTax Is Nothing Then dsProductTax = New DataSet
        Dim dtEl As DataTable = NewElementTable()
        Dim dtTax As DataTable = NewTaxTable()
        Dim dtProd As DataTable = NewProductTaxTable()
        Dim dblGross, dblDisc, dblTax As Double
        Dim dblDiscPc As Double = 0
        Dim htBase As New Hashtable, htTax As New Hashtable
        Dim lstRates As New ArrayList

        If dtLines IsNot Nothing Then
            For Each dr As DataRow In dtLines.Rows
                If dr.RowState = DataRowState.Deleted Then Continue For
                Dim strProd As String = CStr(If(Pick(dr, "PROD_ID", "ProdId", "PRODID"), ""))
                If strProd = "" Then Continue For
                Dim strBatch As String = CStr(If(Pick(dr, "BATCH_ID", "BatchId", "Batch"), ""))
                Dim dblQty As Double = Val(If(Pick(dr, "QTY", "Qty", "ALLOCATED_QTY"), 0))
                Dim dblRate As Double = Val(If(Pick(dr, "RATE", "Price", "PRICE", "Rate"), 0))
                Dim dblLineDiscPc As Double = Val(If(Pick(dr, "DISC_PER", "DISC_RATE", "DiscRate", "Disc"), 0))
                Dim objTaxPc As Object = Pick(dr, "TAX_PER", "TAX_RATE", "STax", "TaxRate")
                Dim dblLineTaxPc As Double = If(objTaxPc Is Nothing, ProductTaxRate(strProd, strBillBase), Val(objTaxPc))
                Dim dblAmt As Double = Math.Round(dblQty * dblRate, 2)
                Dim dblLineDisc As Double = Math.Round(dblAmt * dblLineDiscPc / 100, 2)
                Dim dblBase As Double = dblAmt - dblLineDisc
                Dim dblLineTax As Double = Math.Round(dblBase * dblLineTaxPc / 100, 2)
                dblGross += dblAmt : dblDisc += dblLineDisc : dblTax += dblLineTax
                If dblLineDiscPc > dblDiscPc Then dblDiscPc = dblLineDiscPc
                If Not htBase.ContainsKey(dblLineTaxPc) Then lstRates.Add(dblLineTaxPc) : htBase(dblLineTaxPc) = 0.0 : htTax(dblLineTaxPc) = 0.0
                htBase(dblLineTaxPc) = CDbl(htBase(dblLineTaxPc)) + dblBase
                htTax(dblLineTaxPc) = CDbl(htTax(dblLineTaxPc)) + dblLineTax
                dtProd.Rows.Add(dblBase, strDocNo, EL_TAX, dblLineTaxPc, dblLineTax, "GST", "RATE", strProd, strBatch, strDocNo)
            Next
        End If

        Dim dblAfterDisc As Double = dblGross - dblDisc
        Dim dblAfterTax As Double = dblAfterDisc + dblTax
        Dim dblNet As Double = Math.Round(dblAfterTax, 0, MidpointRounding.AwayFromZero)
        Dim dblRound As Double = Math.Round(dblNet - dblAfterTax, 2)
        For Each dblTaxPc As Double In lstRates
            dtTax.Rows.Add(Math.Round(CDbl(htBase(dblTaxPc)), 2), strDocNo, EL_TAX, dblTaxPc, Math.Round(CDbl(htTax(dblTaxPc)), 2), "GST", CStr(dblTaxPc))
        Next
        dtEl.Rows.Add(strDocNo, EL_GROSS, "GROSS VALUE", "1", "A", 0, dblGross, "A", "N", 0, dblGross, dblNet)
        dtEl.Rows.Add(strDocNo, EL_DISCOUNT, "TRADE DISCOUNT", "2", "P", dblDiscPc, Math.Round(dblDisc, 2), "L", "Y", 0, Math.Round(dblAfterDisc, 2), dblNet)
        dtEl.Rows.Add(strDocNo, EL_TAX, "GST", "3", "P", 0, Math.Round(dblTax, 2), "A", "Y", 0, Math.Round(dblAfterTax, 2), dblNet)
        dtEl.Rows.Add(strDocNo, EL_ROUNDING, "ROUNDING OFF", "4", "A", 0, dblRound, "A", "N", dblRound, dblNet, dblNet)
        dtEl.Rows.Add(strDocNo, EL_NET, "NET VALUE", "5", "A", 0, dblNet, "", "N", 0, dblNet, dblNet)

        dsElement.Tables.Add(dtEl)
        dsTax.Tables.Add(dtTax)
        dsProductTax.Tables.Add(dtProd)
    End Sub

    ''' <summary>The net value in an element DataSet (the NET VALUE row), 0 when it has none.</summary>
    Public Shared Function NetValue(ByVal dsElement As DataSet) As Double
        If dsElement Is Nothing OrElse dsElement.Tables.Count = 0 Then Return 0
        For Each dr As DataRow In dsElement.Tables(0).Rows
            If Trim(CStr(dr("ElId"))) = EL_NET Then Return Val(dr("NetVal"))
        Next
        Return 0
    End Function

    ''' <summary>Saves the element and tax rows of a document (SndDocElement, SndDocTax), replacing earlier ones.</summary>
    Public Shared Sub SaveElements(ByVal cn As Object, ByVal strDocId As String, ByVal dsElement As DataSet, ByVal dsTax As DataSet, ByVal dsProductTax As DataSet)
        Db.Execute(cn, "DELETE FROM SndDocElement WHERE DOC_ID = ?", strDocId)
        Db.Execute(cn, "DELETE FROM SndDocTax WHERE DOC_ID = ?", strDocId)
        If dsElement IsNot Nothing AndAlso dsElement.Tables.Count > 0 Then
            For Each dr As DataRow In dsElement.Tables(0).Rows
                Db.Execute(cn, "INSERT INTO SndDocElement (DOC_ID, EL_ID, EL_DESC, EL_POS, BASIS4CAL, EL_PC, EL_VAL, EFFECT, NET_VAL) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?)", _
                    strDocId, dr("ElId"), dr("ElDesc"), dr("ElPos"), dr("BASIS4CAL"), Val(dr("ElPC").ToString), Val(dr("ElVal").ToString), dr("EFFECT"), Val(dr("NetVal").ToString))
            Next
        End If
        If dsTax IsNot Nothing AndAlso dsTax.Tables.Count > 0 Then
            For Each dr As DataRow In dsTax.Tables(0).Rows
                Db.Execute(cn, "INSERT INTO SndDocTax (DOC_ID, PROD_ID, BATCH_ID, EL_ID, BASE_VAL, PC, EL_VAL, EL_TYPE) VALUES (?, '', '', ?, ?, ?, ?, ?)", _
                    strDocId, dr("ElId"), Val(dr("BaseVal").ToString), Val(dr("PC").ToString), Val(dr("ElVal").ToString), dr("ElType"))
            Next
        End If
        If dsProductTax IsNot Nothing AndAlso dsProductTax.Tables.Count > 0 Then
            For Each dr As DataRow In dsProductTax.Tables(0).Rows
                Db.Execute(cn, "INSERT INTO SndDocTax (DOC_ID, PROD_ID, BATCH_ID, EL_ID, BASE_VAL, PC, EL_VAL, EL_TYPE) VALUES (?, ?, ?, ?, ?, ?, ?, ?)", _
                    strDocId, dr("ProdId"), dr("BatchId"), dr("ElId"), Val(dr("BaseVal").ToString), Val(dr("PC").ToString), Val(dr("ElVal").ToString), dr("ElType"))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Creates a document row in SndDocument with the next number of its type at the location and
    ''' returns its id (location/type/six-digit number); strDocNo gets the number.
    ''' </summary>
    Public Shared Function NewDocument(ByVal cn As Object, ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strDocType As String, ByVal strSubType As String, _
                                       ByVal dtDocDate As Date, ByVal strAccId As String, ByVal dblAmt As Double, ByVal strOrderNo As String, ByVal strRemarks As String, ByVal strUserId As String, ByRef strDocNo As String) As String
        Dim intNo As Integer = CInt(Db.Scalar(cn, "SELECT IFNULL(MAX(DOC_NO), 0) + 1 FROM SndDocument WHERE COM_ID = ? AND LOC_ID = ? AND DOC_TYPE = ?", strCompId, strLocId, strDocType))
        Dim strDocId As String = strLocId & "/" & strDocType & "/" & Format(intNo, "000000")
        Db.Execute(cn, "INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_SUB_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, DOC_AMT, ORDER_NO, REMARKS, STATUS, CREATED_BY, CREATED_DATE) " & _
            "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, 'A', ?, ?)", strDocId, strCompId, strLocId, strLobId, strDocType, strSubType, intNo, CStr(intNo), dtDocDate, strAccId, dblAmt, strOrderNo, strRemarks, strUserId, Now)
        strDocNo = CStr(intNo)
        Return strDocId
    End Function

    ''' <summary>The login date text (dd/MM/yyyy or any date text) as a date; today when empty or unreadable.</summary>
    Public Shared Function LoginDate(ByVal strDate As String) As Date
        Dim dt As Date
        If Date.TryParseExact(strDate, New String() {"dd/MM/yyyy", "d/M/yyyy", "dd-MMM-yyyy", "yyyy-MM-dd", "dd/MM/yyyy HH:mm:ss"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dt) Then Return dt
        If Date.TryParse(strDate, dt) Then Return dt
        Return Today
    End Function

End Class
