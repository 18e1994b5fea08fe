''' <summary>The reason master and the receiver master: SndHoReason, one row a reason, SOURCE_ID its type.</summary>
Partial Public Class bsReasonMaster

    ''' <summary>The name of a reason type, as the form's type list shows it.</summary>
    Private Const SOURCE_NAME_SQL As String = "CASE SOURCE_ID WHEN 'A' THEN 'Write Off/Back' WHEN 'B' THEN 'Batch Transfer' " & _
        "WHEN 'C' THEN 'Credit Note' WHEN 'D' THEN 'Debit Note' WHEN 'R' THEN 'RGA' WHEN 'S' THEN 'Scheme Type' " & _
        "WHEN 'M' THEN 'Manufacturing Types' WHEN 'I' THEN 'RECIEVER' ELSE SOURCE_ID END"

    ''' <summary>The reasons that the filter (" WHERE …" built by the form, or "") selects, as table SndHoReason with SOURCE_NAME.</summary>
    Public Function OpenReasons(ByVal strFilter As String) As DataSet
        ' The filter is pasted between FROM SndHoReason and ORDER BY, so it must be empty or begin
        ' with WHERE. SOURCE_NAME shows the type's label and falls back to the raw SOURCE_ID for
        ' any letter the CASE does not list. A missing UPDATE_STOCK or IS_MISC reads as N.
        Try
            Return Db.GetDataSet("SndHoReason", "SELECT REASON_ID, REASON_NAME, SOURCE_ID, " & SOURCE_NAME_SQL & " AS SOURCE_NAME, " & _
                "IFNULL(UPDATE_STOCK, 'N') AS UPDATE_STOCK, IFNULL(IS_MISC, 'N') AS IS_MISC FROM SndHoReason " & strFilter & " ORDER BY REASON_NAME")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Adds a reason; a code of "New" takes the next free code of its type (A001, R002 …).</summary>
    Public Function InsertData(ByVal strReasonId As String, ByVal strSourceId As String, ByVal strReasonName As String, ByVal strUpdateStock As String, ByVal strIsMisc As String, ByVal strLocId As String, ByVal strUserId As String, ByVal dtmLogDate As Date, ByVal strFrmType As String, ByVal strSystemIp As String) As String
        Try
            Dim strId As String = Trim(strReasonId)
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    ' Names are unique within one type only and are compared without case:
                    ' "damage" under A blocks "Damage" under A but not under R. The return leaves
                    ' the Using blocks before Commit, so nothing is written.
                    If CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndHoReason WHERE SOURCE_ID = ? AND UPPER(REASON_NAME) = UPPER(?)", strSourceId, Trim(strReasonName))) > 0 Then
                        Return "'" & Trim(strReasonName) & "' already exists; not saved."
                    End If
                    ' A blank or NEW code is found by trying numbers upward from 1 inside the same
                    ' transaction: with R001 and R002 stored, R003 is chosen. Past 999 the code
                    ' grows to four digits (R1000). A code the caller gives is used as it is.
                    If strId = "" Or UCase(strId) = "NEW" Then
                        Dim intNo As Integer = 0
                        Do
                            intNo += 1
                            strId = strSourceId & Format(intNo, "000")
                        Loop While CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndHoReason WHERE REASON_ID = ?", strId)) > 0
                    End If
                    Db.Execute(cn, "INSERT INTO SndHoReason (REASON_ID, REASON_NAME, SOURCE_ID, UPDATE_STOCK, IS_MISC, FRM_TYPE, LOC_ID, USER_ID, LOG_DATE, SYSTEM_IP) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", _
                        strId, Trim(strReasonName), strSourceId, strUpdateStock, strIsMisc, strFrmType, strLocId, strUserId, dtmLogDate, strSystemIp)
                    tx.Commit()
                End Using
            End Using
            Return "Saved with code " & strId
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Changes a reason in place by its code, which itself cannot change. Its type may change, and
    ''' the name check runs against the new type. Returns the message the form shows.
    ''' </summary>
    Public Function UpdateData(ByVal strReasonId As String, ByVal strSourceId As String, ByVal strReasonName As String, ByVal strUpdateStock As String, ByVal strIsMisc As String, ByVal strLocId As String, ByVal strUserId As String, ByVal dtmLogDate As Date, ByVal strSystemIp As String) As String
        Try
            ' The reason's own row is left out of the count, so saving it under its unchanged name
            ' is not taken as a duplicate.
            If CInt(Db.Scalar("SELECT COUNT(*) FROM SndHoReason WHERE SOURCE_ID = ? AND UPPER(REASON_NAME) = UPPER(?) AND REASON_ID <> ?", strSourceId, Trim(strReasonName), Trim(strReasonId))) > 0 Then
                Return "'" & Trim(strReasonName) & "' already exists; not saved."
            End If
            Dim intRows As Integer = Db.Execute("UPDATE SndHoReason SET REASON_NAME = ?, SOURCE_ID = ?, UPDATE_STOCK = ?, IS_MISC = ?, LOC_ID = ?, USER_ID = ?, LOG_DATE = ?, SYSTEM_IP = ? WHERE REASON_ID = ?", _
                Trim(strReasonName), strSourceId, strUpdateStock, strIsMisc, strLocId, strUserId, dtmLogDate, strSystemIp, Trim(strReasonId))
            ' Zero affected rows means no reason has that code, so the form is told that nothing
            ' was saved.
            If intRows = 0 Then Return Trim(strReasonId) & " not found; not saved."
            Return "Updated " & Trim(strReasonId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class
