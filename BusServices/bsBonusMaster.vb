Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

''' <summary>
''' The scheme master: SndHoScheme (one row a scheme) and its slabs SndHoSchemeSlab, with the lists
''' the scheme forms pick from (scheme types from SndHoReason SOURCE_ID 'S', products, locations,
''' customer types, customers and doctors). The forms send their rows as DataSets of SQL-literal
''' text ('…' quoted, NULL for none, dates MM/dd/yyyy); the values are read back out of that text
''' and saved as parameters.
''' </summary>
Partial Public Class bsBonusMaster

    ''' <summary>The scheme columns the forms list and show (table BonusInfo); a few are named in the case the multiple scheme
    ''' master's grid looks them up in (Mono's grid finds its columns by exact name).</summary>
    Private Const CONST_SCHEME_COLUMNS As String = "SndHoScheme.SCHEME_NO, IFNULL(SndHoScheme.SCHEME_TYPE, '') AS SCHEME_TYPE, " & _
        "IFNULL(R.REASON_NAME, '') AS SCHEME_NAME, IFNULL(SndHoScheme.SCHEME_DESC, '') AS SCHEME_DESC, SndHoScheme.FROM_DT, SndHoScheme.UPTO_DT, " & _
        "SndHoScheme.TO_DT, IFNULL(SndHoScheme.PROD_ID, '') AS PROD_ID, IFNULL(P.PROD_CODE, '') AS PROD_CODE, IFNULL(P.PROD_NAME, '') AS PROD_NAME, " & _
        "SndHoScheme.FREE_PROD_ID, FP.PROD_CODE AS FREE_PROD_CODE, FP.PROD_NAME AS FREE_PROD_NAME, IFNULL(SndHoScheme.SCHEME_MULTIPLE, 'N') AS SCHEME_MULTIPLE, " & _
        "IFNULL(SndHoScheme.SCHEME_BASE_DT, 'D') AS SCHEME_BASE_DT, IFNULL(SndHoScheme.ISACTIVE, 'Y') AS IsActive, " & _
        "IFNULL(SndHoScheme.IS_EXCLUSIVE, 'N') AS IS_Exclusive, IFNULL(SndHoScheme.ISORDERBASED, 'N') AS IsOrderBased, " & _
        "IFNULL(SndHoScheme.UED_DISC, 'N') AS UED_DISC, SndHoScheme.DEACTIVATEDFROM AS DeactivatedFrom, SndHoScheme.DEACTIVATEDON, SndHoScheme.LOC_ID, L.LOC_NAME, " & _
        "SndHoScheme.CUST_TYPE_ID, CT.CUST_TYPE, SndHoScheme.TAX_BASE, SndHoScheme.ACC_ID, A.ACC_CODE, A.ACC_NAME, SndHoScheme.INST_ID AS inst_id, " & _
        "I.ACC_NAME AS Inst_name, IFNULL(SndHoScheme.INV_VALUE, 0) AS INV_VALUE, IFNULL(SndHoScheme.IS_MULTI, 'N') AS IS_MULTI "

    ''' <summary>SndHoScheme (under its own name, which the forms' filters use) with the names it points to.</summary>
    Private Const CONST_SCHEME_FROM As String = " FROM SndHoScheme LEFT JOIN SndHoReason R ON R.REASON_ID = SndHoScheme.SCHEME_TYPE " & _
        "LEFT JOIN SndHoProduct P ON P.PROD_ID = SndHoScheme.PROD_ID LEFT JOIN SndHoProduct FP ON FP.PROD_ID = SndHoScheme.FREE_PROD_ID " & _
        "LEFT JOIN SndHoLocation L ON L.LOC_ID = SndHoScheme.LOC_ID LEFT JOIN SndHoCustType CT ON CT.KEY_ID = SndHoScheme.CUST_TYPE_ID " & _
        "LEFT JOIN SndAccounts A ON A.ACC_ID = SndHoScheme.ACC_ID LEFT JOIN SndInstitution I ON I.ACC_ID = SndHoScheme.INST_ID "

    ''' <summary>Scheme types without a product, whose value slabs may not overlap in one scope.</summary>
    Private Shared ReadOnly CONST_VALUE_TYPES() As String = {"S000006", "S000007"}

#Region "Lists"

    ''' <summary>Table ExsistInfo (REASON_ID, REASON_NAME): the scheme types; then SNDHOSCHEMESLAB, the empty slab table the multiple scheme grid edits.</summary>
    Public Function OpenState() As DataSet
        Try
            Dim ds As DataSet = Db.GetDataSet("ExsistInfo", "SELECT REASON_ID, REASON_NAME FROM SndHoReason WHERE SOURCE_ID = 'S' ORDER BY REASON_ID")
            Dim dt As DataTable = ds.Tables.Add("SNDHOSCHEMESLAB")
            dt.Columns.Add("REASON_ID", GetType(String))
            dt.Columns.Add("PROD_ID", GetType(String))
            For Each strCol As String In New String() {"FROM_SLAB", "UPTO_SLAB", "BASE_VALUE", "FREE_VALUE"}
                dt.Columns.Add(strCol, GetType(Double)).DefaultValue = 0.0
            Next
            dt.Columns.Add("IS_EXCLUSIVE", GetType(Boolean)).DefaultValue = False
            Return ds
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Table ProdInfo (PROD_ID, PROD_CODE, PROD_NAME) of the active products of the team (all teams when blank) whose batch flag is like strBatchItem.</summary>
    Public Function OpenProduct(ByVal strLobId As String, ByVal strBatchItem As String) As DataSet
        Try
            Return Db.GetDataSet("ProdInfo", "SELECT PROD_ID, IFNULL(PROD_CODE, '') AS PROD_CODE, IFNULL(PROD_NAME, '') AS PROD_NAME FROM SndHoProduct " & _
                "WHERE IFNULL(ISACTIVE, 'Y') = 'Y' AND (? = '' OR IFNULL(LOB_ID, '') = ?) AND IFNULL(BATCH_ITEM, 'Y') LIKE ? ORDER BY PROD_NAME", _
                Trim(If(strLobId, "")), Trim(If(strLobId, "")), If(strBatchItem = "", "%", strBatchItem))
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Table Locations (LOC_ID, LOC_NAME): every location of the company at the head office (HDOF), else the login location only.</summary>
    Public Function FillLocations(ByVal strLocId As String, ByVal strCompId As String, ByVal strLoc As String) As DataSet
        Try
            Dim strSql As String = "SELECT LOC_ID, LOC_NAME FROM SndHoLocation WHERE (COM_ID = ? OR LOC_ID IN (SELECT LOC_ID FROM SndHoLocCompany WHERE COM_ID = ?)) AND LOC_ID LIKE ?"
            If UCase(Trim(strLocId)) <> "HDOF" Then
                Return Db.GetDataSet("Locations", strSql & " AND LOC_ID = ? ORDER BY LOC_NAME", strCompId, strCompId, If(strLoc = "", "%", strLoc), Trim(strLocId))
            End If
            Return Db.GetDataSet("Locations", strSql & " ORDER BY LOC_NAME", strCompId, strCompId, If(strLoc = "", "%", strLoc))
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Table CustTypes (KEY_ID, CUST_TYPE) of the company.</summary>
    Public Function ListCustTypes(ByVal strCompId As String, ByVal strLobId As String) As DataSet
        Try
            Return Db.GetDataSet("CustTypes", "SELECT KEY_ID, CUST_TYPE FROM SndHoCustType WHERE IFNULL(COM_ID, ?) = ? ORDER BY KEY_ID", strCompId, strCompId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Table Customers (ACC_NAME, ACC_CODE, ACC_ID, MKTH_ANAL_NAME): the active customers of a location, customer type and tax base.</summary>
    Public Function FillCustomers(ByVal strLobId As String, ByVal strCompId As String, ByVal strLocId As String, ByVal strCustTypeId As String, ByVal strTaxBase As String) As DataSet
        Try
            Return Db.GetDataSet("Customers", "SELECT A.ACC_NAME, IFNULL(A.ACC_CODE, '') AS ACC_CODE, A.ACC_ID, " & _
                "IFNULL((SELECT M.MKTH_ANAL_NAME FROM SndCustHierarchy H JOIN SndHoMkthAnalysis M ON M.MKTH_ANAL_ID = H.MKTH_ANAL_ID WHERE H.ACC_ID = A.ACC_ID LIMIT 1), '') AS MKTH_ANAL_NAME " & _
                "FROM SndAccounts A WHERE A.ACC_TYPE = 'D' AND IFNULL(A.ACTIVE, 'Y') = 'Y' AND A.COM_ID = ? AND A.LOC_ID = ? AND A.CUST_TYPE_ID = ? AND A.TAX_BASE = ? ORDER BY A.ACC_NAME", _
                strCompId, strLocId, strCustTypeId, strTaxBase)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Table Customers (LOC_ID, ACC_ID, ACC_CODE, ACC_NAME, CUST_TYPE_ID, TAX_BASE) of every active customer of the company.</summary>
    Public Function FillAllCustomers(ByVal strLobId As String, ByVal strCompId As String) As DataSet
        Try
            Return Db.GetDataSet("Customers", "SELECT IFNULL(LOC_ID, '') AS LOC_ID, ACC_ID, IFNULL(ACC_CODE, '') AS ACC_CODE, IFNULL(ACC_NAME, '') AS ACC_NAME, " & _
                "IFNULL(CAST(CUST_TYPE_ID AS TEXT), '') AS CUST_TYPE_ID, IFNULL(TAX_BASE, '') AS TAX_BASE FROM SndAccounts " & _
                "WHERE ACC_TYPE = 'D' AND IFNULL(ACTIVE, 'Y') = 'Y' AND COM_ID = ? ORDER BY LOC_ID, ACC_NAME", strCompId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Table DoctorInfo (ACC_ID, ACC_CODE, ACC_NAME) of the active doctors of a location.</summary>
    Public Function GetDoctors(ByVal strLocId As String, ByVal strCompId As String) As DataSet
        Try
            Return Db.GetDataSet("DoctorInfo", "SELECT ACC_ID, IFNULL(ACC_CODE, '') AS ACC_CODE, IFNULL(ACC_NAME, '') AS ACC_NAME FROM SndInstitution " & _
                "WHERE COM_ID = ? AND LOC_ID = ? AND IFNULL(STATUS, 'Y') = 'Y' ORDER BY ACC_NAME", strCompId, Trim(strLocId))
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Table DoctorInfo of the active doctors of a location who belong to the customer (their CUST_ID, or listed in SndInstitutionCustomer).</summary>
    Public Function GetCustomerDoctors(ByVal strLocId As String, ByVal strCompId As String, ByVal strCustId As String) As DataSet
        Try
            Return Db.GetDataSet("DoctorInfo", "SELECT ACC_ID, IFNULL(ACC_CODE, '') AS ACC_CODE, IFNULL(ACC_NAME, '') AS ACC_NAME FROM SndInstitution " & _
                "WHERE COM_ID = ? AND LOC_ID = ? AND IFNULL(STATUS, 'Y') = 'Y' AND (CUST_ID = ? OR ACC_ID IN (SELECT ACC_ID FROM SndInstitutionCustomer WHERE CUST_ID = ?)) ORDER BY ACC_NAME", _
                strCompId, Trim(strLocId), strCustId, strCustId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

#End Region

#Region "Find"

    ''' <summary>
    ''' The schemes of the company and team (strLobId may be "%") that the form's filter on
    ''' SndHoScheme selects ("" for all): tables Count (Count), BonusInfo (the schemes), SchemeTypes
    ''' and BonusDetailInfo (their slabs; SCHEME_TYPE and REASON_ID the slab's own type or the
    ''' scheme's, PROD_ID the slab's free product, IS_EXCLUSIVE a Boolean).
    ''' </summary>
    Public Function OpenBonus(ByVal strCompId As String, ByVal strLobId As String, ByVal strWhere As String) As DataSet
        Try
            Dim strCond As String = " WHERE SndHoScheme.COM_ID = ? AND IFNULL(SndHoScheme.LOB_ID, '') LIKE ?"
            If Trim(strWhere) <> "" Then strCond &= " AND (" & SqlDates(strWhere) & ")"
            Dim strLob As String = If(Trim(strLobId) = "", "%", Trim(strLobId))
            Dim ds As DataSet = Db.GetDataSet("Count", "SELECT COUNT(*) AS Count" & CONST_SCHEME_FROM & strCond, strCompId, strLob)
            Db.Fill(ds, "BonusInfo", "SELECT " & CONST_SCHEME_COLUMNS & CONST_SCHEME_FROM & strCond & " ORDER BY SndHoScheme.SCHEME_NO", strCompId, strLob)
            Db.Fill(ds, "SchemeTypes", "SELECT REASON_ID, REASON_NAME FROM SndHoReason WHERE SOURCE_ID = 'S' ORDER BY REASON_ID")
            Db.Fill(ds, "BonusDetailInfo", "SELECT SL.SCHEME_NO, SL.SLAB_NO, SL.FROM_SLAB, SL.UPTO_SLAB, IFNULL(SL.BASE_VALUE, 0) AS BASE_VALUE, " & _
                "IFNULL(SL.FREE_VALUE, 0) AS FREE_VALUE, IFNULL(SL.DISC_RATE, 0) AS DISC_RATE, IFNULL(SL.DISC_PRICE, 0) AS DISC_PRICE, " & _
                "IFNULL(SL.SCHEME_TYPE, H.SCHEME_TYPE) AS SCHEME_TYPE, IFNULL(SL.SCHEME_TYPE, H.SCHEME_TYPE) AS REASON_ID, SL.FREE_PROD_ID AS PROD_ID, " & _
                "IFNULL(SL.FREE_PROD_ID, '') AS multifreeprodid, IFNULL(SL.IS_EXCLUSIVE, 'N') AS multiisexclusive " & _
                "FROM SndHoSchemeSlab SL JOIN SndHoScheme H ON H.SCHEME_NO = SL.SCHEME_NO " & _
                "WHERE SL.SCHEME_NO IN (SELECT SndHoScheme.SCHEME_NO" & CONST_SCHEME_FROM & strCond & ") ORDER BY SL.SCHEME_NO, SL.SLAB_NO", strCompId, strLob)
            Dim dt As DataTable = ds.Tables("BonusDetailInfo")
            dt.Columns.Add("IS_EXCLUSIVE", GetType(Boolean))
            For Each dr As DataRow In dt.Rows
                dr("IS_EXCLUSIVE") = (dr("multiisexclusive").ToString() = "Y")
            Next
            dt.AcceptChanges()
            Return ds
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The form's date literals 'MM/dd/yyyy' as the stored text 'yyyy-MM-dd 00:00:00', so that they compare with the DATETIME columns.</summary>
    Private Shared Function SqlDates(ByVal strSql As String) As String
        Return Regex.Replace(strSql, "'(\d{1,2})/(\d{1,2})/(\d{4})'", _
            Function(m As Match) "'" & m.Groups(3).Value & "-" & m.Groups(1).Value.PadLeft(2, "0"c) & "-" & m.Groups(2).Value.PadLeft(2, "0"c) & " 00:00:00'")
    End Function

    ''' <summary>
    ''' Table Scheme (SCHEME_NO …) of the active schemes of the type whose period overlaps the given
    ''' one, for the same product, location, customer, customer type and tax base ("" for none) and,
    ''' for an order-based scheme, the same doctor.
    ''' </summary>
    Public Function IsSchemeExists(ByVal strSchemeType As String, ByVal dtmFrom As Date, ByVal strProdId As String, ByVal strLocId As String, ByVal strAccId As String, ByVal strCustTypeId As String, ByVal strTaxBase As String, ByVal dtmUpto As Date, ByVal blnOrderBased As Boolean, ByVal strInstId As String) As DataSet
        Try
            Dim strSql As String = "SELECT SCHEME_NO, SCHEME_TYPE, FROM_DT, UPTO_DT FROM SndHoScheme WHERE IFNULL(ISACTIVE, 'Y') = 'Y' AND SCHEME_TYPE = ? " & _
                "AND FROM_DT <= ? AND UPTO_DT >= ? AND IFNULL(PROD_ID, '') = ? AND " & ScopeSql() & " AND IFNULL(INST_ID, '') = ? ORDER BY SCHEME_NO"
            Return Db.GetDataSet("Scheme", strSql, strSchemeType, dtmUpto.Date, dtmFrom.Date, Trim(If(strProdId, "")), _
                Trim(If(strLocId, "")), Trim(If(strAccId, "")), Trim(If(strCustTypeId, "")), Trim(If(strTaxBase, "")), _
                If(blnOrderBased, Trim(If(strInstId, "")), ""))
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Table Scheme of the active value schemes (types without a product: S000006, S000007) in the
    ''' same scope whose period overlaps, when the new scheme is such a scheme; empty otherwise.
    ''' </summary>
    Public Function ValidateForValueDiscountScheme(ByVal strSchemeType As String, ByVal strLocId As String, ByVal strAccId As String, ByVal strCustTypeId As String, ByVal strTaxBase As String, ByVal dtmFrom As Date, ByVal dtmUpto As Date) As DataSet
        Try
            Dim strSql As String = "SELECT SCHEME_NO, SCHEME_TYPE, FROM_DT, UPTO_DT FROM SndHoScheme WHERE IFNULL(ISACTIVE, 'Y') = 'Y' AND SCHEME_TYPE IN ('S000006', 'S000007') " & _
                "AND FROM_DT <= ? AND UPTO_DT >= ? AND " & ScopeSql() & " AND ? = 1 ORDER BY SCHEME_NO"
            Return Db.GetDataSet("Scheme", strSql, dtmUpto.Date, dtmFrom.Date, Trim(If(strLocId, "")), Trim(If(strAccId, "")), _
                Trim(If(strCustTypeId, "")), Trim(If(strTaxBase, "")), If(Array.IndexOf(CONST_VALUE_TYPES, Trim(If(strSchemeType, ""))) >= 0, 1, 0))
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Table Scheme of the active schemes of any type on the product in the same scope whose period
    ''' overlaps ('MM/dd/yyyy' quoted dates, as the multiple scheme master sends them).
    ''' </summary>
    Public Function CheckSchemeExists(ByVal strFromDate As String, ByVal strProdId As String, ByVal strLocId As String, ByVal strAccId As String, ByVal strCustTypeId As String, ByVal strTaxBase As String, ByVal strUptoDate As String) As DataSet
        Try
            Dim strSql As String = "SELECT SCHEME_NO, SCHEME_TYPE, FROM_DT, UPTO_DT FROM SndHoScheme WHERE IFNULL(ISACTIVE, 'Y') = 'Y' " & _
                "AND FROM_DT <= ? AND UPTO_DT >= ? AND IFNULL(PROD_ID, '') = ? AND " & ScopeSql() & " ORDER BY SCHEME_NO"
            Return Db.GetDataSet("Scheme", strSql, LitDate(strUptoDate), LitDate(strFromDate), Trim(If(strProdId, "")), _
                Trim(If(strLocId, "")), Trim(If(strAccId, "")), Trim(If(strCustTypeId, "")), Trim(If(strTaxBase, "")))
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Location, customer, customer type and tax base of a scheme equal to four values ("" for none).</summary>
    Private Shared Function ScopeSql() As String
        Return "IFNULL(LOC_ID, '') = ? AND IFNULL(ACC_ID, '') = ? AND IFNULL(CUST_TYPE_ID, '') = ? AND IFNULL(TAX_BASE, '') = ?"
    End Function

#End Region

#Region "Save"

    ''' <summary>Saves one scheme (table Scheme, one row) with its slabs (table SchemeSlab); returns the message the form shows.</summary>
    Public Function InsertData(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strUserId As String, ByVal dtmLoginDate As Date, ByVal strSystemIp As String, ByVal dsInsert As DataSet, ByVal strSystemName As String) As String
        Try
            Dim strSchemeNo As String
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    strSchemeNo = InsertScheme(cn, dsInsert.Tables("Scheme").Rows(0), strCompId, strLocId, strLobId, strUserId, dtmLoginDate, strSystemIp, strSystemName, "N")
                    Dim intSlab As Integer = 0
                    For Each dr As DataRow In dsInsert.Tables("SchemeSlab").Rows
                        intSlab += 1
                        InsertSlab(cn, strSchemeNo, intSlab, dr)
                    Next
                    tx.Commit()
                End Using
            End Using
            Return "Scheme saved with Scheme No: " & strSchemeNo
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Saves one scheme a row of table Scheme (the scheme entry: each row a product with its one slab and its scope); returns the message the form shows.</summary>
    Public Function InsertMultipleSchemes(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strUserId As String, ByVal dtmLoginDate As Date, ByVal strSystemIp As String, ByVal dsInsert As DataSet, ByVal strSystemName As String) As String
        Try
            Dim lstNos As New List(Of String)
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    For Each dr As DataRow In dsInsert.Tables("Scheme").Rows
                        Dim strSchemeNo As String = InsertScheme(cn, dr, strCompId, strLocId, strLobId, strUserId, dtmLoginDate, strSystemIp, strSystemName, "N")
                        InsertSlab(cn, strSchemeNo, 1, dr)
                        lstNos.Add(strSchemeNo)
                    Next
                    tx.Commit()
                End Using
            End Using
            If lstNos.Count = 0 Then Return "ERR: No scheme to save."
            If lstNos.Count = 1 Then Return "Scheme saved with Scheme No: " & lstNos(0)
            Return lstNos.Count & " Schemes saved: Scheme No " & lstNos(0) & " to " & lstNos(lstNos.Count - 1)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Saves a multiple scheme: the scheme (table Scheme, one row, no type) and its slabs (table SchemeSlab), each with its own type, free product and exclusive flag.</summary>
    Public Function InsertQuickInvSchemes(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strUserId As String, ByVal dtmLoginDate As Date, ByVal strSystemIp As String, ByVal dsInsert As DataSet, ByVal strSystemName As String) As String
        Try
            If dsInsert.Tables("SchemeSlab").Rows.Count = 0 Then Return "ERR: Enter the slab details."
            Dim strSchemeNo As String
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    strSchemeNo = InsertScheme(cn, dsInsert.Tables("Scheme").Rows(0), strCompId, strLocId, strLobId, strUserId, dtmLoginDate, strSystemIp, strSystemName, "Y")
                    Dim intSlab As Integer = 0
                    For Each dr As DataRow In dsInsert.Tables("SchemeSlab").Rows
                        intSlab += 1
                        InsertSlab(cn, strSchemeNo, intSlab, dr)
                    Next
                    tx.Commit()
                End Using
            End Using
            Return "Scheme saved with Scheme No: " & strSchemeNo
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Deactivates the schemes of table Scheme (SCHEME_NO, DEACTIVATEDFROM, DEACTIVATEDON).</summary>
    Public Function UpdateData(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strUserId As String, ByVal dtmLoginDate As Date, ByVal strSystemIp As String, ByVal dsUpdate As DataSet) As String
        Try
            Dim intRows As Integer = 0
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    For Each dr As DataRow In dsUpdate.Tables("Scheme").Rows
                        intRows += Db.Execute(cn, "UPDATE SndHoScheme SET ISACTIVE = 'N', DEACTIVATEDFROM = ?, DEACTIVATEDON = ?, USER_ID = ?, LOG_DATE = ?, SYSTEM_IP = ? WHERE SCHEME_NO = ?", _
                            LitDate(dr("DEACTIVATEDFROM")), LitDate(dr("DEACTIVATEDON")), strUserId, Now, strSystemIp, Lit(dr("SCHEME_NO")))
                    Next
                    tx.Commit()
                End Using
            End Using
            If intRows = 0 Then Return "ERR: Scheme not found."
            Return IIf(intRows = 1, "Scheme deactivated.", intRows & " Schemes deactivated.").ToString()
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Moves the end date of the scheme of table Scheme (SCHEME_NO, UPTO_DT).</summary>
    Public Function UpdateScheme(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strUserId As String, ByVal dtmLoginDate As Date, ByVal strSystemIp As String, ByVal dsUpdate As DataSet) As String
        Try
            Dim dr As DataRow = dsUpdate.Tables("Scheme").Rows(0)
            Dim objUpto As Object = LitDate(dr("UPTO_DT"))
            If CInt(Db.Execute("UPDATE SndHoScheme SET UPTO_DT = ?, TO_DT = ?, USER_ID = ?, LOG_DATE = ?, SYSTEM_IP = ? WHERE SCHEME_NO = ?", _
                objUpto, objUpto, strUserId, Now, strSystemIp, Lit(dr("SCHEME_NO")))) = 0 Then Return "ERR: Scheme not found."
            Return "Scheme updated."
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Inserts a scheme from a row of literal text and returns its new number (SC000001, SC000002 …).</summary>
    Private Function InsertScheme(ByVal cn As SqliteConnection, ByVal dr As DataRow, ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strUserId As String, ByVal dtmLoginDate As Date, ByVal strSystemIp As String, ByVal strSystemName As String, ByVal strMulti As String) As String
        Dim objLast As Object = Db.Scalar(cn, "SELECT MAX(CAST(SUBSTR(SCHEME_NO, 3) AS INTEGER)) FROM SndHoScheme WHERE SCHEME_NO LIKE 'SC%'")
        Dim strSchemeNo As String = "SC" & Format(If(IsDBNull(objLast) OrElse objLast Is Nothing, 0, CLng(objLast)) + 1, "000000")
        Dim objUpto As Object = LitDate(Col(dr, "UPTO_DT"))
        Dim objTo As Object = LitDate(Col(dr, "TO_DT"))
        If IsDBNull(objTo) Then objTo = objUpto
        Db.Execute(cn, "INSERT INTO SndHoScheme (SCHEME_NO, COM_ID, LOB_ID, SCHEME_TYPE, SCHEME_DESC, FROM_DT, UPTO_DT, TO_DT, PROD_ID, FREE_PROD_ID, " & _
            "SCHEME_MULTIPLE, SCHEME_BASE_DT, ISACTIVE, DEACTIVATEDFROM, DEACTIVATEDON, LOC_ID, CUST_TYPE_ID, TAX_BASE, ACC_ID, IS_EXCLUSIVE, " & _
            "ISORDERBASED, INST_ID, INV_VALUE, UED_DISC, IS_MULTI, CREATED_LOC, USER_ID, LOG_DATE, SYSTEM_IP, SYSTEM_NAME) " & _
            "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", _
            strSchemeNo, strCompId, strLobId, Lit(Col(dr, "SCHEME_TYPE")), Lit(Col(dr, "SCHEME_DISC")), LitDate(Col(dr, "FROM_DT")), objUpto, objTo, _
            Lit(Col(dr, "PROD_ID")), Lit(Col(dr, "FREE_PROD_ID")), Flag(Col(dr, "SCHEME_MULTIPLE"), "N"), Flag(Col(dr, "SCHEME_BASE_DT"), "D"), _
            Flag(Col(dr, "ISACTIVE"), "Y"), LitDate(Col(dr, "DEACTIVATEDFROM")), LitDate(Col(dr, "DEACTIVATEDON")), Lit(Col(dr, "LOC_ID")), _
            Lit(Col(dr, "CUST_TYPE_ID")), Lit(Col(dr, "TAX_BASE")), Lit(Col(dr, "ACC_ID")), Flag(Col(dr, "IS_EXCLUSIVE"), "N"), _
            Flag(Col(dr, "ISORDERBASED"), "N"), Lit(Col(dr, "INST_ID")), Num(Col(dr, "INV_VALUE")), Flag(Col(dr, "UED_DISC"), "N"), strMulti, _
            strLocId, strUserId, Now, strSystemIp, strSystemName)
        Return strSchemeNo
    End Function

    ''' <summary>Inserts a slab of the scheme from a row of literal text (the slab's own type, free product and exclusive flag where the row has them).</summary>
    Private Sub InsertSlab(ByVal cn As SqliteConnection, ByVal strSchemeNo As String, ByVal intSlab As Integer, ByVal dr As DataRow)
        Db.Execute(cn, "INSERT INTO SndHoSchemeSlab (SCHEME_NO, SLAB_NO, FROM_SLAB, UPTO_SLAB, BASE_VALUE, FREE_VALUE, DISC_RATE, DISC_RATE_BASE, DISC_PRICE, " & _
            "PACK_MULTIPLE, SCHEME_TYPE, FREE_PROD_ID, IS_EXCLUSIVE) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", _
            strSchemeNo, intSlab, Num(Col(dr, "FROM_SLAB")), Num(Col(dr, "UPTO_SLAB")), Num(Col(dr, "BASE_VALUE")), Num(Col(dr, "FREE_VALUE")), _
            Num(Col(dr, "DISC_RATE")), Lit(Col(dr, "DISC_RATE_BASE")), Num(Col(dr, "DISC_PRICE")), Lit(Col(dr, "PACK_MULTIPLE")), _
            Lit(Col(dr, "SCHEME_TYPE")), Lit(Col(dr, "FREE_PROD_ID")), Flag(Col(dr, "IS_EXCLUSIVE"), "N"))
    End Sub

#End Region

#Region "Literal text"

    ''' <summary>The row's value of the column, DBNull where the table has no such column.</summary>
    Private Shared Function Col(ByVal dr As DataRow, ByVal strCol As String) As Object
        If dr.Table.Columns.Contains(strCol) Then Return dr(strCol)
        Return DBNull.Value
    End Function

    ''' <summary>The value a literal stands for: 'O''Neil' gives O'Neil; NULL, 'NULL' and blanks give DBNull.</summary>
    Private Shared Function Lit(ByVal objValue As Object) As Object
        If objValue Is Nothing OrElse IsDBNull(objValue) Then Return DBNull.Value
        If Not TypeOf objValue Is String Then Return objValue
        Dim strValue As String = Trim(CStr(objValue))
        If strValue.Length >= 2 AndAlso strValue.StartsWith("'") AndAlso strValue.EndsWith("'") Then
            strValue = strValue.Substring(1, strValue.Length - 2).Replace("''", "'")
        End If
        If strValue = "" OrElse UCase(strValue) = "NULL" Then Return DBNull.Value
        Return strValue
    End Function

    ''' <summary>A date literal (MM/dd/yyyy, quoted or not) as a Date; DBNull when blank.</summary>
    Private Shared Function LitDate(ByVal objValue As Object) As Object
        Dim objText As Object = Lit(objValue)
        If IsDBNull(objText) OrElse TypeOf objText Is Date Then Return objText
        Dim dtmValue As Date
        If Date.TryParseExact(CStr(objText), New String() {"MM/dd/yyyy", "M/d/yyyy", "MM/dd/yyyy HH:mm:ss", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss"}, CultureInfo.InvariantCulture, DateTimeStyles.None, dtmValue) Then Return dtmValue
        Return CDate(objText)
    End Function

    ''' <summary>A number literal as a Double (0 when blank).</summary>
    Private Shared Function Num(ByVal objValue As Object) As Double
        Dim objText As Object = Lit(objValue)
        If IsDBNull(objText) Then Return 0
        Return Val(objText.ToString())
    End Function

    ''' <summary>A one-letter flag, the default when blank.</summary>
    Private Shared Function Flag(ByVal objValue As Object, ByVal strDefault As String) As String
        Dim objText As Object = Lit(objValue)
        If IsDBNull(objText) Then Return strDefault
        Return UCase(CStr(objText))
    End Function

#End Region

End Class
