' Serves the change-password screen. Two lookups fill its location and user lists for one location
' and company. UpdateUserPWD checks the old password and writes the new one in a single UPDATE.
' Each method rethrows any failure as an ApplicationException that keeps only the message.
Namespace WsChangePassword

    Public Class WsChangePassword

        Public Function FillLocations(ByVal strLocId As String, ByVal strCompId As String) As DataSet
            Try
                Return Db.GetDataSet("LOCATION", "SELECT LOC_NAME, LOC_ID FROM SndHoLocation WHERE LOC_ID = ? AND COM_ID = ?", strLocId, strCompId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        Public Function FillUsers(ByVal strLocId As String, ByVal strCompId As String) As DataSet
            Try
                Return Db.GetDataSet("USER", "SELECT USER_NAME, USER_ID FROM SndHoUser WHERE LOC_ID = ? AND COM_ID = ? ORDER BY USER_NAME", strLocId, strCompId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Changes the user's password when the old one matches; returns the message to show.</summary>
        Public Function UpdateUserPWD(ByVal strCompId As String, ByVal strUserName As String, ByVal strUserId As String, ByVal strOldPwd As String, ByVal strNewPwd As String) As String
            Try
                ' The old password is part of the WHERE clause, so a wrong old password, or an
                ' unknown user or company, updates no row. Zero rows is the only result read as
                ' "Old Password is incorrect".
                If Db.Execute("UPDATE SndHoUser SET USER_PWD = ? WHERE USER_ID = ? AND COM_ID = ? AND USER_PWD = ?", strNewPwd, strUserId, strCompId, strOldPwd) = 0 Then
                    Return "Old Password is incorrect"
                End If
                Return "Password changed successfully for " & strUserName
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
