''' <summary>The document date checks that the receipt screens call.</summary>
Partial Public Class bsMiscelleanous

    ''' <summary>
    ''' "" when a document may be dated on the login date; otherwise the reason, with dtRetDate the
    ''' date it refers to (the login date outside an open period of the location and team).
    ''' </summary>
    Public Function CheckDocDate(ByVal strCompId As String, ByVal strLocId As String, ByVal objLoginDate As Object, ByRef dtRetDate As Date, ByVal strLobId As String) As String
        Try
            Dim dtLogin As Date = CDate(objLoginDate).Date
            dtRetDate = dtLogin
            If CInt(Db.Scalar("SELECT COUNT(*) FROM SndHoAccPeriod WHERE COM_ID = ? AND LOC_ID = ? AND LOB_ID = ? AND date(FROM_DATE) <= date(?) AND date(UPTO_DATE) >= date(?) AND IFNULL(PARAM_VALUE, 'OPEN') <> 'CLOSE'", _
                    strCompId, strLocId, strLobId, dtLogin, dtLogin)) = 0 Then Return "No open accounting period for the date "
            Return ""
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>True when the document date falls in the year of the login date.</summary>
    Public Function ValidateDocumentYear(ByVal dtLoginDate As Date, ByVal dtDocDate As Date) As Boolean
        Return Year(dtLoginDate) = Year(dtDocDate)
    End Function

    ''' <summary>
    ''' True when the location has no document of the type (BR/BP) on the book yet, so the first one
    ''' may take another date than the login date; False once there is one.
    ''' </summary>
    Public Function ValidateNewDocumentDate(ByVal strCompId As String, ByVal strLocId As String, ByVal strDocType As String, ByVal strBookCode As String) As Boolean
        Try
            Return CInt(Db.Scalar("SELECT COUNT(*) FROM SndDocument d LEFT JOIN SndCashBank b ON b.ACC_ID = d.BANK_ID AND b.LOC_ID = d.LOC_ID " & _
                "WHERE d.COM_ID = ? AND d.LOC_ID = ? AND d.DOC_TYPE = ? AND IFNULL(b.BANKCODE, '') = ?", strCompId, strLocId, strDocType, strBookCode & "")) = 0
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>True when the document date is not before the last document of the type on the book at the location.</summary>
    Public Function ValidateDocumentDate(ByVal strCompId As String, ByVal strLocId As String, ByVal strDocType As String, ByVal strBookCode As String, ByVal strYear As String, _
                                         ByVal dtDocDate As Date, ByVal dtLoginDate As Date) As Boolean
        Try
            Dim objLast As Object = Db.Scalar("SELECT MAX(d.DOC_DATE) FROM SndDocument d LEFT JOIN SndCashBank b ON b.ACC_ID = d.BANK_ID AND b.LOC_ID = d.LOC_ID " & _
                "WHERE d.COM_ID = ? AND d.LOC_ID = ? AND d.DOC_TYPE = ? AND IFNULL(b.BANKCODE, '') = ?", strCompId, strLocId, strDocType, strBookCode & "")
            If objLast Is Nothing OrElse IsDBNull(objLast) Then Return True
            Return dtDocDate.Date >= CDate(objLast).Date
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class
