''' <summary>
''' The blank, post-dated and intransit cheques master (FrmBlankCheques): a customer's cheques in
''' SndBlankcheque, one row a cheque, sub type BC, PD or TC.
''' </summary>
Partial Public Class bsBlankCheques

    ''' <summary>
    ''' Maps the one-letter cheque kind to the stored DOC_SUB_TYPE: "B" gives BC, "P" gives PD, and
    ''' anything else, including "T" or an empty string, gives TC.
    ''' </summary>
    Private Shared Function SubType(ByVal strChequeType As String) As String
        Select Case strChequeType
            Case "B" : Return "BC"
            Case "P" : Return "PD"
            Case Else : Return "TC"
        End Select
    End Function

    ''' <summary>The location's customers: ACC_NAME_CITY, Acc_id, ACC_CODE, TAX_BASE (O for outstation).</summary>
    Public Function GetCustomer(ByVal strLocId As String, ByVal strCompId As String) As DataSet
        Try
            ' Lists only debtor accounts (ACC_TYPE 'D') whose ACTIVE flag is 'Y' or null.
            ' ACC_NAME_CITY adds " - CITY" only when CITY is not empty, so "Alpha" with city
            ' "Pune" shows "Alpha - Pune", and with no city shows "Alpha".
            Return Db.GetDataSet("Customer", "SELECT ACC_NAME || CASE WHEN IFNULL(CITY, '') = '' THEN '' ELSE ' - ' || CITY END AS ACC_NAME_CITY, ACC_ID AS Acc_id, ACC_CODE, IFNULL(TAX_BASE, '') AS TAX_BASE, ACC_NAME " & _
                "FROM SndAccounts WHERE LOC_ID = ? AND COM_ID = ? AND ACC_TYPE = 'D' AND IFNULL(ACTIVE, 'Y') = 'Y' ORDER BY ACC_NAME", strLocId, strCompId)
        Catch ex As Exception
            ' Only the message is carried into the ApplicationException; the first exception's
            ' type and stack trace are not passed on.
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    Public Function GetPayInSlip() As DataSet
        Try
            Return ChequeRegister.PayInSlips()
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    Public Function GetBank(ByVal strCompId As String, ByVal strLocId As String, ByVal strAccId As String) As DataSet
        Try
            Return ChequeRegister.CustomerBanks(strCompId, strLocId, strAccId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The customer's cheques of the kind (B, P, T), dates as dd/MM/yyyy.</summary>
    Public Function GetBlankCheqDetails(ByVal strCompId As String, ByVal strLocId As String, ByVal strAccId As String, ByVal strChequeType As String) As DataSet
        Try
            ' The LEFT JOINs keep cheques that have no team or pay-in slip. For these, LOB_NAME is
            ' null and SlipName is ''. Both dates come back as dd/MM/yyyy text, and rows are in
            ' document-number order.
            Return Db.GetDataSet("BlankCheques", "SELECT c.CHQ_NO AS chq_no, c.BANK_BRANCH AS bank_branch, c.BANK_NAME AS bank_name, c.BANK_ACCNO AS bank_accno, " & _
                "strftime('%d/%m/%Y', c.CHQ_DT) AS chq_dt, c.CHQ_AMT AS chq_amt, c.DOC_ID AS doc_id, c.STATUS AS status, c.PAYINSLIPID AS PayInslipId, c.REMARKS AS Remarks, " & _
                "c.ACTIVE AS Active, strftime('%d/%m/%Y', c.EXPECTED_DT) AS Expected_dt, c.LOB_ID, l.LOB_NAME, IFNULL(p.SLIPNAME, '') AS SlipName " & _
                "FROM SndBlankcheque c LEFT JOIN SndHoLob l ON l.LOB_ID = c.LOB_ID LEFT JOIN SndPayInSlip p ON p.PAYINSLIPID = c.PAYINSLIPID " & _
                "WHERE c.COM_ID = ? AND c.LOC_ID = ? AND c.ACC_ID = ? AND c.DOC_SUB_TYPE = ? ORDER BY c.DOC_NO", strCompId, strLocId, strAccId, SubType(strChequeType))
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Saves the new cheques of the grid; a cheque number the customer already has for the same bank is refused ("ERR…").</summary>
    Public Function Insert(ByVal dsCheques As DataSet, ByVal objCheque As WsBlankCheques.ObjBlankCheques) As String
        Try
            ' Insert and UpdateRecords behave the same. Save decides for each row whether to
            ' insert or update by whether its DOCID is blank.
            Return Save(dsCheques, objCheque)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Saves the edited cheques (rows with a DOCID) and adds the rows typed in without one.</summary>
    Public Function UpdateRecords(ByVal dsCheques As DataSet, ByVal objCheque As WsBlankCheques.ObjBlankCheques) As String
        Try
            Return Save(dsCheques, objCheque)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    Private Function Save(ByVal dsCheques As DataSet, ByVal obj As WsBlankCheques.ObjBlankCheques) As String
        ' Any cheque kind other than "B" is saved under the post-dated sub type constant.
        Dim strSub As String = If(obj.strChequeType = "B", obj.CONST_SUBDOCTYPE_BLANKCHEQUES, obj.CONST_SUBDOCTYPE_POSTDATEDCHEQUES)
        Dim intAdded As Integer = 0, intUpdated As Integer = 0
        ' All rows share one connection and transaction. A duplicate makes the method return
        ' before Commit, so none of the batch's earlier inserts or updates are kept.
        Using cn = Db.Open()
            Using tx = cn.BeginTransaction()
                For Each dr As DataRow In dsCheques.Tables(0).Rows
                    ' Appending "" turns a DBNull cell into an empty string before Trim.
                    Dim strDocId As String = Trim(dr("DOCID") & "")
                    Dim strChqNo As String = Trim(dr("CHQNO") & "")
                    Dim strLob As String = Trim(dr("LOB_ID") & "")
                    ' A row with no team of its own takes the header's LOBCode.
                    If strLob = "" Then strLob = obj.LOBCode
                    Dim strActive As String = Trim(dr("Active") & "")
                    If strActive = "" Then strActive = "Y"
                    ' Blank cheques store no amount. Other kinds use Val, which reads only the
                    ' leading number: "1500" gives 1500, "1,500" gives 1, and blank gives 0.
                    Dim objAmt As Object = If(obj.strChequeType = "B", Nothing, CObj(Val(dr("CHEQUEAMOUNT") & "")))
                    ' A cheque is a duplicate when the same company, location, customer, cheque
                    ' number and bank name already exist. The row's own DOC_ID is excluded, so
                    ' re-saving an edited row does not clash with itself. A new row has an empty
                    ' DOC_ID, so any existing match counts against it.
                    If CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndBlankcheque WHERE COM_ID = ? AND LOC_ID = ? AND ACC_ID = ? AND CHQ_NO = ? AND BANK_NAME = ? AND DOC_ID <> ?", _
                            obj.CompCode, obj.LocCode, obj.cmbAccountCode, strChqNo, Trim(dr("BANKNAME") & ""), strDocId)) > 0 Then
                        Return "ERROR : Cheque No " & strChqNo & " of " & Trim(dr("BANKNAME") & "") & " already exists for this customer."
                    End If
                    If strDocId = "" Then
                        Dim intNo As Integer = ChequeRegister.NextDocNo(cn, "SndBlankcheque", obj.CompCode, obj.LocCode, strSub, strDocId)
                        ' New rows start with STATUS 'N'. The header's pay-in slip goes on every
                        ' new row, or NULL when blank. The returned number is stored both as
                        ' DOC_NO and as the text USER_DOC_NO.
                        Db.Execute(cn, "INSERT INTO SndBlankcheque (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_SUB_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, CHQ_NO, CHQ_DT, CHQ_AMT, " & _
                            "BANK_NAME, BANK_BRANCH, BANK_ACCNO, PAYINSLIPID, REMARKS, ACTIVE, STATUS, EXPECTED_DT, CREATED_BY, CREATED_DATE, SYSTEM_IP) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, 'N', ?, ?, ?, ?)", _
                            strDocId, obj.CompCode, obj.LocCode, strLob, obj.CONST_DOCTYPE_CHEQUES, strSub, intNo, CStr(intNo), obj.LogDate, obj.cmbAccountCode, strChqNo, _
                            ChequeRegister.ToDate(dr("CHEQUEDATE")), objAmt, Trim(dr("BANKNAME") & ""), Trim(dr("BRANCHNAME") & ""), Trim(dr("ACCOUNTNO") & ""), _
                            If(Trim(obj.cmbPayinslip & "") = "", Nothing, obj.cmbPayinslip), Trim(dr("Remarks") & ""), strActive, ChequeRegister.ToDate(dr("EXPDATE")), obj.UserId, Now, obj.SystemIp)
                        intAdded += 1
                    Else
                        ' An update leaves DOC_NO, ACC_ID, STATUS and PAYINSLIPID as they were,
                        ' and stamps MODIFIED_BY and MODIFIED_DATE instead of the created fields.
                        Db.Execute(cn, "UPDATE SndBlankcheque SET LOB_ID = ?, CHQ_NO = ?, CHQ_DT = ?, CHQ_AMT = ?, BANK_NAME = ?, BANK_BRANCH = ?, BANK_ACCNO = ?, REMARKS = ?, ACTIVE = ?, " & _
                            "EXPECTED_DT = ?, MODIFIED_BY = ?, MODIFIED_DATE = ?, SYSTEM_IP = ? WHERE DOC_ID = ?", _
                            strLob, strChqNo, ChequeRegister.ToDate(dr("CHEQUEDATE")), objAmt, Trim(dr("BANKNAME") & ""), Trim(dr("BRANCHNAME") & ""), Trim(dr("ACCOUNTNO") & ""), _
                            Trim(dr("Remarks") & ""), strActive, ChequeRegister.ToDate(dr("EXPDATE")), obj.UserId, Now, obj.SystemIp, strDocId)
                        intUpdated += 1
                    End If
                    ' Runs inside the same transaction after each insert or update, so it sees the
                    ' row's new values and is undone along with it.
                    ChequeRegister.SyncPDC(cn, strDocId)
                Next
                tx.Commit()
            End Using
        End Using
        ' With no updates the message counts only additions. For example, 2 new rows give "2
        ' Cheque(s) Saved Successfully", while 1 edited and 3 new give "1 Cheque(s) Updated, 3
        ' Added Successfully".
        If intUpdated = 0 Then Return intAdded & " Cheque(s) Saved Successfully"
        Return intUpdated & " Cheque(s) Updated, " & intAdded & " Added Successfully"
    End Function

End Class
