''' <summary>The states (regions) master: SndHoState.</summary>
Partial Public Class bsState

    ''' <summary>The states whose row matches the filter (a WHERE fragment the form builds; "" for all), as table SndHoState.</summary>
    Public Function OpenState(ByVal strFilter As String) As DataSet
        Try
            ' Unlike the other masters, this adds " WHERE " itself, so strFilter must be a bare
            ' condition such as STATE_NAME LIKE 'M%'. A blank filter lists every state.
            Dim strSql As String = "SELECT STATE_ID, STATE_NAME, STATE_SHORT, ZONE, COM_ID FROM SndHoState"
            If Trim(strFilter) <> "" Then strSql &= " WHERE " & strFilter
            Return Db.GetDataSet("SndHoState", strSql & " ORDER BY STATE_NAME")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Adds a state. A code of "NEW" (or blank) takes the next free code S001, S002 …</summary>
    Public Function InsertData(ByVal strCode As String, ByVal strName As String, ByVal strShortName As String, ByVal strLocId As String, ByVal strUserId As String, ByVal dtmLogDate As Date, ByVal strSystemIp As String) As String
        Try
            Dim strStateId As String = Trim(strCode)
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    ' A blank or NEW code is found by trying S001, S002 and so on inside the
                    ' transaction: with S001 and S003 stored, S002 is taken. Any other code is
                    ' used as given, but only if no state has it yet.
                    If strStateId = "" Or UCase(strStateId) = "NEW" Then
                        Dim intNo As Integer = 0
                        Do
                            intNo += 1
                            strStateId = "S" & Format(intNo, "000")
                        Loop While CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndHoState WHERE STATE_ID = ?", strStateId)) > 0
                    ElseIf CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndHoState WHERE STATE_ID = ?", strStateId)) > 0 Then
                        Return "State code " & strStateId & " already exists."
                    End If
                    ' The state takes the company of the location the user works in, looked up in
                    ' the same transaction.
                    Dim objComId As Object = Db.Scalar(cn, "SELECT COM_ID FROM SndHoLocation WHERE LOC_ID = ?", strLocId)
                    Db.Execute(cn, "INSERT INTO SndHoState (STATE_ID, STATE_NAME, STATE_SHORT, COM_ID, USER_ID, LOG_DATE, SYSTEM_IP) VALUES (?, ?, ?, ?, ?, ?, ?)", _
                        strStateId, Trim(strName), Trim(strShortName), objComId, strUserId, dtmLogDate, strSystemIp)
                    tx.Commit()
                End Using
            End Using
            Return "State saved with code " & strStateId
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Changes the name and short name of the state whose code is strCode; its code, company and
    ''' zone stay as they are. Returns the message the form shows.
    ''' </summary>
    Public Function UpdateData(ByVal strCode As String, ByVal strName As String, ByVal strShortName As String, ByVal strLocId As String, ByVal strUserId As String, ByVal dtmLogDate As Date, ByVal strSystemIp As String) As String
        Try
            Dim intRows As Integer = Db.Execute("UPDATE SndHoState SET STATE_NAME = ?, STATE_SHORT = ?, USER_ID = ?, LOG_DATE = ?, SYSTEM_IP = ? WHERE STATE_ID = ?", _
                Trim(strName), Trim(strShortName), strUserId, dtmLogDate, strSystemIp, Trim(strCode))
            ' Zero affected rows means no state has that code.
            If intRows = 0 Then Return "State " & strCode & " not found."
            Return "State " & strCode & " updated"
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Deletes a state that no location uses.</summary>
    Public Function DeleteData(ByVal strCode As String, ByVal strLocId As String, ByVal strUserId As String, ByVal dtmLogDate As Date, ByVal strSystemIp As String) As String
        Try
            ' While any location has this code in LOC_STATE, the delete stops with an exception
            ' rather than a returned message. Callers must therefore catch it to show the reason.
            If CInt(Db.Scalar("SELECT COUNT(*) FROM SndHoLocation WHERE LOC_STATE = ?", Trim(strCode))) > 0 Then
                Throw New ApplicationException("State " & strCode & " is used by a location and cannot be deleted.")
            End If
            Db.Execute("DELETE FROM SndHoState WHERE STATE_ID = ?", Trim(strCode))
            Return "State " & strCode & " deleted"
        Catch ex As Exception
            ' This also rewraps the in-use exception above, keeping its text.
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class
