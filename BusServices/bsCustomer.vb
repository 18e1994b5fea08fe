' Backs the customer master screen over SQLite through the shared Db helper. The list methods fill
' its combos with look-up tables. OpenCustomerDetails loads the matching customers and their
' detail tables into one DataSet, all keyed by the same ACC_ID subquery. InsertData and UpdateData
' both go through Save, which writes the account row and replaces its addresses, team terms, bank
' accounts, field officers, partners, hierarchy and margins on one connection inside one
' transaction. The read methods rethrow any error as an ApplicationException carrying only the
' message, while Save returns its error as text beginning "ERR :".
Imports Mono.Data.Sqlite
Imports BusServices.WsCustomer

''' <summary>
''' The customer master (FrmCustomer) on SndAccounts (ACC_TYPE 'D') and its detail tables:
''' SndAccAddress (business B / delivery D address), SndCustLimit (credit terms per team),
''' SndAccBankDetails, SndCustFSO, SndCustPartner, SndCustHierarchy and SndCustMTMargin.
''' </summary>
Partial Public Class bsCustomer

#Region "Lists"

    ''' <summary>True when the SQL the caller built returns at least one row (duplicate checks).</summary>
    Public Function BlnExecuteQry(ByVal strSql As String) As Boolean
        ' The caller's SQL is run exactly as given, with no parameters, so any values must already
        ' be inside the text.
        Try
            ' Only the first table of the result is counted, so a query that returns zero rows
            ' gives False.
            Return Db.GetDataSet("RESULT", strSql).Tables(0).Rows.Count > 0
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Fills the combos of the customer master: customer types, sub types and legal partner
    ''' types (dsState: CustType, CustSubType, LegalCustType), states (dsBranch), territories
    ''' (dsMarketAnal, the last region attribute), regions (dsRegion), teams (dsLobTeam), sales
    ''' tax types (dsCustSTaxNames: CustSTaxName) and locations (dsGRP).
    ''' </summary>
    Public Sub GetAllComboDetails(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, _
                                  ByRef dsState As DataSet, ByRef dsBranch As DataSet, ByRef dsMarketAnal As DataSet, ByRef dsRegion As DataSet, _
                                  ByVal strLastMarketingAttribute As String, ByVal strLastRegionAttribute As String, ByVal strAccId As String, _
                                  ByRef dsLobTeam As DataSet, ByRef dsCustSTaxNames As DataSet, ByRef dsGRP As DataSet)
        ' Each Fill puts a named table into the DataSet it is given, so the form finds every
        ' combo's rows under a fixed table name such as CustType or STATE.
        Try
            Db.Fill(dsState, "CustType", "SELECT CUST_TYPE, ATTB_ID, ATTB_NAME, KEY_ID AS Key_id FROM SndHoCustType ORDER BY KEY_ID")
            Db.Fill(dsState, "CustSubType", "SELECT TYPE_NAME, TYPE_ID FROM SndHoCustSubType ORDER BY TYPE_NAME")
            Db.Fill(dsState, "LegalCustType", "SELECT PARTNER_TYPE, PARTNER_TYPEID FROM SndHoPartnerType ORDER BY PARTNER_TYPE")
            Db.Fill(dsBranch, "STATE", "SELECT STATE_NAME, STATE_ID FROM SndHoState ORDER BY STATE_NAME")
            Db.Fill(dsMarketAnal, "MKTH", "SELECT MKTH_ANAL_NAME, MKTH_ANAL_ID FROM SndHoMkthAnalysis WHERE LOB_ID = ? AND MKTH_ATTB_ID = ? ORDER BY MKTH_ANAL_NAME", strLobId, strLastRegionAttribute)
            ' Territories and regions are read with the same team and attribute parameters, so
            ' both lists hold the same entries.
            Db.Fill(dsRegion, "REGION", "SELECT MKTH_ANAL_NAME, MKTH_ANAL_ID FROM SndHoMkthAnalysis WHERE LOB_ID = ? AND MKTH_ATTB_ID = ? ORDER BY MKTH_ANAL_NAME", strLobId, strLastRegionAttribute)
            Db.Fill(dsLobTeam, "LOB", "SELECT LOB_NAME, LOB_ID FROM SndHoLob WHERE COM_ID = ? ORDER BY LOB_NAME", strCompId)
            Db.Fill(dsCustSTaxNames, "CustSTaxName", "SELECT STAXTYPE AS STaxType, STAXTYPE_ID AS STaxType_Id FROM SndHoCustSTaxType ORDER BY STAXTYPE")
            ' The head office code "HDOF" sees every location of the company, sorted by name.
            If strLocId = "HDOF" Then
                Db.Fill(dsGRP, "LOCATION", "SELECT LOC_NAME, LOC_ID, LOC_STATE AS LOC_State FROM SndHoLocation WHERE COM_ID = ? ORDER BY LOC_NAME", strCompId)
            Else
                ' Any other location sees only its own row, so its location combo holds a single
                ' entry.
                Db.Fill(dsGRP, "LOCATION", "SELECT LOC_NAME, LOC_ID, LOC_STATE AS LOC_State FROM SndHoLocation WHERE COM_ID = ? AND LOC_ID = ?", strCompId, strLocId)
            End If
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Sub

    ''' <summary>The transporters whose id is like strTransId (MKTH-style list: TRANSPORTER_NAME, TRANSPORTER_ID).</summary>
    Public Function FillTransporter(ByVal strLocId As String, ByVal strTransId As String) As DataSet
        Try
            ' The id is matched with LIKE, so a caller can pass "%" to get every transporter, or
            ' an exact id to get one.
            Return Db.GetDataSet("TRANSPORTER", "SELECT TRANSPORTER_NAME, TRANSPORTER_ID FROM SndTransporter WHERE TRANSPORTER_ID LIKE ? ORDER BY TRANSPORTER_NAME", strTransId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The marketing-hierarchy entries of the team at the attribute strAttribute, under the
    ''' parent strParentId when one is given (territories, or the field officers of a territory).
    ''' </summary>
    Public Function FillSalesman(ByVal strLobId As String, ByVal strAttribute As String, ByVal strParentId As String) As DataSet
        Try
            ' An empty parent turns the parent test off: with strParentId "" the clause "'' = ''"
            ' is true for every row, while "T01" keeps only children of T01. Appending "" turns a
            ' Nothing parent into "" as well.
            Return Db.GetDataSet("MKTH", "SELECT MKTH_ANAL_NAME, MKTH_ANAL_ID FROM SndHoMkthAnalysis WHERE LOB_ID = ? AND MKTH_ATTB_ID = ? AND (? = '' OR MKTH_ANAL_PARENT = ?) ORDER BY MKTH_ANAL_NAME", _
                                 strLobId, strAttribute, strParentId & "", strParentId & "")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' A scalar subquery that reads the attribute id out of SndIbisParameter. Its three
    ''' placeholders come right after LOB_ID in the parameter list, as company, team and parameter
    ''' id. LIMIT 1 keeps the result to a single value, and with no parameter row it is NULL, which
    ''' matches no attribute.
    ''' </summary>
    Private Const SQL_PARAM_ATTB As String = "(SELECT PARAM_VALUE FROM SndIbisParameter WHERE COM_ID = ? AND LOB_ID = ? AND PARAM_ID = ? LIMIT 1)"

    ''' <summary>The team's territories (the gstrLastRegionAttribute level).</summary>
    Public Function OpenRegionAtrbForEdit(ByVal strCompId As String, ByVal strLobId As String) As DataSet
        Try
            ' The parameter order follows the placeholders: the outer LOB_ID, then the subquery's
            ' COM_ID, LOB_ID and PARAM_ID.
            Return Db.GetDataSet("MKTH", "SELECT MKTH_ANAL_NAME, MKTH_ANAL_ID FROM SndHoMkthAnalysis WHERE LOB_ID = ? AND MKTH_ATTB_ID = " & SQL_PARAM_ATTB & " ORDER BY MKTH_ANAL_NAME", _
                                 strLobId, strCompId, strLobId, "gstrLastRegionAttribute")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The team's field officers (the gstrLastMarketingAttribute level), under strParentId when given.</summary>
    Public Function OpenMkthAtrbForEdit(ByVal strCompId As String, ByVal strLobId As String, ByVal strParentId As String) As DataSet
        Try
            ' Six placeholders here: the team, the three of the attribute subquery, then the
            ' parent twice for the optional parent filter.
            Return Db.GetDataSet("MKTH", "SELECT MKTH_ANAL_NAME, MKTH_ANAL_ID FROM SndHoMkthAnalysis WHERE LOB_ID = ? AND MKTH_ATTB_ID = " & SQL_PARAM_ATTB & " AND (? = '' OR MKTH_ANAL_PARENT = ?) ORDER BY MKTH_ANAL_NAME", _
                                 strLobId, strCompId, strLobId, "gstrLastMarketingAttribute", strParentId & "", strParentId & "")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The customer's credit terms and territory for a team at a location (ACC_ID, CUST_MKTH_ANAL_ID …).</summary>
    Public Function OpenCustLimit(ByVal strLocId As String, ByVal strLobId As String, ByVal strCompId As String, ByVal strAccId As String) As DataSet
        Try
            ' Keyed by location, team and account, so one customer has a separate terms row for
            ' each team at each location.
            Return Db.GetDataSet("CustLimit", "SELECT * FROM SndCustLimit WHERE LOC_ID = ? AND LOB_ID = ? AND ACC_ID = ?", strLocId, strLobId, strAccId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Credit days, credit limit and the active flag of the customer for a team.</summary>
    Public Function TeamInformation(ByVal strAccId As String, ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String) As DataSet
        Try
            ' Returns no rows when the customer has no terms for that team and location.
            Return Db.GetDataSet("TEAM", "SELECT CUST_CREDIT_DAYS, CUST_CREDIT_LIMIT, ISACTIVE FROM SndCustLimit WHERE ACC_ID = ? AND LOB_ID = ? AND LOC_ID = ?", strAccId, strLobId, strLocId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The field officers of every customer of a location for a team (ACC_ID, SMAN_ID, SMAN_NAME, RATIO).</summary>
    Public Function TeamSalesMan(ByVal strLocId As String, ByVal strLobId As String) As DataSet
        Try
            ' The LEFT JOIN keeps a field officer row even when its id has no hierarchy entry;
            ' SMAN_NAME is then NULL.
            Return Db.GetDataSet("FSO", "SELECT f.ACC_ID, f.SMAN_ID, m.MKTH_ANAL_NAME AS SMAN_NAME, f.RATIO FROM SndCustFSO f LEFT JOIN SndHoMkthAnalysis m ON m.MKTH_ANAL_ID = f.SMAN_ID WHERE f.LOC_ID = ? AND f.LOB_ID = ?", strLocId, strLobId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The cities of a state (CityName: MarketingHierarchyID, MarketingHierarchyName).</summary>
    Public Function GetCityFromCMSMaster(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strStateName As String) As DataSet
        Try
            ' The state is matched by its name, not its id, so the caller must pass the exact
            ' STATE_NAME shown in the state combo.
            Return Db.GetDataSet("CityName", "SELECT c.CITY_ID AS MarketingHierarchyID, c.CITY_NAME AS MarketingHierarchyName FROM SndHoCity c JOIN SndHoState s ON s.STATE_ID = c.STATE_ID WHERE s.STATE_NAME = ? ORDER BY c.CITY_NAME", strStateName)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The hierarchy tab: the product attributes (ProdAnalysis: PROD_ANAL_ID, PROD_ANAL_NAME,
    ''' MKTH_ANAL_ID) against which a territory is chosen from the territories (CustHierarchy).
    ''' </summary>
    Public Function GetCustHierarchy(ByVal strCompId As String, ByVal strLocId As String, ByVal strRegionAttribute As String, ByVal strProdAttribute As String) As DataSet
        Try
            Dim ds As New DataSet
            ' The constant '' gives every product attribute an empty MKTH_ANAL_ID column, ready to
            ' hold the territory chosen for it.
            Db.Fill(ds, "ProdAnalysis", "SELECT PROD_ANAL_ID, PROD_ANAL_NAME, '' AS MKTH_ANAL_ID FROM SndHoProdAnalysis WHERE PROD_ATTB_ID = ? ORDER BY PROD_ANAL_NAME", strProdAttribute)
            ' These territories are not limited to a team or location; only the attribute level
            ' filters them.
            Db.Fill(ds, "CustHierarchy", "SELECT MKTH_ANAL_ID, MKTH_ANAL_NAME FROM SndHoMkthAnalysis WHERE MKTH_ATTB_ID = ? ORDER BY MKTH_ANAL_NAME", strRegionAttribute)
            Return ds
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

#End Region

#Region "Find"

    ''' <summary>
    ''' The customers of location strSelLocId that match strCriteria (SQL the form builds on
    ''' SndAccounts' columns: ACC_CODE, ACC_NAME, CUST_TYPE_ID, SndAccounts.ACC_ID …) with their
    ''' details: CustMaster, CustType (addresses), CustLimit (terms of team strLobId),
    ''' BankAccounts, FSODetails, Details (legal), CustHierarchy and MTMargin.
    ''' </summary>
    Public Function OpenCustomerDetails(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strSelLocId As String, ByVal strCriteria As String, ByVal ds As DataSet) As DataSet
        ' When a DataSet is passed in, the tables are filled into it, so a caller can reuse the
        ' set it already binds.
        Try
            If ds Is Nothing Then ds = New DataSet
            ' Every customer query is limited to the company, the selected location and accounts
            ' of type 'D'.
            Dim strWhere As String = " SndAccounts.COM_ID = ? AND SndAccounts.LOC_ID = ? AND SndAccounts.ACC_TYPE = 'D'"
            ' Appending "" turns a Nothing criterion into an empty string, which adds no filter.
            Dim strCrit As String = Trim(strCriteria & "")
            If strCrit <> "" Then
                ' A criterion the form leaves ending in AND is closed with a true test, e.g.
                ' "ACC_NAME LIKE 'A%' AND" becomes "ACC_NAME LIKE 'A%' AND 1 = 1", so the SQL
                ' still parses.
                If strCrit.ToUpper().EndsWith("AND") Then strCrit = strCrit & " 1 = 1"
                strWhere = strWhere & " AND (" & strCrit & ")"
            End If
            ' The same account filter is reused as an IN subquery by every detail table below.
            ' Each of those fills must therefore pass strCompId and strSelLocId after its own
            ' parameters, in the order of the placeholders.
            Dim strAccIds As String = "(SELECT SndAccounts.ACC_ID FROM SndAccounts WHERE" & strWhere & ")"

            ' The master table uses strWhere directly, so its only parameters are the company and
            ' the location.
            Db.Fill(ds, "CustMaster", "SELECT SndAccounts.*, t.CUST_TYPE AS Cust_Type, st.TYPE_NAME, tx.STAXTYPE AS STaxType " & _
                    "FROM SndAccounts LEFT JOIN SndHoCustType t ON t.KEY_ID = SndAccounts.CUST_TYPE_ID " & _
                    "LEFT JOIN SndHoCustSubType st ON st.TYPE_ID = SndAccounts.CUST_SUBTYPE_ID " & _
                    "LEFT JOIN SndHoCustSTaxType tx ON tx.STAXTYPE_ID = SndAccounts.STAXTYPE_ID " & _
                    "WHERE" & strWhere & " ORDER BY SndAccounts.ACC_NAME", strCompId, strSelLocId)
            ' Both address rows (B and D) of each matching account come back in this one table;
            ' the state name is NULL when the state id is unknown.
            Db.Fill(ds, "CustType", "SELECT a.*, s.STATE_NAME FROM SndAccAddress a LEFT JOIN SndHoState s ON s.STATE_ID = a.STATE_ID WHERE a.ACC_ID IN " & strAccIds, strCompId, strSelLocId)
            ' Team and location come first for the two placeholders before the subquery, then the
            ' subquery's company and location. BANKNAME is always NULL here.
            Db.Fill(ds, "CustLimit", "SELECT l.*, tr.TRANSPORTER_NAME, NULL AS BANKNAME FROM SndCustLimit l LEFT JOIN SndTransporter tr ON tr.TRANSPORTER_ID = l.TRANSPORTER_ID " & _
                    "WHERE l.LOB_ID = ? AND l.LOC_ID = ? AND l.ACC_ID IN " & strAccIds, strLobId, strSelLocId, strCompId, strSelLocId)
            ' Ordered by account and SR_NO, so each customer's bank accounts come back in the
            ' order Save numbered them.
            Db.Fill(ds, "BankAccounts", "SELECT ACC_ID, BANK_NAME AS Bank_Name, BANK_BRANCH, BANK_ACCNO AS Bank_AccNo FROM SndAccBankDetails WHERE ACC_ID IN " & strAccIds & " ORDER BY ACC_ID, SR_NO", strCompId, strSelLocId)
            ' Field officers are filtered by team only; the location test comes from the account
            ' subquery.
            Db.Fill(ds, "FSODetails", "SELECT f.ACC_ID, f.SMAN_ID, m.MKTH_ANAL_NAME AS SMAN_NAME, f.RATIO FROM SndCustFSO f LEFT JOIN SndHoMkthAnalysis m ON m.MKTH_ANAL_ID = f.SMAN_ID " & _
                    "WHERE f.LOB_ID = ? AND f.ACC_ID IN " & strAccIds, strLobId, strCompId, strSelLocId)
            Db.Fill(ds, "Details", "SELECT p.PARTNER_NAME AS Partner_Name, p.PARTNER_TYPEID AS Partner_TypeId, t.PARTNER_TYPE AS Partner_Type, p.ADD1 AS Add1, p.ADD2 AS Add2, " & _
                    "p.TEL_NO1 AS Tel_No1, p.TEL_NO2 AS Tel_No2, p.EMAIL_ID AS Email_Id, p.PARTNER_ID AS Partner_ID FROM SndCustPartner p LEFT JOIN SndHoPartnerType t ON t.PARTNER_TYPEID = p.PARTNER_TYPEID " & _
                    "WHERE p.ACC_ID IN " & strAccIds & " ORDER BY p.PARTNER_ID", strCompId, strSelLocId)
            ' PROD_ANAL_NAME is filled with the attribute id itself, and the territory name is
            ' returned under the column "Territory Name".
            Db.Fill(ds, "CustHierarchy", "SELECT h.PROD_ANAL_ID, h.PROD_ANAL_ID AS PROD_ANAL_NAME, m.MKTH_ANAL_NAME AS [Territory Name], h.MKTH_ANAL_ID FROM SndCustHierarchy h " & _
                    "LEFT JOIN SndHoMkthAnalysis m ON m.MKTH_ANAL_ID = h.MKTH_ANAL_ID WHERE h.ACC_ID IN " & strAccIds, strCompId, strSelLocId)
            ' PROD_CODE and PROD_NAME both carry the product id.
            Db.Fill(ds, "MTMargin", "SELECT COM_ID, LOC_ID, PROD_ID, PROD_ID AS PROD_CODE, PROD_ID AS PROD_NAME, MT_MARGIN, STCK_MARGIN FROM SndCustMTMargin WHERE ACC_ID IN " & strAccIds, strCompId, strSelLocId)
            Return ds
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

#End Region

#Region "Save"

    ''' <summary>Saves a new customer with its addresses, terms and details; returns the message to show ("ERR…" on failure).</summary>
    Public Function InsertData(ByVal objCust As ObjCustomerDetails, ByVal dsBank As DataSet, ByVal dsFO As DataSet, ByVal strSystemIp As String, ByVal blnCityFromCMS As Boolean, _
                               ByVal dsDetails As DataSet, ByVal dsCustHierarchy As DataSet, ByVal dsMTDetails As DataSet) As String
        ' blnNew True makes Save create the account row and its id before writing the details.
        Return Save(True, objCust, dsBank, dsFO, strSystemIp, blnCityFromCMS, dsDetails, dsCustHierarchy, dsMTDetails)
    End Function

    ''' <summary>Saves the changes to an existing customer (objCust.txtacc_id); returns the message to show.</summary>
    Public Function UpdateData(ByVal objCust As ObjCustomerDetails, ByVal dsBank As DataSet, ByVal dsFO As DataSet, ByVal strSystemIp As String, ByVal blnCityFromCMS As Boolean, _
                               ByVal dsDetails As DataSet, ByVal dsCustHierarchy As DataSet, ByVal dsMTDetails As DataSet) As String
        ' blnNew False makes Save first check that objCust.txtacc_id exists, then rewrite it.
        Return Save(False, objCust, dsBank, dsFO, strSystemIp, blnCityFromCMS, dsDetails, dsCustHierarchy, dsMTDetails)
    End Function

    ''' <summary>A screen date text (dd/MM/yyyy …) as a Date, Nothing when blank.</summary>
    Private Function ToDate(ByVal strDate As String) As Object
        ' Blank or Nothing text gives Nothing, so an empty validity date can be passed on as no
        ' value.
        If Trim(strDate & "") = "" Then Return Nothing
        ' CDate parses with the current culture, and .Date drops any time part; text that is not a
        ' date throws, and Save turns that into an "ERR :" message.
        Return CDate(strDate).Date
    End Function

    ''' <summary>
    ''' Every step runs on one connection inside one transaction, and each detail table is replaced
    ''' by deleting the account's rows and inserting those on screen. The order matters: the account
    ''' row must exist and strAccId must be final before any detail row is written.
    ''' </summary>
    Private Function Save(ByVal blnNew As Boolean, ByVal objCust As ObjCustomerDetails, ByVal dsBank As DataSet, ByVal dsFO As DataSet, ByVal strSystemIp As String, ByVal blnCityFromCMS As Boolean, _
                          ByVal dsDetails As DataSet, ByVal dsCustHierarchy As DataSet, ByVal dsMTDetails As DataSet) As String
        Try
            ' For a new customer this is replaced below by the generated id.
            Dim strAccId As String = objCust.txtacc_id
            Dim strLoc As String = objCust.icmbloc_id
            ' The bill-to choice is stored in ACC_ADDR_ID as the letter of the address used: D
            ' (delivery) when the box is checked, else B (business).
            Dim strBillTo As String = IIf(objCust.chkBillToDestination, "D", "B")
            Using cn As SqliteConnection = Db.Open()
                Using tx As SqliteTransaction = cn.BeginTransaction()
                    If blnNew Then
                        ' Customer codes must be unique among customers of the same location; the
                        ' check runs before anything is written.
                        If CLng(Db.Scalar(cn, "SELECT COUNT(*) FROM SndAccounts WHERE LOC_ID = ? AND ACC_CODE = ? AND ACC_TYPE = 'D'", strLoc, objCust.TxtCustCode)) > 0 Then
                            ' Returning here leaves the method before any insert or update has
                            ' run.
                            Return "ERR : Customer Code " & objCust.TxtCustCode & " already exists."
                        End If
                        ' The new id number starts at the count of accounts at the location plus
                        ' one.
                        Dim lngNo As Long = CLng(Db.Scalar(cn, "SELECT COUNT(*) FROM SndAccounts WHERE LOC_ID = ?", strLoc)) + 1
                        Do
                            ' The id is the location followed by a five-digit number. For location
                            ' L01 with 12 accounts, the first try is "L0100013"; if that id is
                            ' taken, the loop tries "L0100014", and so on until a free one is
                            ' found.
                            strAccId = strLoc & Format(lngNo, "00000")
                            If CLng(Db.Scalar(cn, "SELECT COUNT(*) FROM SndAccounts WHERE ACC_ID = ?", strAccId)) = 0 Then Exit Do
                            lngNo += 1
                        Loop
                        ' Only the key, code, type, start date and creator are inserted here. The
                        ' shared UPDATE below then fills every other column, so new and existing
                        ' customers take one path from this point on.
                        Db.Execute(cn, "INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, ACC_CODE, ACC_TYPE, START_DATE, CREATED_BY, CREATED_DATE) VALUES (?, ?, ?, ?, 'D', ?, ?, ?)", _
                                   strAccId, objCust.CompanyCode, strLoc, objCust.TxtCustCode, objCust.DtpStartDate.Date, objCust.UserID, Now)
                    ElseIf CLng(Db.Scalar(cn, "SELECT COUNT(*) FROM SndAccounts WHERE ACC_ID = ?", strAccId)) = 0 Then
                        ' For an update, an unknown account id stops the save before anything is
                        ' written.
                        Return "ERR : Customer " & strAccId & " not found."
                    End If
                    ' The master row.
                    Db.Execute(cn, "UPDATE SndAccounts SET ACC_NAME = ?, CUST_TYPE_ID = ?, CUST_SUBTYPE_ID = ?, TAX_BASE = ?, ACC_ADDR_ID = ?, ACTIVE = ?, " & _
                               "LST = ?, LST_VALID_UPTO = ?, CST = ?, CST_VALID_UPTO = ?, DLN = ?, DLN_VALID_UPTO = ?, DLN1 = ?, DLN1_VALID_UPTO = ?, DLN2 = ?, DLN2_VALID_UPTO = ?, " & _
                               "PAN_NO = ?, CE_NO = ?, CE_DIVISION = ?, RANGE = ?, CHEQUE_DEPOSIT_PERIOD = ?, LEDGER_POSTING_PERIOD = ?, CASH_DISC = ?, TRADE_DISC = ?, " & _
                               "ISTAX_DISC = ?, SP_DISC = ?, STAXTYPE_ID = ?, TaxOnMaster = ?, TaxOnMRP = ?, TaxOnFree = ?, STCK_MARGIN = ?, MT_MARGIN = ?, " & _
                               "MODIFIED_BY = ?, MODIFIED_DATE = ?, SYSTEM_IP = ? WHERE ACC_ID = ?", _
                               objCust.txtacc_name, objCust.icmb3cust_type_id, objCust.icmbCustSubtypeid, objCust.icmbtax_base, strBillTo, objCust.ChkIsActive, _
                               objCust.txtlst, ToDate(objCust.DtpLstValidDate), objCust.txtCst, ToDate(objCust.DtpCstValidDate), objCust.txtdln, ToDate(objCust.DtpDln1validDate), objCust.txtdln1, ToDate(objCust.DtpDln2validDate), objCust.txtdln2, ToDate(objCust.DtpDln3validDate), _
                               objCust.txtpan_no, objCust.txtce_no, objCust.txtce_division, objCust.txtrange, objCust.txtDepositPeriod, objCust.txtClearancePeriod, objCust.CASH_DISC, objCust.TRADE_DISC, _
                               objCust.TAX_DISC, objCust.SP_DISC, objCust.icmbCust_STax, objCust.TaxOnMaster, objCust.TaxOnMRP, objCust.TaxOnFree, objCust.STCK_MARGIN, objCust.MT_MARGIN, _
                               objCust.UserID, Now, strSystemIp, strAccId)
                    ' The business and delivery addresses.
                    Db.Execute(cn, "DELETE FROM SndAccAddress WHERE ACC_ID = ?", strAccId)
                    ' The two addresses are rewritten in full after the delete, one row with
                    ' ACC_ADDR_ID "B" and one with "D".
                    Const SQL_ADDR As String = "INSERT INTO SndAccAddress (ACC_ID, ACC_ADDR_ID, COM_ID, PERSON, ADD1, ADD2, CITY, STATE_ID, PIN, TEL_NO, FAX_NO, EMAIL_ID, URL, GSTNO, GST_TYPE, DISTANCE) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
                    ' The city comes from the city combo when blnCityFromCMS is set, else from the
                    ' free-text box. The account row below uses the same choice.
                    Db.Execute(cn, SQL_ADDR, strAccId, "B", objCust.CompanyCode, objCust.txtbperson, objCust.txtbadd1, objCust.txtbadd2, IIf(blnCityFromCMS, objCust.cmbbcity, objCust.txtbcity), objCust.icmbbstate_id, objCust.txtbpin, _
                               objCust.txtbtel_no, objCust.txtbfax_no, objCust.txtbemail_id, objCust.txtburl, objCust.txtbGSTNo, objCust.CmbbGSTType, objCust.txtbDistance)
                    ' The delivery address takes its fields from the "d" set of controls, in the
                    ' same column order.
                    Db.Execute(cn, SQL_ADDR, strAccId, "D", objCust.CompanyCode, objCust.txtdperson, objCust.txtdadd1, objCust.txtdadd2, IIf(blnCityFromCMS, objCust.cmbdcity, objCust.txtdcity), objCust.icmbdstate_id, objCust.txtdpin, _
                               objCust.txtdtel_no, objCust.txtdfax_no, objCust.txtdemail_id, objCust.txtdurl, objCust.txtdGSTNo, objCust.CmbdGSTType, objCust.txtdDistance)
                    ' The account carries its business address's state and city too, as order entry reads them.
                    Db.Execute(cn, "UPDATE SndAccounts SET STATE_ID = ?, CITY = ? WHERE ACC_ID = ?", objCust.icmbbstate_id, IIf(blnCityFromCMS, objCust.cmbbcity, objCust.txtbcity), strAccId)
                    ' The terms for the team.
                    Db.Execute(cn, "DELETE FROM SndCustLimit WHERE ACC_ID = ? AND LOB_ID = ?", strAccId, objCust.icmbTeam)
                    ' Only the selected team's terms row is replaced; terms for other teams are
                    ' left alone. The text "NULL" in BANK_BOOK is stored as no value, and a blank
                    ' cheque/DD choice is stored as "N".
                    Db.Execute(cn, "INSERT INTO SndCustLimit (ACC_ID, LOB_ID, LOC_ID, COM_ID, CUST_CREDIT_LIMIT, CUST_CREDIT_DAYS, CUST_MIN_DESP_LIMIT, CUST_MAX_INV_LIMIT, OCTROI, " & _
                               "OVERDUE_INTEREST, TRANSPORTER_ID, BANK_ACC_ID, CUST_MKTH_ANAL_ID, CQ_DD, ISACTIVE) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", _
                               strAccId, objCust.icmbTeam, strLoc, objCust.CompanyCode, objCust.txtcust_credit_limit, objCust.txtcust_credit_days, objCust.txtcust_min_desp_limit, objCust.txtcust_max_desp_limit, objCust.txtOctroi, _
                               objCust.txtInterest, objCust.icmb3TransporterID, IIf(objCust.BANK_BOOK = "NULL", Nothing, objCust.BANK_BOOK), objCust.icmbcust_mkth_anal_id, IIf(objCust.cmbMandatory = "", "N", objCust.cmbMandatory), objCust.ChkIsActive)
                    ' Bank accounts.
                    Db.Execute(cn, "DELETE FROM SndAccBankDetails WHERE ACC_ID = ?", strAccId)
                    ' The delete above runs in every case, so when no bank table is passed the
                    ' customer is left with no bank accounts.
                    If dsBank IsNot Nothing AndAlso dsBank.Tables.Count > 0 Then
                        ' SR_NO counts only the rows that are kept, so numbering has no gaps.
                        Dim intSr As Integer = 0
                        For Each dr As DataRow In dsBank.Tables(0).Rows
                            ' Rows with a blank bank name or the placeholder "--" are skipped. For
                            ' the names "X", "--", "Y" the kept rows get SR_NO 1 and 2.
                            If Trim(dr("BankName") & "") = "" Or Trim(dr("BankName") & "") = "--" Then Continue For
                            intSr += 1
                            Db.Execute(cn, "INSERT INTO SndAccBankDetails (ACC_ID, SR_NO, COM_ID, BANK_NAME, BANK_BRANCH, BANK_ACCNO) VALUES (?, ?, ?, ?, ?, ?)", _
                                       strAccId, intSr, objCust.CompanyCode, dr("BankName") & "", dr("BranchName") & "", dr("AccountNo") & "")
                        Next
                    End If
                    ' Field officers.
                    If objCust.FieldOfficer AndAlso dsFO IsNot Nothing AndAlso dsFO.Tables.Count > 0 Then
                        ' Field officers are replaced only when the FieldOfficer flag is set and a
                        ' table is passed; otherwise the stored ones stay as they are. The
                        ' replacement covers only this team.
                        Db.Execute(cn, "DELETE FROM SndCustFSO WHERE ACC_ID = ? AND LOB_ID = ?", strAccId, objCust.icmbTeam)
                        For Each dr As DataRow In dsFO.Tables(0).Rows
                            ' Grid rows with no officer id are skipped, and each stored row keeps
                            ' its own ratio.
                            If Trim(dr("SMAN_ID") & "") = "" Then Continue For
                            Db.Execute(cn, "INSERT INTO SndCustFSO (ACC_ID, LOB_ID, LOC_ID, SMAN_ID, RATIO) VALUES (?, ?, ?, ?, ?)", strAccId, objCust.icmbTeam, strLoc, dr("SMAN_ID"), dr("Ratio"))
                        Next
                    End If
                    ' Legal partners.
                    If dsDetails IsNot Nothing AndAlso dsDetails.Tables("Details") IsNot Nothing Then
                        ' The partners are replaced whenever the "Details" table exists, even when
                        ' it is empty, which clears them.
                        Db.Execute(cn, "DELETE FROM SndCustPartner WHERE ACC_ID = ?", strAccId)
                        Dim intPartner As Integer = 0
                        For Each dr As DataRow In dsDetails.Tables("Details").Rows
                            ' Rows marked deleted in the grid are skipped; reading fields of a
                            ' deleted DataRow would throw.
                            If dr.RowState = DataRowState.Deleted Then Continue For
                            ' PARTNER_ID is renumbered from 1 in grid order on every save, so it
                            ' does not keep the ids that were loaded.
                            intPartner += 1
                            Db.Execute(cn, "INSERT INTO SndCustPartner (ACC_ID, PARTNER_ID, PARTNER_NAME, PARTNER_TYPEID, ADD1, ADD2, TEL_NO1, TEL_NO2, EMAIL_ID) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?)", _
                                       strAccId, intPartner, dr("Partner_Name"), dr("Partner_TypeId"), dr("Add1"), dr("Add2"), dr("Tel_No1"), dr("Tel_No2"), dr("Email_Id"))
                        Next
                    End If
                    ' Hierarchy: the territory chosen against each product attribute.
                    If dsCustHierarchy IsNot Nothing AndAlso dsCustHierarchy.Tables.Count > 0 AndAlso dsCustHierarchy.Tables(0).Rows.Count > 0 Then
                        ' The hierarchy is replaced only when the grid has rows; with an empty
                        ' grid the stored rows stay.
                        Db.Execute(cn, "DELETE FROM SndCustHierarchy WHERE ACC_ID = ?", strAccId)
                        For Each dr As DataRow In dsCustHierarchy.Tables(0).Rows
                            ' Attributes with no territory chosen are left out. The value in the
                            ' MKTH_ANAL_NAME column is what gets stored as MKTH_ANAL_ID.
                            If Trim(dr("MKTH_ANAL_NAME") & "") = "" Then Continue For
                            Db.Execute(cn, "INSERT INTO SndCustHierarchy (ACC_ID, LOC_ID, PROD_ANAL_ID, MKTH_ANAL_ID) VALUES (?, ?, ?, ?)", strAccId, strLoc, dr("PROD_ANAL_ID"), dr("MKTH_ANAL_NAME"))
                        Next
                    End If
                    ' MT margins per product.
                    If dsMTDetails IsNot Nothing AndAlso dsMTDetails.Tables("MTMargin") IsNot Nothing AndAlso dsMTDetails.Tables("MTMargin").Rows.Count > 0 Then
                        ' As with the hierarchy, margins are replaced only when the MTMargin table
                        ' has rows.
                        Db.Execute(cn, "DELETE FROM SndCustMTMargin WHERE ACC_ID = ?", strAccId)
                        For Each dr As DataRow In dsMTDetails.Tables("MTMargin").Rows
                            If dr.RowState = DataRowState.Deleted Then Continue For
                            ' A product whose two margins are both zero, blank or not numeric (Val
                            ' gives 0) is not stored.
                            If Val(dr("MT_MARGIN") & "") = 0 And Val(dr("STCK_MARGIN") & "") = 0 Then Continue For
                            Db.Execute(cn, "INSERT INTO SndCustMTMargin (ACC_ID, COM_ID, LOC_ID, PROD_ID, MT_MARGIN, STCK_MARGIN) VALUES (?, ?, ?, ?, ?, ?)", _
                                       strAccId, objCust.CompanyCode, strLoc, dr("PROD_ID"), Val(dr("MT_MARGIN") & ""), Val(dr("STCK_MARGIN") & ""))
                        Next
                    End If
                    ' Commit ends the transaction begun on cn; the early Returns above leave the
                    ' Using blocks without reaching it.
                    tx.Commit()
                End Using
            End Using
            ' A new customer's message includes the generated id, so the user sees the ACC_ID that
            ' was assigned.
            If blnNew Then
                Return "Customer " & objCust.txtacc_name & " Saved With Customer ID " & strAccId
            End If
            ' The update message names the customer but not the id.
            Return "Customer " & objCust.txtacc_name & " Updated Successfully"
        Catch ex As Exception
            ' Unlike the read methods, Save does not throw; any error, including a date that will
            ' not parse, comes back as text beginning "ERR :" for the form to show.
            Return "ERR : " & ex.Message
        End Try
    End Function

#End Region

End Class
