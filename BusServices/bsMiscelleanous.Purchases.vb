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

End Class
