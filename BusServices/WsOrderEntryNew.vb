' Serves an order entry form for sales orders (SOIN) and stock transfers (SOST): it builds the
' lookup lists, loads what depends on the chosen customer, checks dispatch limits and works out
' scheme free quantities, saves, searches, reads an order back and cancels. The form's flow is
' frmOrderEntryNew_Load, then CmdGetProducts_Click once an account is picked, then
' ValidateDispatchLimitAndGetScheme before CmdSave_Click; CmdFind_Click lists orders and
' dgrdFind_DoubleClick reloads one. The shared helpers Text and LineTable keep null handling and
' the grid's line columns the same across these calls. The document type decides which tables,
' columns and fields are used, and every public method rethrows failures as ApplicationException
' carrying only the message.
Namespace WsOrderEntryNew

    ''' <summary>
    ''' The order entry service of frmOrderEntryNew (sales orders SOIN and stock transfer orders
    ''' SOST): the lists the form binds, the customer's details, the scheme check, saving, finding
    ''' and cancelling. Orders are kept by bsOrderEntry in SndSalesOrder (header) and SndSOD (lines);
    ''' a transfer's destination is the account 'L' + LOC_ID.
    ''' </summary>
    Partial Public Class WsOrderEntryNew

        ''' <summary>The transaction type of a document type: SOST is a stock transfer (STN), the rest invoices (INV).</summary>
        Private Shared Function TranType(ByVal strDocType As String) As String
            ' Any value other than SOST, including an empty one, gives INV.
            Return If(strDocType = "SOST", "STN", "INV")
        End Function

        ''' <summary>
        ''' Turns Nothing and DBNull into an empty string so callers can compare with "" instead of
        ''' testing for null; other values go through CStr and throw if they cannot be converted.
        ''' </summary>
        Private Shared Function Text(ByVal objValue As Object) As String
            If objValue Is Nothing OrElse IsDBNull(objValue) Then Return ""
            Return CStr(objValue)
        End Function

        ''' <summary>The order line table the grid binds (Det when empty, SOD when read back); quantities are whole numbers unless decimals are allowed.</summary>
        Private Shared Function LineTable(ByVal strName As String, ByVal strAllowDecimal As String) As DataTable
            ' Only the text TRUE, in any case, gives Double quantities; anything else, empty
            ' included, makes FREE_QTY, QTY and PENDING_QTY Integer columns, while cartons and
            ' rate stay Double either way.
            Dim typQty As Type = If(UCase(Text(strAllowDecimal)) = "TRUE", GetType(Double), GetType(Integer))
            ' The name lets one builder give both the empty Det table at load and the SOD table
            ' read back in dgrdFind_DoubleClick, so both carry identical columns.
            Dim dt As New DataTable(strName)
            dt.Columns.Add("PROD_ID", GetType(String))
            dt.Columns.Add("PROD_CODE", GetType(String))
            dt.Columns.Add("PROD_NAME", GetType(String))
            dt.Columns.Add("LOB_ID", GetType(String))
            dt.Columns.Add("LOB_NAME", GetType(String))
            dt.Columns.Add("FREE_QTY", typQty)
            dt.Columns.Add("QTY", typQty)
            dt.Columns.Add("PENDING_QTY", typQty)
            dt.Columns.Add("NO_OF_CARTONS", GetType(Double))
            dt.Columns.Add("PACKS_PER_CARTON", GetType(Double))
            dt.Columns.Add("DEL_DATE", GetType(Date))
            dt.Columns.Add("NEAR_EXP", GetType(Boolean))
            dt.Columns.Add("RATE", GetType(Double))
            ' New grid rows get False instead of DBNull; CmdSave_Click still tests for DBNull
            ' because rows can come back without it.
            dt.Columns("NEAR_EXP").DefaultValue = False
            Return dt
        End Function

        ''' <summary>
        ''' Table PRODUCT (or strTable): the active products with code, name, team, pack per carton
        ''' and their value of the category attribute strCatgAttb (PROD_ANAL_ID, TAXONMRP).
        ''' </summary>
        Private Shared Function Products(ByVal ds As DataSet, ByVal strTable As String, ByVal strCompId As String, ByVal strCatgAttb As String) As DataSet
            ' Both subqueries use the same attribute strCatgAttb, so PROD_ANAL_ID and TAXONMRP
            ' hold the same value: MAX picks one when a product has several rows for it, and NULL
            ' when it has none. A product with no COM_ID matches every company, and a missing
            ' PACKS_PER_CARTON becomes 0.
            Return Db.Fill(ds, strTable, "SELECT P.PROD_ID, P.PROD_CODE, P.PROD_NAME, P.LOB_ID, IFNULL(P.PACKS_PER_CARTON, 0) AS PACKS_PER_CARTON, " & _
                "(SELECT MAX(A.PROD_ANAL_ID) FROM SndHoProductAttb A WHERE A.PROD_ID = P.PROD_ID AND A.PROD_ATTB_ID = ?) AS PROD_ANAL_ID, " & _
                "(SELECT MAX(A.PROD_ANAL_ID) FROM SndHoProductAttb A WHERE A.PROD_ID = P.PROD_ID AND A.PROD_ATTB_ID = ?) AS TAXONMRP " & _
                "FROM SndHoProduct P WHERE IFNULL(P.COM_ID, ?) = ? AND IFNULL(P.ISACTIVE, 'Y') = 'Y' ORDER BY P.PROD_NAME", _
                strCatgAttb, strCatgAttb, strCompId, strCompId)
        End Function

        ''' <summary>
        ''' The lists of the form (dsParam table 0: LOC_ID, LOB_ID, COM_ID, DOC_TYPE, ProdCatg,
        ''' AllowDecimalInQty …): ACC (customers, or the other locations for SOST: ACC_ID, ACC_CODE,
        ''' ACC_NAME, ACC_NAME_CITY), StnTypeTaxForm (tax forms for SOIN, STN types for SOST: ID,
        ''' NAME, TAX_BASE), PfCustInst (institutions for SOIN, customers for SOST), ProdCatg, PRODUCT,
        ''' LOB and the empty order line table Det.
        ''' </summary>
        Public Function frmOrderEntryNew_Load(ByVal dsParam As DataSet) As DataSet
            Try
                ' Only the first row of table 0 is read; an empty table throws, which surfaces as
                ' ApplicationException.
                Dim dr As DataRow = dsParam.Tables(0).Rows(0)
                Dim strLocId As String = Text(dr("LOC_ID")), strCompId As String = Text(dr("COM_ID")), strDocType As String = Text(dr("DOC_TYPE"))
                Dim ds As New DataSet
                ' For a transfer the accounts are the company's other locations; ACC_ID is
                ' LOC_ACC_ID, or LOC_ID when that is null, the same expression CmdFind_Click joins
                ' on to get names back. Since concatenating with NULL gives NULL, a missing city
                ' leaves just the name, e.g. LOC_NAME X with city Pune gives "X, Pune", with no
                ' city "X".
                If strDocType = "SOST" Then
                    Db.Fill(ds, "ACC", "SELECT IFNULL(LOC_ACC_ID, LOC_ID) AS ACC_ID, LOC_ID AS ACC_CODE, LOC_NAME AS ACC_NAME, LOC_NAME || IFNULL(', ' || LOC_CITY, '') AS ACC_NAME_CITY " & _
                        "FROM SndHoLocation WHERE COM_ID = ? AND LOC_ID <> ? ORDER BY LOC_ID", strCompId, strLocId)
                    ' The two fixed STN types N and Y are the values CmdSave_Click stores in
                    ' IS_SERVICE_STN and CmdFind_Click turns back into these names.
                    Db.Fill(ds, "StnTypeTaxForm", "SELECT 'N' AS ID, 'NORMAL STN' AS NAME, '' AS TAX_BASE UNION ALL SELECT 'Y', 'SERVICE STN', ''")
                    ' For a transfer this list holds company-wide accounts of type D, saved later
                    ' as PF_ACC_ID.
                    Db.Fill(ds, "PfCustInst", "SELECT ACC_ID, ACC_NAME FROM SndAccounts WHERE COM_ID = ? AND ACC_TYPE = 'D' AND IFNULL(ACTIVE, 'Y') = 'Y' ORDER BY ACC_NAME", strCompId)
                Else
                    ' For a sales order the accounts are this location's active type D customers,
                    ' in code order.
                    Db.Fill(ds, "ACC", "SELECT ACC_ID, ACC_CODE, ACC_NAME, ACC_NAME || IFNULL(', ' || CITY, '') AS ACC_NAME_CITY FROM SndAccounts " & _
                        "WHERE ACC_TYPE = 'D' AND LOC_ID = ? AND COM_ID = ? AND IFNULL(ACTIVE, 'Y') = 'Y' ORDER BY ACC_CODE", strLocId, strCompId)
                    ' The pattern IFNULL(column, ?) = ? with the same value twice matches rows
                    ' whose column equals the value or is null, so tax forms with no location are
                    ' offered to every location.
                    Db.Fill(ds, "StnTypeTaxForm", "SELECT TAX_FORM_ID AS ID, TAX_FORM_NAME AS NAME, IFNULL(TAX_BASE, '') AS TAX_BASE FROM SndTaxForm WHERE IFNULL(LOC_ID, ?) = ? ORDER BY TAX_FORM_NAME", strLocId, strLocId)
                    ' Institutions chosen here are saved as INST_ID.
                    Db.Fill(ds, "PfCustInst", "SELECT ACC_ID, ACC_NAME FROM SndInstitution WHERE LOC_ID = ? AND COM_ID = ? AND IFNULL(STATUS, 'Y') = 'Y' ORDER BY ACC_NAME", strLocId, strCompId)
                End If
                ' ProdCatg is an attribute ID; this lists its values, and the same ID picks the
                ' category value each product carries in PRODUCT.
                Db.Fill(ds, "ProdCatg", "SELECT PROD_ANAL_ID, PROD_ANAL_NAME FROM SndHoProdAnalysis WHERE PROD_ATTB_ID = ? ORDER BY PROD_ANAL_NAME", Text(dr("ProdCatg")))
                Products(ds, "PRODUCT", strCompId, Text(dr("ProdCatg")))
                Db.Fill(ds, "LOB", "SELECT LOB_ID, LOB_NAME FROM SndHoLob WHERE IFNULL(COM_ID, ?) = ? ORDER BY LOB_NAME", strCompId, strCompId)
                ' The empty line table, with its quantity type set by AllowDecimalInQty.
                ds.Tables.Add(LineTable("Det", Text(dr("AllowDecimalInQty"))))
                Return ds
            Catch ex As Exception
                ' Only the message survives; the original exception type and stack are dropped.
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' What the form needs once the customer (or location) is chosen (dsParam table 0: LOC_ID,
        ''' LOB_ID, COM_ID, ProdCatg, ACC_ID, DOC_TYPE, SpPriceYN, LoginDate). SOIN: PendingLR (MSG),
        ''' InstPrice (PROD_ID, INST_PRICE) and CustDetails, one row per team (ISACTIVE, LOB_ID,
        ''' MKTH_ANAL_ID, Octroi, CASH_DISC, IS_SPPRICE, CUST_TYPE_ID, STATE_ID, TAX_BASE,
        ''' CUST_MIN_DESP_LIMIT, CUST_MAX_INV_LIMIT). SOST: the products (table Product).
        ''' </summary>
        Public Function CmdGetProducts_Click(ByVal dsParam As DataSet) As DataSet
            Try
                Dim dr As DataRow = dsParam.Tables(0).Rows(0)
                Dim strLocId As String = Text(dr("LOC_ID")), strCompId As String = Text(dr("COM_ID")), strAccId As String = Text(dr("ACC_ID"))
                Dim ds As New DataSet
                ' Any type other than SOIN, not only SOST, gets just the product list, under the
                ' name Product rather than PRODUCT.
                If Text(dr("DOC_TYPE")) <> "SOIN" Then Return Products(ds, "Product", strCompId, Text(dr("ProdCatg")))
                Dim objBs As New bsOrderEntry
                ' A null login date means today; the pending check receives it as yyyy-MM-dd text
                ' and the special price lookup as a Date.
                Dim dtLogin As Date = If(IsDBNull(dr("LoginDate")), Date.Today, CDate(dr("LoginDate")))
                Dim strPending As String = objBs.ValidatePendingLRUpdation(strCompId, Text(dr("LOB_ID")), strLocId, strAccId, dtLogin.ToString("yyyy-MM-dd"))
                ' PendingLR always exists with a MSG column but gets a row only when there is a
                ' message, so the form can test its row count.
                Dim dtPending As DataTable = ds.Tables.Add("PendingLR")
                dtPending.Columns.Add("MSG")
                ' An empty string from the check means nothing is pending.
                If strPending <> "" Then dtPending.Rows.Add(strPending)
                ' The table is copied because a DataTable can belong to only one DataSet; adding
                ' the returned table itself would throw.
                Dim dtPrice As DataTable = objBs.GetSpecialPrice(strLocId, strAccId, dtLogin, "", "").Tables(0).Copy()
                dtPrice.TableName = "InstPrice"
                ds.Tables.Add(dtPrice)
                ' Crossing the account with every team and left joining SndCustLimit gives one row
                ' per team, with 0 limits where no limit row exists. ISACTIVE falls back from the
                ' limit row to the account's ACTIVE and then Y; Octroi is 1 or 0 and IS_SPPRICE Y
                ' or N by whether matching rows exist. The sort puts the login team first, so row
                ' 0 is the current team's; an unknown ACC_ID gives no rows.
                Db.Fill(ds, "CustDetails", "SELECT IFNULL(C.ISACTIVE, IFNULL(A.ACTIVE, 'Y')) AS ISACTIVE, L.LOB_ID, " & _
                    "IFNULL(C.CUST_MKTH_ANAL_ID, (SELECT MAX(H.MKTH_ANAL_ID) FROM SndCustHierarchy H WHERE H.ACC_ID = A.ACC_ID)) AS MKTH_ANAL_ID, " & _
                    "CASE WHEN EXISTS (SELECT 1 FROM SndHoCustOctroi O WHERE O.ACC_ID = A.ACC_ID) THEN 1 ELSE 0 END AS Octroi, IFNULL(A.CASH_DISC, 0) AS CASH_DISC, " & _
                    "CASE WHEN EXISTS (SELECT 1 FROM SndHoInstPrice I WHERE I.ACC_ID = A.ACC_ID) THEN 'Y' ELSE 'N' END AS IS_SPPRICE, " & _
                    "IFNULL(A.CUST_TYPE_ID, '') AS CUST_TYPE_ID, IFNULL(A.STATE_ID, '') AS STATE_ID, IFNULL(A.TAX_BASE, '') AS TAX_BASE, " & _
                    "IFNULL(C.CUST_MIN_DESP_LIMIT, 0) AS CUST_MIN_DESP_LIMIT, IFNULL(C.CUST_MAX_INV_LIMIT, 0) AS CUST_MAX_INV_LIMIT " & _
                    "FROM SndAccounts A CROSS JOIN SndHoLob L LEFT JOIN SndCustLimit C ON C.ACC_ID = A.ACC_ID AND C.LOB_ID = L.LOB_ID " & _
                    "WHERE A.ACC_ID = ? ORDER BY CASE WHEN L.LOB_ID = ? THEN 0 ELSE 1 END, L.LOB_ID", strAccId, Text(dr("LOB_ID")))
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Table PfCustInst: the doctors (institutions) linked to the customer.</summary>
        Public Function GetDoctors(ByVal strLocId As String, ByVal strCompId As String, ByVal strAccId As String) As DataSet
            Try
                ' The shared query matches institutions whose CUST_ID is the account or that are
                ' linked through SndInstitutionCustomer; renaming DoctorInfo to PfCustInst lets
                ' the form treat it like the list from load.
                Dim ds As DataSet = New WsOrderEntry.WsOrderEntry().GetDoctors(strLocId, strCompId, strAccId)
                ds.Tables(0).TableName = "PfCustInst"
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Before a sales order is saved (dsSave: HDR and DetCopy with PROD_ID, QTY, FREE_QTY, RATE,
        ''' DEL_DATE, NEAR_EXP): table MSG holds the question when the order's value is outside the
        ''' customer's dispatch limits, and DetCopy comes back with the scheme's FREE_QTY and the
        ''' quantity the scheme counts in (Multiple, 0 without a quantity scheme).
        ''' </summary>
        Public Function ValidateDispatchLimitAndGetScheme(ByVal dsSave As DataSet) As DataSet
            Try
                ' HDR must have a row; only the first is read.
                Dim drHead As DataRow = dsSave.Tables("HDR").Rows(0)
                Dim strCompId As String = Text(drHead("COM_ID")), strLobId As String = Text(drHead("LOB_ID")), strLocId As String = Text(drHead("LOC_ID"))
                Dim strAccId As String = Text(drHead("ACC_ID"))
                ' Working on a copy leaves the caller's DetCopy unchanged and lets the copy be
                ' added to dsResult, which the original could not be.
                Dim dtDet As DataTable = dsSave.Tables("DetCopy").Copy()
                ' Multiple carries the scheme's counting unit back to the form.
                If Not dtDet.Columns.Contains("Multiple") Then dtDet.Columns.Add("Multiple", GetType(Double))
                Dim objBs As New bsOrderEntry
                Dim dsResult As New DataSet
                Dim dtMsg As DataTable = dsResult.Tables.Add("MSG")
                dtMsg.Columns.Add("MSG")

                ' Dispatch limits, at the customer's rates.
                Dim dsLimit As DataSet = Db.GetDataSet("LIMIT", "SELECT IFNULL(CUST_MIN_DESP_LIMIT, 0) AS MINL, IFNULL(CUST_MAX_INV_LIMIT, 0) AS MAXL FROM SndCustLimit WHERE ACC_ID = ? AND LOB_ID = ?", strAccId, strLobId)
                ' The limit check runs only when a limit row exists for this account and team;
                ' without one no question is raised, and null limits count as 0.
                If dsLimit.Tables(0).Rows.Count > 0 Then
                    Dim dsProd As New DataSet
                    Dim dtProd As DataTable = dsProd.Tables.Add("Product")
                    ' Columns added by name alone are String, so the quantities below are stored
                    ' as text; DISCOUNT is always 0.
                    For Each strCol As String In New String() {"PROD_ID", "LOB_ID", "QTY", "FREEQTY", "DISCOUNT"}
                        dtProd.Columns.Add(strCol)
                    Next
                    For Each dr As DataRow In dtDet.Rows
                        ' Every line is sent under the header's team rather than its own. Val
                        ' reads leading digits, so "12" gives 12 and an empty or non-numeric cell
                        ' gives 0.
                        dtProd.Rows.Add(dr("PROD_ID"), strLobId, Val(Text(dr("QTY"))), Val(Text(dr("FREE_QTY"))), 0)
                    Next
                    Dim dblValue As Double
                    ' A non-empty return is the question to put to the user; dblValue receives
                    ' whatever the call sets and is not read afterwards.
                    Dim strMsg As String = objBs.ValidateDispatchLimit(strCompId, strLocId, strLobId, strAccId, Text(drHead("CUST_TYPE_ID")), Text(drHead("STATE_ID")), dsProd, _
                        CDbl(dsLimit.Tables(0).Rows(0)("MINL")), CDbl(dsLimit.Tables(0).Rows(0)("MAXL")), dblValue)
                    If strMsg <> "" Then dtMsg.Rows.Add(strMsg)
                End If

                ' Quantity schemes: the free quantity the ordered quantity earns.
                Dim lstProd As New List(Of String)
                ' Builds a list like 'P1','P2' of the order's product IDs, sent as one text
                ' argument to GetScheme.
                For Each dr As DataRow In dtDet.Rows
                    lstProd.Add("'" & Text(dr("PROD_ID")) & "'")
                Next
                ' A null DOC_DATE means today for choosing valid schemes.
                Dim dtDate As Date = If(IsDBNull(drHead("DOC_DATE")), Date.Today, CDate(drHead("DOC_DATE")))
                Dim dtScheme As DataTable = objBs.GetScheme(strCompId, strLobId, strLocId, strAccId, Text(drHead("CUST_TYPE_ID")), Text(drHead("TAX_BASE")), dtDate, _
                    Text(drHead("PfCustInst")), String.Join(",", lstProd.ToArray())).Tables("Scheme")
                For Each dr As DataRow In dtDet.Rows
                    ' Each line starts with Multiple 0 and a non-null FREE_QTY, so lines without a
                    ' matching scheme keep their entered free quantity, or 0.
                    dr("Multiple") = 0
                    If IsDBNull(dr("FREE_QTY")) Then dr("FREE_QTY") = 0
                    Dim dblQty As Double = Val(Text(dr("QTY")))
                    ' Keeps this product's schemes of the two listed types whose slab contains the
                    ' quantity, both ends inclusive; quotes in the ID are doubled for the filter.
                    ' Sorting descending puts rows that carry a location, then customer type, tax
                    ' base and account before rows where those are null, and dv(0) is taken as the
                    ' one to apply.
                    Dim dv As New DataView(dtScheme, "PROD_ID = '" & Replace(Text(dr("PROD_ID")), "'", "''") & "' AND FROM_SLAB <= " & dblQty & " AND UPTO_SLAB >= " & dblQty & _
                        " AND SCHEME_TYPE IN ('S000001', 'S000002')", "LOC_ID DESC, CUST_TYPE_ID DESC, TAX_BASE DESC, ACC_ID DESC", DataViewRowState.CurrentRows)
                    If dv.Count = 0 Then Continue For
                    Dim dblBase As Double = Val(Text(dv(0)("BASE_VALUE"))), dblFree As Double = Val(Text(dv(0)("FREE_VALUE")))
                    ' An exclusive scheme counts in units of the base quantity, otherwise of base + free.
                    Dim dblUnit As Double = If(Text(dv(0)("IS_EXCLUSIVE")) = "Y", dblBase, dblBase + dblFree)
                    ' A zero or negative unit would divide by zero or give a negative free
                    ' quantity, so the line is left as it is.
                    If dblUnit <= 0 Then Continue For
                    ' The scheme replaces any entered free quantity. With base 10, free 2 and
                    ' quantity 25: exclusive gives unit 10 and Floor(2.5) x 2 = 4; non-exclusive
                    ' gives unit 12 and Floor(2.08) x 2 = 4. With quantity 11 they give 2 and 0.
                    dr("FREE_QTY") = Math.Floor(dblQty / dblUnit) * dblFree
                    dr("Multiple") = dblUnit
                Next
                ' The updated copy goes back next to MSG for the form to apply before saving.
                dsResult.Tables.Add(dtDet)
                Return dsResult
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Saves the order (dsSave: HDR, one row, and Det: PROD_ID, QTY, FREE_QTY, RATE, DEL_DATE,
        ''' NEAR_EXP, LOB_ID) through bsOrderEntry: a new one when HDR.DOC_ID is empty, else the order
        ''' DOC_ID again while it is pending and nothing is allocated. Returns the message to show.
        ''' </summary>
        Public Function CmdSave_Click(ByVal dsSave As DataSet) As String
            Try
                Dim drHead As DataRow = dsSave.Tables("HDR").Rows(0)
                Dim strDocType As String = Text(drHead("DOC_TYPE"))
                Dim blnSost As Boolean = strDocType = "SOST"
                Dim dsOrder As New DataSet
                Dim dtSo As DataTable = dsOrder.Tables.Add("SO")
                ' Columns are Object so each can take DBNull or any type; SP_DISCPER,
                ' BULK_PURCHASE_DISCPER and TRADE_DISCPER are never set and stay DBNull.
                For Each strCol As String In New String() {"ORDER_NO", "ORDER_DT", "REMARKS", "IF_OCTROI", "IF_SP_PRICE", "TAX_FORM_ID", "CHQ_NO", "CHQ_AMT", "IF_INST_VIA_STK", _
                        "INST_ID", "PF_ACC_ID", "SMAN_ID", "IF_CASHDISC", "CASH_DISCPER", "SP_DISCPER", "BULK_PURCHASE_DISCPER", "TRADE_DISCPER", "CREDIT_DAYS", "IS_BILLTOAGENCY"}
                    dtSo.Columns.Add(strCol, GetType(Object))
                Next
                Dim drSo As DataRow = dtSo.NewRow()
                drSo("ORDER_NO") = Text(drHead("REF_NO"))
                ' A null reference date, or one in 1899 or earlier such as a picker's placeholder,
                ' is saved as null; OrElse keeps CDate from seeing DBNull.
                drSo("ORDER_DT") = If(IsDBNull(drHead("REF_DATE")) OrElse CDate(drHead("REF_DATE")).Year <= 1899, DBNull.Value, drHead("REF_DATE"))
                drSo("REMARKS") = Text(drHead("REMARKS"))
                drSo("IF_OCTROI") = Text(drHead("OCTROI"))
                drSo("IF_SP_PRICE") = Text(drHead("SP_PRICE"))
                ' Tax form applies only to sales orders; for a transfer the same header field is
                ' the STN type, sent to InsertOrder or written to IS_SERVICE_STN below.
                drSo("TAX_FORM_ID") = If(blnSost Or Text(drHead("StnTypeTaxForm")) = "", DBNull.Value, drHead("StnTypeTaxForm"))
                drSo("CHQ_NO") = Text(drHead("ChequeNo"))
                drSo("CHQ_AMT") = Val(Text(drHead("ChequeAmount")))
                drSo("IF_INST_VIA_STK") = Text(drHead("InstViaStk"))
                ' The one PfCustInst field becomes INST_ID for a sales order or PF_ACC_ID for a
                ' transfer, never both, and neither when empty.
                drSo("INST_ID") = If(blnSost Or Text(drHead("PfCustInst")) = "", DBNull.Value, drHead("PfCustInst"))
                drSo("PF_ACC_ID") = If(blnSost And Text(drHead("PfCustInst")) <> "", drHead("PfCustInst"), DBNull.Value)
                drSo("SMAN_ID") = DBNull.Value
                drSo("IF_CASHDISC") = Text(drHead("CASH_DISC"))
                drSo("CASH_DISCPER") = Val(Text(drHead("CASH_DISC_PER")))
                drSo("CREDIT_DAYS") = Val(Text(drHead("CREDIT_DAYS")))
                ' Every order saved here is marked as not billed to agency.
                drSo("IS_BILLTOAGENCY") = "N"
                dtSo.Rows.Add(drSo)

                Dim dtSod As DataTable = dsOrder.Tables.Add("SOD")
                ' Each line gets DISCOUNT and OCTROI 0 and DOCTOR_ID null.
                For Each strCol As String In New String() {"PROD_ID", "LOB_ID", "QTY", "FREE_QTY", "DELI_DATE", "RATE", "DISCOUNT", "OCTROI", "NEAR_EXPIRY", "DOCTOR_ID"}
                    dtSod.Columns.Add(strCol, GetType(Object))
                Next
                For Each dr As DataRow In dsSave.Tables("Det").Rows
                    ' Rows without a product, such as the grid's blank new row, are skipped.
                    If Text(dr("PROD_ID")) = "" Then Continue For
                    ' A null flag counts as not near expiry; the flag is saved as Y or N.
                    Dim blnNear As Boolean = Not IsDBNull(dr("NEAR_EXP")) AndAlso CBool(dr("NEAR_EXP"))
                    ' Here each line keeps its own LOB_ID, and DEL_DATE passes through as it is,
                    ' DBNull included.
                    dtSod.Rows.Add(dr("PROD_ID"), dr("LOB_ID"), Val(Text(dr("QTY"))), Val(Text(dr("FREE_QTY"))), dr("DEL_DATE"), Val(Text(dr("RATE"))), 0, 0, If(blnNear, "Y", "N"), DBNull.Value)
                Next
                ' Also raised when every row was skipped; the catch below rethrows it with the
                ' same message.
                If dtSod.Rows.Count = 0 Then Throw New ApplicationException("Please Enter Order Details")

                Dim objLog As New WsOrderEntry.fnaLogData
                objLog.CompCode = Text(drHead("COM_ID")) : objLog.LOB = Text(drHead("LOB_ID")) : objLog.LocCode = Text(drHead("LOC_ID"))
                ' The order object goes into the insert or update and is read afterwards for
                ' COM_DOC_ID, ErrorMessage and DisplayMessage.
                Dim objOrder As New WsOrderEntry.SndOrderEntry
                objOrder.DocType = strDocType
                objOrder.SubTranType = Text(drHead("DOC_SUB_TYPE"))
                objOrder.TranType = TranType(strDocType)
                objOrder.AccId = Text(drHead("ACC_ID"))
                objOrder.ProdCat = Text(drHead("PROD_ANAL_ID"))
                Dim objBs As New bsOrderEntry
                ' A null DOC_DATE saves the order under today.
                Dim dtDoc As Date = If(IsDBNull(drHead("DOC_DATE")), Date.Today, CDate(drHead("DOC_DATE")))
                ' An empty DOC_ID means the order is new.
                If Text(drHead("DOC_ID")) = "" Then
                    Dim dblOrderNo As Double
                    ' The last argument is the STN type for a transfer that has one, otherwise
                    ' "-"; currency and exchange rate are passed as text.
                    objBs.InsertOrder(objLog.CompCode, objLog.LOB, objLog.LocCode, Text(drHead("USER_ID")), Text(drHead("YEAR_ID")), dtDoc, dsOrder, objOrder.AccId, _
                        objOrder.ProdCat, dblOrderNo, objLog, objOrder, objOrder.TranType, Text(drHead("CURRENCY_ID")), Text(drHead("EXCHANGE_RATE")), _
                        If(blnSost And Text(drHead("StnTypeTaxForm")) <> "", Text(drHead("StnTypeTaxForm")), "-"))
                Else
                    ' The ID must be set before the update, which uses it, and it also keys the
                    ' IS_SERVICE_STN update below.
                    objOrder.COM_DOC_ID = Text(drHead("DOC_ID"))
                    If Not objBs.UpdateOrder(dsOrder, objOrder.TranType, dtDoc, objLog, objOrder, Text(drHead("USER_ID"))) Then
                        ' A refused update with no ErrorMessage is reported as already allocated;
                        ' otherwise DisplayMessage explains the refusal.
                        If objOrder.ErrorMessage = "" Then Throw New ApplicationException("Cannot Edit Order. Order Has Been Allocated")
                        Throw New ApplicationException(objOrder.DisplayMessage)
                    End If
                    ' Only the update path writes the STN type here, using "-" when none, matching
                    ' the value InsertOrder receives for new transfers.
                    If blnSost Then Db.Execute("UPDATE SndSalesOrder SET IS_SERVICE_STN = ? WHERE COMP_DOC_ID = ?", If(Text(drHead("StnTypeTaxForm")) = "", "-", Text(drHead("StnTypeTaxForm"))), objOrder.COM_DOC_ID)
                End If
                ' The form shows this message whether the order was inserted or updated.
                Return objOrder.DisplayMessage
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' The orders of the location and kind that fit the search (dsFind table HDR), as table
        ''' Order: DOC_ID, Order No, Order Date, Ref No, Ref Date, ACC_CODE, ACC_NAME, Order Value,
        ''' StatusID (P, PE part executed, E, C), SP PRICE, Octroi, Cash Disc, Cash Disc %, Chq. No,
        ''' Chq Amt, Tax Form / STN Type, Inst Name / Pf Customer, CREDIT_DAYS, Remarks.
        ''' </summary>
        Public Function CmdFind_Click(ByVal dsFind As DataSet) As DataSet
            Try
                Dim dr As DataRow = dsFind.Tables(0).Rows(0)
                Dim strDocType As String = Text(dr("DOC_TYPE"))
                Dim blnSost As Boolean = strDocType = "SOST"
                ' A search field absent from HDR reads as empty, so optional filters may be left
                ' out; DOC_TYPE, DOC_DATE, LOC_ID, COM_ID and DOC_SUB_TYPE are read directly and
                ' must be present.
                Dim Col As Func(Of String, String) = Function(strName As String) If(dsFind.Tables(0).Columns.Contains(strName), Text(dr(strName)), "")
                ' Dates become yyyy-MM-dd text to compare with date() of the stored value.
                Dim strDocDate As String = If(IsDBNull(dr("DOC_DATE")), "", CDate(dr("DOC_DATE")).ToString("yyyy-MM-dd"))
                ' A reference date that is empty or cannot be parsed drops that filter.
                Dim strRefDate As String = If(Col("ORDER_DT") = "" OrElse Not IsDate(Col("ORDER_DT")), "", CDate(Col("ORDER_DT")).ToString("yyyy-MM-dd"))
                ' A value of 0, including unparseable text, means no value filter.
                Dim dblValue As Double = Val(Col("SO_VALUE"))
                ' One search field serves both kinds; the query compares it with TAX_FORM_ID, or
                ' IS_SERVICE_STN when that is null.
                Dim strTypeForm As String = If(blnSost, Col("Is_Service_STN"), Col("Tax_Form_ID"))
                Dim ds As New DataSet
                Dim dt As DataTable = ds.Tables.Add("Order")
                dt.Columns.Add("DOC_ID", GetType(String))
                dt.Columns.Add("Order No", GetType(Long))
                dt.Columns.Add("Order Date", GetType(Date))
                dt.Columns.Add("Ref No", GetType(String))
                dt.Columns.Add("Ref Date", GetType(Date))
                dt.Columns.Add("ACC_CODE", GetType(String))
                dt.Columns.Add("ACC_NAME", GetType(String))
                dt.Columns.Add("Order Value", GetType(Double))
                dt.Columns.Add("StatusID", GetType(String))
                dt.Columns.Add("SP PRICE", GetType(Boolean))
                ' Transfers show STN type and Pf customer; other kinds show the sales columns
                ' instead.
                If blnSost Then
                    dt.Columns.Add("STN Type", GetType(String))
                    dt.Columns.Add("Pf Customer", GetType(String))
                Else
                    dt.Columns.Add("Octroi", GetType(Boolean))
                    dt.Columns.Add("Cash Disc", GetType(Boolean))
                    dt.Columns.Add("Cash Disc %", GetType(Double))
                    dt.Columns.Add("Chq. No", GetType(String))
                    dt.Columns.Add("Chq Amt", GetType(Double))
                    dt.Columns.Add("Tax Form", GetType(String))
                    dt.Columns.Add("Inst Name", GetType(String))
                End If
                dt.Columns.Add("CREDIT_DAYS", GetType(Double))
                dt.Columns.Add("Remarks", GetType(String))
                ' Each "(? = '' OR ...)" pair is turned off by an empty value, so every filter
                ' value is passed twice and the argument order must match the placeholders
                ' exactly. The document number matches COMP_DOC_NO as text or DOC_NO; ORDER_NO
                ' uses LIKE, so % or _ in the entry act as wildcards. A pending order with any
                ' allocated quantity reports PE, and a null status reads as P.
                Dim dsRows As DataSet = Db.GetDataSet("ORDER", "SELECT H.COMP_DOC_ID, H.COMP_DOC_NO, H.DOC_DATE, H.ORDER_NO, H.ORDER_DT, IFNULL(A.ACC_CODE, L.LOC_ID) AS ACC_CODE, " & _
                    "IFNULL(A.ACC_NAME, L.LOC_NAME) AS ACC_NAME, IFNULL(A.ACC_NAME || IFNULL(', ' || A.CITY, ''), L.LOC_NAME) AS ACC_NAME_CITY, H.SO_VALUE, " & _
                    "CASE WHEN H.SO_STATUS = 'P' AND (SELECT IFNULL(SUM(D.ALLOCATED_QTY), 0) FROM SndSOD D WHERE D.COMP_DOC_ID = H.COMP_DOC_ID) > 0 THEN 'PE' ELSE IFNULL(H.SO_STATUS, 'P') END AS STATUSID, " & _
                    "H.IF_SP_PRICE, H.IF_OCTROI, H.IF_CASHDISC, H.CASH_DISCPER, H.CHQ_NO, H.CHQ_AMT, T.TAX_FORM_NAME, I.ACC_NAME AS INST_NAME, PF.ACC_NAME AS PF_NAME, " & _
                    "CASE H.IS_SERVICE_STN WHEN 'Y' THEN 'SERVICE STN' WHEN 'N' THEN 'NORMAL STN' END AS STN_TYPE, H.CREDIT_DAYS, H.REMARKS " & _
                    "FROM SndSalesOrder H LEFT JOIN SndAccounts A ON A.ACC_ID = H.ACC_ID LEFT JOIN SndHoLocation L ON IFNULL(L.LOC_ACC_ID, L.LOC_ID) = H.ACC_ID " & _
                    "LEFT JOIN SndTaxForm T ON T.TAX_FORM_ID = H.TAX_FORM_ID LEFT JOIN SndInstitution I ON I.ACC_ID = H.INST_ID LEFT JOIN SndAccounts PF ON PF.ACC_ID = H.PF_ACC_ID " & _
                    "WHERE H.LOC_ID = ? AND H.COM_ID = ? AND H.DOC_TYPE = ? AND H.DOC_SUB_TYPE = ? AND (? = '' OR CAST(H.COMP_DOC_NO AS TEXT) = ? OR H.DOC_NO = ?) " & _
                    "AND (? = '' OR date(H.DOC_DATE) = ?) AND (? = '' OR H.ACC_ID = ?) AND (? = '' OR H.ORDER_NO LIKE ?) AND (? = '' OR date(H.ORDER_DT) = ?) " & _
                    "AND (? = '' OR H.SO_STATUS = ?) AND (? = 0 OR H.SO_VALUE = ?) AND (? = '' OR IFNULL(H.TAX_FORM_ID, H.IS_SERVICE_STN) = ?) " & _
                    "AND (? = '' OR IFNULL(H.INST_ID, H.PF_ACC_ID) = ?) AND (? = '' OR H.IF_OCTROI = ?) AND (? = '' OR H.IF_SP_PRICE = ?) AND (? = '' OR H.IF_CASHDISC = ?) " & _
                    "ORDER BY H.DOC_DATE DESC, H.COMP_DOC_NO DESC", _
                    Text(dr("LOC_ID")), Text(dr("COM_ID")), strDocType, Text(dr("DOC_SUB_TYPE")), Col("USER_DOC_NO"), Col("USER_DOC_NO"), Col("USER_DOC_NO"), _
                    strDocDate, strDocDate, Col("ACC_ID"), Col("ACC_ID"), Col("ORDER_NO"), Col("ORDER_NO"), strRefDate, strRefDate, _
                    Col("SO_STATUS"), Col("SO_STATUS"), dblValue, dblValue, strTypeForm, strTypeForm, Col("INST_ID"), Col("INST_ID"), _
                    Col("IF_OCTROI"), Col("IF_OCTROI"), Col("IF_SP_PRICE"), Col("IF_SP_PRICE"), Col("IF_CASHDISC"), Col("IF_CASHDISC"))
                ' TRUE in any case shows names with their city.
                Dim blnCitywise As Boolean = UCase(Col("CustomerCitywise")) = "TRUE"
                For Each drRow As DataRow In dsRows.Tables(0).Rows
                    Dim drNew As DataRow = dt.NewRow()
                    drNew("DOC_ID") = drRow("COMP_DOC_ID")
                    drNew("Order No") = drRow("COMP_DOC_NO")
                    drNew("Order Date") = drRow("DOC_DATE")
                    drNew("Ref No") = drRow("ORDER_NO")
                    drNew("Ref Date") = drRow("ORDER_DT")
                    drNew("ACC_CODE") = drRow("ACC_CODE")
                    drNew("ACC_NAME") = If(blnCitywise, drRow("ACC_NAME_CITY"), drRow("ACC_NAME"))
                    drNew("Order Value") = drRow("SO_VALUE")
                    drNew("StatusID") = drRow("STATUSID")
                    ' Only Y becomes True; any other stored flag, null included, shows as False.
                    drNew("SP PRICE") = Text(drRow("IF_SP_PRICE")) = "Y"
                    If blnSost Then
                        drNew("STN Type") = drRow("STN_TYPE")
                        drNew("Pf Customer") = drRow("PF_NAME")
                    Else
                        drNew("Octroi") = Text(drRow("IF_OCTROI")) = "Y"
                        drNew("Cash Disc") = Text(drRow("IF_CASHDISC")) = "Y"
                        drNew("Cash Disc %") = drRow("CASH_DISCPER")
                        drNew("Chq. No") = drRow("CHQ_NO")
                        drNew("Chq Amt") = drRow("CHQ_AMT")
                        drNew("Tax Form") = drRow("TAX_FORM_NAME")
                        drNew("Inst Name") = drRow("INST_NAME")
                    End If
                    drNew("CREDIT_DAYS") = drRow("CREDIT_DAYS")
                    drNew("Remarks") = drRow("REMARKS")
                    dt.Rows.Add(drNew)
                Next
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' The order strDocId read back: SOD (its lines, as the grid binds them, PENDING_QTY = QTY
        ''' less what pack lists allocated), DOC (Remarks) and ProdCate (Prod_Anal_ID, PROD_ANAL_NAME).
        ''' </summary>
        Public Function dgrdFind_DoubleClick(ByVal strDocId As String, ByVal strAllowDecimalInQty As String) As DataSet
            Try
                Dim ds As New DataSet
                ' The same builder as at load gives the rows the columns the grid already binds.
                Dim dt As DataTable = LineTable("SOD", strAllowDecimalInQty)
                ds.Tables.Add(dt)
                ' PENDING_QTY is the ordered quantity less what was allocated, nulls counting as
                ' 0; 100 ordered with 30 allocated leaves 70. Lines keep their SEQ_NO order.
                Dim dsLines As DataSet = Db.GetDataSet("L", "SELECT D.PROD_ID, P.PROD_CODE, P.PROD_NAME, D.LOB_ID, B.LOB_NAME, IFNULL(D.FREE_QTY, 0) AS FREE_QTY, IFNULL(D.QTY, 0) AS QTY, " & _
                    "IFNULL(D.QTY, 0) - IFNULL(D.ALLOCATED_QTY, 0) AS PENDING_QTY, IFNULL(P.PACKS_PER_CARTON, 0) AS PACKS_PER_CARTON, D.DELI_DATE, IFNULL(D.NEAR_EXPIRY, 'N') AS NEAR_EXPIRY, D.RATE " & _
                    "FROM SndSOD D LEFT JOIN SndHoProduct P ON P.PROD_ID = D.PROD_ID LEFT JOIN SndHoLob B ON B.LOB_ID = D.LOB_ID WHERE D.COMP_DOC_ID = ? ORDER BY D.SEQ_NO", strDocId)
                For Each dr As DataRow In dsLines.Tables(0).Rows
                    Dim drNew As DataRow = dt.NewRow()
                    For Each strCol As String In New String() {"PROD_ID", "PROD_CODE", "PROD_NAME", "LOB_ID", "LOB_NAME", "FREE_QTY", "QTY", "PENDING_QTY", "PACKS_PER_CARTON", "RATE"}
                        drNew(strCol) = dr(strCol)
                    Next
                    drNew("DEL_DATE") = If(IsDBNull(dr("DELI_DATE")), DBNull.Value, CDate(dr("DELI_DATE")))
                    drNew("NEAR_EXP") = Text(dr("NEAR_EXPIRY")) = "Y"
                    ' Cartons are quantity over packs per carton to two places, e.g. 25 / 12 =
                    ' 2.08; a product with 0 packs leaves NO_OF_CARTONS null.
                    If Val(Text(dr("PACKS_PER_CARTON"))) <> 0 Then drNew("NO_OF_CARTONS") = Math.Round(CDbl(dr("QTY")) / CDbl(dr("PACKS_PER_CARTON")), 2)
                    dt.Rows.Add(drNew)
                Next
                ' Marks the loaded rows unchanged, so any later row-state change comes from edits
                ' on the form.
                dt.AcceptChanges()
                Db.Fill(ds, "DOC", "SELECT REMARKS AS Remarks FROM SndSalesOrder WHERE COMP_DOC_ID = ?", strDocId)
                ' NULLIF turns an empty category into null so the join finds no name.
                Db.Fill(ds, "ProdCate", "SELECT H.PROD_ANAL_ID AS Prod_Anal_ID, A.PROD_ANAL_NAME FROM SndSalesOrder H LEFT JOIN SndHoProdAnalysis A ON A.PROD_ANAL_ID = NULLIF(H.PROD_ANAL_ID, '') WHERE H.COMP_DOC_ID = ?", strDocId)
                ' A category with no name found is cleared as well, so the form sees no category;
                ' an unknown strDocId leaves ProdCate empty and Rows(0) throws.
                If IsDBNull(ds.Tables("ProdCate").Rows(0)("PROD_ANAL_NAME")) Then ds.Tables("ProdCate").Rows(0)("Prod_Anal_ID") = DBNull.Value
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Cancels the order strDocId when it is pending with nothing allocated; returns what was done.</summary>
        Public Function CmdDelete_Click(ByVal strDocId As String) As String
            Try
                ' The ID is sent as a one-item list text such as ('D1'), and the text bsOrderEntry
                ' returns is passed straight back to the form.
                Return New bsOrderEntry().CheckOrderStatus("('" & Text(strDocId) & "')")
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
