' Backs order entry for sales and stock transfer orders over a SQLite store: lookup lists for the
' order screen, checks that return a message (an empty string means the check passed), and saving,
' finding and cancelling orders. InsertOrder and UpdateOrder write the SndSalesOrder header and
' then call SaveLines on the same connection inside one transaction, so the header, the SndSOD
' lines and the stored order value commit together. LineRate is the one pricing rule, shared by
' CheckProductTaxes, ValidateDispatchLimit and SaveLines. UpdateOrder and GetOrderDetails need
' objOrder.COM_DOC_ID, which InsertOrder sets and which the rows of CmdFind_Click carry.
Imports Mono.Data.Sqlite

''' <summary>
''' Sales and stock transfer orders: the lists order entry picks from, the order's checks, saving an
''' order (SndSalesOrder header, SndSOD lines), finding orders again and cancelling them.
''' </summary>
Partial Public Class bsOrderEntry

#Region " Lists "

    ''' <summary>Other locations of the company (table 0: LOC_ID, LOC_NAME, LOC_ACC_ID (the location's account, else its id), LOC_STATE) and the login location's state (SND_LOC_STATE).</summary>
    Public Function GetLocMaster(ByVal strLobId As String, ByVal strLocId As String, ByVal strCompId As String) As DataSet
        Try
            ' LOC_ID <> ? leaves out the login location. A location without its own account falls
            ' back to its id, and LineRate and CmdFind_Click match a location used as a customer
            ' with the same IFNULL(LOC_ACC_ID, LOC_ID) expression.
            Dim ds As DataSet = Db.GetDataSet("LOCATION", "SELECT LOC_ID, LOC_NAME, IFNULL(LOC_ACC_ID, LOC_ID) AS LOC_ACC_ID, LOC_STATE FROM SndHoLocation WHERE COM_ID = ? AND LOC_ID <> ? ORDER BY LOC_ID", strCompId, strLocId)
            ' The login location's state goes into a second table, SND_LOC_STATE, of the same
            ' dataset. The table has no row when the location id is not in SndHoLocation.
            Db.Fill(ds, "SND_LOC_STATE", "SELECT LOC_STATE FROM SndHoLocation WHERE LOC_ID = ?", strLocId)
            Return ds
        Catch ex As Exception
            ' Any failure is raised again as an ApplicationException that carries only the
            ' message, so callers see one exception type; the other methods here do the same.
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The values of the product attribute strCategoryType (PROD_ANAL_NAME, PROD_ANAL_ID).</summary>
    Public Function GetProductCatg(ByVal strCategoryType As String, ByVal strTaxOnProductCategory As String) As DataSet
        Try
            ' The attribute values come back sorted by name for display.
            Return Db.GetDataSet("CATEGORY", "SELECT PROD_ANAL_NAME, PROD_ANAL_ID FROM SndHoProdAnalysis WHERE PROD_ATTB_ID = ? ORDER BY PROD_ANAL_NAME", strCategoryType)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The active products (of the category strCatCode when one is given) with their team, pack per
    ''' carton and the location's octroi rate: PROD_NAME, PROD_CODE, PROD_ID, BATCH_ITEM, LOB_ID,
    ''' LOB_NAME, PACKS_PER_CARTON, OCT_RATE.
    ''' </summary>
    Public Function GetHoProdMasters(ByVal strLobId As String, ByVal strLocId As String, ByVal strCompId As String, Optional ByVal strCatCode As String = "", Optional ByVal strLoginLocId As String = "") As DataSet
        Try
            ' The arguments follow the placeholders in order, so strLoginLocId comes first for the
            ' octroi subquery in the select list. A product with no COM_ID matches every company.
            ' An empty strCatCode turns off the category filter. OCT_RATE is 0 when no octroi row
            ' matches the login location.
            Return Db.GetDataSet("HO_PROD_MAST", "SELECT P.PROD_NAME, P.PROD_CODE, P.PROD_ID, P.PROD_SHORT_NAME, IFNULL(P.BATCH_ITEM, 'Y') AS BATCH_ITEM, P.LOB_ID, L.LOB_NAME, IFNULL(P.UCP, 'N') AS UCP, " & _
                "IFNULL(P.PACKS_PER_CARTON, 0) AS PACKS_PER_CARTON, P.CARTON_PER_SHIPPER, IFNULL((SELECT MAX(O.OCTROI) FROM SndHoProductOctroi O WHERE O.PROD_ID = P.PROD_ID AND O.LOC_ID = ?), 0) AS OCT_RATE " & _
                "FROM SndHoProduct P LEFT JOIN SndHoLob L ON L.LOB_ID = P.LOB_ID WHERE IFNULL(P.COM_ID, ?) = ? AND IFNULL(P.ISACTIVE, 'Y') = 'Y' " & _
                "AND (? = '' OR P.PROD_ID IN (SELECT PROD_ID FROM SndHoProductAttb WHERE PROD_ANAL_ID = ?)) ORDER BY P.PROD_NAME", _
                strLoginLocId, strCompId, strCompId, strCatCode, strCatCode)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Field staff (marketing hierarchy values of the last attribute) as table FSO.</summary>
    Public Function GetFSO(ByVal strCompId As String, ByVal strLobId As String, ByVal strAttbId As String) As DataSet
        Try
            ' A row with no COM_ID or LOB_ID matches any company or LOB. An empty strAttbId
            ' returns the values of every attribute.
            Return Db.GetDataSet("FSO", "SELECT MKTH_ANAL_NAME, MKTH_ANAL_CODE, MKTH_ANAL_ID FROM SndHoMkthAnalysis WHERE IFNULL(COM_ID, ?) = ? AND IFNULL(LOB_ID, ?) = ? AND (? = '' OR MKTH_ATTB_ID = ?) ORDER BY MKTH_ANAL_NAME", _
                strCompId, strCompId, strLobId, strLobId, strAttbId, strAttbId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The tax forms of the location that fit the customer's tax base (TAX_FORM_NAME, TAX_FORM_ID, TAX_BASE, TAX_RATE).</summary>
    Public Function GetTaxForm(ByVal strLocId As String, ByVal strCompId As String, ByVal strAccId As String) As DataSet
        Try
            ' A form with no LOC_ID serves every location. A form is kept when it has no tax base,
            ' or its base equals the customer's. It is also kept when the customer's base is NULL,
            ' which covers an ACC_ID with no account, since the subquery then yields NULL. So a
            ' customer on base X sees the forms with base X and those with none, while a customer
            ' with no base sees every form.
            Return Db.GetDataSet("TAXFORM", "SELECT TAX_FORM_NAME, TAX_FORM_ID, TAX_BASE, TAX_RATE FROM SndTaxForm WHERE IFNULL(LOC_ID, ?) = ? " & _
                "AND (TAX_BASE IS NULL OR TAX_BASE = (SELECT TAX_BASE FROM SndAccounts WHERE ACC_ID = ?) OR (SELECT TAX_BASE FROM SndAccounts WHERE ACC_ID = ?) IS NULL) ORDER BY TAX_FORM_NAME", _
                strLocId, strLocId, strAccId, strAccId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Every customer of the company: table 0 is empty, table 1 (ACCOUNTS) holds ACC_NAME, ACC_CODE, ACC_ID, LOC_ID.</summary>
    Public Function GetAllAccMasters(ByVal strCompId As String) As DataSet
        Try
            Dim ds As New DataSet
            ' The empty SndAccounts table keeps ACCOUNTS at index 1, where the summary says
            ' callers read it.
            ds.Tables.Add("SndAccounts")
            Return Db.Fill(ds, "ACCOUNTS", "SELECT ACC_NAME, ACC_CODE, ACC_ID, LOC_ID FROM SndAccounts WHERE COM_ID = ? AND ACC_TYPE = 'D' ORDER BY ACC_NAME", strCompId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The customer's tax base (table 0: TAX_BASE).</summary>
    Public Function GetCustomerTaxBaseByIDJais(ByVal strLobId As String, ByVal strCompId As String, ByVal strLocId As String, ByVal strAccId As String) As DataSet
        Try
            ' A NULL tax base comes back as an empty string. An unknown account gives a table with
            ' no rows.
            Return Db.GetDataSet("TAXBASE", "SELECT IFNULL(TAX_BASE, '') AS TAX_BASE FROM SndAccounts WHERE ACC_ID = ?", strAccId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Special (institution) prices of the location for the customer and doctor (PROD_ID, INST_PRICE) valid on the date.</summary>
    Public Function GetSpecialPrice(ByVal strLocId As String, ByVal strAccId As String, ByVal dtLoginDate As Date, ByVal strTranDate As String, ByVal strDoctorId As String) As DataSet
        Try
            ' Rows for this customer and general rows (ACC_ID NULL or empty) both count. An empty
            ' or Nothing doctor id turns off the INST_ID filter; otherwise only rows with no
            ' institution or with that one match. Missing FROM_DATE or TO_DATE values are replaced
            ' by far-off sentinel dates, so the validity range is open at that end.
            Return Db.GetDataSet("SPECIALPRICE", "SELECT PROD_ID, INST_PRICE FROM SndHoInstPrice WHERE LOC_ID = ? AND (ACC_ID = ? OR IFNULL(ACC_ID, '') = '') " & _
                "AND (? = '' OR IFNULL(INST_ID, '') IN ('', ?)) AND date(IFNULL(FROM_DATE, '1900-01-01')) <= date(?) AND date(IFNULL(TO_DATE, '2999-12-31')) >= date(?)", _
                strLocId, strAccId, If(strDoctorId, ""), If(strDoctorId, ""), dtLoginDate, dtLoginDate)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The active schemes on the order date for the products (strProducts: 'P1','P2',…) that fit the
    ''' customer, its type (1 and 01 alike) and tax base, or any (table Scheme); every product when strProducts is empty.
    ''' </summary>
    Public Function GetScheme(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strAccId As String, ByVal strCustTypeId As String, ByVal strTaxBase As String, ByVal dtDate As Date, ByVal strInstId As String, ByVal strProducts As String) As DataSet
        Try
            Dim lstProd As New List(Of String)
            ' The quotes are stripped and the list is split on commas. For example, "'P1', 'P2'"
            ' becomes P1 and P2. Blank pieces are dropped, so an empty strProducts leaves the list
            ' empty.
            For Each strProd As String In Split(Replace(strProducts, "'", ""), ",")
                If Trim(strProd) <> "" Then lstProd.Add(Trim(strProd))
            Next
            ' Scheme columns that are NULL match any customer value. Customer types also match
            ' when both cast to the same non-zero integer, so scheme '01' and customer '1' give 1
            ' = 1. Non-numeric types such as 'A' and 'B' both cast to 0, and the <> 0 test stops
            ' them from matching each other. The scheme is active when the order date lies in
            ' [FROM_DT, UPTO_DT], both ends included.
            Dim ds As DataSet = Db.GetDataSet("Scheme", "SELECT SCHEME_NO, S.SCHEME_TYPE, SCHEME_DESC, S.PROD_ID, IFNULL(ACC_ID, '') AS ACC_ID, IFNULL(INST_ID, '') AS INST_ID, IFNULL(LOC_ID, '') AS LOC_ID, " & _
                "IFNULL(CUST_TYPE_ID, '') AS CUST_TYPE_ID, IFNULL(TAX_BASE, '') AS TAX_BASE, FROM_SLAB, UPTO_SLAB, BASE_VALUE, FREE_VALUE, IS_EXCLUSIVE, FREE_PROD_ID, FROM_DT, UPTO_DT, " & _
                "IFNULL(T.SCHEME_TYPE_NAME, S.SCHEME_TYPE) AS SCHEME_TYPE_NAME, P.PROD_NAME FROM SndHoSchemeFlat S LEFT JOIN SndHoSchemeType T ON T.SCHEME_TYPE = S.SCHEME_TYPE " & _
                "LEFT JOIN SndHoProduct P ON P.PROD_ID = S.PROD_ID " & _
                "WHERE IFNULL(S.COM_ID, ?) = ? AND IFNULL(S.ISACTIVE, 'Y') = 'Y' AND IFNULL(S.LOC_ID, ?) = ? AND IFNULL(S.ACC_ID, ?) = ? AND (IFNULL(S.CUST_TYPE_ID, ?) = ? OR CAST(S.CUST_TYPE_ID AS INTEGER) <> 0 AND CAST(S.CUST_TYPE_ID AS INTEGER) = CAST(? AS INTEGER)) " & _
                "AND IFNULL(S.TAX_BASE, ?) = ? AND date(S.FROM_DT) <= date(?) AND date(S.UPTO_DT) >= date(?) ORDER BY P.PROD_NAME, S.FROM_SLAB", _
                strCompId, strCompId, strLocId, strLocId, strAccId, strAccId, strCustTypeId, strCustTypeId, strCustTypeId, strTaxBase, strTaxBase, dtDate, dtDate)
            ' The product filter runs in memory on the rows the query returned. Select() returns
            ' an array of the rows, so rows can be deleted while the loop runs, and AcceptChanges
            ' then removes them from the table. An empty product list keeps every row.
            For Each dr As DataRow In ds.Tables("Scheme").Select()
                If lstProd.Count > 0 AndAlso Not lstProd.Contains(CStr(dr("PROD_ID"))) Then dr.Delete()
            Next
            ds.AcceptChanges()
            Return ds
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

#End Region

#Region " Checks "

    ''' <summary>A message when stock moved at the location after the login date (dtLastStkDate: the last movement), else "".</summary>
    Public Function ValidateTransactDate(ByVal strCompId As String, ByVal strLocId As String, ByVal dtLoginDate As Date, ByRef dtLastStkDate As Date, ByVal strLobId As String) As String
        Try
            ' The latest movement date is taken over every ledger row of the company and location.
            Dim objLast As Object = Db.Scalar("SELECT MAX(DOC_DATE) FROM SndStockLedger WHERE COM_ID = ? AND LOC_ID = ?", strCompId, strLocId)
            ' With no ledger rows, MAX gives NULL, the check passes, and dtLastStkDate keeps the
            ' value the caller passed in.
            If objLast Is Nothing OrElse IsDBNull(objLast) Then Return ""
            dtLastStkDate = CDate(objLast)
            ' Only the date parts are compared, so a movement later on the login day itself does
            ' not trip the check. The message ends with a colon and holds no date; the date is in
            ' dtLastStkDate.
            If dtLastStkDate.Date > dtLoginDate.Date Then Return "Transactions exist after the login date. Last transaction date :"
            Return ""
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>True when head office has closed order entry: today is past the location's gstrLastDayOfMonth.</summary>
    Public Function ValidateSystemDate(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String) As Boolean
        Try
            Dim objDay As Object = Db.Scalar("SELECT PARAM_VALUE FROM SndIbisParameter WHERE COM_ID = ? AND LOB_ID = ? AND LOC_ID = ? AND PARAM_ID = 'gstrLastDayOfMonth'", strCompId, strLobId, strLocId)
            ' A missing, NULL or non-date parameter leaves order entry open (False).
            If objDay Is Nothing OrElse IsDBNull(objDay) OrElse Not IsDate(objDay) Then Return False
            ' For example, a parameter holding yesterday's date gives True, while one holding
            ' today's date gives False.
            Return CDate(objDay).Date < Date.Today
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>A message when the customer has invoices whose LR is not yet entered; none are kept here, so "".</summary>
    Public Function ValidatePendingLRUpdation(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strAccId As String, ByVal strDate As String) As String
        Return ""
    End Function

    ''' <summary>A message naming the products that have no batch rate for the customer's state, else "".</summary>
    Public Function CheckProductTaxes(ByVal dsProducts As DataSet, ByVal strLocState As String, ByVal strLocId As String, ByVal strAccId As String) As String
        Try
            Dim strMissing As String = ""
            For Each dr As DataRow In dsProducts.Tables(0).Rows
                ' LineRate returns -1 when no batch-rate row or value exists. Each missing product
                ' name is added after a line break, so the list starts on its own line after the
                ' colon.
                If LineRate(strLocId, CStr(dr("PROD_ID")), strAccId) < 0 Then strMissing &= vbCrLf & CStr(dr("PROD_NAME"))
            Next
            If strMissing <> "" Then Return "No Rate Found For The Products :" & strMissing
            Return ""
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>A message when the customer is not active, else "".</summary>
    Public Function ValidateCustomerActiveForInstitution(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobIds As String, ByVal dsProducts As DataSet, ByVal strAccId As String) As String
        Try
            Dim objActive As Object = Db.Scalar("SELECT IFNULL(ACTIVE, 'Y') FROM SndAccounts WHERE ACC_ID = ?", strAccId)
            ' Only an exact "N" blocks the customer. A NULL ACTIVE reads as 'Y', and a result of
            ' Nothing also passes.
            If objActive IsNot Nothing AndAlso CStr(objActive) = "N" Then Return "Customer Is Not Active"
            Return ""
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>A message when the customer has no territory (SndCustHierarchy) at the location, else "".</summary>
    Public Function ValidateCustomerTerritory(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobIds As String, ByVal strAccId As String, ByVal blnCheck As Boolean) As String
        Try
            ' When blnCheck is False the territory check is skipped entirely.
            If Not blnCheck Then Return ""
            ' The count covers every SndCustHierarchy row of the account, whatever its location.
            If CInt(Db.Scalar("SELECT COUNT(*) FROM SndCustHierarchy WHERE ACC_ID = ?", strAccId)) = 0 Then Return "Territory Is Not Defined For The Customer"
            Return ""
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Values the order (table Product: PROD_ID, LOB_ID, QTY, FREEQTY, DISCOUNT) at the customer's
    ''' rates into dblOrderValue, and returns a question when it is below the minimum dispatch or above
    ''' the maximum invoice limit (a limit of 0 is no limit), else "".
    ''' </summary>
    Public Function ValidateDispatchLimit(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strAccId As String, ByVal strCustTypeId As String, ByVal strStateId As String, ByVal dsProducts As DataSet, ByVal dblMinLimit As Double, ByVal dblMaxLimit As Double, ByRef dblOrderValue As Double) As String
        Try
            dblOrderValue = 0
            For Each dr As DataRow In dsProducts.Tables(0).Rows
                ' A missing rate (-1) is raised to 0, so that line adds nothing to the value
                ' instead of lowering it.
                Dim dblRate As Double = Math.Max(LineRate(strLocId, CStr(dr("PROD_ID")), strAccId), 0)
                dblRate = dblRate - dblRate * Val(dr("DISCOUNT")) / 100
                ' Free quantity is not charged. For example, rate 50 with discount 10 gives 45;
                ' qty 12 with 2 free gives 10 × 45 = 450.
                dblOrderValue += (Val(dr("QTY")) - Val(dr("FREEQTY"))) * dblRate
            Next
            dblOrderValue = Math.Round(dblOrderValue, 2)
            ' The minimum is tested first, so when both limits are crossed only the minimum
            ' message is returned. A limit of 0 or less is ignored.
            If dblMinLimit > 0 And dblOrderValue < dblMinLimit Then Return "Order Value " & dblOrderValue & " Is Below The Minimum Dispatch Limit " & dblMinLimit & ". Do You Wish To Continue ?"
            If dblMaxLimit > 0 And dblOrderValue > dblMaxLimit Then Return "Order Value " & dblOrderValue & " Is Above The Maximum Invoice Limit " & dblMaxLimit & ". Do You Wish To Continue ?"
            Return ""
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The rate of a product for a customer (or a receiving location, 'L' + LOC_ID): the newest batch
    ''' rate of the location in the customer's state, RATEn for customer type n, else NRP; -1 if none.
    ''' </summary>
    Private Function LineRate(ByVal strLocId As String, ByVal strProdId As String, ByVal strAccId As String) As Double
        Dim strState As String = ""
        Dim strRate As String = "NRP"
        ' A customer account supplies its state and its type.
        Dim dsCust As DataSet = Db.GetDataSet("CUST", "SELECT IFNULL(STATE_ID, '') AS STATE_ID, IFNULL(CUST_TYPE_ID, 0) AS CUST_TYPE_ID FROM SndAccounts WHERE ACC_ID = ?", strAccId)
        If dsCust.Tables(0).Rows.Count > 0 Then
            strState = CStr(dsCust.Tables(0).Rows(0)("STATE_ID"))
            Dim intType As Integer = CInt(Val(dsCust.Tables(0).Rows(0)("CUST_TYPE_ID")))
            ' Types 1 to 9 pick column RATEn and fall back to NRP when that column is NULL. For
            ' example, CUST_TYPE_ID '03' gives Val 3, so RATE3 is used. Other or non-numeric types
            ' give 0 and stay on NRP. The column name is built only from this integer.
            If intType >= 1 And intType <= 9 Then strRate = "IFNULL(RATE" & intType & ", NRP)"
        Else
            ' With no account, the id is treated as a receiving location's account, matched as in
            ' GetLocMaster, and priced at TRF. If that also fails, the state stays empty and the
            ' rate stays NRP.
            Dim objState As Object = Db.Scalar("SELECT LOC_STATE FROM SndHoLocation WHERE IFNULL(LOC_ACC_ID, LOC_ID) = ?", strAccId)
            If objState IsNot Nothing AndAlso Not IsDBNull(objState) Then strState = CStr(objState) : strRate = "IFNULL(TRF, NRP)"
        End If
        ' Rows of the customer's state sort first, then the newest LOG_DATE wins. When the state
        ' has no row, the newest row of any state at the location is used.
        Dim objRate As Object = Db.Scalar("SELECT " & strRate & " FROM SndBatchRate WHERE LOC_ID = ? AND PROD_ID = ? ORDER BY CASE WHEN STATE_ID = ? THEN 0 ELSE 1 END, LOG_DATE DESC LIMIT 1", strLocId, strProdId, strState)
        ' -1 marks no rate; callers test for < 0 or raise it to 0.
        If objRate Is Nothing OrElse IsDBNull(objRate) Then Return -1
        Return CDbl(objRate)
    End Function

#End Region

#Region " Save, find, cancel "

    ''' <summary>
    ''' Saves a new order: header from dsOrder table SO (one row), lines from table SOD (PROD_ID,
    ''' LOB_ID, QTY, FREE_QTY, DELI_DATE, RATE, DISCOUNT, OCTROI, NEAR_EXPIRY, DOCTOR_ID); a line
    ''' without a rate takes the customer's rate. Returns the order id; lnOrderNo gets the order
    ''' number, objOrder.DisplayMessage the message (or objOrder.ErrorMessage the failure).
    ''' </summary>
    Public Function InsertOrder(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strUserId As String, _
                                ByVal strLobYear As String, ByVal dtLoginDate As Date, ByVal dsOrder As DataSet, ByVal strAccId As String, _
                                ByVal strProdCat As String, ByRef lnOrderNo As Double, ByVal objLog As WsOrderEntry.fnaLogData, _
                                ByVal objOrder As WsOrderEntry.SndOrderEntry, ByVal strTranType As String, ByVal strCurrency As String, _
                                ByVal strExchangeRate As String, ByVal strSTNType As String) As String
        Try
            objOrder.ErrorMessage = ""
            ' The year code is the last two characters of strLobYear, or the login date's
            ' two-digit year when strLobYear is shorter or Nothing. The full strLobYear is still
            ' what YEAR_ID stores and what the numbering filters on.
            Dim strYear As String = Right(If(strLobYear, ""), 2)
            If strYear.Length < 2 Then strYear = dtLoginDate.ToString("yy")
            Dim strPrefix As String = strCompId & strLobId & strLocId & strYear
            ' Table SO must have at least one row; only the first is read.
            Dim drHead As DataRow = dsOrder.Tables("SO").Rows(0)
            Using cn As SqliteConnection = Db.Open()
                Using tx As SqliteTransaction = cn.BeginTransaction()
                    ' The next number is the highest COMP_DOC_NO for this company, LOB, location,
                    ' document type and year, plus 1, read inside the transaction. Numbering
                    ' starts at 1 when none exist.
                    lnOrderNo = CDbl(Db.Scalar(cn, "SELECT IFNULL(MAX(COMP_DOC_NO), 0) + 1 FROM SndSalesOrder WHERE COM_ID = ? AND LOB_ID = ? AND LOC_ID = ? AND DOC_TYPE = ? AND YEAR_ID = ?", _
                        strCompId, strLobId, strLocId, objOrder.DocType, strLobYear))
                    ' For example, number 42 gives the id prefix & DocType & "000042" and the
                    ' number DocType & "/" & location & "/000042".
                    Dim strDocId As String = strPrefix & objOrder.DocType & Format(lnOrderNo, "000000")
                    Dim strDocNo As String = objOrder.DocType & "/" & strLocId & "/" & Format(lnOrderNo, "000000")
                    ' SO_STATUS is fixed at 'P' (pending), which UpdateOrder and CheckOrderStatus
                    ' require. Val turns blank amounts and percentages into 0. IS_SERVICE_STN gets
                    ' "-" when strSTNType is Nothing.
                    Db.Execute(cn, "INSERT INTO SndSalesOrder (COMP_DOC_ID, COM_ID, LOB_ID, LOC_ID, YEAR_ID, TRAN_TYPE, DOC_TYPE, DOC_SUB_TYPE, COMP_DOC_NO, DOC_NO, DOC_DATE, " & _
                        "ORDER_NO, ORDER_DT, ACC_ID, PROD_ANAL_ID, SO_STATUS, REMARKS, IF_OCTROI, IF_SP_PRICE, TAX_FORM_ID, CHQ_NO, CHQ_AMT, IF_INST_VIA_STK, INST_ID, PF_ACC_ID, SMAN_ID, " & _
                        "IF_CASHDISC, CASH_DISCPER, SP_DISCPER, BULK_PURCHASE_DISCPER, TRADE_DISCPER, CREDIT_DAYS, IS_SERVICE_STN, IS_BILLTOAGENCY, CURRENCY, EXCHANGE_RATE, CREATED_BY, CREATED_DATE) " & _
                        "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, 'P', ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", _
                        strDocId, strCompId, strLobId, strLocId, strLobYear, strTranType, objOrder.DocType, objOrder.SubTranType, lnOrderNo, strDocNo, dtLoginDate.Date, _
                        drHead("ORDER_NO"), drHead("ORDER_DT"), strAccId, strProdCat, drHead("REMARKS"), drHead("IF_OCTROI"), drHead("IF_SP_PRICE"), drHead("TAX_FORM_ID"), _
                        drHead("CHQ_NO"), Val(drHead("CHQ_AMT")), drHead("IF_INST_VIA_STK"), drHead("INST_ID"), drHead("PF_ACC_ID"), drHead("SMAN_ID"), drHead("IF_CASHDISC"), _
                        Val(drHead("CASH_DISCPER")), drHead("SP_DISCPER"), drHead("BULK_PURCHASE_DISCPER"), drHead("TRADE_DISCPER"), drHead("CREDIT_DAYS"), _
                        If(strSTNType, "-"), drHead("IS_BILLTOAGENCY"), strCurrency, Val(strExchangeRate), strUserId, Now)
                    ' The lines and SO_VALUE are written on the same connection before Commit. If
                    ' any line fails, leaving the Using blocks without Commit discards the header
                    ' too.
                    SaveLines(cn, strDocId, strLocId, strAccId, dsOrder)
                    tx.Commit()
                    ' Storing the new id in COM_DOC_ID lets UpdateOrder and GetOrderDetails work
                    ' on this order next.
                    objOrder.COM_DOC_ID = strDocId
                    objOrder.DisplayMessage = "Order Saved Successfully. Order No : " & lnOrderNo
                    Return strDocId
                End Using
            End Using
        Catch ex As Exception
            ' The message is both set on objOrder and raised, so callers may read either.
            objOrder.ErrorMessage = ex.Message
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Saves an order again (header fields and lines) while it is pending and nothing is allocated; False with a message otherwise.</summary>
    Public Function UpdateOrder(ByVal dsOrder As DataSet, ByVal strTranType As String, ByVal dtLoginDate As Date, ByVal objLog As WsOrderEntry.fnaLogData, ByVal objOrder As WsOrderEntry.SndOrderEntry, ByVal strUserId As String) As Boolean
        Try
            objOrder.ErrorMessage = ""
            ' The status, location and total allocated quantity are read before any change.
            Dim strDocId As String = objOrder.COM_DOC_ID
            Dim dsOld As DataSet = Db.GetDataSet("SO", "SELECT SO_STATUS, LOC_ID, (SELECT IFNULL(SUM(ALLOCATED_QTY), 0) FROM SndSOD D WHERE D.COMP_DOC_ID = H.COMP_DOC_ID) AS ALLOCATED FROM SndSalesOrder H WHERE COMP_DOC_ID = ?", strDocId)
            If dsOld.Tables(0).Rows.Count = 0 Then
                objOrder.DisplayMessage = "Order Not Found"
                Return False
            End If
            ' Any allocated quantity, or any status other than P, stops the edit. Or evaluates
            ' both tests, which is harmless here.
            If CStr(dsOld.Tables(0).Rows(0)("SO_STATUS")) <> "P" Or Val(dsOld.Tables(0).Rows(0)("ALLOCATED")) > 0 Then
                objOrder.DisplayMessage = "Order Is Already Processed, It Cannot Be Changed"
                Return False
            End If
            Dim drHead As DataRow = dsOrder.Tables("SO").Rows(0)
            Using cn As SqliteConnection = Db.Open()
                Using tx As SqliteTransaction = cn.BeginTransaction()
                    ' Only these header fields change. The customer, location, numbers, dates of
                    ' entry and currency stay as saved.
                    Db.Execute(cn, "UPDATE SndSalesOrder SET ORDER_NO = ?, ORDER_DT = ?, REMARKS = ?, IF_OCTROI = ?, IF_SP_PRICE = ?, TAX_FORM_ID = ?, CHQ_NO = ?, CHQ_AMT = ?, " & _
                        "IF_INST_VIA_STK = ?, INST_ID = ?, SMAN_ID = ?, IF_CASHDISC = ?, CASH_DISCPER = ?, SP_DISCPER = ?, BULK_PURCHASE_DISCPER = ?, TRADE_DISCPER = ?, CREDIT_DAYS = ?, " & _
                        "IS_BILLTOAGENCY = ?, MODIFIED_BY = ?, MODIFIED_DATE = ? WHERE COMP_DOC_ID = ?", _
                        drHead("ORDER_NO"), drHead("ORDER_DT"), drHead("REMARKS"), drHead("IF_OCTROI"), drHead("IF_SP_PRICE"), drHead("TAX_FORM_ID"), drHead("CHQ_NO"), Val(drHead("CHQ_AMT")), _
                        drHead("IF_INST_VIA_STK"), drHead("INST_ID"), drHead("SMAN_ID"), drHead("IF_CASHDISC"), Val(drHead("CASH_DISCPER")), drHead("SP_DISCPER"), drHead("BULK_PURCHASE_DISCPER"), _
                        drHead("TRADE_DISCPER"), drHead("CREDIT_DAYS"), drHead("IS_BILLTOAGENCY"), strUserId, Now, strDocId)
                    ' The lines are replaced whole: every old line is deleted and the new set is
                    ' inserted with sequence numbers from 1 and ALLOCATED_QTY 0. The check above
                    ' guarantees nothing was allocated.
                    Db.Execute(cn, "DELETE FROM SndSOD WHERE COMP_DOC_ID = ?", strDocId)
                    ' The customer and location come from the stored order, so missing rates are
                    ' priced for the saved customer.
                    Dim strAccId As String = CStr(Db.Scalar(cn, "SELECT ACC_ID FROM SndSalesOrder WHERE COMP_DOC_ID = ?", strDocId))
                    SaveLines(cn, strDocId, CStr(dsOld.Tables(0).Rows(0)("LOC_ID")), strAccId, dsOrder)
                    tx.Commit()
                End Using
            End Using
            ' Success is reported only after Commit.
            objOrder.DisplayMessage = "Order Updated Successfully"
            Return True
        Catch ex As Exception
            ' Unlike InsertOrder, failures are not raised. They come back as False, with the
            ' message in both ErrorMessage and DisplayMessage.
            objOrder.ErrorMessage = ex.Message
            objOrder.DisplayMessage = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>Writes the lines of table SOD and the order value (Σ (qty − free) × rate less discount) into the header.</summary>
    Private Sub SaveLines(ByVal cn As SqliteConnection, ByVal strDocId As String, ByVal strLocId As String, ByVal strAccId As String, ByVal dsOrder As DataSet)
        Dim intSeq As Integer = 0
        Dim dblValue As Double = 0
        ' SEQ_NO counts from 1 in table order, which GetOrderDetails uses to return the lines in
        ' that order.
        For Each dr As DataRow In dsOrder.Tables("SOD").Rows
            intSeq += 1
            Dim dblRate As Double = Val(dr("RATE"))
            ' A blank, zero or negative rate is replaced by LineRate raised to 0. The stored RATE
            ' is this resolved rate.
            If dblRate <= 0 Then dblRate = Math.Max(LineRate(strLocId, CStr(dr("PROD_ID")), strAccId), 0)
            Dim dblQty As Double = Val(dr("QTY"))
            Dim dblFree As Double = Val(dr("FREE_QTY"))
            ' For example, qty 12, free 2, rate 50 and discount 10 add (12 − 2) × (50 − 5) = 450.
            dblValue += (dblQty - dblFree) * (dblRate - dblRate * Val(dr("DISCOUNT")) / 100)
            Db.Execute(cn, "INSERT INTO SndSOD (COMP_DOC_ID, SEQ_NO, PROD_ID, LOB_ID, QTY, FREE_QTY, ALLOCATED_QTY, DELI_DATE, RATE, DISCOUNT, OCTROI, NEAR_EXPIRY, DOCTOR_ID) " & _
                "VALUES (?, ?, ?, ?, ?, ?, 0, ?, ?, ?, ?, ?, ?)", strDocId, intSeq, dr("PROD_ID"), dr("LOB_ID"), dblQty, dblFree, dr("DELI_DATE"), dblRate, _
                Val(dr("DISCOUNT")), Val(dr("OCTROI")), dr("NEAR_EXPIRY"), dr("DOCTOR_ID"))
        Next
        ' The total is rounded to two decimals and stored as SO_VALUE, so a header always carries
        ' the value of its current lines.
        Db.Execute(cn, "UPDATE SndSalesOrder SET SO_VALUE = ? WHERE COMP_DOC_ID = ?", Math.Round(dblValue, 2), strDocId)
    End Sub

    ''' <summary>
    ''' Finds the location's orders of the kind (TranType, DocType, SubTranType) by order number,
    ''' date (01/01/1899: any), customer, reference no and date, status (P/E/C), value and remarks
    ''' (LIKE); Nothing when none. Columns as the find grid reads them.
    ''' </summary>
    Public Function CmdFind_Click(ByVal strLocId As String, ByVal strCompId As String, ByVal strTranType As String, ByVal strDocType As String, ByVal strSubTranType As String, _
                                  ByVal strOrderNo As String, ByVal dtFromDate As Date, ByVal strAccId As String, ByVal strRefNo As String, ByVal dtRefDate As Date, _
                                  ByVal strSoStatus As String, ByVal dblOrderValue As Double, ByVal dtToDate As Date, ByVal strRemarks As String) As DataSet
        Try
            ' A date in 1899 or earlier means no date filter. The flag goes to SQL as 1 or 0, so
            ' (? OR …) lets the whole condition pass.
            Dim blnAnyDate As Boolean = dtFromDate.Year <= 1899
            Dim blnAnyRefDate As Boolean = dtRefDate.Year <= 1899
            ' A stock transfer to a location has no SndAccounts row, so the location's code and
            ' name fill ACC_CODE and ACC_NAME. The order number may match COMP_DOC_NO as text or
            ' DOC_NO. The date range is inclusive on the date part. A value of 0 and empty strings
            ' turn their filters off. strRemarks goes to LIKE as given, so the caller adds any
            ' wildcards. Cancel is an empty column for the grid. The newest orders come first.
            Dim ds As DataSet = Db.GetDataSet("ORDER", "SELECT H.COMP_DOC_ID, H.COMP_DOC_NO, H.DOC_NO, H.DOC_DATE, H.ORDER_NO, H.ORDER_DT, H.LOC_ID, " & _
                "H.ACC_ID, " & _
                "IFNULL(A.ACC_CODE, L.LOC_ID) AS ACC_CODE, IFNULL(A.ACC_NAME, L.LOC_NAME) AS ACC_NAME, IFNULL(A.ACC_NAME || IFNULL(', ' || A.CITY, ''), L.LOC_NAME) AS ACC_NAME_CITY, " & _
                "H.IF_OCTROI, H.IF_SP_PRICE, P.PROD_ANAL_NAME, H.REMARKS, H.SMAN_ID, M.MKTH_ANAL_NAME, H.SO_STATUS, H.SO_VALUE, T.TAX_FORM_NAME, H.CHQ_NO, " & _
                "H.IF_INST_VIA_STK, IFNULL(I.ACC_NAME, PF.ACC_NAME) AS CUST_NAME, H.IF_CASHDISC, H.CASH_DISCPER, H.CHQ_AMT, H.IS_SERVICE_STN, H.IS_BILLTOAGENCY, '' AS Cancel " & _
                "FROM SndSalesOrder H LEFT JOIN SndAccounts A ON A.ACC_ID = H.ACC_ID LEFT JOIN SndHoLocation L ON IFNULL(L.LOC_ACC_ID, L.LOC_ID) = H.ACC_ID " & _
                "LEFT JOIN SndHoProdAnalysis P ON P.PROD_ANAL_ID = H.PROD_ANAL_ID LEFT JOIN SndHoMkthAnalysis M ON M.MKTH_ANAL_ID = H.SMAN_ID " & _
                "LEFT JOIN SndTaxForm T ON T.TAX_FORM_ID = H.TAX_FORM_ID LEFT JOIN SndInstitution I ON I.ACC_ID = H.INST_ID LEFT JOIN SndAccounts PF ON PF.ACC_ID = H.PF_ACC_ID " & _
                "WHERE H.LOC_ID = ? AND H.COM_ID = ? AND H.TRAN_TYPE = ? AND H.DOC_TYPE = ? AND H.DOC_SUB_TYPE = ? " & _
                "AND (? = '' OR CAST(H.COMP_DOC_NO AS TEXT) = ? OR H.DOC_NO = ?) AND (? OR date(H.DOC_DATE) BETWEEN date(?) AND date(?)) " & _
                "AND (? = '' OR H.ACC_ID = ?) AND (? = '' OR H.ORDER_NO = ?) AND (? OR date(H.ORDER_DT) = date(?)) " & _
                "AND (? = '' OR H.SO_STATUS = ?) AND (? = 0 OR H.SO_VALUE = ?) AND (? = '' OR H.REMARKS LIKE ?) ORDER BY H.DOC_DATE DESC, H.COMP_DOC_NO DESC", _
                strLocId, strCompId, strTranType, strDocType, strSubTranType, _
                strOrderNo, strOrderNo, strOrderNo, If(blnAnyDate, 1, 0), dtFromDate, dtToDate, _
                strAccId, strAccId, strRefNo, strRefNo, If(blnAnyRefDate, 1, 0), dtRefDate, _
                strSoStatus, strSoStatus, dblOrderValue, dblOrderValue, strRemarks, strRemarks)
            ' No match gives Nothing, not an empty dataset, so callers must test for Nothing.
            If ds.Tables(0).Rows.Count = 0 Then Return Nothing
            Return ds
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The lines of the order objOrder.COM_DOC_ID (table 0: ProdId, Prod_Code, Prod_Name, Free_qty,
    ''' Qty, ALLOCATED_QTY, PACKS_PER_CARTON, LOB_Name, Lob_id, Deli_Date, NearExpiry, RATE, ACC_ID,
    ''' ACC_NAME of the doctor) and its discounts (table DISCOUNT).
    ''' </summary>
    Public Function GetOrderDetails(ByVal objOrder As WsOrderEntry.SndOrderEntry, ByVal objLog As WsOrderEntry.fnaLogData) As DataSet
        Try
            ' The columns are renamed to the names the order grid reads. D.DOCTOR_ID comes back as
            ' ACC_ID, with the doctor's name from SndInstitution.
            Dim ds As DataSet = Db.GetDataSet("SOD", "SELECT D.PROD_ID AS ProdId, P.PROD_CODE AS Prod_Code, P.PROD_NAME AS Prod_Name, D.FREE_QTY AS Free_qty, D.QTY AS Qty, " & _
                "D.ALLOCATED_QTY, P.PACKS_PER_CARTON, IFNULL(L.LOB_NAME, '') AS LOB_Name, IFNULL(D.LOB_ID, '') AS Lob_id, D.DELI_DATE AS Deli_Date, IFNULL(D.NEAR_EXPIRY, 'N') AS NearExpiry, " & _
                "D.RATE, D.DOCTOR_ID AS ACC_ID, I.ACC_NAME FROM SndSOD D LEFT JOIN SndHoProduct P ON P.PROD_ID = D.PROD_ID LEFT JOIN SndHoLob L ON L.LOB_ID = D.LOB_ID " & _
                "LEFT JOIN SndInstitution I ON I.ACC_ID = D.DOCTOR_ID WHERE D.COMP_DOC_ID = ? ORDER BY D.SEQ_NO", objOrder.COM_DOC_ID)
            ' DISCOUNT holds the header's discounts and credit days in one row, or no row when the
            ' id is unknown.
            Db.Fill(ds, "DISCOUNT", "SELECT SP_DISCPER, BULK_PURCHASE_DISCPER, TRADE_DISCPER, CREDIT_DAYS FROM SndSalesOrder WHERE COMP_DOC_ID = ?", objOrder.COM_DOC_ID)
            Return ds
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Cancels the orders of the list strOrderIds ("('id1','id2')") that are pending with nothing
    ''' allocated, and says which were cancelled and which could not be.
    ''' </summary>
    Public Function CheckOrderStatus(ByVal strOrderIds As String) As String
        Try
            Dim strCancelled As String = ""
            Dim strKept As String = ""
            ' Parentheses and quotes are removed before splitting on commas. For example,
            ' "('A','B')" yields A and B. Blank entries are skipped.
            For Each strId As String In Split(strOrderIds.Replace("(", "").Replace(")", "").Replace("'", ""), ",")
                strId = Trim(strId)
                If strId = "" Then Continue For
                Dim ds As DataSet = Db.GetDataSet("SO", "SELECT COMP_DOC_NO, SO_STATUS, (SELECT IFNULL(SUM(ALLOCATED_QTY), 0) FROM SndSOD D WHERE D.COMP_DOC_ID = H.COMP_DOC_ID) AS ALLOCATED FROM SndSalesOrder H WHERE COMP_DOC_ID = ?", strId)
                ' Unknown ids are skipped and appear in neither list.
                If ds.Tables(0).Rows.Count = 0 Then Continue For
                Dim dr As DataRow = ds.Tables(0).Rows(0)
                ' The same rule as UpdateOrder applies: only a pending order with no allocated
                ' quantity is cancelled. Each update is a separate statement, so an error partway
                ' leaves the earlier orders cancelled.
                If CStr(dr("SO_STATUS")) = "P" And Val(dr("ALLOCATED")) = 0 Then
                    Db.Execute("UPDATE SndSalesOrder SET SO_STATUS = 'C', MODIFIED_DATE = ? WHERE COMP_DOC_ID = ?", Now, strId)
                    strCancelled &= If(strCancelled = "", "", ", ") & CStr(dr("COMP_DOC_NO"))
                Else
                    strKept &= If(strKept = "", "", ", ") & CStr(dr("COMP_DOC_NO"))
                End If
            Next
            Dim strMsg As String = ""
            If strCancelled <> "" Then strMsg = "Order Cancelled : " & strCancelled
            ' For example, with A cancelled and B processed, the message reads "Order Cancelled :
            ' <no of A>", a line break, and then "Order Already Processed, Not Cancelled : <no of
            ' B>".
            If strKept <> "" Then strMsg &= If(strMsg = "", "", vbCrLf) & "Order Already Processed, Not Cancelled : " & strKept
            ' An empty list, or one whose ids all went unmatched, gives "No Order Selected".
            If strMsg = "" Then strMsg = "No Order Selected"
            Return strMsg
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

#End Region

End Class
