''' <summary>The supplier master: suppliers are the accounts of type C in SndAccounts.</summary>
Partial Public Class bsSupplier

    ''' <summary>
    ''' Every supplier query builds on this text, and it ends inside a WHERE so that callers can
    ''' append " AND …" conditions. The LEFT JOIN keeps suppliers whose STATE_ID has no row in
    ''' SndHoState, and IFNULL gives them '' as STATE_NAME instead of NULL.
    ''' </summary>
    Private Const SUPPLIER_SQL As String = "SELECT SndAccounts.*, IFNULL(SndHoState.STATE_NAME, '') AS STATE_NAME FROM SndAccounts " & _
        "LEFT JOIN SndHoState ON SndHoState.STATE_ID = SndAccounts.STATE_ID WHERE SndAccounts.ACC_TYPE = 'C'"

    ''' <summary>The suppliers of the location and company, by name, as table SndAccounts with STATE_NAME.</summary>
    Public Function OpenSND_ACC_MAST(ByVal strLocId As String, ByVal strCompId As String) As DataSet
        Try
            ' The values bind to the ? marks in order, so strLocId must come before strCompId.
            ' ACC_ID breaks ties between equal names, which keeps the order stable.
            Return Db.GetDataSet("SndAccounts", SUPPLIER_SQL & " AND SndAccounts.LOC_ID = ? AND SndAccounts.COM_ID = ? ORDER BY SndAccounts.ACC_NAME, SndAccounts.ACC_ID", strLocId, strCompId)
        Catch ex As Exception
            ' Every failure reaches the caller as an ApplicationException carrying only the
            ' original message. The other methods follow the same pattern.
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The suppliers with this name (any case).</summary>
    Public Function supplierNameCodeCheck(ByVal strAccName As String) As DataSet
        Try
            ' The search spans every location and company, since no LOC_ID or COM_ID condition is
            ' added. Both sides are upper-cased and the input is trimmed, so " Acme" matches ACME.
            ' An empty table means the name is free.
            Return Db.GetDataSet("SndAccounts", SUPPLIER_SQL & " AND UPPER(SndAccounts.ACC_NAME) = UPPER(?)", Trim(strAccName))
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The accounts with this short name that also meet strFilter (a condition the form passes, e.g. ACC_TYPE='C').</summary>
    Public Function supplierCodeCheck(ByVal strAccShort As String, ByVal strFilter As String) As DataSet
        Try
            ' This query does not use SUPPLIER_SQL, so it has no STATE_NAME column and no ACC_TYPE
            ' condition unless strFilter supplies one.
            Dim strSql As String = "SELECT * FROM SndAccounts WHERE UPPER(ACC_SHORT) = UPPER(?)"
            ' strFilter is appended as SQL text rather than as a parameter. A blank or all-space
            ' filter adds nothing.
            If Trim(strFilter) <> "" Then strSql &= " AND " & strFilter
            Return Db.GetDataSet("SndAccounts", strSql, Trim(strAccShort))
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Adds a supplier with the next free account id (SUP0001 …).</summary>
    Public Function InsertData(ByVal strAccName As String, ByVal strAccShort As String, ByVal strLobId As String, ByVal strAdd1 As String, ByVal strAdd2 As String, ByVal strCity As String, ByVal strStateId As String, _
                               ByVal strCst As String, ByVal strLst As String, ByVal strDln As String, ByVal strDln1 As String, ByVal strPerson As String, ByVal strTelNo As String, ByVal strEmail As String, _
                               ByVal strCompId As String, ByVal strLocId As String, ByVal strUserId As String, ByVal dtmLogDate As Date, ByVal strSystemIp As String, ByVal strGstNo As String, ByVal strGstType As String) As String
        Try
            Dim strAccId As String
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    ' Numbering starts from the count of SUP ids. Example: with SUP0001 and
                    ' SUP0003 stored, the count is 2, so SUP0003 is tried first; it is taken, and
                    ' the loop settles on SUP0004. The existence check covers accounts of every
                    ' type.
                    Dim intNo As Integer = CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndAccounts WHERE ACC_TYPE = 'C' AND ACC_ID LIKE 'SUP%'"))
                    Do
                        intNo += 1
                        ' The "0000" format pads to at least four digits, so the 10000th id is
                        ' SUP10000.
                        strAccId = "SUP" & Format(intNo, "0000")
                    Loop While CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndAccounts WHERE ACC_ID = ?", strAccId)) > 0
                    ' There are 24 values for 25 columns, because ACC_TYPE is the literal 'C'. The
                    ' values must follow the column order. The new id also fills ACC_INTERFACE,
                    ' and the short name also fills ACC_CODE.
                    Db.Execute(cn, "INSERT INTO SndAccounts (ACC_ID, ACC_CODE, ACC_NAME, ACC_SHORT, ACC_TYPE, ACC_INTERFACE, ADD1, ADD2, CITY, STATE_ID, CST, LST, DLN, DLN1, PERSON, TEL_NO, EMAIL_ID, " & _
                        "GSTNO, GST_TYPE, COM_ID, LOB_ID, LOC_ID, USER_ID, LOG_DATE, SYSTEM_IP) VALUES (?, ?, ?, ?, 'C', ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", _
                        strAccId, strAccShort, strAccName, strAccShort, strAccId, strAdd1, strAdd2, strCity, strStateId, strCst, strLst, strDln, strDln1, strPerson, strTelNo, strEmail, _
                        strGstNo, strGstType, strCompId, strLobId, strLocId, strUserId, dtmLogDate, strSystemIp)
                    ' The id search and the insert use the one connection cn. The success message
                    ' is built only after this commit returns.
                    tx.Commit()
                End Using
            End Using
            Return "Supplier saved with code " & strAccId
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Changes a supplier; a blank interface code keeps the one it has.</summary>
    Public Function UpdateData(ByVal strAccId As String, ByVal strAccInterface As String, ByVal strAccName As String, ByVal strAccShort As String, ByVal strLobId As String, ByVal strAdd1 As String, ByVal strAdd2 As String, ByVal strCity As String, ByVal strStateId As String, _
                               ByVal strCst As String, ByVal strLst As String, ByVal strDln As String, ByVal strDln1 As String, ByVal strPerson As String, ByVal strTelNo As String, ByVal strEmail As String, _
                               ByVal strCompId As String, ByVal strLocId As String, ByVal strUserId As String, ByVal dtmLogDate As Date, ByVal strSystemIp As String, ByVal strGstNo As String, ByVal strGstType As String) As String
        Try
            ' NULLIF turns '' into NULL, and IFNULL then keeps the stored value. So '' keeps
            ' SUP0004, while 'X12' or even a single space replaces it. ACC_CODE, COM_ID and LOC_ID
            ' are not in the SET list and keep their values.
            Dim intRows As Integer = Db.Execute("UPDATE SndAccounts SET ACC_INTERFACE = IFNULL(NULLIF(?, ''), ACC_INTERFACE), ACC_NAME = ?, ACC_SHORT = ?, LOB_ID = ?, ADD1 = ?, ADD2 = ?, CITY = ?, STATE_ID = ?, " & _
                "CST = ?, LST = ?, DLN = ?, DLN1 = ?, PERSON = ?, TEL_NO = ?, EMAIL_ID = ?, GSTNO = ?, GST_TYPE = ?, USER_ID = ?, LOG_DATE = ?, SYSTEM_IP = ? WHERE ACC_ID = ? AND ACC_TYPE = 'C'", _
                strAccInterface, strAccName, strAccShort, strLobId, strAdd1, strAdd2, strCity, strStateId, strCst, strLst, strDln, strDln1, strPerson, strTelNo, strEmail, _
                strGstNo, strGstType, strUserId, dtmLogDate, strSystemIp, strAccId)
            ' ACC_TYPE = 'C' in the WHERE means an id belonging to another account type is also
            ' reported as not found.
            If intRows = 0 Then Throw New ApplicationException("Supplier " & strAccId & " not found.")
            Return "Supplier " & strAccId & " updated"
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The row is matched on id, type C and company. The affected-row count is not read, so the
    ''' same message comes back when nothing matched.
    ''' </summary>
    Public Function DeleteData(ByVal strCompId As String, ByVal strAccId As String, ByVal strLocId As String, ByVal strUserId As String, ByVal dtmLogDate As Date, ByVal strSystemIp As String) As String
        Try
            Db.Execute("DELETE FROM SndAccounts WHERE ACC_ID = ? AND ACC_TYPE = 'C' AND COM_ID = ?", strAccId, strCompId)
            Return "Supplier " & strAccId & " deleted"
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class
