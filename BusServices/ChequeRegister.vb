Imports Mono.Data.Sqlite

''' <summary>
''' What the cheque services share: the next document number of a kind, dates as the forms type
''' them (dd/MM/yyyy), and keeping SndPDCheques (the post-dated cheques the main window lists as
''' due) in step with the post-dated cheques of the register (SndBlankcheque).
''' </summary>
Friend Module ChequeRegister

    ''' <summary>The next number of the location's documents of the table and sub type, and its DOC_ID (HDOF/PD/000001).</summary>
    Public Function NextDocNo(ByVal cn As SqliteConnection, ByVal strTable As String, ByVal strCompId As String, ByVal strLocId As String, ByVal strSubType As String, ByRef strDocId As String) As Integer
        Dim intNo As Integer = CInt(Db.Scalar(cn, "SELECT IFNULL(MAX(DOC_NO), 0) + 1 FROM " & strTable & " WHERE COM_ID = ? AND LOC_ID = ? AND DOC_SUB_TYPE = ?", strCompId, strLocId, strSubType))
        strDocId = strLocId & "/" & strSubType & "/" & intNo.ToString("000000")
        Return intNo
    End Function

    ''' <summary>A date typed in the grid or a picker (d/M/yyyy in the en-GB culture the program runs in); Nothing when blank.</summary>
    Public Function ToDate(ByVal objValue As Object) As Object
        If objValue Is Nothing OrElse IsDBNull(objValue) Then Return Nothing
        If TypeOf objValue Is Date Then Return CDate(objValue)
        Dim strValue As String = Trim(CStr(objValue))
        If strValue = "" Then Return Nothing
        Dim dtm As Date
        If Date.TryParseExact(strValue, New String() {"d/M/yyyy", "dd/MM/yyyy", "d/M/yyyy HH:mm:ss", "dd/MM/yyyy HH:mm:ss", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dtm) Then Return dtm
        Return CDate(strValue)
    End Function

    ''' <summary>Writes the post-dated cheque DOC_ID of SndBlankcheque to SndPDCheques (STATUS P while pending, D once deposited, gone when inactive).</summary>
    Public Sub SyncPDC(ByVal cn As SqliteConnection, ByVal strDocId As String)
        Db.Execute(cn, "DELETE FROM SndPDCheques WHERE DOC_ID = ?", strDocId)
        Db.Execute(cn, "INSERT INTO SndPDCheques (COM_ID, LOC_ID, LOB_ID, DOC_ID, ACC_ID, CHQ_NO, CHQ_DATE, CHQ_AMT, BANK_NAME, BRANCH_NAME, STATUS) " & _
            "SELECT COM_ID, LOC_ID, LOB_ID, DOC_ID, ACC_ID, CHQ_NO, CHQ_DT, CHQ_AMT, BANK_NAME, BANK_BRANCH, CASE WHEN STATUS = 'Y' THEN 'D' ELSE 'P' END " & _
            "FROM SndBlankcheque WHERE DOC_ID = ? AND DOC_SUB_TYPE = 'PD' AND IFNULL(ACTIVE, 'Y') = 'Y'", strDocId)
    End Sub

    ''' <summary>Pay-in slip kinds (table PayInSlip: SlipName, PayInSlipID) and the company's teams (table LOB: COM_ID, LOB_ID, LOB_NAME).</summary>
    Public Function PayInSlips() As DataSet
        Dim ds As DataSet = Db.GetDataSet("PayInSlip", "SELECT SLIPNAME AS SlipName, CAST(PAYINSLIPID AS TEXT) AS PayInSlipID FROM SndPayInSlip ORDER BY PAYINSLIPID")
        Return Db.Fill(ds, "LOB", "SELECT COM_ID, LOB_ID, LOB_NAME FROM SndHoLob ORDER BY LOB_NAME")
    End Function

    ''' <summary>The banks a customer's earlier cheques were drawn on (Bank_Name, Bank_Accno, Bank_Branch).</summary>
    Public Function CustomerBanks(ByVal strCompId As String, ByVal strLocId As String, ByVal strAccId As String) As DataSet
        Return Db.GetDataSet("Bank", "SELECT BANK_NAME AS Bank_Name, IFNULL(MAX(BANK_ACCNO), '') AS Bank_Accno, BANK_BRANCH AS Bank_Branch FROM SndBlankcheque " & _
            "WHERE COM_ID = ? AND LOC_ID = ? AND ACC_ID = ? AND IFNULL(BANK_NAME, '') <> '' GROUP BY BANK_NAME, BANK_BRANCH ORDER BY BANK_NAME, BANK_BRANCH", strCompId, strLocId, strAccId)
    End Function

    ''' <summary>The location's bank books (BANKBOOK, ACC_ID, BANKCODE).</summary>
    Public Function BankBooks(ByVal strCompId As String, ByVal strLocId As String, ByVal strAccId As String) As DataSet
        Return Db.GetDataSet("BankBook", "SELECT BANKNAME AS BANKBOOK, ACC_ID, BANKCODE FROM SndCashBank WHERE COM_ID = ? AND LOC_ID = ? AND IFNULL(CASHBANK, 'B') = 'B' AND ACC_ID LIKE ? ORDER BY BANKNAME", strCompId, strLocId, If(strAccId = "", "%", strAccId))
    End Function

End Module
