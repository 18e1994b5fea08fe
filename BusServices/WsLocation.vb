' Reads and writes a location and the rows that hang off it, all keyed by the location code.
' OpenLocations_List and OpenLocations only read. InsertData and UpdateData each open one
' connection and one transaction, check whether the code exists, make sure the SndHoLocation row
' has an account id, and then pass that connection to SaveLocation. SaveLocation rewrites each
' dependent table by deleting its rows and inserting them again. Txt, FormDate and FirstCompany
' turn the form's text-column DataSets into values; a missing column or DBNull reads as "". A save
' that returns or throws before Commit leaves the database unchanged.
Imports System.Globalization
Imports Mono.Data.Sqlite

Namespace WsLocation

    ''' <summary>
    ''' The location master: SndHoLocation with its companies (SndHoLocCompany), business and godown
    ''' addresses (SndHoLocAddress, under the location's account id LOC_ACC_ID) and commission slabs
    ''' (SndHoLocCommission). The form sends its fields as DataSets of text columns.
    ''' </summary>
    Partial Public Class WsLocation

        ''' <summary>
        ''' Wrapping the join in a subselect lets a caller's where clause name LOC_TYPE_NAME,
        ''' STATE_NAME and the location columns without any table prefix.
        ''' </summary>
        Private Const CONST_LOCATION_SQL As String = "SELECT * FROM (SELECT L.*, IFNULL(T.LOC_TYPE_NAME, '') AS LOC_TYPE_NAME, S.STATE_NAME " & _
            "FROM SndHoLocation L LEFT JOIN SndHoLocType T ON T.LOC_TYPE_ID = L.LOC_TYPE_ID LEFT JOIN SndHoState S ON S.STATE_ID = L.LOC_STATE)"

        ''' <summary>Table LocationList (LOC_TYPE_NAME, LOC_ID, LOC_NAME) of the company's locations that match the form's filter on SndHoLocation ("" for all).</summary>
        Public Function OpenLocations_List(ByVal strCompId As String, ByVal strLobId As String, ByVal strFilter As String) As DataSet
            Try
                ' A location counts for the company when the company owns it through COM_ID or is
                ' linked to it in SndHoLocCompany, so a shared location is listed under each
                ' linked company.
                Dim strSql As String = "SELECT IFNULL(T.LOC_TYPE_NAME, '') AS LOC_TYPE_NAME, SndHoLocation.LOC_ID, SndHoLocation.LOC_NAME FROM SndHoLocation " & _
                    "LEFT JOIN SndHoLocType T ON T.LOC_TYPE_ID = SndHoLocation.LOC_TYPE_ID " & _
                    "WHERE (SndHoLocation.COM_ID = ? OR SndHoLocation.LOC_ID IN (SELECT LOC_ID FROM SndHoLocCompany WHERE COM_ID = ?))"
                ' A blank or whitespace filter lists every location of the company; any other text
                ' is appended as SQL after AND and must be valid against this join.
                If Trim(strFilter) <> "" Then strSql &= " AND " & strFilter
                ' The company id is passed twice, once for each placeholder in the OR.
                Return Db.GetDataSet("LocationList", strSql & " ORDER BY SndHoLocation.LOC_NAME", strCompId, strCompId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Tables Location, LocationCommission, LocationCompany and LocationAddress of the locations the form's where clause (on LOC_ID) names.</summary>
        Public Function OpenLocations(ByVal strCompId As String, ByVal strLobId As String, ByVal strWhere As String) As DataSet
            Try
                ' The same where text is reused by all four queries, so it may name only columns
                ' that each of them exposes, such as LOC_ID.
                Dim dsLocation As DataSet = Db.GetDataSet("Location", CONST_LOCATION_SQL & " WHERE " & strWhere)
                Db.Fill(dsLocation, "LocationCommission", "SELECT LOC_ID, FROM_SLAB, TO_SLAB, COMMISSION_PC FROM SndHoLocCommission WHERE " & strWhere & " ORDER BY FROM_SLAB")
                ' The subselect exposes only LOC_ID, COM_ID, COM_NAME and LOC_ACTIVE, so the
                ' shared where clause can refer to LOC_ID without a prefix.
                Db.Fill(dsLocation, "LocationCompany", "SELECT * FROM (SELECT C.LOC_ID, C.COM_ID, H.COM_NAME, C.LOC_ACTIVE FROM SndHoLocCompany C JOIN SndHoCompany H ON H.COM_ID = C.COM_ID) WHERE " & strWhere & " ORDER BY COM_ID")
                ' SaveLocation stores addresses under the location's account id, so this query
                ' finds them through the LOC_ACC_ID of the matched locations and not through
                ' LOC_ID.
                Db.Fill(dsLocation, "LocationAddress", "SELECT A.ACC_ID, A.LOC_ID, A.ACC_ADDR_ID, A.PERSON, A.ADD1, A.ADD2, A.CITY, A.PIN, A.STATE_ID, S.STATE_NAME, A.TEL_NO, A.FAX_NO, A.EMAIL_ID " & _
                    "FROM SndHoLocAddress A LEFT JOIN SndHoState S ON S.STATE_ID = A.STATE_ID WHERE A.ACC_ID IN (SELECT LOC_ACC_ID FROM SndHoLocation WHERE " & strWhere & ")")
                Return dsLocation
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Adds a location; returns the message to show.</summary>
        Public Function InsertData(ByVal dsCompany As DataSet, ByVal dsLocation As DataSet, ByVal dsCommission As DataSet, ByVal dsParameter As DataSet, ByVal dsPrintParameter As DataSet) As String
            Try
                ' Only the first row of the first table is used; any further rows are ignored.
                Dim dtrLoc As DataRow = dsLocation.Tables(0).Rows(0)
                ' The code is trimmed the same way in SaveLocation, so both methods use the same
                ' key.
                Dim strLocId As String = Trim(dtrLoc("Loc_Id").ToString)
                Using cn As SqliteConnection = Db.Open()
                    Using tx As SqliteTransaction = cn.BeginTransaction()
                        ' The check runs on the transaction's connection; returning here leaves
                        ' the Using blocks without Commit, so nothing is written.
                        If CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndHoLocation WHERE LOC_ID = ?", strLocId)) > 0 Then
                            Return "Location Code " & strLocId & " already exists."
                        End If
                        ' Only the key, the owning company and the account id are inserted here,
                        ' because SaveLocation fills in every other column with an UPDATE that
                        ' needs the row to exist. The account id is "L" followed by the code, so
                        ' code DEL gets LDEL.
                        Db.Execute(cn, "INSERT INTO SndHoLocation (LOC_ID, COM_ID, LOC_ACC_ID) VALUES (?, ?, ?)", strLocId, FirstCompany(dsCompany), "L" & strLocId)
                        SaveLocation(cn, dtrLoc, dsCompany, dsCommission, dsParameter, dsPrintParameter)
                        tx.Commit()
                    End Using
                End Using
                Return "Location " & strLocId & " saved."
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Changes a location (the Loc_Id of the form's record); returns the message to show.</summary>
        Public Function UpdateData(ByVal strLocIdOld As String, ByVal dsCompany As DataSet, ByVal dsLocation As DataSet, ByVal dsCommission As DataSet, ByVal dsParameter As DataSet, ByVal dsPrintParameter As DataSet) As String
            Try
                Dim dtrLoc As DataRow = dsLocation.Tables(0).Rows(0)
                Dim strLocId As String = Trim(dtrLoc("Loc_Id").ToString)
                Using cn As SqliteConnection = Db.Open()
                    Using tx As SqliteTransaction = cn.BeginTransaction()
                        ' An unknown code returns without changing anything; the lookup uses the
                        ' code from the form row.
                        If CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndHoLocation WHERE LOC_ID = ?", strLocId)) = 0 Then
                            Return "Location Code " & strLocId & " not found."
                        End If
                        ' IFNULL keeps an account id the row already has and fills one in only
                        ' when it is missing, so addresses already stored under that id can still
                        ' be found.
                        Db.Execute(cn, "UPDATE SndHoLocation SET LOC_ACC_ID = IFNULL(LOC_ACC_ID, ?) WHERE LOC_ID = ?", "L" & strLocId, strLocId)
                        SaveLocation(cn, dtrLoc, dsCompany, dsCommission, dsParameter, dsPrintParameter)
                        tx.Commit()
                    End Using
                End Using
                Return "Location " & strLocId & " saved."
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Writes the fields, addresses, companies, slabs and parameters of an existing SndHoLocation row.</summary>
        Private Sub SaveLocation(ByVal cn As SqliteConnection, ByVal dtrLoc As DataRow, ByVal dsCompany As DataSet, ByVal dsCommission As DataSet, ByVal dsParameter As DataSet, ByVal dsPrintParameter As DataSet)
            Dim strLocId As String = Trim(dtrLoc("Loc_Id").ToString)
            ' Every column is written on every save. A field the form leaves out arrives as ""
            ' through Txt, and a blank or unparseable date arrives as Nothing through FormDate, so
            ' the stored value is replaced and not kept.
            Db.Execute(cn, "UPDATE SndHoLocation SET LOC_NAME = ?, LOC_TYPE_ID = ?, LOC_START_DT = ?, LOC_ADD1 = ?, LOC_ADD2 = ?, LOC_CITY = ?, LOC_STATE = ?, LOC_PHONE = ?, LOC_PIN = ?, " & _
                "LOC_FAX = ?, LOC_EMAIL = ?, LOC_LST = ?, LOC_CST = ?, LOC_ECC = ?, LOC_DLN1 = ?, LOC_DLN2 = ?, LOC_DLN3 = ?, LOC_EX_RANGE = ?, LOC_EX_DIVISION = ?, " & _
                "LOC_TAX_REFUND_PERIOD = ?, LOC_TAX_HOLIDAY = ?, DEPOSIT_SLIP_NO_FROM = ?, DEPOSIT_SLIP_NO_TO = ?, LOADING_RATE = ?, UNLOADING_RATE = ?, PAN_NO = ?, " & _
                "LOC_STATE_PREFIX = ?, REMARKS = ?, INSURANCE_NO = ?, INSURANCE_VALUE = ?, INS_DATE = ?, VALID_UPTO = ?, LOC_GST_NO = ? WHERE LOC_ID = ?",
                Trim(Txt(dtrLoc, "Loc_Name")), Txt(dtrLoc, "LocationType"), FormDate(dtrLoc, "Loc_Start_Dt"), Txt(dtrLoc, "Loc_Add1"), Txt(dtrLoc, "Loc_Add2"), Txt(dtrLoc, "Loc_City"),
                Txt(dtrLoc, "Loc_State"), Txt(dtrLoc, "Loc_Phone"), Txt(dtrLoc, "Loc_Pin"), Txt(dtrLoc, "Loc_Fax"), Txt(dtrLoc, "Loc_Email"), Txt(dtrLoc, "Loc_Lst"), Txt(dtrLoc, "Loc_Cst"),
                Txt(dtrLoc, "Loc_Ecc"), Txt(dtrLoc, "Loc_DLN1"), Txt(dtrLoc, "Loc_DLN2"), Txt(dtrLoc, "Loc_DLN3"), Txt(dtrLoc, "Loc_Ex_Range"), Txt(dtrLoc, "Loc_Ex_Division"),
                Txt(dtrLoc, "Loc_Tax_Refund_Period"), Txt(dtrLoc, "Loc_Tax_Holiday"), Txt(dtrLoc, "FromDepositeNo"), Txt(dtrLoc, "ToDepositeNo"), Txt(dtrLoc, "LoadingRate"),
                Txt(dtrLoc, "UnloadingRate"), Txt(dtrLoc, "PanNo"), Txt(dtrLoc, "prefix"), Txt(dtrLoc, "Remarks"), Txt(dtrLoc, "InsuranceNo"), Txt(dtrLoc, "InsValue"),
                FormDate(dtrLoc, "Insurance_DT"), FormDate(dtrLoc, "ValidUpto_DT"), Txt(dtrLoc, "Loc_GST_No"), strLocId)
            ' The account id is read back because InsertData or UpdateData has just set it, and
            ' both address rows are keyed by it.
            Dim strAccId As String = CStr(Db.Scalar(cn, "SELECT LOC_ACC_ID FROM SndHoLocation WHERE LOC_ID = ?", strLocId))

            ' The business address is the location's own; the godown address has its own fields.
            Db.Execute(cn, "DELETE FROM SndHoLocAddress WHERE ACC_ID = ?", strAccId)
            ' Both address rows use this one statement and differ by ACC_ADDR_ID: B for business
            ' and D for godown. The business row takes the location's own Loc_ fields, so it
            ' always matches the header.
            Const CONST_ADDRESS As String = "INSERT INTO SndHoLocAddress (ACC_ID, LOC_ID, ACC_ADDR_ID, PERSON, ADD1, ADD2, CITY, PIN, STATE_ID, TEL_NO, FAX_NO, EMAIL_ID) VALUES (?, 'HDOF', ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
            Db.Execute(cn, CONST_ADDRESS, strAccId, "B", Txt(dtrLoc, "BusinessContactPerson"), Txt(dtrLoc, "Loc_Add1"), Txt(dtrLoc, "Loc_Add2"), Txt(dtrLoc, "Loc_City"),
                Txt(dtrLoc, "Loc_Pin"), Txt(dtrLoc, "Loc_State"), Txt(dtrLoc, "Loc_Phone"), Txt(dtrLoc, "Loc_Fax"), Txt(dtrLoc, "Loc_Email"))
            Db.Execute(cn, CONST_ADDRESS, strAccId, "D", Txt(dtrLoc, "GodownContactPerson"), Txt(dtrLoc, "Loc_Add1_D"), Txt(dtrLoc, "Loc_Add2_D"), Txt(dtrLoc, "Loc_City_D"),
                Txt(dtrLoc, "Loc_Pin_D"), Txt(dtrLoc, "Loc_State_D"), Txt(dtrLoc, "Loc_Phone_D"), Txt(dtrLoc, "Loc_Fax_D"), Txt(dtrLoc, "Loc_Email_D"))

            ' The company links are replaced as a whole, so a company left out of the form's grid
            ' is unlinked. Rows with a blank CompanyId are skipped.
            Db.Execute(cn, "DELETE FROM SndHoLocCompany WHERE LOC_ID = ?", strLocId)
            For Each dtrCompany As DataRow In dsCompany.Tables(0).Rows
                If Txt(dtrCompany, "CompanyId") <> "" Then
                    ' LOC_ACTIVE is 'N' only when the form sends exactly "N"; a blank or any other
                    ' value is saved as 'Y'.
                    Db.Execute(cn, "INSERT OR REPLACE INTO SndHoLocCompany (LOC_ID, COM_ID, LOC_ACTIVE) VALUES (?, ?, ?)", strLocId, Txt(dtrCompany, "CompanyId"), If(Txt(dtrCompany, "IsActive") = "N", "N", "Y"))
                End If
            Next

            Db.Execute(cn, "DELETE FROM SndHoLocCommission WHERE LOC_ID = ?", strLocId)
            For Each dtrSlab As DataRow In dsCommission.Tables(0).Rows
                ' A slab is saved when either bound is filled. Val turns blank or non-numeric text
                ' into 0, so a row with only an upper bound of 500 is saved as 0 to 500, and a
                ' blank commission is saved as 0.
                If Txt(dtrSlab, "FromSlab") <> "" Or Txt(dtrSlab, "UptoSlab") <> "" Then
                    Db.Execute(cn, "INSERT INTO SndHoLocCommission (LOC_ID, FROM_SLAB, TO_SLAB, COMMISSION_PC) VALUES (?, ?, ?, ?)", strLocId, Val(Txt(dtrSlab, "FromSlab")), Val(Txt(dtrSlab, "UptoSlab")), Val(Txt(dtrSlab, "Commission")))
                End If
            Next

            ' Parameters the form sends are kept for every company and team of the location.
            For Each dtrParam As DataRow In dsParameter.Tables(0).Rows
                ' The delete covers every company and team of the location for this parameter, so
                ' the insert below leaves exactly one fresh set of rows.
                Db.Execute(cn, "DELETE FROM SndIbisParameter WHERE LOC_ID = ? AND PARAM_ID = ?", strLocId, Txt(dtrParam, "Param_Name"))
                ' One row is inserted for each team of each linked company, so two companies with
                ' three and two teams give five rows. This step has to follow the SndHoLocCompany
                ' rewrite above so that it uses the new links. A company with no SndHoLob rows
                ' gets no row.
                Db.Execute(cn, "INSERT INTO SndIbisParameter (COM_ID, LOB_ID, LOC_ID, PARAM_ID, PARAM_VALUE) SELECT C.COM_ID, B.LOB_ID, ?, ?, ? FROM SndHoLocCompany C JOIN SndHoLob B ON B.COM_ID = C.COM_ID WHERE C.LOC_ID = ?",
                    strLocId, Txt(dtrParam, "Param_Name"), Txt(dtrParam, "Param_Value"), strLocId)
            Next
            For Each dtrParam As DataRow In dsPrintParameter.Tables(0).Rows
                Db.Execute(cn, "DELETE FROM SndIbisDosPrintParameter WHERE LOC_ID = ? AND PARAM_ID = ?", strLocId, Txt(dtrParam, "Param_Name"))
                ' One row per linked company, with an empty DOC_TYPE; the value is taken from the
                ' form's Remarks column, not from a Param_Value column.
                Db.Execute(cn, "INSERT INTO SndIbisDosPrintParameter (COM_ID, LOC_ID, DOC_TYPE, PARAM_ID, PARAM_VALUE) SELECT COM_ID, ?, '', ?, ? FROM SndHoLocCompany WHERE LOC_ID = ?",
                    strLocId, Txt(dtrParam, "Param_Name"), Txt(dtrParam, "Remarks"), strLocId)
            Next
        End Sub

        ''' <summary>
        ''' Returns the first non-blank CompanyId in grid order, or Nothing when the grid has none;
        ''' InsertData uses it as the owning company.
        ''' </summary>
        Private Function FirstCompany(ByVal dsCompany As DataSet) As String
            For Each dtrCompany As DataRow In dsCompany.Tables(0).Rows
                If Txt(dtrCompany, "CompanyId") <> "" Then Return Txt(dtrCompany, "CompanyId")
            Next
            Return Nothing
        End Function

        Private Function Txt(ByVal dtr As DataRow, ByVal strColumn As String) As String
            ' The form's DataSets may leave columns out, so a missing column and DBNull both read
            ' as "" and callers compare only against "".
            If Not dtr.Table.Columns.Contains(strColumn) OrElse IsDBNull(dtr(strColumn)) Then Return ""
            Return CStr(dtr(strColumn))
        End Function

        ''' <summary>The form sends dates as MM/dd/yyyy text; Nothing when blank.</summary>
        Private Function FormDate(ByVal dtr As DataRow, ByVal strColumn As String) As Object
            Dim dtValue As Date
            ' Only month-first patterns are accepted, and the invariant culture keeps the result
            ' independent of machine settings. A day-first value whose first part is above 12
            ' matches none of the patterns and gives Nothing.
            If Date.TryParseExact(Txt(dtr, strColumn), New String() {"MM/dd/yyyy", "M/d/yyyy", "MM-dd-yyyy", "MM.dd.yyyy"}, CultureInfo.InvariantCulture, DateTimeStyles.None, dtValue) Then Return dtValue
            ' The function returns Object so that a blank date reaches the UPDATE as Nothing and
            ' not as a default Date.
            Return Nothing
        End Function

    End Class

End Namespace
