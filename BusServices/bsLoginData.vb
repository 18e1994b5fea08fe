Imports System.IO
Imports System.Xml

''' <summary>
''' Login services: the companies, teams, locations, users and periods the login form offers,
''' the password check, the remembered Login.xml and the parameter file written at login.
''' </summary>
Public Class bsLoginData

    Private Const CONST_LOGINDATE_SQL As String = "SELECT IFNULL(MAX(LAST_LOGIN_DATE), date('now')) AS LOGINDATE FROM SndHoAccPeriod"

    Public Function GetCompanyInfo() As DataSet
        Try
            Dim dsCompany As DataSet = Db.GetDataSet("COMPANY", "SELECT COM_NAME, COM_ID, COM_LOGO, COM_ADD1, COM_ADD2 FROM SndHoCompany ORDER BY COM_NAME")
            Return Db.Fill(dsCompany, "ServerLoginDate", CONST_LOGINDATE_SQL)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Locations of a company; strLocId is a LIKE pattern ("%" for all).</summary>
    Public Function GetLocationInfo(ByVal strCompId As String, ByVal strLocId As String) As DataSet
        Try
            Return Db.GetDataSet("LOCATION", "SELECT LOC_NAME, LOC_ID, COM_ID, LOC_STATE FROM SndHoLocation WHERE COM_ID = ? AND LOC_ID LIKE ? ORDER BY LOC_NAME", strCompId, strLocId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Teams of a company (table LOB) and the currencies (table Currency).</summary>
    Public Function GetLOBInfo(ByVal strCompId As String, ByVal strLobId As String) As DataSet
        Try
            Dim dsLob As DataSet = Db.GetDataSet("LOB", "SELECT LOB_NAME, LOB_ID FROM SndHoLob WHERE COM_ID = ? AND LOB_ID LIKE ? ORDER BY LOB_NAME", strCompId, strLobId)
            Return Db.Fill(dsLob, "Currency", "SELECT NAME, CURRENCYID, SEXCHANGERATE FROM SndHoCurrency ORDER BY NAME")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    Public Function GetUserInfo(ByVal strLocId As String) As DataSet
        Try
            Dim dsUser As DataSet = Db.GetDataSet("USER", "SELECT USER_NAME, USER_ID FROM SndHoUser WHERE LOC_ID = ? AND IS_ACTIVE = 'Y' ORDER BY USER_NAME", strLocId)
            Return Db.Fill(dsUser, "ServerLoginDate", CONST_LOGINDATE_SQL)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Table 0: the last login date of the team at the location; table 1: its accounting periods,
    ''' the latest first; table Logindate: whether the server fixes the login date.
    ''' </summary>
    Public Function GetLastLoginDate(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String) As DataSet
        Try
            Dim dsPeriod As DataSet = Db.GetDataSet("LASTLOGIN", "SELECT IFNULL(MAX(LAST_LOGIN_DATE), date('now')) AS LOGINDATE FROM SndHoAccPeriod WHERE COM_ID = ? AND LOB_ID = ? AND LOC_ID = ?", strCompId, strLobId, strLocId)
            Db.Fill(dsPeriod, "PERIOD", "SELECT PERIOD_NAME, YEAR_ID, PARAM_VALUE, PERIOD_ID, FROM_DATE, UPTO_DATE FROM SndHoAccPeriod WHERE COM_ID = ? AND LOB_ID = ? AND LOC_ID = ? ORDER BY FROM_DATE DESC", strCompId, strLobId, strLocId)
            Db.Fill(dsPeriod, "Logindate", "SELECT IFNULL(MAX(PARAM_VALUE), 'FALSE') AS PARAM_VALUE FROM SndIbisParameter WHERE COM_ID = ? AND LOB_ID = ? AND LOC_ID = ? AND PARAM_ID = 'gstrServerLoginDate'", strCompId, strLobId, strLocId)
            Return dsPeriod
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Returns "" when the user may log in, else the reason. strLockMesg is set to a warning that
    ''' does not stop the login.
    ''' </summary>
    Public Function ValidateLogin(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strUserId As String, ByVal strPwd As String, ByVal strPeriodStatus As String, ByVal strYearId As String, ByVal dtLogDate As Date, ByRef strLockMesg As String) As String
        Try
            strLockMesg = ""
            Dim objPwd As Object = Db.Scalar("SELECT USER_PWD FROM SndHoUser WHERE USER_ID = ? AND LOC_ID = ? AND COM_ID = ?", strUserId, strLocId, strCompId)
            If objPwd Is Nothing OrElse IsDBNull(objPwd) OrElse CStr(objPwd) <> strPwd Then Return "Invalid Password"
            Dim dsPeriod As DataSet = Db.GetDataSet("PERIOD", "SELECT FROM_DATE, UPTO_DATE, PARAM_VALUE FROM SndHoAccPeriod WHERE COM_ID = ? AND LOB_ID = ? AND LOC_ID = ? AND YEAR_ID = ?", strCompId, strLobId, strLocId, strYearId)
            If dsPeriod.Tables(0).Rows.Count = 0 Then Return "Accounting Period is not defined"
            Dim dtrPeriod As DataRow = dsPeriod.Tables(0).Rows(0)
            If UCase(dtrPeriod("PARAM_VALUE").ToString) <> "OPEN" Then Return "Accounting Period is Closed"
            If dtLogDate.Date < CDate(dtrPeriod("FROM_DATE")).Date Or dtLogDate.Date > CDate(dtrPeriod("UPTO_DATE")).Date Then
                Return "Login Date is not within the Accounting Period"
            End If
            Db.Execute("UPDATE SndHoAccPeriod SET LAST_LOGIN_DATE = ? WHERE COM_ID = ? AND LOB_ID = ? AND LOC_ID = ? AND YEAR_ID = ?", dtLogDate.Date, strCompId, strLobId, strLocId, strYearId)
            Return ""
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The login's period (FROM_DATE, UPTO_DATE): the month of the month close controller
    ''' (SndHoMonthClose) that holds the login date, whose end the month close asks the login date
    ''' to be; the accounting year when the location keeps no such month.
    ''' </summary>
    Public Function GetFromToDate(ByVal strLocId As String, ByVal strCompId As String, ByVal strPeriodName As String, ByVal strLoginDate As String, ByVal strLobId As String) As DataSet
        Try
            Dim dsMonth As DataSet = Db.GetDataSet("PERIOD", "SELECT MONTH_FROM AS FROM_DATE, END_DATE AS UPTO_DATE FROM SndHoMonthClose WHERE LOC_ID = ? AND COM_ID = ? " & _
                "AND date(MONTH_FROM) <= date(?) AND date(END_DATE) >= date(?)", strLocId, strCompId, CDate(strLoginDate), CDate(strLoginDate))
            If dsMonth.Tables(0).Rows.Count > 0 Then Return dsMonth
            Return Db.GetDataSet("PERIOD", "SELECT FROM_DATE, UPTO_DATE FROM SndHoAccPeriod WHERE LOC_ID = ? AND COM_ID = ? AND PERIOD_NAME = ? AND LOB_ID = ?", strLocId, strCompId, strPeriodName, strLobId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Post-dated cheques of the location that fall due on the login date.</summary>
    Public Function GetPDS(ByVal strCompId As String, ByVal strLocId As String, ByVal strLoginDate As String) As DataSet
        Try
            Return Db.GetDataSet("PDC", "SELECT CHQ_NO FROM SndPDCheques WHERE COM_ID = ? AND LOC_ID = ? AND date(CHQ_DATE) = date(?) AND STATUS = 'P'", strCompId, strLocId, CDate(strLoginDate))
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    Public Function GetAllParam(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String) As DataSet
        Try
            Return Db.GetDataSet("SndIbisParameter", "SELECT PARAM_ID, PARAM_VALUE FROM SndIbisParameter WHERE COM_ID = ? AND LOB_ID = ? AND LOC_ID = ?", strCompId, strLobId, strLocId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Writes the parameters of the company, team and location to IbisParameters.xml in the folder, and the team's marketing hierarchy to Territory.xml.</summary>
    Public Sub GetAllParameter(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strFolder As String)
        Try
            Dim dsParam As DataSet = Db.GetDataSet("PARAMETER", "SELECT COM_ID, LOB_ID, LOC_ID, PARAM_ID, PARAM_VALUE FROM SndIbisParameter WHERE COM_ID = ? AND LOB_ID = ? AND LOC_ID = ?", strCompId, strLobId, strLocId)
            dsParam.DataSetName = "IbisParameters"
            If Not Directory.Exists(strFolder) Then Directory.CreateDirectory(strFolder)
            dsParam.WriteXml(strFolder & "IbisParameters.xml")
            ' The team's marketing hierarchy (territories …) that the customer master reads by id.
            Db.GetDataSet("TERRITORY", "SELECT MKTH_ANAL_ID, MKTH_ANAL_NAME, MKTH_ATTB_ID FROM SndHoMkthAnalysis WHERE LOB_ID = ?", strLobId).WriteXml(strFolder & "Territory.xml")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Sub

    ''' <summary>Writes the login rows (Code, Name, Value, Id) to strFileName.xml in the folder.</summary>
    Public Sub CreateLoginFile(ByVal dsLogin As DataSet, ByVal strFolder As String, ByVal strFileName As String)
        Try
            If Not Directory.Exists(strFolder) Then Directory.CreateDirectory(strFolder)
            dsLogin.WriteXml(strFolder & strFileName & ".xml")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads a login file into Code -> Name pairs (the DATE, SERVER and DATABASE rows included).
    ''' strError is set when the file can't be read.
    ''' </summary>
    Public Function ReadLoginXMLFile(ByVal strFile As String, ByRef strError As String) As Hashtable
        Dim htLogin As New Hashtable
        Try
            If Not File.Exists(strFile) Then
                strError = "File not found"
                Return htLogin
            End If
            Dim dsLogin As New DataSet
            dsLogin.ReadXml(strFile)
            For Each dtrLogin As DataRow In dsLogin.Tables(0).Rows
                htLogin(dtrLogin("Code").ToString) = dtrLogin("Name").ToString
            Next
        Catch ex As Exception
            strError = ex.Message
        End Try
        Return htLogin
    End Function

    ''' <summary>The database and server names shown on the status bar.</summary>
    Public Sub GetDBDetails(ByRef strDataBaseName As String, ByRef strServerName As String)
        strDataBaseName = Path.GetFileName(Db.DatabaseFile)
        strServerName = Environment.MachineName
    End Sub

End Class
