''' <summary>Login, team and document date checks that the goods receipt screens (and others) call.</summary>
Partial Public Class bsMiscelleanous

    ''' <summary>True when the company, team and location of the login exist.</summary>
    Public Function CheckLogindata(ByVal strLocId As String, ByVal strLobId As String, ByVal strCompId As String) As Boolean
        Try
            Return CInt(Db.Scalar("SELECT (SELECT COUNT(*) FROM SndHoLocation WHERE LOC_ID = ? AND COM_ID = ?) * (SELECT COUNT(*) FROM SndHoLob WHERE LOB_ID = ?)", strLocId, strCompId, strLobId)) > 0
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The name of a team (LOB), "" when there is none.</summary>
    Public Function GetLob(ByVal strCompId As String, ByVal strLobId As String) As String
        Try
            Return CStr(If(Db.Scalar("SELECT LOB_NAME FROM SndHoLob WHERE LOB_ID = ?", strLobId), ""))
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' "" when a document may be dated on the login date; otherwise the reason, with dtRetDate the
    ''' date it refers to: the login date outside an open period of the location, or before the
    ''' last document of the location.
    ''' </summary>
    Public Function CheckDocDate(ByVal strCompId As String, ByVal strLocId As String, ByVal objLoginDate As Object, ByRef dtRetDate As Date, ByVal strLobId As String) As String
        Try
            Dim dtLogin As Date = CDate(objLoginDate).Date
            dtRetDate = dtLogin
            Dim intPeriods As Integer = CInt(Db.Scalar("SELECT COUNT(*) FROM SndHoAccPeriod WHERE COM_ID = ? AND LOC_ID = ? AND LOB_ID = ? AND date(FROM_DATE) <= date(?) AND date(UPTO_DATE) >= date(?) AND IFNULL(PARAM_VALUE, 'OPEN') <> 'CLOSE'", strCompId, strLocId, strLobId, dtLogin, dtLogin))
            If intPeriods = 0 Then Return "No open accounting period for the date"
            Dim objLast As Object = Db.Scalar("SELECT MAX(DOC_DATE) FROM SndDocument WHERE COM_ID = ? AND LOC_ID = ?", strCompId, strLocId)
            If Not objLast Is Nothing AndAlso Not IsDBNull(objLast) Then
                Dim dtLast As Date = CDate(objLast).Date
                If dtLogin < dtLast Then
                    dtRetDate = dtLast
                    Return "Document date cannot be before the last document date"
                End If
            End If
            Return ""
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class
