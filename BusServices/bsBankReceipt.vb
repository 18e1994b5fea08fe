' Saves, lists, amends and reverses bank receipts and payments, and numbers their pay-in slips.
' Insert writes the header to SndDocument, the cheque row to SndPayInSlipData, one SndTransact row
' per non-zero grid line (SEQ_ID 1, 2, …) and a balancing bank-book row at SEQ_ID 0. SaveArap then
' reads those lines back on the same connection and passes them to bsARAP for matching. A register
' cheque the receipt uses is marked used through ChequeRegister.SyncPDC, and Reversal puts it
' back. Each write runs in one transaction on a connection from Db.Open, and every public member
' rethrows failures as ApplicationException carrying only the message.
Imports Mono.Data.Sqlite

''' <summary>
''' Bank receipts (DOC_TYPE BR) and payments (BP): the header in SndDocument, the cheque line in
''' SndPayInSlipData (as the cheque area writes a deposited PDC), the account lines in SndTransact
''' (SEQ_ID 0 the bank book, 1… the grid rows) and the adjustments FrmArap made in SndArap.
''' DOC_SUB_TYPE and BC_PD_DD carry the kind: C proper cheque, D demand draft, B blank, P post
''' dated, T intransit.
''' </summary>
Partial Public Class bsBankReceipt

#Region " Lookups "

    ''' <summary>The bank books of the location: BANKBOOK, Acc_ID, BankCode.</summary>
    Public Function GetBankBook(ByVal strCompId As String, ByVal strLocId As String, ByVal strBookLocId As String) As DataSet
        Try
            ' The location filter uses strBookLocId, not strLocId. Books with a null CASHBANK
            ' count as bank books, and only cash books ('C') are left out.
            Return Db.GetDataSet("BankBook", "SELECT BANKNAME AS BANKBOOK, ACC_ID AS Acc_ID, BANKCODE AS BankCode FROM SndCashBank " & _
                "WHERE COM_ID = ? AND LOC_ID = ? AND IFNULL(CASHBANK, 'B') <> 'C' ORDER BY BANKNAME", strCompId, strBookLocId)
        Catch ex As Exception
            ' Only the message is kept, so callers lose the inner exception's type and stack.
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The company's teams: Lob_Name, Lob_ID (strLobId "%" or "Y": all).</summary>
    Public Function GetLob(ByVal strCompId As String, ByVal strLobId As String, ByVal strAll As String) As DataSet
        Try
            ' A blank strLobId or "Y" becomes "%", which matches every team; a value that is
            ' already "%" passes through unchanged.
            Dim strLike As String = IIf(Trim(strLobId & "") = "" Or strLobId = "Y", "%", strLobId)
            ' IFNULL(COM_ID, ?) = ? lets teams with no company match any company.
            Return Db.GetDataSet("LOB", "SELECT LOB_NAME AS Lob_Name, LOB_ID AS Lob_ID, COM_ID FROM SndHoLob WHERE IFNULL(COM_ID, ?) = ? AND LOB_ID LIKE ? ORDER BY LOB_NAME", strCompId, strCompId, strLike)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The pay-in slip kinds: SlipName, PayInSlipID.</summary>
    Public Function GetPayInSlip() As DataSet
        Try
            ' PAYINSLIPID is cast to text so it compares as a string with the ids stored on pay-in
            ' slip rows, as GetBRBPDocument does.
            Return Db.GetDataSet("PayInSlip", "SELECT SLIPNAME AS SlipName, CAST(PAYINSLIPID AS TEXT) AS PayInSlipID FROM SndPayInSlip ORDER BY PAYINSLIPID")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The active accounts of the company usable at the location (strWhere: the form's " and …"
    ''' conditions on SndAccounts): Acc_name, Acc_name_City, Acc_ID, Tax_Base, ACC_CODE, LOC_ID,
    ''' ACC_TYPE; and HEADERINFO (OVERDUE_INTEREST) for the overdue days the adjustments use.
    ''' </summary>
    Public Function GetAccounts(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strWhere As String, ByVal strKind As String, ByVal strOther As String) As DataSet
        Try
            ' The LOC_ID column is the requested location for every row. Accounts with no location
            ' or this location qualify, and G accounts qualify from any location. strWhere is
            ' appended as raw SQL, so it must begin with " and ".
            Dim ds As DataSet = Db.GetDataSet("Accounts", "SELECT SndAccounts.ACC_NAME AS Acc_name, SndAccounts.ACC_NAME || ' - ' || IFNULL(SndAccounts.CITY, '') AS Acc_name_City, " & _
                "SndAccounts.ACC_ID AS Acc_ID, IFNULL(SndAccounts.TAX_BASE, '') AS Tax_Base, IFNULL(SndAccounts.ACC_CODE, SndAccounts.ACC_ID) AS ACC_CODE, ? AS LOC_ID, SndAccounts.ACC_TYPE " & _
                "FROM SndAccounts WHERE IFNULL(SndAccounts.COM_ID, ?) = ? AND IFNULL(SndAccounts.ACTIVE, 'Y') = 'Y' " & _
                "AND (IFNULL(SndAccounts.LOC_ID, '') IN ('', ?) OR SndAccounts.ACC_TYPE = 'G') " & strWhere & " ORDER BY SndAccounts.ACC_NAME", _
                strLocId, strCompId, strCompId, strLocId)
            ' The extra table always holds a single row with OVERDUE_INTEREST "0", so any
            ' overdue-interest figure the adjustment grid computes from it is zero.
            Dim dt As DataTable = ds.Tables.Add("HEADERINFO")
            dt.Columns.Add("OVERDUE_INTEREST", GetType(String))
            dt.Rows.Add("0")
            Return ds
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The banks the customer's cheques were drawn on before: Bank_Name, Bank_AccNo, Bank_Branch.</summary>
    Public Function GetDefaultBank(ByVal strCompId As String, ByVal strLocId As String, ByVal strAccId As String) As DataSet
        Try
            ' Pay-in slip rows add NULL account numbers, so MAX picks the register's account
            ' number for each bank and branch. Example: (X, Main, NULL) and (X, Main, '123') group
            ' to one row with Bank_AccNo '123'. Nameless banks are dropped.
            Return Db.GetDataSet("Bank", "SELECT BANK_NAME AS Bank_Name, MAX(IFNULL(BANK_ACCNO, '')) AS Bank_AccNo, IFNULL(BANK_BRANCH, '') AS Bank_Branch FROM (" & _
                "SELECT BANK_NAME, NULL AS BANK_ACCNO, BANK_BRANCH FROM SndPayInSlipData WHERE COM_ID = ? AND ACC_ID = ? " & _
                "UNION ALL SELECT BANK_NAME, BANK_ACCNO, BANK_BRANCH FROM SndBlankcheque WHERE COM_ID = ? AND ACC_ID = ?) " & _
                "WHERE IFNULL(BANK_NAME, '') <> '' GROUP BY BANK_NAME, IFNULL(BANK_BRANCH, '') ORDER BY BANK_NAME", strCompId, strAccId, strCompId, strAccId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The customer's unused cheques of the register for the kind (B blank, P post-dated due by
    ''' the login date, T intransit): Chq_no, Doc_id, Bank_Name, Bank_Branch, Bank_AccNo,
    ''' PayInslipId, CHQ_AMT, CHQ_DT.
    ''' </summary>
    Public Function GetData(ByVal strAccId As String, ByVal strBankRP As String, ByVal strKind As String, ByVal strLocId As String, ByVal strCompId As String, ByVal dtLoginDate As Date) As DataSet
        Try
            ' Kind P maps to register sub-type PD, T to TC, and anything else, B included, to BC.
            Dim strSubType As String = IIf(strKind = "P", "PD", IIf(strKind = "T", "TC", "BC"))
            ' The date test (? <> 'PD' OR …) limits only post-dated cheques to those due by the
            ' login date. Blank and intransit cheques are listed whatever their date. Only status
            ' N (unused) active cheques appear.
            Return Db.GetDataSet("Cheques", "SELECT IFNULL(CHQ_NO, '') AS Chq_no, DOC_ID AS Doc_id, IFNULL(BANK_NAME, '') AS Bank_Name, IFNULL(BANK_BRANCH, '') AS Bank_Branch, " & _
                "BANK_ACCNO AS Bank_AccNo, PAYINSLIPID AS PayInslipId, CHQ_AMT, CHQ_DT FROM SndBlankcheque WHERE ACC_ID = ? AND LOC_ID = ? AND COM_ID = ? AND DOC_SUB_TYPE = ? " & _
                "AND STATUS = 'N' AND IFNULL(ACTIVE, 'Y') = 'Y' AND (? <> 'PD' OR CHQ_DT IS NULL OR date(CHQ_DT) <= date(?)) ORDER BY CHQ_NO", _
                strAccId, strLocId, strCompId, strSubType, strSubType, dtLoginDate)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

#End Region

#Region " Find "

    ''' <summary>
    ''' The receipts (BR) or payments (BP) of the location from dtFrom (number dblDocNo when not 0;
    ''' strKind the BC_PD_DD or "%"); strWhere: the form's " And SndTransact./sndpayinslipdata./
    ''' SndCashBank." conditions. One row a document with the columns the list shows.
    ''' </summary>
    Public Function GetBRBPDocument(ByVal strCompId As String, ByVal strLocId As String, ByVal strYear As String, ByVal dtFrom As Date, ByVal dblDocNo As Double, _
                                    ByVal strBankRP As String, ByVal strKind As String, ByVal strWhere As String) As DataSet
        Try
            ' The inner join on SEQ_ID > 0 keeps only documents with at least one grid line. GROUP
            ' BY d.DOC_ID collapses the duplicates that several lines produce. dblDocNo 0 disables
            ' the number filter, strKind goes through LIKE so "%" matches every kind, and ref_id
            ' is filled only for cancelled (STATUS C) documents.
            Return Db.GetDataSet("BRBP", "SELECT d.DOC_ID AS Doc_ID, d.DOC_TYPE AS Doc_Type, strftime('%d/%m/%Y', d.DOC_DATE) AS Doc_Date, d.USER_DOC_NO AS User_Doc_No, d.DOC_NO AS Doc_No, " & _
                "d.DOC_SUB_TYPE AS Doc_Sub_Type, IFNULL(SndCashBank.BANKNAME, '') AS BookName, sndpayinslipdata.CHQ_NO AS Chq_no, strftime('%d/%m/%Y', sndpayinslipdata.CHQ_DT) AS Chq_Dt, " & _
                "IFNULL(sndpayinslipdata.BC_PD_DD, '') AS BC_PD_DD, ps.SLIPNAME AS PayInSlipName, sndpayinslipdata.BANK_NAME AS Bank, sndpayinslipdata.BANK_BRANCH AS Branch, " & _
                "a.ACC_NAME AS FAVOURING, a.ACC_NAME || ' - ' || IFNULL(a.CITY, '') AS ACC_NAME_CITY, d.REMARKS AS Remarks, IFNULL(d.DOC_AMT, 0) AS Doc_Amt, " & _
                "CASE WHEN d.STATUS = 'C' THEN d.DOC_ID END AS ref_id, sndpayinslipdata.PAY_IN_SLIP_NO AS Pay_in_slip_no, " & _
                "strftime('%d/%m/%Y', sndpayinslipdata.PAY_IN_SLIP_DATE) AS Pay_in_slip_date, strftime('%d/%m/%Y', sndpayinslipdata.CLEARING_DATE) AS Clearing_Date " & _
                "FROM SndDocument d JOIN SndTransact ON SndTransact.TRANSACT_ID = d.DOC_ID AND SndTransact.SEQ_ID > 0 " & _
                "LEFT JOIN sndpayinslipdata ON sndpayinslipdata.DOC_ID = d.DOC_ID LEFT JOIN SndCashBank ON SndCashBank.ACC_ID = d.BANK_ID AND SndCashBank.LOC_ID = d.LOC_ID " & _
                "LEFT JOIN SndPayInSlip ps ON CAST(ps.PAYINSLIPID AS TEXT) = CAST(sndpayinslipdata.PAYINSLIPID AS TEXT) LEFT JOIN SndAccounts a ON a.ACC_ID = d.ACC_ID " & _
                "WHERE d.COM_ID = ? AND d.LOC_ID = ? AND d.DOC_TYPE = ? AND date(d.DOC_DATE) >= date(?) AND (? = 0 OR d.DOC_NO = ?) " & _
                "AND IFNULL(sndpayinslipdata.BC_PD_DD, '') LIKE ? " & strWhere & " GROUP BY d.DOC_ID ORDER BY d.DOC_NO", _
                strCompId, strLocId, strBankRP, dtFrom, dblDocNo, dblDocNo, strKind)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The lines of a receipt/payment (table 0: Lob_Name, LOB_ID, acc_name, acc_code, acC_id,
    ''' DAMOUNT, CAMOUNT, dOC_ID, SEQ_ID — "00" the bank book), and in dsArap the documents its
    ''' lines were set against (doc_type, doc_date, due_date, USER_DOC_NO, DebitAmount,
    ''' CreditAmount, damount, camount, Discount, Discount_PER) as the saved adjustment view reads them.
    ''' </summary>
    Public Function GetBRBPData(ByVal strDocId As String, ByVal strAccId As String, ByVal strCompId As String, ByRef dsArap As DataSet) As DataSet
        Try
            ' The bank-book row sorts first and is shown as "00". Account and team names fall back
            ' to the raw id or blank when the lookup row is missing.
            Dim ds As DataSet = Db.GetDataSet("Lines", "SELECT IFNULL(b.LOB_NAME, '') AS Lob_Name, IFNULL(t.LOB_ID, '') AS LOB_ID, IFNULL(a.ACC_NAME, t.ACC_ID) AS acc_name, " & _
                "IFNULL(a.ACC_CODE, t.ACC_ID) AS acc_code, t.ACC_ID AS acC_id, IFNULL(t.DR_AMT, 0) AS DAMOUNT, IFNULL(t.CR_AMT, 0) AS CAMOUNT, t.TRANSACT_ID AS dOC_ID, " & _
                "CASE WHEN t.SEQ_ID = 0 THEN '00' ELSE CAST(t.SEQ_ID AS TEXT) END AS SEQ_ID FROM SndTransact t LEFT JOIN SndAccounts a ON a.ACC_ID = t.ACC_ID " & _
                "LEFT JOIN SndHoLob b ON b.LOB_ID = t.LOB_ID WHERE t.TRANSACT_ID = ? AND t.COM_ID = ? ORDER BY t.SEQ_ID", strDocId, strCompId)
            ' dsArap is ByRef, so a caller passing Nothing receives the new DataSet with the Arap
            ' table.
            If dsArap Is Nothing Then dsArap = New DataSet
            ' Each non-reversed SndArap row with this document on either side is joined to the
            ' ledger line of the other side. When that other document was the credit side the
            ' amount shows as damount, otherwise as camount. A blank strAccId widens the account
            ' filter to "%".
            Db.Fill(dsArap, "Arap", "SELECT " & _
                "CASE l.DOC_TYPE WHEN 'IN' THEN 'Invoice' WHEN 'BR' THEN 'Bank Receipt' WHEN 'BP' THEN 'Bank Payment' WHEN 'JV' THEN 'Journal' WHEN 'CN' THEN 'Credit Note' WHEN 'DN' THEN 'Debit Note' ELSE l.DOC_TYPE END AS doc_type, " & _
                "strftime('%d/%m/%Y', l.DOC_DATE) AS doc_date, IFNULL(strftime('%d/%m/%Y', l.DUE_DATE), '') AS due_date, IFNULL(l.USER_DOC_NO, '') AS USER_DOC_NO, " & _
                "l.DR_AMT AS DebitAmount, l.CR_AMT AS CreditAmount, CASE WHEN a.CR_ID = l.TRANSACT_ID THEN a.AMOUNT ELSE 0 END AS damount, " & _
                "CASE WHEN a.DR_ID = l.TRANSACT_ID THEN a.AMOUNT ELSE 0 END AS camount, IFNULL(a.DISCOUNT, 0) AS Discount, 0 AS Discount_PER " & _
                "FROM SndArap a JOIN SndArapLedger l ON (a.CR_ID = ? AND l.TRANSACT_ID = a.DR_ID AND l.SEQ_ID = a.DR_SEQ) OR (a.DR_ID = ? AND l.TRANSACT_ID = a.CR_ID AND l.SEQ_ID = a.CR_SEQ) " & _
                "WHERE IFNULL(a.REVERSED, 'N') = 'N' AND a.ACC_ID LIKE ? ORDER BY l.DOC_DATE", strDocId, strDocId, IIf(Trim(strAccId & "") = "", "%", strAccId))
            Return ds
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>True when the number is free for a new receipt/payment of the location (strDocType BKRT receipts, BKPY payments).</summary>
    Public Function Validate_Get_Doc_ID(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strDocType As String, ByVal strBookCode As String, _
                                        ByVal strYear As String, ByVal strDocNo As String) As Boolean
        Try
            ' Only the doc type decides the series: BKPY checks BP numbers and anything else
            ' checks BR. Example: BKRT with " 15 " checks BR number "15".
            Return CInt(Db.Scalar("SELECT COUNT(*) FROM SndDocument WHERE COM_ID = ? AND LOC_ID = ? AND DOC_TYPE = ? AND USER_DOC_NO = ?", strCompId, strLocId, _
                IIf(strDocType = "BKPY", "BP", "BR"), Trim(strDocNo))) = 0
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The earliest date another document was set against the receipt; Date.MaxValue when none was.</summary>
    Public Function GetLeastAdjustmentDate(ByVal strDocId As String) As Date
        Try
            ' Rows the receipt recorded itself (TRANSACT_ID equal to it) are ignored, as are
            ' reversed ones, so only later settlements by other documents count.
            Dim obj As Object = Db.Scalar("SELECT MIN(ADJ_DATE) FROM SndArap WHERE IFNULL(REVERSED, 'N') = 'N' AND TRANSACT_ID <> ? AND (DR_ID = ? OR CR_ID = ?)", strDocId, strDocId, strDocId)
            ' Date.MaxValue as the "none" result lets callers compare any date against it without
            ' a separate check.
            If obj Is Nothing OrElse IsDBNull(obj) Then Return Date.MaxValue
            Return CDate(obj)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>True when the receipt's cheque has a clearing date.</summary>
    Public Function ChequeCleared(ByVal strDocId As String, ByVal strCompId As String) As Boolean
        Try
            ' Any pay-in slip row for the document with a non-null CLEARING_DATE counts as
            ' cleared; Reversal refuses on this.
            Return CInt(Db.Scalar("SELECT COUNT(*) FROM SndPayInSlipData WHERE DOC_ID = ? AND COM_ID = ? AND CLEARING_DATE IS NOT NULL", strDocId, strCompId)) > 0
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The date a receipt/payment was reversed (its cheque bounced).</summary>
    Public Function GetChequeReversalDate(ByVal strDocId As String) As Date
        Try
            Dim obj As Object = Db.Scalar("SELECT REVERSAL_DATE FROM SndDocument WHERE DOC_ID = ?", strDocId)
            ' A missing document or an unreversed one both give today's date.
            If obj Is Nothing OrElse IsDBNull(obj) Then Return Date.Today
            Return CDate(obj)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

#End Region

#Region " Save "

    ''' <summary>Saves a bank receipt; its number, or "ERROR : …".</summary>
    Public Function BRInsert(ByVal strBankAccId As String, ByVal dblExchangeRate As Double, ByVal strBookCode As String, ByVal objBR As WsBankReceipt.BankReceipt, _
                             ByVal objLog As WsBankReceipt.LogData, ByVal dsGrid As DataSet, ByVal dsArap As DataSet, ByVal strCurrency As String, ByVal strExchangeRate As String, ByVal strUserId As String) As String
        ' Only the type, bank account, header, log, grids and user reach the shared Insert.
        Return Insert("BR", strBankAccId, objBR, objLog, dsGrid, dsArap, strUserId)
    End Function

    ''' <summary>Saves a bank payment; its number, or "ERROR : …".</summary>
    Public Function BPInsert(ByVal strBankAccId As String, ByVal dblExchangeRate As Double, ByVal strBookCode As String, ByVal objBR As WsBankReceipt.BankReceipt, _
                             ByVal objLog As WsBankReceipt.LogData, ByVal dsGrid As DataSet, ByVal dsArap As DataSet, ByVal strCurrency As String, ByVal strExchangeRate As String, ByVal strUserId As String) As String
        Return Insert("BP", strBankAccId, objBR, objLog, dsGrid, dsArap, strUserId)
    End Function

    ''' <summary>Updates the header of a saved receipt (remarks, cheque and pay-in slip details); its number, or "ERROR : …".</summary>
    Public Function BRUpdate(ByVal strDocId As String, ByVal objBR As WsBankReceipt.BankReceipt, ByVal objLog As WsBankReceipt.LogData) As String
        ' BRUpdate and BPUpdate share Update, which keys on the document id alone.
        Return Update(strDocId, objBR, objLog)
    End Function

    ''' <summary>Updates the header of a saved payment; its number, or "ERROR : …".</summary>
    Public Function BPUpdate(ByVal strDocId As String, ByVal objBR As WsBankReceipt.BankReceipt, ByVal objLog As WsBankReceipt.LogData) As String
        Return Update(strDocId, objBR, objLog)
    End Function

    Private Function Insert(ByVal strType As String, ByVal strBankAccId As String, ByVal objBR As WsBankReceipt.BankReceipt, ByVal objLog As WsBankReceipt.LogData, _
                            ByVal dsGrid As DataSet, ByVal dsArap As DataSet, ByVal strUserId As String) As String
        Try
            ' These checks run before any connection is opened, so a rejected call writes nothing.
            If dsGrid Is Nothing OrElse dsGrid.Tables.Count = 0 OrElse dsGrid.Tables(0).Rows.Count = 0 Then Return "ERROR : No account lines to save."
            If Trim(strBankAccId & "") = "" Then Return "ERROR : Bank book is missing."
            Dim strKind As String = Trim(objBR.BC_PC_DD & "")
            ' A blank kind is saved as C, a proper cheque.
            If strKind = "" Then strKind = "C"
            ' With the system-date flag set, the login date replaces the date typed on the form.
            Dim dtDoc As Date = IIf(objBR.gBlnSystemDocDate, objLog.LogDate, objBR.DocumentDate)
            Dim strResult As String
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    Dim strChqTag As String = Trim(objBR.ChequeNoTag & "")
                    ' Only receipts of kind B, P or T that carry a register cheque id are checked
                    ' against the cheque register.
                    If strType = "BR" And (strKind = "B" Or strKind = "P" Or strKind = "T") And strChqTag <> "" Then
                        ' A missing register row reads as "" and is refused like a used one.
                        ' Returning here leaves the transaction uncommitted, so nothing persists.
                        If CStr(Db.Scalar(cn, "SELECT STATUS FROM SndBlankcheque WHERE DOC_ID = ?", strChqTag) & "") <> "N" Then
                            Return "ERROR : Cheque No " & objBR.ChequeNo & " is already used."
                        End If
                    End If
                    Dim intNo As Integer
                    Dim strUserNo As String
                    ' The system-date flag forces a generated number even when one was typed.
                    If objBR.gBlnSystemDocDate Or Trim(objBR.DocumentNumber & "") = "" Then
                        ' The next number is the highest DOC_NO for company, location and type
                        ' plus one. Example: 41 gives 42, and the voucher number becomes "42".
                        intNo = CInt(Db.Scalar(cn, "SELECT IFNULL(MAX(DOC_NO), 0) + 1 FROM SndDocument WHERE COM_ID = ? AND LOC_ID = ? AND DOC_TYPE = ?", objLog.CompCode, objLog.LocCode, strType))
                        strUserNo = CStr(intNo)
                    Else
                        strUserNo = Trim(objBR.DocumentNumber)
                        ' A typed voucher number must be unused in the same company, location and
                        ' type.
                        If CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndDocument WHERE COM_ID = ? AND LOC_ID = ? AND DOC_TYPE = ? AND USER_DOC_NO = ?", objLog.CompCode, objLog.LocCode, strType, strUserNo)) > 0 Then
                            Return "ERROR : Voucher No. " & strUserNo & " is Already Present."
                        End If
                        ' A numeric typed number becomes DOC_NO directly (for example "105" gives
                        ' 105). Otherwise the next MAX+1 is used while USER_DOC_NO keeps the typed
                        ' text.
                        intNo = IIf(IsNumeric(strUserNo), CInt(Val(strUserNo)), CInt(Db.Scalar(cn, "SELECT IFNULL(MAX(DOC_NO), 0) + 1 FROM SndDocument WHERE COM_ID = ? AND LOC_ID = ? AND DOC_TYPE = ?", objLog.CompCode, objLog.LocCode, strType)))
                    End If
                    ' Example: location L1, type BR, number 42 gives "L1/BR/000042". Two typed
                    ' numbers that are numerically equal, such as "7" and "07", would build the
                    ' same id.
                    Dim strDocId As String = objLog.LocCode & "/" & strType & "/" & intNo.ToString("000000")
                    ' The rounded amount goes to both DOC_AMT and CHQ_AMT so header and cheque
                    ' agree.
                    Dim dblAmt As Double = Math.Round(objBR.DocumentAmount, 2)
                    ' New documents start with STATUS N, which Reversal later changes to C.
                    ' IS_RTGS is stored as Y only for exactly "Y", otherwise N.
                    Db.Execute(cn, "INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_SUB_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, DOC_AMT, BANK_ID, REMARKS, STATUS, " & _
                        "RECEIVED_FROM, IS_RTGS, CREATED_BY, CREATED_DATE) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, 'N', ?, ?, ?, ?)", strDocId, objLog.CompCode, objLog.LocCode, objLog.LOB, _
                        strType, strKind, intNo, strUserNo, dtDoc.Date, objBR.ReceivedFrom, dblAmt, strBankAccId, objBR.Remarks, objBR.ReceivedFromName, IIf(objBR.IS_RTGS = "Y", "Y", "N"), strUserId, Now)
                    ' "<new>" (numbers given later by the pay-in slip screen) is kept as no number.
                    Dim objSlipNo As Object = IIf(Val(objBR.PayInSlipNo & "") = 0, Nothing, Trim(objBR.PayInSlipNo & ""))
                    ' A slip date is stored only alongside a kept slip number, so the two are null
                    ' together.
                    Dim objSlipDate As Object = IIf(objSlipNo Is Nothing, Nothing, objBR.PayInSlipDate.Date)
                    ' Direct clearance stamps the document date as CLEARING_DATE, which makes
                    ' ChequeCleared true and blocks Reversal. PDC_DOC_ID keeps the register cheque
                    ' id that Reversal uses to release it.
                    Db.Execute(cn, "INSERT INTO SndPayInSlipData (DOC_ID, COM_ID, LOC_ID, LOB_ID, ACC_ID, BC_PD_DD, CHQ_NO, CHQ_DT, CHQ_AMT, BANK_NAME, BANK_BRANCH, BANK_ID, PAYINSLIPID, " & _
                        "PAY_IN_SLIP_NO, PAY_IN_SLIP_DATE, CLEARING_DATE, PDC_DOC_ID) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", strDocId, objLog.CompCode, objLog.LocCode, objLog.LOB, _
                        objBR.ReceivedFrom, strKind, Trim(objBR.ChequeNo & ""), objBR.ChequeDate.Date, dblAmt, objBR.DrawnOnBank, objBR.BranchName, strBankAccId, objBR.PayInSlip, objSlipNo, objSlipDate, _
                        IIf(objBR.gblnDirectClearance, dtDoc.Date, Nothing), IIf(strChqTag = "", Nothing, strChqTag))
                    ' The bank book line (SEQ_ID 0) takes the other side of the grid lines.
                    Dim intSeq As Integer = 0
                    ' dblNet collects credits minus debits of the grid lines; its sign decides
                    ' which side the bank line takes.
                    Dim dblNet As Double = 0
                    For Each dr As DataRow In dsGrid.Tables(0).Rows
                        ' Amount (the grid's debit column) debits the account, Deductions credits it, receipts and payments alike.
                        Dim dblDr As Double = Math.Round(Val(dr("Amount") & ""), 2)
                        Dim dblCr As Double = Math.Round(Val(dr("Deductions") & ""), 2)
                        ' Rows with neither amount are skipped and use no SEQ_ID, so the stored
                        ' sequence has no gaps.
                        If dblDr = 0 And dblCr = 0 Then Continue For
                        intSeq += 1
                        ' Example: one row with Deductions 1000 and another with Amount 200 give
                        ' dblNet 800.
                        dblNet += dblCr - dblDr
                        ' LOBID, AccountId, Description, InvNo and Arap must exist as grid columns
                        ' or the row lookup throws and nothing is committed.
                        Db.Execute(cn, "INSERT INTO SndTransact (TRANSACT_ID, SEQ_ID, COM_ID, LOC_ID, LOB_ID, ACC_ID, DOC_DATE, DR_AMT, CR_AMT, NARRATION, INV_NO, ARAP) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", _
                            strDocId, intSeq, objLog.CompCode, objLog.LocCode, Trim(dr("LOBID") & ""), Trim(dr("AccountId") & ""), dtDoc.Date, dblDr, dblCr, dr("Description") & "", dr("InvNo") & "", dr("Arap") & "")
                    Next
                    ' A grid of all-zero rows is refused here, inside the open transaction, so the
                    ' header inserted above is discarded.
                    If intSeq = 0 Then Return "ERROR : No account lines to save."
                    ' Continuing the example, dblNet 800 gives the bank DR 800 and CR 0, and -300
                    ' would give CR 300. A net of 0 writes a bank line with both sides 0.
                    Db.Execute(cn, "INSERT INTO SndTransact (TRANSACT_ID, SEQ_ID, COM_ID, LOC_ID, LOB_ID, ACC_ID, DOC_DATE, DR_AMT, CR_AMT, NARRATION) VALUES (?, 0, ?, ?, ?, ?, ?, ?, ?, 'Bank')", _
                        strDocId, objLog.CompCode, objLog.LocCode, objLog.LOB, strBankAccId, dtDoc.Date, IIf(dblNet > 0, dblNet, 0), IIf(dblNet < 0, -dblNet, 0))
                    ' This must follow the line inserts because SaveArap reads SndTransact back on
                    ' this connection to find the SEQ_IDs.
                    SaveArap(cn, strDocId, dsArap, objLog.CompCode, objLog.LocCode, dtDoc, strUserId)
                    If strChqTag <> "" And strType = "BR" And (strKind = "B" Or strKind = "P" Or strKind = "T") Then
                        ' The register cheque is marked used (Y) and tied to this bank book before
                        ' the PDC sync runs in the same transaction.
                        Db.Execute(cn, "UPDATE SndBlankcheque SET STATUS = 'Y', BANK_ID = ?, MODIFIED_BY = ?, MODIFIED_DATE = ? WHERE DOC_ID = ?", strBankAccId, strUserId, Now, strChqTag)
                        ChequeRegister.SyncPDC(cn, strChqTag)
                    End If
                    tx.Commit()
                    ' The voucher number is kept past the Using blocks and returned only after a
                    ' successful commit.
                    strResult = strUserNo
                End Using
            End Using
            Return strResult
        Catch ex As Exception
            ' An exception before Commit leaves the transaction uncommitted, so no partial receipt
            ' remains.
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Records the adjustments of the ARAP table (TranAccountID, DocLobID, DocID, SeqID,
    ''' AdjustDebitAmount, AdjustCreditAmount, Discount) against the receipt's lines of the same
    ''' account and team.
    ''' </summary>
    Private Sub SaveArap(ByVal cn As SqliteConnection, ByVal strDocId As String, ByVal dsArap As DataSet, ByVal strCompId As String, ByVal strLocId As String, ByVal dtDoc As Date, ByVal strUserId As String)
        ' A missing table, or one without TranAccountID, means no adjustments were made, and the
        ' receipt saves without any.
        If dsArap Is Nothing OrElse dsArap.Tables.Count = 0 Then Exit Sub
        Dim dt As DataTable = dsArap.Tables(0)
        If Not dt.Columns.Contains("TranAccountID") Then Exit Sub
        Dim dsLines As New DataSet
        ' The lines are read through the open connection so the rows inserted earlier in the
        ' uncommitted transaction are visible.
        Using cmd As New SqliteCommand("SELECT SEQ_ID, ACC_ID, IFNULL(LOB_ID, '') AS LOB_ID, DR_AMT, CR_AMT FROM SndTransact WHERE TRANSACT_ID = @p AND SEQ_ID > 0 ORDER BY SEQ_ID", cn)
            cmd.Parameters.AddWithValue("@p", strDocId)
            Using da As New SqliteDataAdapter(cmd)
                da.Fill(dsLines)
            End Using
        End Using
        For Each drLine As DataRow In dsLines.Tables(0).Rows
            Dim strAcc As String = drLine("ACC_ID") & ""
            Dim strLob As String = drLine("LOB_ID") & ""
            Dim lstEntries As New List(Of bsARAP.ArapEntry)
            Dim dblDr As Double = Val(drLine("DR_AMT") & ""), dblCr As Double = Val(drLine("CR_AMT") & "")
            ' Each line becomes one entry flagged debit when DR exceeds CR, carrying the
            ' difference. Example: DR 0, CR 800 gives a credit entry of 800.
            lstEntries.Add(New bsARAP.ArapEntry(strDocId, CInt(drLine("SEQ_ID")), dblDr > dblCr, Math.Abs(dblDr - dblCr)))
            ' Clone copies only the columns, giving an empty table to collect this line's
            ' adjustment rows.
            Dim dtRows As DataTable = dt.Clone()
            For Each dr As DataRow In dt.Rows
                ' Adjustments are matched to a line by trimmed account id and team. Rows that fit
                ' no line are never recorded.
                If Trim(dr("TranAccountID") & "") = strAcc And Trim(dr("DocLobID") & "") = strLob Then dtRows.ImportRow(dr)
            Next
            ' Lines with no adjustment rows call nothing in bsARAP.
            If dtRows.Rows.Count = 0 Then Continue For
            ' Details are attached to the entry list before Match, which then records them against
            ' this document.
            bsARAP.AddDetails(lstEntries, dtRows, "DocID")
            bsARAP.Match(cn, strDocId, strAcc, strLob, lstEntries, strCompId, strLocId, dtDoc, strUserId)
        Next
    End Sub

    Private Function Update(ByVal strDocId As String, ByVal objBR As WsBankReceipt.BankReceipt, ByVal objLog As WsBankReceipt.LogData) As String
        Try
            ' This lookup runs outside the transaction. A missing document, or one with an empty
            ' voucher number, is reported as not found.
            Dim strNo As String = CStr(Db.Scalar("SELECT USER_DOC_NO FROM SndDocument WHERE DOC_ID = ?", strDocId) & "")
            If strNo = "" Then Return "ERROR : Document not found."
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    ' Only remarks and audit columns change on the header; amounts, date, accounts
                    ' and lines stay as saved.
                    Db.Execute(cn, "UPDATE SndDocument SET REMARKS = ?, MODIFIED_BY = ?, MODIFIED_DATE = ? WHERE DOC_ID = ?", objBR.Remarks, objLog.UserId, Now, strDocId)
                    ' A zero or blank slip number becomes null, and the IFNULLs below then keep
                    ' the stored slip number and date. An amendment therefore cannot clear a slip
                    ' number once set.
                    Dim objSlipNo As Object = IIf(Val(objBR.PayInSlipNo & "") = 0, Nothing, Trim(objBR.PayInSlipNo & ""))
                    Db.Execute(cn, "UPDATE SndPayInSlipData SET CHQ_NO = ?, CHQ_DT = ?, BANK_NAME = ?, BANK_BRANCH = ?, PAYINSLIPID = ?, PAY_IN_SLIP_NO = IFNULL(?, PAY_IN_SLIP_NO), " & _
                        "PAY_IN_SLIP_DATE = IFNULL(?, PAY_IN_SLIP_DATE), MODIFIED_BY = ?, MODIFIED_DATE = ? WHERE DOC_ID = ?", Trim(objBR.ChequeNo & ""), objBR.ChequeDate.Date, objBR.DrawnOnBank, _
                        objBR.BranchName, objBR.PayInSlip, objSlipNo, IIf(objSlipNo Is Nothing, Nothing, objBR.PayInSlipDate.Date), objLog.UserId, Now, strDocId)
                    tx.Commit()
                End Using
            End Using
            ' The stored voucher number is returned, not anything taken from the form.
            Return strNo
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Cancels a receipt/payment whose cheque bounced: STATUS C with the reversal date and reason,
    ''' its adjustments marked reversed (kept, so bounced-cheque receipts and letters find what it had settled); a blank/post-dated cheque it used returns to the register as unused.
    ''' "" when done, else the reason.
    ''' </summary>
    Public Function Reversal(ByVal strDocId As String, ByVal dtReversal As Date, ByVal strBankRP As String, ByVal objBR As WsBankReceipt.BankReceipt, ByVal objLog As WsBankReceipt.LogData, _
                             ByVal strCurrency As String, ByVal strExchangeRate As String, ByVal strRemarks As String, ByVal strUserId As String) As String
        Try
            ' The order of checks matters: missing document, already cancelled, then cleared
            ' cheque, each with its own message and no write.
            Dim strStatus As String = CStr(Db.Scalar("SELECT STATUS FROM SndDocument WHERE DOC_ID = ?", strDocId) & "")
            If strStatus = "" Then Return "Document not found."
            If strStatus = "C" Then Return "This Cheque is Already Cancelled"
            If ChequeCleared(strDocId, objLog.CompCode) Then Return "This cheque is already cleared, You Cannot Cancel it."
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    ' The reason is appended after a space, and TRIM drops the leading space when
                    ' there were no remarks.
                    Db.Execute(cn, "UPDATE SndDocument SET STATUS = 'C', REVERSAL_DATE = ?, REMARKS = TRIM(IFNULL(REMARKS, '') || ' ' || ?), MODIFIED_BY = ?, MODIFIED_DATE = ? WHERE DOC_ID = ?", _
                        dtReversal.Date, strRemarks, strUserId, Now, strDocId)
                    ' Every adjustment the document recorded or appears in on either side is
                    ' flagged reversed rather than deleted, so GetBRBPData and
                    ' GetLeastAdjustmentDate stop counting it.
                    Db.Execute(cn, "UPDATE SndArap SET REVERSED = 'Y' WHERE TRANSACT_ID = ? OR DR_ID = ? OR CR_ID = ?", strDocId, strDocId, strDocId)
                    Dim strPdc As String = CStr(Db.Scalar(cn, "SELECT PDC_DOC_ID FROM SndPayInSlipData WHERE DOC_ID = ?", strDocId) & "")
                    If strPdc <> "" Then
                        ' The register cheque returns to unused (N), so GetData lists it again and
                        ' Insert accepts it.
                        Db.Execute(cn, "UPDATE SndBlankcheque SET STATUS = 'N', MODIFIED_BY = ?, MODIFIED_DATE = ? WHERE DOC_ID = ?", strUserId, Now, strPdc)
                        ChequeRegister.SyncPDC(cn, strPdc)
                    End If
                    tx.Commit()
                End Using
            End Using
            ' An empty string signals success; every refusal above returns a non-empty reason.
            Return ""
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

#End Region

#Region " Pay-in slips "

    ''' <summary>
    ''' The receipts of the location whose cheque has no pay-in slip number yet (strAccId,
    ''' strBankCode: the bank book's code, strSlipId: "%" for any): ACC_CODE, FAVOURING, ACC_NAME_CITY, DOC_ID, ACC_ID,
    ''' BC_PD_DD, User_Doc_No, Doc_Date, CHQ_NO, CHQ_DT, Doc_Amt.
    ''' </summary>
    Public Function GetBRDocumentsForPayinSlip(ByVal strCompId As String, ByVal strLocId As String, ByVal strAccId As String, ByVal strBankAccId As String, ByVal strSlipId As String) As DataSet
        Try
            ' strBankAccId is compared with the bank book's BANKCODE, not an account id. Cancelled
            ' receipts are excluded. A slip number that is null, zero or text such as "<new>"
            ' casts to 0 in SQLite and counts as not yet numbered.
            Return Db.GetDataSet("Receipts", "SELECT IFNULL(a.ACC_CODE, d.ACC_ID) AS ACC_CODE, IFNULL(a.ACC_NAME, '') AS FAVOURING, IFNULL(a.ACC_NAME, '') || ' - ' || IFNULL(a.CITY, '') AS ACC_NAME_CITY, " & _
                "d.DOC_ID, d.ACC_ID, IFNULL(p.BC_PD_DD, '') AS BC_PD_DD, d.USER_DOC_NO AS User_Doc_No, strftime('%d/%m/%Y', d.DOC_DATE) AS Doc_Date, IFNULL(p.CHQ_NO, '') AS CHQ_NO, " & _
                "IFNULL(strftime('%d/%m/%Y', p.CHQ_DT), '') AS CHQ_DT, IFNULL(d.DOC_AMT, 0) AS Doc_Amt FROM SndDocument d JOIN SndPayInSlipData p ON p.DOC_ID = d.DOC_ID " & _
                "LEFT JOIN SndAccounts a ON a.ACC_ID = d.ACC_ID LEFT JOIN SndCashBank cb ON cb.ACC_ID = d.BANK_ID AND cb.LOC_ID = d.LOC_ID " & _
                "WHERE d.COM_ID = ? AND d.LOC_ID = ? AND d.DOC_TYPE = 'BR' AND IFNULL(d.STATUS, 'N') <> 'C' " & _
                "AND IFNULL(CAST(p.PAY_IN_SLIP_NO AS INTEGER), 0) = 0 AND d.ACC_ID LIKE ? AND IFNULL(cb.BANKCODE, '') LIKE ? AND IFNULL(CAST(p.PAYINSLIPID AS TEXT), '') LIKE ? ORDER BY d.DOC_NO", _
                strCompId, strLocId, strAccId, strBankAccId, strSlipId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Gives the receipts of table 0 (DOC_ID, PAYINSLIP_DATE) the location's next pay-in slip number; the message to show.</summary>
    Public Function UpdatePayinSlipNo(ByVal ds As DataSet, ByVal objLog As WsBankReceipt.LogData) As String
        Try
            ' An empty selection returns the prompt without opening a connection.
            If ds Is Nothing OrElse ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 Then Return "Please Select atleast One Document..."
            Dim intNo As Integer
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    ' One number is taken per call, the highest numeric slip number of the company
                    ' and location plus one. Example: 17 gives 18.
                    intNo = CInt(Db.Scalar(cn, "SELECT IFNULL(MAX(CAST(PAY_IN_SLIP_NO AS INTEGER)), 0) + 1 FROM SndPayInSlipData WHERE COM_ID = ? AND LOC_ID = ?", objLog.CompCode, objLog.LocCode))
                    For Each dr As DataRow In ds.Tables(0).Rows
                        ' Every selected receipt gets the same slip number, stored as text, and
                        ' each row supplies its own slip date.
                        Db.Execute(cn, "UPDATE SndPayInSlipData SET PAY_IN_SLIP_NO = ?, PAY_IN_SLIP_DATE = ?, MODIFIED_BY = ?, MODIFIED_DATE = ? WHERE DOC_ID = ?", _
                            CStr(intNo), ChequeRegister.ToDate(dr("PAYINSLIP_DATE")), objLog.UserId, Now, Trim(dr("DOC_ID") & ""))
                    Next
                    tx.Commit()
                End Using
            End Using
            ' intNo is read after the transaction is disposed; the message is reached only when
            ' Commit has succeeded.
            Return "Pay In Slip No " & intNo & " Generated Successfully"
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

#End Region

End Class
