''' <summary>
''' The doctor (institution) master: doctors of a location in SndInstitution, each linked to one
''' customer (CUST_ID) and, in multi-customer mode, to several in SndInstitutionCustomer.
''' </summary>
Partial Public Class bsDoctor

    ''' <summary>
    ''' Customer list query shared by GetCustomers and GetDoctors, so both return the same
    ''' sndAccounts columns and order; the two placeholders take the company and the location, in
    ''' that order.
    ''' </summary>
    Private Const CONST_CUSTOMER_SQL As String = "SELECT ACC_CODE, ACC_ID, ACC_NAME FROM SndAccounts WHERE COM_ID = ? AND LOC_ID = ? AND ACC_TYPE = 'D' ORDER BY ACC_NAME"

    ''' <summary>Tables sndHoLocation (LOC_NAME, LOC_ID) of the company; strLocId is a LIKE pattern, and sndHoState.</summary>
    Public Function GetLocationsAndStates(ByVal strCompId As String, ByVal strLocId As String) As DataSet
        Try
            ' strLocId is matched with LIKE, so a caller can pass a single location id or a
            ' wildcard pattern such as "%" to list every location of the company.
            Dim dsCombos As DataSet = Db.GetDataSet("sndHoLocation", "SELECT LOC_NAME, LOC_ID FROM SndHoLocation WHERE COM_ID = ? AND LOC_ID LIKE ? ORDER BY LOC_NAME", strCompId, strLocId)
            ' The state list is not filtered by company and is added to dsCombos, so one call
            ' feeds both the location and the state combos.
            Return Db.Fill(dsCombos, "sndHoState", "SELECT STATE_NAME, STATE_ID FROM SndHoState ORDER BY STATE_NAME")
        Catch ex As Exception
            ' Callers receive only the message text as an ApplicationException, and every public
            ' method here wraps errors the same way.
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The customers of a location: table sndAccounts (ACC_CODE, ACC_ID, ACC_NAME).</summary>
    Public Function GetCustomers(ByVal strCompId As String, ByVal strLocId As String) As DataSet
        Try
            Return Db.GetDataSet("sndAccounts", CONST_CUSTOMER_SQL, strCompId, strLocId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The doctors of a location that match the filters (table sndinstitution); strSql holds the
    ''' form's own code/name conditions on alias I. Table sndAccounts (the location's customers)
    ''' comes too when the form has not loaded them yet.
    ''' </summary>
    Public Function GetDoctors(ByVal strCompId As String, ByVal blnCustomersAdded As Boolean, ByVal strLocId As String, ByVal strCustId As String, ByVal strName As String, ByVal strCode As String, ByVal strCity As String, ByVal strStateId As String, ByVal strStatus As String, ByVal strSql As String) As DataSet
        Try
            Dim lstValues As New List(Of Object)
            ' IFNULL turns missing text columns into "" and a missing STATUS into 'Y'. The LEFT
            ' JOINs keep doctors that have no customer or state, with Cust_Name and State_Name
            ' empty.
            Dim strQuery As String = "SELECT I.ACC_CODE, I.ACC_ID, I.ACC_NAME, IFNULL(I.ADDRESS1, '') AS ADDRESS1, IFNULL(I.ADDRESS2, '') AS ADDRESS2, " & _
                "IFNULL(I.CITY, '') AS City, I.CUST_ID AS Cust_ID, A.ACC_NAME AS Cust_Name, IFNULL(I.E_MAIL, '') AS E_MAIL, IFNULL(I.FAX, '') AS FAX, " & _
                "IFNULL(I.PHONE, '') AS PHONE, IFNULL(I.PIN, '') AS PIN, IFNULL(I.STATE_ID, '') AS STATEID, IFNULL(S.STATE_NAME, '') AS State_Name, IFNULL(I.STATUS, 'Y') AS Status " & _
                "FROM SndInstitution I LEFT JOIN SndAccounts A ON A.ACC_ID = I.CUST_ID LEFT JOIN SndHoState S ON S.STATE_ID = I.STATE_ID " & _
                "WHERE I.COM_ID = ? AND I.LOC_ID = ? AND IFNULL(I.STATUS, 'Y') = ?"
            ' Values are added in the same order as their ? placeholders, and each optional filter
            ' below appends its own value after these three.
            lstValues.Add(strCompId) : lstValues.Add(strLocId) : lstValues.Add(strStatus)
            If strCustId <> "" Then
                ' A doctor matches a customer if it is the main CUST_ID or one of the links in
                ' SndInstitutionCustomer; the customer id is added twice because the clause has
                ' two placeholders.
                strQuery &= " AND (I.CUST_ID = ? OR I.ACC_ID IN (SELECT ACC_ID FROM SndInstitutionCustomer WHERE CUST_ID = ?))"
                lstValues.Add(strCustId) : lstValues.Add(strCustId)
            End If
            ' A city made only of spaces counts as no filter.
            If Trim(strCity) <> "" Then
                strQuery &= " AND I.CITY LIKE ?"
                ' This is a prefix match on the trimmed city, so " ab " becomes "ab%" and matches
                ' every city starting with "ab".
                lstValues.Add(Trim(strCity) & "%")
            End If
            If strStateId <> "" Then
                strQuery &= " AND I.STATE_ID = ?"
                lstValues.Add(strStateId)
            End If
            ' strSql is placed between the fixed WHERE conditions and ORDER BY exactly as given,
            ' so it must be empty or begin with AND and refer to alias I.
            Dim dsDoctors As DataSet = Db.GetDataSet("sndinstitution", strQuery & " " & strSql & " ORDER BY I.ACC_NAME", lstValues.ToArray())
            ' The customer table is added only when the form says it does not have it yet, which
            ' saves a second query on repeated searches.
            If Not blnCustomersAdded Then Db.Fill(dsDoctors, "sndAccounts", CONST_CUSTOMER_SQL, strCompId, strLocId)
            Return dsDoctors
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The customers linked to a doctor: table Customer (CUST_ID).</summary>
    Public Function GetInstitutionCustomers(ByVal strCompId As String, ByVal strLocId As String, ByVal strAccId As String) As DataSet
        Try
            Return Db.GetDataSet("Customer", "SELECT CUST_ID FROM SndInstitutionCustomer WHERE COM_ID = ? AND LOC_ID = ? AND ACC_ID = ?", strCompId, strLocId, strAccId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Adds a doctor; returns "" or the reason it was not saved.</summary>
    Public Function insertData(ByVal strLocId As String, ByVal strCompId As String, ByVal strName As String, ByVal strCode As String, ByVal strAdd1 As String, ByVal strAdd2 As String, ByVal strPhone As String, ByVal strCity As String, ByVal strPin As String, ByVal strStateId As String, ByVal strEmail As String, ByVal strFax As String, ByVal strCustId As String, ByVal dtblCustomers As DataTable, ByVal strUserLocId As String, ByVal strUserId As String, ByVal dtLogDate As Date, ByVal strSystemIp As String) As String
        Try
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    ' Codes are unique per company and location after trimming. Returning here
                    ' leaves the transaction uncommitted, and nothing has been written yet.
                    If CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndInstitution WHERE COM_ID = ? AND LOC_ID = ? AND ACC_CODE = ?", strCompId, strLocId, Trim(strCode))) > 0 Then
                        Return "Doctor code " & Trim(strCode) & " already exists"
                    End If
                    ' The next id is the highest number after "DR" across all rows plus one:
                    ' DR000041 gives 42, and an empty table gives 0 + 1 = 1.
                    Dim intNext As Integer = CInt(Db.Scalar(cn, "SELECT IFNULL(MAX(CAST(SUBSTR(ACC_ID, 3) AS INTEGER)), 0) + 1 FROM SndInstitution WHERE ACC_ID LIKE 'DR%'"))
                    ' The number is zero-padded to six digits, so 42 becomes DR000042.
                    Dim strAccId As String = "DR" & Format(intNext, "000000")
                    ' New doctors start active (STATUS 'Y'), and an empty customer id is stored as
                    ' NULL rather than "".
                    Db.Execute(cn, "INSERT INTO SndInstitution (ACC_ID, COM_ID, LOC_ID, ACC_CODE, ACC_NAME, ADDRESS1, ADDRESS2, PHONE, CITY, PIN, STATE_ID, E_MAIL, FAX, CUST_ID, STATUS, USER_ID, LOG_DATE, SYSTEM_IP) " & _
                        "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, 'Y', ?, ?, ?)", strAccId, strCompId, strLocId, Trim(strCode), Trim(strName), strAdd1, strAdd2, strPhone, Trim(strCity), Trim(strPin), strStateId, strEmail, strFax, If(strCustId = "", Nothing, strCustId), strUserId, dtLogDate, strSystemIp)
                    ' Links are written on the same connection before Commit, so the doctor and
                    ' its customers are committed together.
                    SaveCustomers(cn, strAccId, strCompId, strLocId, dtblCustomers)
                    tx.Commit()
                End Using
            End Using
            ' An empty string means the doctor was saved; any other text is the reason shown to
            ' the user.
            Return ""
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Changes a doctor (strAccId); returns "" or the reason it was not saved.</summary>
    Public Function UpdateData(ByVal strCompId As String, ByVal strLocId As String, ByVal strName As String, ByVal strCode As String, ByVal strAdd1 As String, ByVal strAdd2 As String, ByVal strPhone As String, ByVal strCity As String, ByVal strPin As String, ByVal strStateId As String, ByVal strEmail As String, ByVal strFax As String, ByVal strCustId As String, ByVal dtblCustomers As DataTable, ByVal strAccId As String, ByVal strUserLocId As String, ByVal strUserId As String, ByVal dtLogDate As Date, ByVal strSystemIp As String) As String
        Try
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    ' The doctor's own ACC_ID is excluded, so saving it with its current code is
                    ' not reported as a duplicate.
                    If CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndInstitution WHERE COM_ID = ? AND LOC_ID = ? AND ACC_CODE = ? AND ACC_ID <> ?", strCompId, strLocId, Trim(strCode), strAccId)) > 0 Then
                        Return "Doctor code " & Trim(strCode) & " already exists"
                    End If
                    ' The row is found by ACC_ID and company, so this update can also move the
                    ' doctor to another location.
                    Db.Execute(cn, "UPDATE SndInstitution SET LOC_ID = ?, ACC_CODE = ?, ACC_NAME = ?, ADDRESS1 = ?, ADDRESS2 = ?, PHONE = ?, CITY = ?, PIN = ?, STATE_ID = ?, E_MAIL = ?, FAX = ?, CUST_ID = ?, " & _
                        "USER_ID = ?, LOG_DATE = ?, SYSTEM_IP = ? WHERE ACC_ID = ? AND COM_ID = ?", strLocId, Trim(strCode), Trim(strName), strAdd1, strAdd2, strPhone, Trim(strCity), Trim(strPin), strStateId, strEmail, strFax, If(strCustId = "", Nothing, strCustId), strUserId, dtLogDate, strSystemIp, strAccId, strCompId)
                    ' All existing links of the doctor are removed first and then rebuilt from
                    ' dtblCustomers, which makes the table the full new list.
                    Db.Execute(cn, "DELETE FROM SndInstitutionCustomer WHERE ACC_ID = ?", strAccId)
                    SaveCustomers(cn, strAccId, strCompId, strLocId, dtblCustomers)
                    tx.Commit()
                End Using
            End Using
            Return ""
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Marks a doctor deleted (STATUS N), so that its documents still find it.</summary>
    Public Function DeleteData(ByVal strAccId As String, ByVal strUserLocId As String, ByVal strUserId As String, ByVal dtLogDate As Date, ByVal strSystemIp As String) As String
        Try
            ' Only the status and audit columns change, so the row stays for documents. GetDoctors
            ' shows it again only when asked for status 'N', and a result of 0 is reported as not
            ' found.
            If Db.Execute("UPDATE SndInstitution SET STATUS = 'N', USER_ID = ?, LOG_DATE = ?, SYSTEM_IP = ? WHERE ACC_ID = ?", strUserId, dtLogDate, strSystemIp, strAccId) = 0 Then
                Return "Doctor not found"
            End If
            Return ""
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    Private Sub SaveCustomers(ByVal cn As Mono.Data.Sqlite.SqliteConnection, ByVal strAccId As String, ByVal strCompId As String, ByVal strLocId As String, ByVal dtblCustomers As DataTable)
        ' With no table, insertData adds no links. UpdateData has already removed the old ones, so
        ' the doctor is left with none.
        If dtblCustomers Is Nothing Then Exit Sub
        For Each dtrCustomer As DataRow In dtblCustomers.Rows
            ' The table's ACC_ID column holds the customer id, which is stored as CUST_ID. Rows
            ' with an empty id are skipped.
            If dtrCustomer("ACC_ID").ToString <> "" Then
                Db.Execute(cn, "INSERT INTO SndInstitutionCustomer (ACC_ID, CUST_ID, COM_ID, LOC_ID) VALUES (?, ?, ?, ?)", strAccId, dtrCustomer("ACC_ID").ToString, strCompId, strLocId)
            End If
        Next
    End Sub

End Class
