Namespace WSMisc

    ''' <summary>Accounting period lookups.</summary>
    Partial Public Class WSMisc

        ''' <summary>The last day of the year before the period that holds the login date (the day before its FROM_DATE).</summary>
        Public Function GetLastYearDate(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strYear As String, ByVal dtLoginDate As Date) As Date
            Try
                Dim objFrom As Object = Db.Scalar("SELECT MIN(FROM_DATE) FROM SndHoAccPeriod WHERE COM_ID = ? AND LOC_ID = ? AND LOB_ID = ? AND date(FROM_DATE) <= date(?) AND date(UPTO_DATE) >= date(?)", _
                    strCompId, strLocId, strLobId, dtLoginDate, dtLoginDate)
                If objFrom Is Nothing OrElse IsDBNull(objFrom) Then
                    Dim intYear As Integer = IIf(dtLoginDate.Month >= 4, dtLoginDate.Year, dtLoginDate.Year - 1)
                    Return New Date(intYear, 3, 31)
                End If
                Return CDate(objFrom).Date.AddDays(-1)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
