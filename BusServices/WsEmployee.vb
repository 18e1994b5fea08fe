' Reads and writes the employee rows of SndHoEmployee for one company and team. GetEmployees feeds
' the search list, and its left joins keep an employee without a designation or HQ in the list
' with those names null. IsCodeExist is the duplicate check a caller runs before InsertData or
' UpdateData. Both writes store the code trimmed and upper-cased, which matches that check's
' trimmed, case-blind comparison. Every method rethrows any failure as an ApplicationException
' carrying only the message.
Namespace WsEmployee

    ''' <summary>
    ''' The employee master (frmEmployee): the field force that the MIS employee hierarchy and the
    ''' performance screen list (SndHoEmployee). Designation is an MIS level, HQ a territory.
    ''' </summary>
    Partial Public Class WsEmployee

        ''' <summary>Table Employee: the team's employees whose code or name contains the text.</summary>
        Public Function GetEmployees(ByVal strCompId As String, ByVal strLobId As String, ByVal strText As String) As DataSet
            Try
                ' An empty strText makes both patterns %%, which lists every employee of the team
                ' with a non-null code or name; a % or _ typed by the user acts as a wildcard.
                Return Db.GetDataSet("Employee", "SELECT e.EMP_ID, e.EMP_CODE, e.EMP_NAME, a.MKTH_ATTB_NAME AS DESIGNATION, t.MKTH_ANAL_NAME AS HQ, e.DOJ, " &
                    "e.PHONE_NO, e.EMAIL_ID, e.IS_ACTIVE, e.DESIGNATION_ID, e.USER_ROLE, e.HQ_ID FROM SndHoEmployee e " &
                    "LEFT JOIN SndMISAttribute a ON a.MKTH_ATTB_ID = e.DESIGNATION_ID LEFT JOIN SndHoMkthAnalysis t ON t.MKTH_ANAL_ID = e.HQ_ID " &
                    "WHERE e.COM_ID = ? AND e.LOB_ID = ? AND (e.EMP_CODE LIKE ? OR e.EMP_NAME LIKE ?) ORDER BY e.EMP_CODE",
                    strCompId, strLobId, "%" & strText & "%", "%" & strText & "%")
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        Public Function IsCodeExist(ByVal strCompId As String, ByVal strLobId As String, ByVal strCode As String, ByVal strEmpId As String) As Boolean
            Try
                ' strEmpId keeps the row being edited from counting against itself; for a new
                ' employee a Nothing id becomes "" through & "", so only a row with an empty id is
                ' excluded.
                Return CInt(Db.Scalar("SELECT COUNT(*) FROM SndHoEmployee WHERE COM_ID = ? AND LOB_ID = ? AND UPPER(EMP_CODE) = UPPER(?) AND EMP_ID <> ?", strCompId, strLobId, Trim(strCode), strEmpId & "")) > 0
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Adds an employee (id EMP0001 …) and returns the message to show.</summary>
        Public Function InsertData(ByVal strCompId As String, ByVal strLobId As String, ByVal strCode As String, ByVal strName As String, ByVal strDesignationId As String, ByVal strUserRole As String, ByVal dtDOJ As Date, ByVal strHQId As String, ByVal strPhone As String, ByVal strEmail As String, ByVal strActive As String, ByVal strUserId As String, ByVal dtLoginDate As Date) As String
            Try
                ' The next number is one past the largest numeric part after EMP across the whole
                ' table, not just this company: EMP0009 and EMP0012 give 13, so EMP0013, and an
                ' empty table gives 1. Past 9999 the format just widens, giving EMP10000.
                Dim intNext As Integer = CInt(Db.Scalar("SELECT IFNULL(MAX(CAST(SUBSTR(EMP_ID, 4) AS INTEGER)), 0) + 1 FROM SndHoEmployee WHERE EMP_ID LIKE 'EMP%'"))
                Dim strEmpId As String = "EMP" & intNext.ToString("0000")
                ' The values are positional, so their order must follow the table's column order;
                ' DOJ is stored without its time part.
                Db.Execute("INSERT INTO SndHoEmployee VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", strEmpId, strCompId, strLobId, UCase(Trim(strCode)), Trim(strName),
                    strDesignationId, strUserRole, dtDOJ.Date, strHQId, strPhone, strEmail, strActive, strUserId, dtLoginDate)
                Return "Employee " & strEmpId & " Saved Successfully"
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        Public Function UpdateData(ByVal strEmpId As String, ByVal strCode As String, ByVal strName As String, ByVal strDesignationId As String, ByVal strUserRole As String, ByVal dtDOJ As Date, ByVal strHQId As String, ByVal strPhone As String, ByVal strEmail As String, ByVal strActive As String, ByVal strUserId As String, ByVal dtLoginDate As Date) As String
            Try
                ' Company, team and id stay as inserted; only the editable fields and the audit
                ' user and date change.
                Db.Execute("UPDATE SndHoEmployee SET EMP_CODE = ?, EMP_NAME = ?, DESIGNATION_ID = ?, USER_ROLE = ?, DOJ = ?, HQ_ID = ?, PHONE_NO = ?, EMAIL_ID = ?, IS_ACTIVE = ?, USER_ID = ?, LOG_DATE = ? WHERE EMP_ID = ?",
                    UCase(Trim(strCode)), Trim(strName), strDesignationId, strUserRole, dtDOJ.Date, strHQId, strPhone, strEmail, strActive, strUserId, dtLoginDate, strEmpId)
                Return "Employee " & strEmpId & " Updated Successfully"
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
