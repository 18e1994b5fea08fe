''' <summary>The transporter master: SndTransporter, the transporters of each location.</summary>
Partial Public Class bsTransporter

    ''' <summary>The states a transporter can be in, as table SndHoState (STATE_ID, STATE_NAME).</summary>
    Public Function OpenState() As DataSet
        Try
            ' All states are returned, sorted by name for the combo, with no location condition.
            Return Db.GetDataSet("SndHoState", "SELECT STATE_ID, STATE_NAME FROM SndHoState ORDER BY STATE_NAME")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The location's transporters, as table SndTransporter with STATE_NAME; one transporter when
    ''' strTransporterId is given; strFilter is a condition on SndTransporter's columns that the
    ''' form builds ("" for all).
    ''' </summary>
    Public Function OpenTransporters(ByVal strLocId As String, ByVal strTransporterId As String, ByVal strFilter As String) As DataSet
        Try
            ' The LEFT JOIN keeps transporters that have no matching state, and gives them '' as
            ' STATE_NAME.
            Dim strSql As String = "SELECT SndTransporter.*, IFNULL(SndHoState.STATE_NAME, '') AS STATE_NAME FROM SndTransporter " & _
                "LEFT JOIN SndHoState ON SndHoState.STATE_ID = SndTransporter.STATE_ID WHERE SndTransporter.LOC_ID = ?"
            ' Values are added in the order their ? marks are appended: the location first, then
            ' the id when one is given.
            Dim lstValues As New List(Of Object)
            lstValues.Add(strLocId)
            ' A blank or all-space id adds no id condition. Otherwise the trimmed id is bound.
            If Trim(strTransporterId) <> "" Then
                strSql &= " AND SndTransporter.TRANSPORTER_ID = ?"
                lstValues.Add(Trim(strTransporterId))
            End If
            ' The parentheses keep an OR inside the filter under the location condition. Example:
            ' "CITY='A' OR CITY='B'" gives LOC_ID = ? AND (CITY='A' OR CITY='B').
            If Trim(strFilter) <> "" Then strSql &= " AND (" & strFilter & ")"
            Return Db.GetDataSet("SndTransporter", strSql & " ORDER BY SndTransporter.TRANSPORTER_NAME", lstValues.ToArray())
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Adds a transporter with the next free code (TR0001 …); a name the location already has is refused with "ERROR: …".</summary>
    Public Function InsertData(ByVal objTrans As WsTransporter.ObjTransporter) As String
        Try
            Dim strId As String
            With objTrans
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        ' The name check is per location and ignores case, so another location may
                        ' use the same name. Returning here leaves the Using blocks before Commit,
                        ' so nothing is written.
                        If CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndTransporter WHERE LOC_ID = ? AND UPPER(TRANSPORTER_NAME) = UPPER(?)", .LocCode, .txtTransporter_Name)) > 0 Then
                            Return "ERROR: Transporter " & .txtTransporter_Name & " already exists."
                        End If
                        ' Codes are counted across all locations, so one sequence serves every
                        ' location. Example: 5 rows with TR0006 already taken gives TR0007.
                        Dim intNo As Integer = CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndTransporter"))
                        Do
                            intNo += 1
                            strId = "TR" & Format(intNo, "0000")
                        Loop While CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndTransporter WHERE TRANSPORTER_ID = ?", strId)) > 0
                        ' There are 19 columns and 19 values, in matching order. Company, team,
                        ' location, user, date and IP come from the login fields of objTrans.
                        Db.Execute(cn, "INSERT INTO SndTransporter (TRANSPORTER_ID, TRANSPORTER_NAME, PERSON, ADD1, ADD2, CITY, PIN, STATE_ID, TEL_NO, FAX_NO, EMAIL_ID, URL, GST_NO, " & _
                            "COM_ID, LOB_ID, LOC_ID, USER_ID, LOG_DATE, SYSTEM_IP) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", _
                            strId, .txtTransporter_Name, .txtPerson, .Txtadd1, .Txtadd2, .txtCity, .TxtPin, .icmbState_ID, .txtTel_No, .txtFax_No, .txtEmail_ID, .TxtURL, .TxtGSTNO, _
                            .CompCode, .LOB, .LocCode, .UserId, .LogDate, .SystemIP)
                        ' The success message after this line is reached only once the commit
                        ' succeeds.
                        tx.Commit()
                    End Using
                End Using
            End With
            Return "Transporter saved with code " & strId
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Changes a transporter by its id. The duplicate-name rule of InsertData applies, except that
    ''' the row itself is excluded, so keeping its own name passes. Expected refusals come back as
    ''' "ERROR: …" text, and only unexpected failures throw.
    ''' </summary>
    Public Function UpdateData(ByVal objTrans As WsTransporter.ObjTransporter) As String
        Try
            With objTrans
                ' This check and the update are separate statements with no transaction around
                ' them.
                If CInt(Db.Scalar("SELECT COUNT(*) FROM SndTransporter WHERE LOC_ID = ? AND UPPER(TRANSPORTER_NAME) = UPPER(?) AND TRANSPORTER_ID <> ?", .LocCode, .txtTransporter_Name, .txtTransporter_ID)) > 0 Then
                    Return "ERROR: Transporter " & .txtTransporter_Name & " already exists."
                End If
                ' The row is matched on TRANSPORTER_ID alone. COM_ID, LOB_ID and LOC_ID are not in
                ' the SET list, so the transporter stays in its location.
                Dim intRows As Integer = Db.Execute("UPDATE SndTransporter SET TRANSPORTER_NAME = ?, PERSON = ?, ADD1 = ?, ADD2 = ?, CITY = ?, PIN = ?, STATE_ID = ?, TEL_NO = ?, FAX_NO = ?, " & _
                    "EMAIL_ID = ?, URL = ?, GST_NO = ?, USER_ID = ?, LOG_DATE = ?, SYSTEM_IP = ? WHERE TRANSPORTER_ID = ?", _
                    .txtTransporter_Name, .txtPerson, .Txtadd1, .Txtadd2, .txtCity, .TxtPin, .icmbState_ID, .txtTel_No, .txtFax_No, _
                    .txtEmail_ID, .TxtURL, .TxtGSTNO, .UserId, .LogDate, .SystemIP, .txtTransporter_ID)
                ' Here an unknown id returns a message, whereas the supplier update throws.
                If intRows = 0 Then Return "ERROR: Transporter " & .txtTransporter_ID & " not found."
                Return "Transporter " & .txtTransporter_ID & " updated"
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class
