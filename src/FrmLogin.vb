' Runs the login screen: it gathers company, location, team, user, password, accounting period,
' login date and currency, checks them through bsLoginData, then publishes the choices to global
' variables for the rest of the program. On load it reads the run mode from LoginDetails.xml and
' fills the company list. In LOCAL mode it then restores the previous selections from
' Data\Login.xml when the saved database and server still match. Choosing a company fills
' locations, teams and currencies; committing a location fills users; committing a team fills
' accounting periods and sets the login date, so each combo depends on the one before it. A
' successful login writes the Login, parameter, report-table and print-parameter XML files into
' the data folder for the current run mode and closes the form.
Imports BusServices
Imports System.IO
Imports Utilities
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.IO.Directory

Public Class FrmLogin
    ''' <summary>
    ''' GetDBDetails receives both fields during Load; GetLoginDS writes them as the DATABASE and
    ''' SERVER rows, and Load compares those saved rows with these fields before restoring old
    ''' selections.
    ''' </summary>
    Private StrDataBaseName As String
    Private StrServerName As String
    ''' <summary>
    ''' Set to "TRUE" or "FALSE" by CmbTeam_SelectionChangeCommitted from the team's Logindate
    ''' parameter; Load reads it right after calling that handler to decide whether the saved DATE
    ''' may override the picker.
    ''' </summary>
    Dim gstrServerLoginDate As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub FrmLogin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim strCurrentFullFilePath As String
            Dim strshortfolderPath As String
            Dim iIndex As Integer
            Dim strIpAddress As String
            strCurrentFullFilePath = Application.ExecutablePath
            iIndex = InStr(strCurrentFullFilePath, "bin", CompareMethod.Text)
            strIpAddress = Mid$(strCurrentFullFilePath, 1, iIndex + 3) & "IpAddress.xml"
            If iIndex > 0 Then strshortfolderPath = Mid$(strCurrentFullFilePath, 1, iIndex - 1)
            ' Points the parameter path at the startup folder with a trailing backslash;
            ' CmdLogin_Click later repoints it to a Data subfolder, so code that runs after login
            ' sees the later value.
            gstrFilePath_IbisParameter = System.Windows.Forms.Application.StartupPath & "\"
            gstrDataPath = gstrFilePath_IbisParameter & "Data\"
            Dim BusServices As bsLoginData
            BusServices = New bsLoginData
            BusServices.GetDBDetails(StrDataBaseName, StrServerName)
            ' LOCAL stays the run mode when LoginDetails.xml is absent.
            gstrApplicationRunAt = "LOCAL"
            If System.IO.File.Exists(gstrFilePath_IbisParameter & "LoginDetails.xml") Then

                Dim XmlTextRead As System.Xml.XmlTextReader
                XmlTextRead = New System.Xml.XmlTextReader(gstrFilePath_IbisParameter & "LoginDetails.xml")
                ' Clearing the resolver stops the reader from fetching external resources such as
                ' DTDs referenced by the file.
                XmlTextRead.XmlResolver = Nothing
                XmlTextRead.Read()
                ' Each start element reached overwrites the run mode with its VALUE attribute, so
                ' the last element read wins; the loop stops at the first end tag or at EOF. For
                ' <Settings><Mode VALUE="SERVER"/></Settings> the first Read lands on Settings,
                ' the loop reads Mode and takes SERVER, then hits the closing Settings and exits.
                ' An element without VALUE sets the mode to Nothing, which then takes the
                ' non-SERVER branches.
                Do While XmlTextRead.EOF = False
                    XmlTextRead.Read()
                    If XmlTextRead.IsStartElement = False Then Exit Do
                    gstrApplicationRunAt = XmlTextRead.GetAttribute("VALUE")
                Loop
                XmlTextRead.Close()
            End If
            ' Must run before the restore below so the company combo already holds items when its
            ' Text is set; it also sets the picker to the server login date.
            Fill_LoginInformation(BusServices)

            If gstrApplicationRunAt = "LOCAL" Then
                Dim strPath As String
                strPath = Application.StartupPath & "\Data"
                ' Creates the Data folder so the Login.xml read here and the files written at
                ' login have a directory.
                If Not System.IO.Directory.Exists(strPath) Then System.IO.Directory.CreateDirectory(strPath)
                Dim hshLoaindDetails As New Hashtable, strFath As String
                strFath = ""
                ' Returns a table keyed by the Code values that GetLoginDS writes (COM, LOC, LOB,
                ' USER, FM, DATE, DATABASE, SERVER, CURRENCY); the restore only proceeds when
                ' strFath comes back empty.
                hshLoaindDetails = BusServices.ReadLoginXMLFile(gstrFilePath_IbisParameter & "Data\Login.xml", strFath)
                If strFath = "" Then
                    ' Saved selections are applied only when they were made against the same
                    ' database and server, so ids from another database are never restored.
                    If hshLoaindDetails("DATABASE") = StrDataBaseName And hshLoaindDetails("SERVER") = StrServerName Then
                        CmbCompany.Text = hshLoaindDetails("COM")
                        CmbLocation.Text = hshLoaindDetails("LOC")

                        CmbTeam.Text = hshLoaindDetails("LOB")

                        ' These handlers are called directly because setting Text from code does
                        ' not raise SelectionChangeCommitted. The order matters: the location
                        ' handler fills the user list before USER is applied, and the team handler
                        ' fills the periods and sets gstrServerLoginDate before FM and DATE are
                        ' applied.
                        CmbLocation_SelectionChangeCommitted(sender, e)
                        CmbTeam_SelectionChangeCommitted(sender, e)
                        CmbUserName.Text = hshLoaindDetails("USER")
                        CmbAcPeriod.Text = hshLoaindDetails("FM")
                        ' The saved date is restored only when the team's parameter leaves the
                        ' login date under user control.
                        If UCase(gstrServerLoginDate) = "FALSE" Then
                            DtpLogDate.Value = CDate(hshLoaindDetails("DATE"))
                        End If

                        cmbCurrency.Text = hshLoaindDetails("CURRENCY")
                    End If
                End If
            End If
            BusServices = Nothing
        Catch ex As Exception
            ' Any failure during setup, including a missing server date table, is shown and the
            ' form closes.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Login Failure..")
            Me.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Fills the company combo from GetCompanyInfo. The column list is positional: com_name, com_ID
    ''' and com_logo become the col1, col2 and col3 values this form reads back as name, id and logo
    ''' file.
    ''' </summary>
    Private Function Fill_LoginInformation(ByVal ObjbsLoginData As bsLoginData)
        Dim DS_ComName As New DataSet
        Dim ColName() As String = {"com_name", "com_ID", "com_logo", ""}
        DS_ComName = ObjbsLoginData.GetCompanyInfo()

        Dim objUtility As New Utilities.Utilities
        objUtility.Fill_IBISCombo(CmbCompany, DS_ComName, ColName)
        ' Needs a ServerLoginDate table with at least one row; otherwise this throws and the
        ' exception reaches the handler in Load.
        DtpLogDate.Value = CDate(DS_ComName.Tables("ServerLoginDate").Rows(0).Item("LOGINDATE"))
        objUtility = Nothing
        ObjbsLoginData = Nothing
    End Function

    ''' <summary>
    ''' Shows the selected company's logo, then reloads the location, team and currency lists for
    ''' that company, so any earlier choices in those lists are replaced.
    ''' </summary>
    Private Sub CmbCompany_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCompany.SelectedIndexChanged
        Dim strCurrentFullFilePath As String
        Dim strshortfolderPath As String
        Dim iIndex As Integer
        strCurrentFullFilePath = Application.ExecutablePath
        Dim strImageName As String
        ' Returns early when the selection is cleared, because col3 and col2 cannot be read
        ' without an item.
        If IsNothing(CmbCompany.SelectedItem) = True Then Exit Sub
        strImageName = CmbCompany.SelectedItem.col3
        Dim objbsLoginData As New BusServices.bsLoginData
        Dim objUtilities As New Utilities.Utilities

        ' Keeps the path up to and including "bin", without a trailing separator. For
        ' C:\App\bin\Debug\x.exe the search finds "\bin\" at position 7, and Mid takes characters
        ' 1 to 10, giving C:\App\bin. If "\bin\" is absent, iIndex is 0 and only the first three
        ' characters remain, for example C:\.
        iIndex = InStr(strCurrentFullFilePath, IO.Path.DirectorySeparatorChar & "bin" & IO.Path.DirectorySeparatorChar, CompareMethod.Text)
        strshortfolderPath = Mid$(strCurrentFullFilePath, 1, iIndex + 3)

        ' When the logo file is missing, the previous company's image stays on screen.
        If System.IO.File.Exists(strshortfolderPath & "\" & strImageName) Then
            Dim IbisImage As New System.Drawing.Bitmap(strshortfolderPath & "\" & strImageName)
            'display the image
            If Not IsNothing(Me.PctCompLogo.Image) Then Me.PctCompLogo.Image.Dispose()
            Me.PctCompLogo.Image = IbisImage
            Me.PctCompLogo.SizeMode = PictureBoxSizeMode.StretchImage
        End If
        Dim dsLocationInfo As New DataSet
        Dim dsLobInfo As New DataSet

        Dim ColLocName() As String
        Dim ColLoBName() As String
        Dim ColCurr() As String

        If IsNothing(CmbCompany.SelectedItem) = True Then
            Exit Sub
        Else
            dsLocationInfo = objbsLoginData.GetLocationInfo(CmbCompany.SelectedItem.col2, "%")
        End If

        dsLobInfo = objbsLoginData.GetLOBInfo(CmbCompany.SelectedItem.col2, "%")
        'ColLocName, ColLoBName, ColCurr are fieldname arrays of the respective combobox tables
        ColLocName = New String() {"loc_name", "loc_ID", "com_id", "loc_state"}
        ' Location col2 is the location code and col4 the state; CmdLogin_Click reads both into
        ' globals.
        objUtilities.Fill_IBISCombo(CmbLocation, dsLocationInfo, ColLocName)
        ColLoBName = New String() {"Lob_name", "Lob_ID", "", ""}
        ' The team data set must contain both a LOB and a Currency table; currency col3 is the
        ' exchange rate that becomes gstrExchangeRate at login.
        objUtilities.Fill_IBISCombo(CmbTeam, dsLobInfo.Tables("LOB"), ColLoBName)
        ColCurr = New String() {"Name", "CurrencyId", "SExchangeRate", ""}
        objUtilities.Fill_IBISCombo(cmbCurrency, dsLobInfo.Tables("Currency"), ColCurr)
        objUtilities = Nothing
        objbsLoginData = Nothing
    End Sub

    Private Sub CmbCompany_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbCompany.KeyDown
        ' Pressing Enter in this field and in the other entry fields runs the same login path as
        ' the button.
        If e.KeyCode = Keys.Enter Then CmdLogin_Click(sender, e)
    End Sub

    Private Sub CmbLocation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbLocation.KeyDown
        If e.KeyCode = Keys.Enter Then CmdLogin_Click(sender, e)
    End Sub

    ''' <summary>
    ''' End terminates the whole process at once, without the usual form closing events.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        End
    End Sub
    ''' <summary>
    ''' Checks the fields in screen order and stops at the first failure, showing a message and
    ''' moving focus there; it returns True only when every check passes. A password made only of
    ''' spaces counts as blank.
    ''' </summary>
    Private Function ValidateCombo() As Boolean
        'to check weather the value has been incl in the reqd combo
        ValidateCombo = True
        If CmbCompany.SelectedItem Is Nothing Then
            MsgBox("Company Name Does Not Exsist", MsgBoxStyle.Information, "Message")
            ValidateCombo = False
            CmbCompany.Focus()
        ElseIf CmbLocation.SelectedItem Is Nothing Then
            MsgBox("Location Name Does Not Exsist", MsgBoxStyle.Information, "Message")
            ValidateCombo = False
            CmbLocation.Focus()
        ElseIf CmbTeam.SelectedItem Is Nothing Then
            MsgBox("LOB Name Does Not Exsist", MsgBoxStyle.Information, "Message")
            ValidateCombo = False
            CmbTeam.Focus()
        ElseIf CmbUserName.SelectedItem Is Nothing Then
            MsgBox("User Name Does Not Exsist", MsgBoxStyle.Information, "Message")
            ValidateCombo = False
            CmbUserName.Focus()
        ElseIf Trim(TxtPwd.Text) = "" Then
            MsgBox("Password Cannot Be Blank", MsgBoxStyle.Information, "Message")
            ValidateCombo = False
            TxtPwd.Focus()
        ElseIf CmbAcPeriod.SelectedItem Is Nothing Then
            MsgBox("Acounting Period Cannot Be Blank", MsgBoxStyle.Information, "Message")
            ValidateCombo = False
            CmbAcPeriod.Focus()
        ElseIf cmbCurrency.SelectedItem Is Nothing Then
            MsgBox("Select Currency", MsgBoxStyle.Information, "Message")
            ValidateCombo = False
            cmbCurrency.Focus()
        Else

        End If
    End Function
    Private Sub CmdLogin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdLogin.Click
        ' The date-format check runs first because the login date is later stored as a short date
        ' string and parsed back with CDate.
        If Main.isSystemDateFormatDDMMYYYY(False) = False Then
            Exit Sub
        End If
        ' Passing validation guarantees that every SelectedItem read below is set and the password
        ' is not blank.
        If Not ValidateCombo() Then Exit Sub
        Me.Cursor = Cursors.AppStarting
        Dim objbsLoginData As bsLoginData
        objbsLoginData = New bsLoginData()
        Dim dsAllParam As DataSet
        dsAllParam = New DataSet()

        Dim objUtilities As Utilities.Utilities
        objUtilities = New Utilities.Utilities()
        Dim objMiscelleanousBs As New BusServices.bsMiscelleanous
        Dim strMesg As String
        Dim strLockMesg As String

        ' A non-empty return rejects the login. The period is passed as col3 and col2, which are
        ' Param_value and Year_Id from the list the team handler loads. strLockMesg receives a
        ' second message.
        strMesg = objbsLoginData.ValidateLogin(CmbCompany.SelectedItem.Col2, CmbTeam.SelectedItem.Col2, CmbLocation.SelectedItem.Col2, CmbUserName.SelectedItem.Col2, Trim(TxtPwd.Text), CmbAcPeriod.SelectedItem.Col3, CmbAcPeriod.SelectedItem.Col2, DtpLogDate.Value, strLockMesg)
        If strMesg <> "" Then
            MsgBox(strMesg, MsgBoxStyle.Information, "Message")
            objbsLoginData = Nothing
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        ' The lock message is only informational; login continues after it.
        If strLockMesg <> "" Then
            MsgBox(strLockMesg, MsgBoxStyle.Information, "Message")
        End If
        Dim dsLoginInfo As New DataSet
        ' SERVER mode gives each location and user pair its own folder, named by joining the two
        ' ids with no separator: location L01 and user U7 give Data\L01U7.
        If gstrApplicationRunAt = "SERVER" Then
            Dim dirPath As String
            dirPath = System.Windows.Forms.Application.StartupPath & "\Data\" & CmbLocation.SelectedItem.col2 & CmbUserName.SelectedItem.col2
            If Not System.IO.Directory.Exists(dirPath) Then System.IO.Directory.CreateDirectory(dirPath)
        End If

        Dim strCurrentFullFilePath As String
        Dim strshortfolderPath As String
        Dim iIndex As Integer
        strCurrentFullFilePath = Application.ExecutablePath
        iIndex = InStr(strCurrentFullFilePath, "bin", CompareMethod.Text)
        strshortfolderPath = System.Windows.Forms.Application.StartupPath & "\"
        If gstrApplicationRunAt = "SERVER" Then
            ' The global path must be repointed before returnParamValue and the report XML writes
            ' below, which all build their file names from it.
            gstrFilePath_IbisParameter = strshortfolderPath & "Data\" & CmbLocation.SelectedItem.col2 & CmbUserName.SelectedItem.col2 & "\"
            ' The same per-user folder is passed here, and returnParamValue later reads
            ' IbisParameters.xml from that folder.
            objbsLoginData.GetAllParameter(CmbCompany.SelectedItem.Col2, CmbTeam.SelectedItem.Col2, CmbLocation.SelectedItem.Col2, strshortfolderPath & "Data\" & CmbLocation.SelectedItem.col2 & CmbUserName.SelectedItem.col2 & "\")
            Dim dsUserinfo As New DataSet
            Dim strFileName As String
            strFileName = "Login"
            ' GetLoginDS builds the nine-row Login table that CreateLoginFile saves under the name
            ' Login.
            dsUserinfo = GetLoginDS(dsUserinfo)
            objbsLoginData.CreateLoginFile(dsUserinfo, strshortfolderPath & "Data\" & CmbLocation.SelectedItem.col2 & CmbUserName.SelectedItem.col2 & "\", strFileName)
            dsAllParam = objbsLoginData.GetAllParam(CmbCompany.SelectedItem.Col2, CmbTeam.SelectedItem.Col2, CmbLocation.SelectedItem.Col2)
            ' WriteSchema stores the schema with the data so column types survive when the file is
            ' read back.
            dsAllParam.WriteXml(strshortfolderPath & "Data\" & CmbLocation.SelectedItem.col2 & CmbUserName.SelectedItem.col2 & "\SndIBISParameter.xml", XmlWriteMode.WriteSchema)
        Else
            ' Any run mode other than SERVER, including LOCAL, shares the single Data folder; this
            ' is the folder Load restores Login.xml from.
            gstrFilePath_IbisParameter = strshortfolderPath & "Data\"
            objbsLoginData.GetAllParameter(CmbCompany.SelectedItem.Col2, CmbTeam.SelectedItem.Col2, CmbLocation.SelectedItem.Col2, strshortfolderPath & "Data\")
            Dim dsUserinfo As New DataSet
            Dim strFileName As String
            strFileName = "Login"
            dsUserinfo = GetLoginDS(dsUserinfo)
            objbsLoginData.CreateLoginFile(dsUserinfo, strshortfolderPath & "Data\", strFileName)

            dsAllParam = objbsLoginData.GetAllParam(CmbCompany.SelectedItem.Col2, CmbTeam.SelectedItem.Col2, CmbLocation.SelectedItem.Col2)
            dsAllParam.WriteXml(strshortfolderPath & "Data\SndIBISParameter.xml", XmlWriteMode.WriteSchema)
        End If

        ' Publishes the selections for the rest of the program: col2 holds ids and codes, col1
        ' display names.
        gStrCompCode = CmbCompany.SelectedItem.col2
        gstrISCompanyName = CmbCompany.SelectedItem.col1
        gStrLOBCode = CmbTeam.SelectedItem.col2
        gstrLOBName = CmbTeam.SelectedItem.COL1
        gStrLocCode = CmbLocation.SelectedItem.col2
        gStrLocState = CmbLocation.SelectedItem.col4
        gStrLOBYear = CmbAcPeriod.SelectedItem.col2
        gstrUserId = CmbUserName.SelectedItem.col2
        gstrUserName = CmbUserName.SelectedItem.col1
        gStrLoginDate = DtpLogDate.Value
        gstrLocationName = CmbLocation.SelectedItem.col1
        ' Addresses are read from the source table row at SelectedIndex, so the combo's items must
        ' stay in the same order as that table's rows.
        gstrCompAddress1 = CmbCompany.SourceDataTable.Rows(CmbCompany.SelectedIndex).Item("COM_ADD1")
        gstrCompAddress2 = CmbCompany.SourceDataTable.Rows(CmbCompany.SelectedIndex).Item("COM_ADD2")

        gstrSystemIPAddress = GetIPAddress()
        gstrSystemName = Dns.GetHostName()
        gstrCurrency = cmbCurrency.SelectedItem.col2
        gstrExchangeRate = cmbCurrency.SelectedItem.col3
        'to retrieve from and upto date
        Dim dsFromTODate As New DataSet
        ' The period is passed by its displayed text, not by its id.
        dsFromTODate = objbsLoginData.GetFromToDate(gStrLocCode, gStrCompCode, CmbAcPeriod.Text, gStrLoginDate, gStrLOBCode)
        ' A Nothing result stops the login with the form still open. An empty table leaves
        ' gstFromDate and gstrUpToDate at their previous values and login continues.
        If Not IsNothing(dsFromTODate) Then
            If dsFromTODate.Tables(0).Rows.Count > 0 Then
                gstFromDate = dsFromTODate.Tables(0).Rows(0).Item("FROM_DATE")
                gstrUpToDate = dsFromTODate.Tables(0).Rows(0).Item("UPTO_DATE")
            End If
        Else
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        ' The three report settings come from IbisParameters.xml in the folder chosen above, with
        ' "" passed as the final argument.
        gstrReportsFolderPath = objMiscelleanousBs.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrReportsFolderPath", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
        gstrReportDSNName = objMiscelleanousBs.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrReportDSNName", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
        gstrReportCaption = objMiscelleanousBs.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrReportCaption", gstrFilePath_IbisParameter & "IbisParameters.xml", "")

        ' The post-dated cheque reminder runs for every location except HOF, compared
        ' case-insensitively.
        If UCase(gStrLocCode) <> UCase("HOF") Then
            'Pdc check on company and location.
            Dim dsPDSDet As DataSet
            Dim strCheqNo As String
            dsPDSDet = objbsLoginData.GetPDS(gStrCompCode, gStrLocCode, gStrLoginDate)
            Dim ActionMessage As String
            If Not IsNothing(dsPDSDet) Then
                If dsPDSDet.Tables(0).Rows.Count > 0 Then
                    For cn As Integer = 0 To dsPDSDet.Tables(0).Rows.Count - 1
                        ' Each number is prefixed with ",  ", and Mid then drops the first
                        ' character. Cheques 101 and 102 build ",  101,  102", which becomes "
                        ' 101,  102".
                        strCheqNo = strCheqNo & ",  " & Trim(dsPDSDet.Tables(0).Rows(cn).Item("CHQ_NO"))
                    Next
                    strCheqNo = Mid(strCheqNo, 2, Len(strCheqNo))
                    ActionMessage = " FOLLOWING POST DATED CHEQUES ARE DUE TODAY:  " & vbCrLf & vbCrLf & " CHEQUE NO:  " & strCheqNo
                    MsgBox(ActionMessage, MsgBoxStyle.Information, "Message")
                End If
            End If
        End If

        objbsLoginData = Nothing
        Dim ConnDs As New DataSet
        Dim ReportDS As New DataSet
        ' Report lookup tables are fetched through the reports web service and cached as XML in
        ' the parameter folder for later use.
        Dim objReports As New BusServices.wsReports.wsReports
        ConnDs = objReports.ExecuteQuery("select * from SndIbisReportTable")
        If Not IsNothing(ConnDs) Then ConnDs.WriteXml(gstrFilePath_IbisParameter & "ReportTable.xml")
        ConnDs = Nothing
        ' Single quotes in the ids are doubled so they stay inside the SQL string literals.
        ReportDS = objReports.ExecuteQuery("select * from SndIbisDosPrintParameter  where com_id='" & Replace(gStrCompCode, "'", "''") & "' and loc_id ='" & Replace(gStrLocCode, "'", "''") & "'")
        If Not IsNothing(ReportDS) Then ReportDS.WriteXml(gstrFilePath_IbisParameter & "SndIBISDosPrintParameter.xml")
        ReportDS = Nothing
        objReports = Nothing
        ' The form closes only after every file write has finished; the cursor is reset last.
        Me.Close()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Adds a Login table with Code, Name, Value and Id columns to the given data set and fills one
    ''' row per selection. Rows are added through Tables(0), so the data set must start empty; a
    ''' second call on the same data set throws, because a table named Login already exists.
    ''' </summary>
    Function GetLoginDS(ByVal gridDS As DataSet) As DataSet
        Dim dt As DataTable
        Dim dr As DataRow
        dt = gridDS.Tables.Add("Login")
        dt.Columns.Add("Code", Type.GetType("System.String"))
        dt.Columns("Code").DefaultValue = ""
        dt.Columns.Add("Name", Type.GetType("System.String"))
        dt.Columns("Name").DefaultValue = ""
        dt.Columns.Add("Value", Type.GetType("System.String"))
        dt.Columns("Value").DefaultValue = ""
        dt.Columns.Add("Id", Type.GetType("System.String"))
        dt.Columns("Id").DefaultValue = ""

        dr = gridDS.Tables(0).NewRow()
        dr("Code") = "COM"
        dr("Name") = CmbCompany.SelectedItem.col1
        ' For the company row, Value is col3, the logo file name; the other combo rows repeat the
        ' id in both Value and Id.
        dr("Value") = CmbCompany.SelectedItem.col3
        dr("Id") = CmbCompany.SelectedItem.col2
        gridDS.Tables(0).Rows.Add(dr)

        dr = gridDS.Tables(0).NewRow()
        dr("Code") = "LOC"
        dr("Name") = CmbLocation.SelectedItem.col1
        dr("Value") = CmbLocation.SelectedItem.col2
        dr("Id") = CmbLocation.SelectedItem.col2
        gridDS.Tables(0).Rows.Add(dr)

        dr = gridDS.Tables(0).NewRow()
        dr("Code") = "LOB"
        dr("Name") = CmbTeam.SelectedItem.col1
        dr("Value") = CmbTeam.SelectedItem.col2
        dr("Id") = CmbTeam.SelectedItem.col2
        gridDS.Tables(0).Rows.Add(dr)

        dr = gridDS.Tables(0).NewRow()
        dr("Code") = "USER"
        dr("Name") = CmbUserName.SelectedItem.col1
        dr("Value") = CmbUserName.SelectedItem.col2
        dr("Id") = CmbUserName.SelectedItem.col2
        gridDS.Tables(0).Rows.Add(dr)

        dr = gridDS.Tables(0).NewRow()
        dr("Code") = "FM"
        dr("Name") = CmbAcPeriod.SelectedItem.col1
        dr("Value") = CmbAcPeriod.SelectedItem.col2
        dr("Id") = CmbAcPeriod.SelectedItem.col2
        gridDS.Tables(0).Rows.Add(dr)

        dr = gridDS.Tables(0).NewRow()
        ' The date is saved as a short date string in the current culture, and Load parses it with
        ' CDate in the current culture, so the system date format must match between saving and
        ' loading.
        dr("Code") = "DATE"
        dr("Name") = DtpLogDate.Value.ToShortDateString
        dr("Value") = DtpLogDate.Value.ToShortDateString
        dr("Id") = DtpLogDate.Value.ToShortDateString
        gridDS.Tables(0).Rows.Add(dr)

        dr = gridDS.Tables(0).NewRow()
        ' These DATABASE and SERVER rows are what Load compares before trusting the saved
        ' selections.
        dr("Code") = "DATABASE"
        dr("Name") = StrDataBaseName
        dr("Value") = StrDataBaseName
        dr("Id") = ""
        gridDS.Tables(0).Rows.Add(dr)

        dr = gridDS.Tables(0).NewRow()
        dr("Code") = "SERVER"
        dr("Name") = StrServerName
        dr("Value") = StrServerName
        dr("Id") = ""
        gridDS.Tables(0).Rows.Add(dr)

        dr = gridDS.Tables(0).NewRow()
        dr("Code") = "CURRENCY"
        dr("Name") = cmbCurrency.SelectedItem.col1
        dr("Value") = cmbCurrency.SelectedItem.col2
        dr("Id") = cmbCurrency.SelectedItem.col2
        gridDS.Tables(0).Rows.Add(dr)

        Return gridDS
    End Function
    Private Sub CmbTeam_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbTeam.KeyDown
        If e.KeyCode = Keys.Enter Then CmdLogin_Click(sender, e)
    End Sub

    Private Sub CmbUserName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbUserName.KeyDown
        If e.KeyCode = Keys.Enter Then CmdLogin_Click(sender, e)
    End Sub

    Private Sub TxtPwd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPwd.KeyDown
        If e.KeyCode = Keys.Enter Then CmdLogin_Click(sender, e)
    End Sub

    Private Sub CmbAcPeriod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbAcPeriod.KeyDown
        If e.KeyCode = Keys.Enter Then CmdLogin_Click(sender, e)
    End Sub

    Private Sub CmbLocation_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbLocation.SelectedIndexChanged
        ' Any location change clears the team, so the team must be committed again, which also
        ' reloads the accounting periods.
        CmbTeam.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Loads the users for the committed location and resets the picker to the server login date.
    ''' The period list is cleared because periods depend on the team, which must be chosen again.
    ''' </summary>
    Private Sub CmbLocation_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbLocation.SelectionChangeCommitted
        Dim dsUserInfo As New DataSet
        Dim objbsLoginData As New BusServices.bsLoginData
        Dim objUtilities As New Utilities.Utilities

        If Not IsNothing(CmbLocation.SelectedItem) Then
            dsUserInfo = objbsLoginData.GetUserInfo(CmbLocation.SelectedItem.col2)
            Dim ColName() As String = {"user_name", "user_ID", "", ""}
            objUtilities.Fill_IBISCombo(CmbUserName, dsUserInfo, ColName)
            ' Requires a ServerLoginDate table with at least one row in the user data set.
            DtpLogDate.Value = CDate(dsUserInfo.Tables("ServerLoginDate").Rows(0).Item("LOGINDATE"))
        End If
        CmbAcPeriod.Items.Clear()
        CmbAcPeriod.Text = ""
        objUtilities = Nothing
        objbsLoginData = Nothing
    End Sub
    ''' <summary>
    ''' Runs only when a company and a location are selected with non-empty names and a team is
    ''' selected. GetLastLoginDate returns the periods in table 1, a reference date in the first
    ''' cell of table 0, and the date-control flag in the Logindate table.
    ''' </summary>
    Private Sub CmbTeam_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbTeam.SelectionChangeCommitted
        Dim ColAccPeriod() As String
        Dim dsAccPeriod As DataSet
        Dim objAcPeriod As BusServices.bsLoginData

        If Not CmbCompany.SelectedItem Is Nothing Then
            If CmbCompany.SelectedItem.col1 <> "" Then
                If Not CmbLocation.SelectedItem Is Nothing Then
                    If CmbLocation.SelectedItem.col1 <> "" Then
                        If Not CmbTeam.SelectedItem Is Nothing Then
                            dsAccPeriod = New DataSet
                            objAcPeriod = New BusServices.bsLoginData

                            dsAccPeriod = objAcPeriod.GetLastLoginDate(CmbCompany.SelectedItem.Col2, CmbTeam.SelectedItem.col2, CmbLocation.SelectedItem.col2)
                            ColAccPeriod = New String() {"Period_Name", "Year_Id", "Param_value", "Period_id"}
                            If Not dsAccPeriod Is Nothing Then
                                ' With no periods returned, the period combo and the picker are
                                ' left unchanged.
                                If dsAccPeriod.Tables(1).Rows.Count > 0 Then

                                    CmbAcPeriod.Text = ""
                                    CmbAcPeriod.Items.Clear()
                                    CmbAcPeriod.SelectedIndex = -1
                                    CmbAcPeriod.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.DataTable
                                    CmbAcPeriod.SourceDataString = ColAccPeriod
                                    CmbAcPeriod.SourceDataTable = dsAccPeriod.Tables(1)
                                    ' When the flag is TRUE, the date is locked. If the picker
                                    ' lies after the first period's UPTO_DATE, it moves to the
                                    ' later of UPTO_DATE and the table 0 date. With the picker on
                                    ' day 20 and UPTO_DATE on day 15, a table 0 date of day 10
                                    ' gives day 15, and a table 0 date of day 18 gives day 18.
                                    If dsAccPeriod.Tables("Logindate").Rows(0).Item("PARAM_VALUE") = "TRUE" Then
                                        gstrServerLoginDate = "TRUE"
                                        If DateDiff(DateInterval.Day, DtpLogDate.Value, CDate(dsAccPeriod.Tables(1).Rows(0).Item("UPTO_DATE"))) < 0 Then
                                            If DateDiff(DateInterval.Day, CDate(dsAccPeriod.Tables(1).Rows(0).Item("UPTO_DATE")), dsAccPeriod.Tables(0).Rows(0).Item(0)) < 0 Then
                                                DtpLogDate.Value = dsAccPeriod.Tables(1).Rows(0).Item("UPTO_DATE")
                                            Else
                                                DtpLogDate.Value = dsAccPeriod.Tables(0).Rows(0).Item(0)
                                            End If
                                        End If
                                        DtpLogDate.Enabled = False
                                    Else
                                        ' When the flag is not TRUE, the picker takes the table 0
                                        ' date and Load may later replace it with the saved date.
                                        gstrServerLoginDate = "FALSE"
                                        DtpLogDate.Value = dsAccPeriod.Tables(0).Rows(0).Item(0)
                                    End If
                                    ' The first period row becomes the selection.
                                    CmbAcPeriod.SelectedIndex = 0
                                End If
                            End If
                            objAcPeriod = Nothing
                            dsAccPeriod = Nothing
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Repeats the location commit so that typing a location and tabbing away also loads its users.
    ''' </summary>
    Private Sub CmbLocation_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbLocation.Validated
        Dim dsUserInfo As New DataSet
        Dim objbsLoginData As New BusServices.bsLoginData
        Dim objUtilities As New Utilities.Utilities

        If Not IsNothing(CmbLocation.SelectedItem) Then
            dsUserInfo = objbsLoginData.GetUserInfo(CmbLocation.SelectedItem.col2)
            Dim ColName() As String = {"user_name", "user_ID", "", ""}
            objUtilities.Fill_IBISCombo(CmbUserName, dsUserInfo, ColName)
            DtpLogDate.Value = CDate(dsUserInfo.Tables("ServerLoginDate").Rows(0).Item("LOGINDATE"))
        End If
        CmbAcPeriod.Items.Clear()
        CmbAcPeriod.Text = ""
        objUtilities = Nothing
        objbsLoginData = Nothing
    End Sub
    ''' <summary>
    ''' Mirrors the team commit handler. When the picker lies after UPTO_DATE, it always takes the
    ''' table 0 date, and it sets gstrServerLoginDate only in the TRUE case.
    ''' </summary>
    Private Sub CmbTeam_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbTeam.Validated
        Dim ColAccPeriod() As String
        Dim dsAccPeriod As DataSet
        Dim objAcPeriod As BusServices.bsLoginData

        If Not CmbCompany.SelectedItem Is Nothing Then
            If CmbCompany.SelectedItem.col1 <> "" Then
                If Not CmbLocation.SelectedItem Is Nothing Then
                    If CmbLocation.SelectedItem.col1 <> "" Then
                        If Not CmbTeam.SelectedItem Is Nothing Then
                            dsAccPeriod = New DataSet
                            objAcPeriod = New BusServices.bsLoginData

                            dsAccPeriod = objAcPeriod.GetLastLoginDate(CmbCompany.SelectedItem.Col2, CmbTeam.SelectedItem.col2, CmbLocation.SelectedItem.col2)
                            ColAccPeriod = New String() {"Period_Name", "Year_Id", "Param_value", "Period_id"}
                            If Not dsAccPeriod Is Nothing Then
                                If dsAccPeriod.Tables(1).Rows.Count > 0 Then

                                    CmbAcPeriod.Text = ""
                                    CmbAcPeriod.Items.Clear()
                                    CmbAcPeriod.SelectedIndex = -1
                                    CmbAcPeriod.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.DataTable
                                    CmbAcPeriod.SourceDataString = ColAccPeriod
                                    CmbAcPeriod.SourceDataTable = dsAccPeriod.Tables(1)
                                    If dsAccPeriod.Tables("Logindate").Rows(0).Item("PARAM_VALUE") = "TRUE" Then
                                        gstrServerLoginDate = "TRUE"
                                        If DateDiff(DateInterval.Day, DtpLogDate.Value, CDate(dsAccPeriod.Tables(1).Rows(0).Item("UPTO_DATE"))) < 0 Then
                                            DtpLogDate.Value = dsAccPeriod.Tables(0).Rows(0).Item(0)
                                        End If
                                        DtpLogDate.Enabled = False
                                    Else
                                        DtpLogDate.Value = dsAccPeriod.Tables(0).Rows(0).Item(0)
                                    End If
                                    CmbAcPeriod.SelectedIndex = 0
                                End If
                            End If
                            objAcPeriod = Nothing
                            dsAccPeriod = Nothing
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    Public Function GetDBVersion() As String
        GetDBVersion = False
        Dim objWSLogin As New BusServices.WsLoginData.WsLoginData
        ' The version string comes directly from the login web service.
        GetDBVersion = objWSLogin.GetDBVersion()
        objWSLogin = Nothing
    End Function
    Private Sub PctCompLogo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PctCompLogo.Click

    End Sub
    ''' <summary>
    ''' Returns "gateway / host address". Every gateway of every adapter is visited, each one
    ''' overwriting the result, so the last gateway found is used. With no gateways the first part
    ''' is empty, and the host part is the first entry of the host's DNS address list.
    ''' </summary>
    Public Function GetIPAddress() As String
        Dim strhost As String
        strhost = Dns.GetHostName()
        Dim host As Net.IPHostEntry = Net.Dns.GetHostEntry(strhost)

        Dim eachinterface As Net.NetworkInformation.NetworkInterface
        Dim interfaces() As Net.NetworkInformation.NetworkInterface
        Dim eachinterfaceproperties As Net.NetworkInformation.IPInterfaceProperties
        Dim eachIPAddressInformation As Net.NetworkInformation.GatewayIPAddressInformation
        Dim eachIPAddressInformationCollection As Net.NetworkInformation.GatewayIPAddressInformationCollection

        'get the collection of network adapters
        interfaces = Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces

        'set these to null now.
        eachinterfaceproperties = Nothing
        eachIPAddressInformationCollection = Nothing

        'loop through all the adapters 
        For Each eachinterface In interfaces
            'get the IPInterfaceProperties collection
            eachinterfaceproperties = eachinterface.GetIPProperties

            'get the gateway addresses 
            eachIPAddressInformationCollection = eachinterfaceproperties.GatewayAddresses
            For Each eachIPAddressInformation In eachIPAddressInformationCollection
                GetIPAddress = eachIPAddressInformation.Address.ToString()

            Next

        Next
        Return GetIPAddress + " / " + host.AddressList.GetValue(0).ToString()
    End Function
End Class
