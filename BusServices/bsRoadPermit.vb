''' <summary>
''' The road permit master: the permit numbers of a location, each for a state (SndRoadPermit),
''' that the order process offers when permits come from the master.
''' </summary>
Partial Public Class bsRoadPermit

    ''' <summary>
    ''' Gives the states for the permit form's state list, sorted by name, as table SndHoState.
    ''' </summary>
    Public Function GetStates() As DataSet
        Try
            Return Db.GetDataSet("SndHoState", "SELECT STATE_NAME, STATE_ID FROM SndHoState ORDER BY STATE_NAME")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Table SndRoadPermit: the location's permits whose number starts with strPermitNo, of the state (all when "").</summary>
    Public Function GetRoadPermits(ByVal strCompId As String, ByVal strLocId As String, ByVal strPermitNo As String, ByVal strStateId As String) As DataSet
        Try
            ' Permit numbers match by prefix: "MH1" finds MH123 and MH150. A blank state id makes
            ' the first test true, so permits of every state are listed. A permit whose state is
            ' absent from SndHoState still shows, with an empty STATE_NAME.
            Return Db.GetDataSet("SndRoadPermit", "SELECT P.PERMIT_ID, P.PermitNumber, P.STATE_ID, IFNULL(S.STATE_NAME, '') AS STATE_NAME, P.IS_ACTIVE FROM SndRoadPermit P " & _
                "LEFT JOIN SndHoState S ON S.STATE_ID = P.STATE_ID WHERE P.COM_ID = ? AND P.LOC_ID = ? AND P.PermitNumber LIKE ? AND (? = '' OR P.STATE_ID = ?) ORDER BY P.PermitNumber",
                strCompId, strLocId, strPermitNo & "%", strStateId, strStateId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Adds a permit; returns "" or the reason it was not saved.</summary>
    Public Function InsertData(ByVal strCompId As String, ByVal strLocId As String, ByVal strPermitNo As String, ByVal strStateId As String, ByVal strActive As String, ByVal strUserId As String, ByVal dtLogDate As Date, ByVal strSystemIp As String) As String
        Try
            ' A permit number may appear only once for each company and location; the same number
            ' under another location is allowed.
            If CInt(Db.Scalar("SELECT COUNT(*) FROM SndRoadPermit WHERE COM_ID = ? AND LOC_ID = ? AND PermitNumber = ?", strCompId, strLocId, strPermitNo)) > 0 Then
                Return "Road Permit " & strPermitNo & " already exists"
            End If
            Db.Execute("INSERT INTO SndRoadPermit (COM_ID, LOC_ID, PermitNumber, STATE_ID, IS_ACTIVE, USER_ID, LOG_DATE, SYSTEM_IP) VALUES (?, ?, ?, ?, ?, ?, ?, ?)",
                strCompId, strLocId, strPermitNo, strStateId, strActive, strUserId, dtLogDate, strSystemIp)
            ' An empty string is the success signal the callers read.
            Return ""
        Catch ex As Exception
            ' Every failure, including a database error, is rethrown as an ApplicationException
            ' that carries only the original message.
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Changes the permit strPermitId; returns "" or the reason it was not saved.</summary>
    Public Function UpdateData(ByVal strPermitId As String, ByVal strCompId As String, ByVal strLocId As String, ByVal strPermitNo As String, ByVal strStateId As String, ByVal strActive As String, ByVal strUserId As String, ByVal dtLogDate As Date, ByVal strSystemIp As String) As String
        Try
            ' The permit being edited is left out of the count, so it can keep its own number. A
            ' non-numeric strPermitId makes CLng throw, which reaches the caller as an
            ' ApplicationException with that message.
            If CInt(Db.Scalar("SELECT COUNT(*) FROM SndRoadPermit WHERE COM_ID = ? AND LOC_ID = ? AND PermitNumber = ? AND PERMIT_ID <> ?", strCompId, strLocId, strPermitNo, CLng(strPermitId))) > 0 Then
                Return "Road Permit " & strPermitNo & " already exists"
            End If
            Db.Execute("UPDATE SndRoadPermit SET PermitNumber = ?, STATE_ID = ?, IS_ACTIVE = ?, USER_ID = ?, LOG_DATE = ?, SYSTEM_IP = ? WHERE PERMIT_ID = ?",
                strPermitNo, strStateId, strActive, strUserId, dtLogDate, strSystemIp, CLng(strPermitId))
            Return ""
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Deletes one permit of the given company and location by its id, and returns "" on success.
    ''' </summary>
    Public Function DeleteData(ByVal strPermitId As String, ByVal strCompId As String, ByVal strLocId As String) As String
        Try
            ' Zero affected rows means the id does not exist under this company and location, so
            ' the form gets a message instead of a silent success.
            If Db.Execute("DELETE FROM SndRoadPermit WHERE PERMIT_ID = ? AND COM_ID = ? AND LOC_ID = ?", CLng(strPermitId), strCompId, strLocId) = 0 Then
                Return "Road Permit not found"
            End If
            Return ""
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class
