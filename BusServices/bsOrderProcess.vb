Imports System.Globalization

''' <summary>
''' Order processing: the invoices and stock transfers that pack lists posted (SndDocument DOC_TYPE
''' IN / ST, lines in SndDocDetail, elements in SndDocElement) listed for a period, and what is added
''' to them afterwards (SndDocDispatch: LR, shippers, transporter, freight, cash discount, bank and
''' insurance details, road permit, vehicle, issue and dispatch dates; SndDocDetail.SHIPPER_NO). The
''' print rows of a document (SndRptInvoiceDocument / SNDRPTSTNDOCUMENT) are refreshed whenever it
''' is listed or changed here, so that the DOS print reads what the document holds.
''' </summary>
Partial Public Class bsOrderProcess

    ''' <summary>The SndDocument type of a transaction type: STN, or a "G" sub type of INV (the STN notes), is a stock transfer (ST), else an invoice (IN).</summary>
    Private Shared Function DocType(ByVal strTranType As String, ByVal strSub As String) As String
        Return If(UCase(Trim(strTranType & "")) = "STN" Or strSub.Contains("G"), "ST", "IN")
    End Function

    ''' <summary>A team id as a LIKE pattern: "%" when blank or not a team (document ids carry none).</summary>
    Friend Shared Function LobPattern(ByVal strLobId As String) As String
        If Trim(strLobId & "") = "" OrElse Trim(strLobId) = "%" Then Return "%"
        If CInt(Db.Scalar("SELECT COUNT(*) FROM SndHoLob WHERE LOB_ID = ?", Trim(strLobId))) = 0 Then Return "%"
        Return Trim(strLobId)
    End Function

    ''' <summary>A date as the grid shows it (dd/MM/yyyy) or any date text; Nothing when blank or unreadable.</summary>
    Friend Shared Function ToDate(ByVal objValue As Object) As Object
        If objValue Is Nothing OrElse IsDBNull(objValue) Then Return Nothing
        If TypeOf objValue Is Date Then Return objValue
        Dim strValue As String = Trim(CStr(objValue))
        If strValue = "" Then Return Nothing
        Dim dt As Date
        If Date.TryParseExact(strValue, New String() {"dd/MM/yyyy", "d/M/yyyy", "dd/MM/yyyy HH:mm:ss", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss", "MM/dd/yyyy"}, _
                              CultureInfo.InvariantCulture, DateTimeStyles.None, dt) Then Return dt
        If Date.TryParse(strValue, dt) Then Return dt
        Return Nothing
    End Function

    ''' <summary>The customer types (CUST_TYPE, KEY_ID) of the company.</summary>
    Public Function GetCustType(ByVal strLobId As String, ByVal strCompId As String) As DataSet
        Try
            Return Db.GetDataSet("CUSTTYPE", "SELECT CUST_TYPE, KEY_ID FROM SndHoCustType WHERE IFNULL(COM_ID, ?) = ? ORDER BY CUST_TYPE", strCompId, strCompId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The active customers of the location (ACC_TYPE D) of a customer type ("%" for all): ACC_ID,
    ''' ACC_CODE, ACC_NAME, ACC_NAME_CITY, TAX_BASE.
    ''' </summary>
    Public Function GetAccCustomers(ByVal strLobId As String, ByVal strLocId As String, ByVal strCompId As String, ByVal strCustType As String, _
                                    ByVal objPar As WsOrdProcess.OrdProcPar) As DataSet
        Try
            objPar.ErrorMessage = ""
            Return Db.GetDataSet("CUSTOMERS", "SELECT ACC_ID, IFNULL(ACC_CODE, ACC_ID) AS ACC_CODE, ACC_NAME, ACC_NAME || CASE WHEN IFNULL(CITY, '') = '' THEN '' ELSE ' - ' || CITY END AS ACC_NAME_CITY, " & _
                "IFNULL(TAX_BASE, '') AS TAX_BASE FROM SndAccounts WHERE ACC_TYPE = 'D' AND IFNULL(ACTIVE, 'Y') = 'Y' AND IFNULL(COM_ID, ?) = ? " & _
                "AND (IFNULL(LOC_ID, '') IN ('', ?)) AND IFNULL(CAST(CUST_TYPE_ID AS TEXT), '') LIKE ? ORDER BY ACC_NAME", _
                strCompId, strCompId, strLocId, IIf(Trim(strCustType & "") = "", "%", Trim(strCustType & "")))
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The invoices (TranType INV) or stock transfers (STN) of the location of the sub type for the
    ''' account ("%" for all), team and customer type: the latest intNoOfDocs when given, else those
    ''' dated from dtFrom to dtTo; blnPending keeps those without an LR. Reversed documents are left
    ''' out. One row a document, with what order processing added to it.
    ''' </summary>
    Public Function GetInvoices(ByVal strAccId As String, ByVal intNoOfDocs As Integer, ByVal blnPending As Boolean, ByVal strLobId As String, ByVal strCustType As String, _
                                ByVal strTranType As String, ByVal strLocId As String, ByVal strCompId As String, ByVal objPar As WsOrdProcess.OrdProcPar, _
                                ByVal dtFrom As Date, ByVal dtTo As Date, ByVal strSubTranType As String) As DataSet
        Try
            objPar.ErrorMessage = ""
            Dim strSub As String = Trim(strSubTranType & "")
            Dim strSql As String = "SELECT d.DOC_ID AS doc_id, IFNULL(d.USER_DOC_NO, CAST(d.DOC_NO AS TEXT)) AS USER_DOC_NO, d.DOC_NO AS doc_no, d.DOC_DATE AS doc_date, " & _
                "d.ACC_ID AS acc_id, IFNULL(a.ACC_NAME, IFNULL(lc.LOC_NAME, d.ACC_ID)) AS acc_name, IFNULL(a.ACC_CODE, IFNULL(lc.LOC_ID, d.ACC_ID)) AS acc_code, " & _
                "IFNULL((SELECT s.DOC_NO FROM SndSalesOrder s WHERE s.COMP_DOC_ID = d.ORDER_NO), IFNULL(d.ORDER_NO, '')) AS orderno, IFNULL(d.ORDER_NO, '') AS orderid, " & _
                "IFNULL(x.PACKAGES, 0) AS packages, t.TRANSPORTER_NAME AS transporter_name, t.TRANSPORTER_ID AS transporter_id, " & _
                "x.BANK_NAME AS bank_name, x.BANK_BRANCH AS bank_branch, x.BANK_AC AS bank_ac, d.DOC_AMT AS inv_amt, " & _
                "x.CASH_DISC AS cash_disc, x.CASH_DISC_PER AS cash_discPer, x.CASH_DISC AS cashdisc, NULL AS ADJ_AMT, x.CASH_DISC_PER AS cashdiscPer, x.TAX_DISC AS TaxDisc, " & _
                "x.ROAD_PERMIT AS roadpermit, x.VEHICLE_NO AS VehicleNo, x.FREIGHT AS freight, x.REMARKS AS remarks, x.INSURANCE_COVERED AS insurance_covered, " & _
                "x.INSURANCE_TEXT AS insurance_text, x.LR_NO AS lr_no, x.LR_DATE AS lr_dt, " & _
                "(SELECT SUM(l.AMOUNT) FROM SndDocDetail l WHERE l.DOC_ID = d.DOC_ID) AS ProductValue, d.DUE_DATE AS due_date, " & _
                "(SELECT c.CQ_DD FROM SndCustLimit c WHERE c.ACC_ID = d.ACC_ID AND c.LOB_ID = d.LOB_ID) AS CQ_DD, x.ISSUE_DATE AS ISSUE_DATE, x.DISPATCH_DATE AS DISPATCH_DATE " & _
                "FROM SndDocument d LEFT JOIN SndAccounts a ON a.ACC_ID = d.ACC_ID " & _
                "LEFT JOIN SndHoLocation lc ON lc.LOC_ID = d.ACC_ID OR 'L' || lc.LOC_ID = d.ACC_ID " & _
                "LEFT JOIN SndDocDispatch x ON x.DOC_ID = d.DOC_ID " & _
                "LEFT JOIN SndTransporter t ON t.TRANSPORTER_ID = IFNULL(x.TRANSPORTER_ID, (SELECT p.TRANSPORTER_ID FROM SndPackList p WHERE p.INV_DOC_ID = d.DOC_ID)) " & _
                "WHERE d.COM_ID = ? AND d.LOC_ID = ? AND d.DOC_TYPE = ? AND IFNULL(d.STATUS, 'A') NOT IN ('C', 'R') " & _
                "AND (IFNULL(d.DOC_SUB_TYPE, '') = ? OR (? IN ('IN', 'ST') AND IFNULL(d.DOC_SUB_TYPE, '') IN ('', 'IN', 'ST'))) " & _
                "AND IFNULL(d.ACC_ID, '') LIKE ? AND IFNULL(d.LOB_ID, '') LIKE ? " & _
                "AND (? = '%' OR IFNULL(CAST(a.CUST_TYPE_ID AS TEXT), '') LIKE ?) " & _
                "AND (? = 0 OR IFNULL(x.LR_NO, '') = '') "
            Dim strCustPattern As String = IIf(Trim(strCustType & "") = "", "%", Trim(strCustType & ""))
            Dim lstValues As New List(Of Object) From {strCompId, strLocId, DocType(strTranType, strSub), strSub, strSub, _
                IIf(Trim(strAccId & "") = "", "%", Trim(strAccId & "")), LobPattern(strLobId), strCustPattern, strCustPattern, IIf(blnPending, 1, 0)}
            If intNoOfDocs > 0 Then
                strSql &= "ORDER BY d.DOC_DATE DESC, d.DOC_NO DESC LIMIT " & intNoOfDocs
            Else
                strSql &= "AND date(d.DOC_DATE) BETWEEN date(?) AND date(?) ORDER BY d.DOC_DATE, d.DOC_NO"
                lstValues.Add(dtFrom.Date) : lstValues.Add(dtTo.Date)
            End If
            Dim ds As DataSet = Db.GetDataSet("INVOICES", strSql, lstValues.ToArray())
            If intNoOfDocs > 0 Then
                Dim dv As New DataView(ds.Tables(0)) With {.Sort = "doc_date, doc_no"}
                Dim dt As DataTable = dv.ToTable("INVOICES")
                ds = New DataSet : ds.Tables.Add(dt)
            End If
            For Each dr As DataRow In ds.Tables(0).Rows
                RefreshPrintRows(dr("doc_id") & "")
            Next
            Return ds
        Catch ex As Exception
            objPar.ErrorMessage = ex.Message
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The dispatch row of a document, made when it has none.</summary>
    Private Shared Sub EnsureDispatch(ByVal cn As Object, ByVal strDocId As String)
        Db.Execute(cn, "INSERT OR IGNORE INTO SndDocDispatch (DOC_ID, COM_ID, LOC_ID) SELECT DOC_ID, COM_ID, LOC_ID FROM SndDocument WHERE DOC_ID = ?", strDocId)
        Db.Execute(cn, "INSERT OR IGNORE INTO SndDocDispatch (DOC_ID) VALUES (?)", strDocId)
    End Sub

    ''' <summary>
    ''' Saves the rows of table 0 (doc_id, lr_no, lr_date, packages, LOADING_RATE, LOADING_CHARGES,
    ''' transporter_id, insurance_covered, insurance_text, bank_name, bank_branch, bank_ac, remarks,
    ''' due_date, cashdisc, RoadPermit, VehicleNo, freight, cashdiscPer, cashdiscBaseValue, TaxDisc)
    ''' into the documents' dispatch rows; a due date also goes on the document. Cash discount, tax
    ''' discount and freight are set only where the row carries one (non-zero). Returns the message.
    ''' </summary>
    Public Function LrUpdate(ByVal strTranType As String, ByVal dsLr As DataSet, ByVal strExtra As String, ByVal strLocId As String, ByVal strCompId As String, _
                             ByVal objPar As WsOrdProcess.OrdProcPar, ByVal strYear As String, ByVal strLoginDate As String, ByVal strUserId As String, _
                             ByVal strCurrency As String, ByVal strExchangeRate As String) As String
        Try
            objPar.ErrorMessage = "" : objPar.Message = ""
            If dsLr Is Nothing OrElse dsLr.Tables.Count = 0 OrElse dsLr.Tables(0).Rows.Count = 0 Then Return "No change found to save."
            Dim intCount As Integer = 0
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    For Each dr As DataRow In dsLr.Tables(0).Rows
                        Dim strDocId As String = Trim(dr("doc_id") & "")
                        If strDocId = "" Then Continue For
                        EnsureDispatch(cn, strDocId)
                        Db.Execute(cn, "UPDATE SndDocDispatch SET LR_NO = ?, LR_DATE = ?, PACKAGES = ?, LOADING_RATE = ?, LOADING_CHARGES = ?, TRANSPORTER_ID = ?, " & _
                            "INSURANCE_COVERED = ?, INSURANCE_TEXT = ?, BANK_NAME = ?, BANK_BRANCH = ?, BANK_AC = ?, REMARKS = ?, ROAD_PERMIT = ?, VEHICLE_NO = ?, " & _
                            "MODIFIED_BY = ?, MODIFIED_DATE = ? WHERE DOC_ID = ?", _
                            Trim(dr("lr_no") & ""), ToDate(dr("lr_date")), Val(dr("packages") & ""), Val(dr("LOADING_RATE") & ""), Val(dr("LOADING_CHARGES") & ""), _
                            IIf(Trim(dr("transporter_id") & "") = "", DBNull.Value, Trim(dr("transporter_id") & "")), IIf(Trim(dr("insurance_covered") & "") = "", "N", Trim(dr("insurance_covered") & "")), _
                            Trim(dr("insurance_text") & ""), Trim(dr("bank_name") & ""), Trim(dr("bank_branch") & ""), Trim(dr("bank_ac") & ""), Trim(dr("remarks") & ""), _
                            Trim(dr("RoadPermit") & ""), Trim(dr("VehicleNo") & ""), strUserId, Now, strDocId)
                        If Val(dr("cashdisc") & "") <> 0 Then
                            Db.Execute(cn, "UPDATE SndDocDispatch SET CASH_DISC = ?, CASH_DISC_PER = ?, CASH_DISC_BASE = ? WHERE DOC_ID = ?", _
                                Val(dr("cashdisc") & ""), Val(dr("cashdiscPer") & ""), Val(dr("cashdiscBaseValue") & ""), strDocId)
                        End If
                        If Val(dr("TaxDisc") & "") <> 0 Then Db.Execute(cn, "UPDATE SndDocDispatch SET TAX_DISC = ? WHERE DOC_ID = ?", Val(dr("TaxDisc") & ""), strDocId)
                        If Val(dr("freight") & "") <> 0 Then Db.Execute(cn, "UPDATE SndDocDispatch SET FREIGHT = ? WHERE DOC_ID = ?", Val(dr("freight") & ""), strDocId)
                        Dim objDue As Object = ToDate(dr("due_date"))
                        If objDue IsNot Nothing Then Db.Execute(cn, "UPDATE SndDocument SET DUE_DATE = ? WHERE DOC_ID = ?", objDue, strDocId)
                        intCount += 1
                    Next
                    tx.Commit()
                End Using
            End Using
            For Each dr As DataRow In dsLr.Tables(0).Rows
                RefreshPrintRows(Trim(dr("doc_id") & ""))
            Next
            Return IIf(UCase(strTranType) = "STN", "STN", "Invoice") & " Details Updated Successfully (" & intCount & ")."
        Catch ex As Exception
            objPar.ErrorMessage = ex.Message
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The document's LR row (DOC_ID, LR_NO, LR_DATE) when an LR number is on it.</summary>
    Public Function IsLrUpdated(ByVal strDocId As String, ByVal objPar As WsOrdProcess.OrdProcPar) As DataSet
        Try
            Return Db.GetDataSet("LR", "SELECT DOC_ID, LR_NO, LR_DATE FROM SndDocDispatch WHERE DOC_ID = ? AND IFNULL(LR_NO, '') <> ''", strDocId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The loading rate a shipper of the location costs (LOADING_RATE): the plan's, else the
    ''' location master's (null when neither is set). The location's row is always returned: on no
    ''' row the form cancels its LR save without a word.
    ''' </summary>
    Public Function GetPlanLoadingRate(ByVal strLocId As String, ByVal strCompId As String, ByVal objPar As WsOrdProcess.OrdProcPar) As DataSet
        Try
            Return Db.GetDataSet("LOADING", "SELECT IFNULL(p.LOADING_RATE, l.LOADING_RATE) AS LOADING_RATE FROM SndHoLocation l " & _
                "LEFT JOIN SndPlanLoadingRate p ON p.LOC_ID = l.LOC_ID AND p.COM_ID = l.COM_ID WHERE l.LOC_ID = ? AND l.COM_ID = ?", strLocId, strCompId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Whether another save holds the database; SQLite serialises writes itself, so never.</summary>
    Public Function IsTransactionOn(ByVal objPar As WsOrdProcess.OrdProcPar) As Boolean
        Return False
    End Function

    ''' <summary>The customer's credit days in the team (SndCustLimit.CUST_CREDIT_DAYS), 0 when none.</summary>
    Public Function GetCreditDays(ByVal strLocId As String, ByVal strCompId As String, ByVal strLobId As String, ByVal strAccId As String, ByVal strExtra As String, _
                                  ByVal objPar As WsOrdProcess.OrdProcPar) As Integer
        Try
            Return CInt(Val(Db.Scalar("SELECT MAX(CUST_CREDIT_DAYS) FROM SndCustLimit WHERE ACC_ID = ? AND IFNULL(LOB_ID, '') LIKE ? AND IFNULL(LOC_ID, ?) = ?", _
                strAccId, LobPattern(strLobId), strLocId, strLocId) & ""))
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The bank books of the location (Bank_name, ACC_ID, bank_acno, Bank_branch) that documents can be sent through.</summary>
    Public Function BankDtls(ByVal strLocId As String, ByVal strCompId As String, ByVal strAccId As String, ByVal objPar As WsOrdProcess.OrdProcPar) As DataSet
        Try
            Return Db.GetDataSet("BANK", "SELECT BANKNAME AS Bank_name, ACC_ID, IFNULL(BANKACCOUNT, IFNULL(BANK_ACC, '')) AS bank_acno, " & _
                "IFNULL(BANKADD1, '') AS Bank_branch FROM SndCashBank WHERE IFNULL(CASHBANK, 'B') = 'B' AND IFNULL(LOC_ID, ?) = ? AND IFNULL(COM_ID, ?) = ? ORDER BY BANKNAME", _
                strLocId, strLocId, strCompId, strCompId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>True when the document has been set against other entries (SndArap) or has cheques attached.</summary>
    Public Function IsAdjusted(ByVal strDocId As String, ByVal strTranType As String, ByVal objPar As WsOrdProcess.OrdProcPar, ByVal strExtra As String) As Boolean
        Try
            Return CInt(Db.Scalar("SELECT COUNT(*) FROM SndArap WHERE IFNULL(REVERSED, 'N') = 'N' AND (DR_ID = ? OR CR_ID = ?)", strDocId, strDocId)) > 0
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>True when receipts, cheques or DDs are attached to the invoice (SndArap made by the attach dialog, or SndPDCInvoice).</summary>
    Public Function IsAttached(ByVal strDocId As String, ByVal strTranType As String, ByVal objPar As WsOrdProcess.OrdProcPar) As Boolean
        Try
            If CInt(Db.Scalar("SELECT COUNT(*) FROM SndArap WHERE IFNULL(REVERSED, 'N') = 'N' AND TRANSACT_ID = ? AND DR_ID = ?", strDocId, strDocId)) > 0 Then Return True
            Return New bsARAP().InvoiceAttached(strDocId, Db.Scalar("SELECT COM_ID FROM SndDocument WHERE DOC_ID = ?", strDocId) & "")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Whether the customer's invoices of the team must be fully settled with their cheque/DD (bsARAP.IsMandtoryCD).</summary>
    Public Function IsMandtoryCD(ByVal strLocId As String, ByVal strCompId As String, ByVal strAccId As String, ByVal strLobId As String, _
                                 ByVal objPar As WsOrdProcess.OrdProcPar, ByVal blnEvidentMandatory As Boolean) As Boolean
        Try
            Return New bsARAP().IsMandtoryCD(strAccId, LobPattern(strLobId), strLocId, strCompId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The pending cheques/DDs attached to the invoice: strCQDD "D" when a DD (DOC_SUB_TYPE DD) is
    ''' among them, "B" for cheques, "" for none; dblAmount their attached amount.
    ''' </summary>
    Public Sub IsCQDDAttached(ByVal strDocId As String, ByVal strLocId As String, ByVal strCompId As String, ByVal strAccId As String, ByRef dblAmount As Double, _
                              ByRef strCQDD As String, ByVal objPar As WsOrdProcess.OrdProcPar)
        Try
            Dim ds As DataSet = Db.GetDataSet("CQDD", "SELECT c.DOC_SUB_TYPE, i.ADJAMT FROM SndPDCInvoice i JOIN SndBlankcheque c ON c.DOC_ID = i.DOC_ID " & _
                "WHERE i.INV_ID = ? AND c.STATUS = 'N' AND IFNULL(c.ACTIVE, 'Y') = 'Y'", strDocId)
            dblAmount = 0 : strCQDD = ""
            For Each dr As DataRow In ds.Tables(0).Rows
                dblAmount += Val(dr("ADJAMT") & "")
                If UCase(dr("DOC_SUB_TYPE") & "") = "DD" Then strCQDD = "D" Else If strCQDD = "" Then strCQDD = "B"
            Next
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Sub

    ''' <summary>Sets the invoice against the customer's open credit entries up to dblAmount (bsARAP.AdjustInvoice).</summary>
    Public Sub AdjustInvoice(ByVal strLocId As String, ByVal strCompId As String, ByVal strYear As String, ByVal strLoginDate As String, ByVal strDocId As String, _
                             ByVal dblChequeAmt As Double, ByVal dblAmount As Double, ByVal objPar As WsOrdProcess.OrdProcPar)
        Try
            Dim objLog As New WSArap.fnaLog With {.CompCode = strCompId, .LocCode = strLocId, .LogYear = strYear, .LogDate = CDate(If(ToDate(strLoginDate), Today)), .UserId = ""}
            Dim objArap As New WSArap.ARAP
            Call New bsARAP().AdjustInvoice(strDocId, dblAmount, objPar.gblnDirectClearance, objLog, objArap)
            objPar.ErrorMessage = objArap.ErrorMessage
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Sub

    ''' <summary>The cash discount already on the document, into dblCashDisc.</summary>
    Public Sub SetCashDiscount(ByVal strDocId As String, ByRef dblCashDisc As Double, ByVal objPar As WsOrdProcess.OrdProcPar)
        Try
            dblCashDisc = Val(Db.Scalar("SELECT IFNULL(CASH_DISC, 0) FROM SndDocDispatch WHERE DOC_ID = ?", strDocId) & "")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Sub

    ''' <summary>The freight already on the document, into dblFreight.</summary>
    Public Sub SetFreight(ByVal strDocId As String, ByRef dblFreight As Double, ByVal objPar As WsOrdProcess.OrdProcPar)
        Try
            dblFreight = Val(Db.Scalar("SELECT IFNULL(FREIGHT, 0) FROM SndDocDispatch WHERE DOC_ID = ?", strDocId) & "")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The lines of a document (Prod_id, DOC_ID, Prod_Code, Prod_Name, UOM, lob_name, batch_id,
    ''' mfg_date, exp_date, out_qty, free_qty, rate, shipper_no, FREIGHT); dsTax gets its billing
    ''' elements (ele_ID, ele_name, ele_rate, ele_value, Effect) and dsAdjust the documents set
    ''' against it (DOC_TYPE, Doc_No, Doc_Date, CAmount, DAmount).
    ''' </summary>
    Public Function GetInvoiceDetails(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strDocId As String, _
                                      ByRef dsTax As DataSet, ByRef dsAdjust As DataSet) As DataSet
        Try
            Dim ds As DataSet = Db.GetDataSet("DETAILS", "SELECT l.PROD_ID AS Prod_id, l.DOC_ID, IFNULL(p.PROD_CODE, l.PROD_ID) AS Prod_Code, IFNULL(p.PROD_NAME, '') AS Prod_Name, " & _
                "IFNULL(p.PACK, '') AS UOM, IFNULL(b.LOB_NAME, '') AS lob_name, l.BATCH_ID AS batch_id, bt.MFG_DATE AS mfg_date, bt.EXP_DATE AS exp_date, " & _
                "l.QTY AS out_qty, l.FREE_QTY AS free_qty, l.RATE AS rate, IFNULL(l.SHIPPER_NO, '') AS shipper_no, IFNULL(x.FREIGHT, 0) AS FREIGHT " & _
                "FROM SndDocDetail l JOIN SndDocument d ON d.DOC_ID = l.DOC_ID LEFT JOIN SndHoProduct p ON p.PROD_ID = l.PROD_ID " & _
                "LEFT JOIN SndHoLob b ON b.LOB_ID = d.LOB_ID LEFT JOIN SndBatch bt ON bt.LOC_ID = d.LOC_ID AND bt.PROD_ID = l.PROD_ID AND bt.BATCH_ID = l.BATCH_ID " & _
                "LEFT JOIN SndDocDispatch x ON x.DOC_ID = d.DOC_ID WHERE l.DOC_ID = ? ORDER BY l.LINE_NO", strDocId)
            If dsTax Is Nothing Then dsTax = New DataSet
            Db.Fill(dsTax, "TAX", "SELECT EL_ID AS ele_ID, EL_DESC AS ele_name, EL_PC AS ele_rate, EL_VAL AS ele_value, IFNULL(EFFECT, 'A') AS Effect " & _
                "FROM SndDocElement WHERE DOC_ID = ? AND EL_ID <> ? ORDER BY EL_POS", strDocId, bsBilling.EL_NET)
            If dsAdjust Is Nothing Then dsAdjust = New DataSet
            Db.Fill(dsAdjust, "ADJUSTED", "SELECT IFNULL(o.DOC_TYPE, '') AS DOC_TYPE, IFNULL(o.USER_DOC_NO, CASE WHEN a.DR_ID = ? THEN a.CR_ID ELSE a.DR_ID END) AS Doc_No, " & _
                "IFNULL(o.DOC_DATE, a.ADJ_DATE) AS Doc_Date, CASE WHEN a.DR_ID = ? THEN a.AMOUNT ELSE 0 END AS CAmount, CASE WHEN a.CR_ID = ? THEN a.AMOUNT ELSE 0 END AS DAmount " & _
                "FROM SndArap a LEFT JOIN SndDocument o ON o.DOC_ID = CASE WHEN a.DR_ID = ? THEN a.CR_ID ELSE a.DR_ID END " & _
                "WHERE IFNULL(a.REVERSED, 'N') = 'N' AND (a.DR_ID = ? OR a.CR_ID = ?)", strDocId, strDocId, strDocId, strDocId, strDocId, strDocId)
            Return ds
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Saves the shipper number of each line (rows PROD_ID, DOC_ID, BatchNo, ShipperNo, Freight) and
    ''' the document's freight; "" when saved, else the error.
    ''' </summary>
    Public Function UpdateShippers(ByVal dsShippers As DataSet) As String
        Try
            Dim lstDocs As New List(Of String)
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    For Each dr As DataRow In dsShippers.Tables(0).Rows
                        Dim strDocId As String = Trim(dr("DOC_ID") & "")
                        If strDocId = "" Then Continue For
                        Db.Execute(cn, "UPDATE SndDocDetail SET SHIPPER_NO = ? WHERE DOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ?", _
                            Trim(dr("ShipperNo") & ""), strDocId, Trim(dr("PROD_ID") & ""), Trim(dr("BatchNo") & ""))
                        If Not lstDocs.Contains(strDocId) Then
                            lstDocs.Add(strDocId)
                            EnsureDispatch(cn, strDocId)
                            Db.Execute(cn, "UPDATE SndDocDispatch SET FREIGHT = ? WHERE DOC_ID = ?", Val(dr("Freight") & ""), strDocId)
                        End If
                    Next
                    tx.Commit()
                End Using
            End Using
            For Each strDocId As String In lstDocs
                RefreshPrintRows(strDocId)
            Next
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>Saves the issue and dispatch dates of a document; returns the message.</summary>
    Public Function UpdateIssueDate(ByVal strDocId As String, ByVal dtIssue As Date, ByVal dtDispatch As Date) As String
        Try
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    EnsureDispatch(cn, strDocId)
                    Db.Execute(cn, "UPDATE SndDocDispatch SET ISSUE_DATE = ?, DISPATCH_DATE = ? WHERE DOC_ID = ?", dtIssue, dtDispatch, strDocId)
                    tx.Commit()
                End Using
            End Using
            Return "Issue Date Updated Successfully."
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>"True" when the document (by its number) is a proforma invoice (sub type PF), else "False".</summary>
    Public Function CheckIfProformaInvoice(ByVal strDocNo As String) As String
        Try
            Dim intCount As Integer = CInt(Db.Scalar("SELECT COUNT(*) FROM SndDocument WHERE (USER_DOC_NO = ? OR DOC_ID = ?) AND IFNULL(DOC_SUB_TYPE, '') = 'PF'", strDocNo, strDocNo))
            Return IIf(intCount > 0, "True", "False")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the print rows of a document from what it holds: an invoice into
    ''' SndRptInvoiceDocument, a stock transfer into SNDRPTSTNDOCUMENT (one row a line, the header
    ''' values repeated), which the DOS print layouts read.
    ''' </summary>
    Public Shared Sub RefreshPrintRows(ByVal strDocId As String)
        If Trim(strDocId & "") = "" Then Exit Sub
        Dim strType As String = Db.Scalar("SELECT DOC_TYPE FROM SndDocument WHERE DOC_ID = ?", strDocId) & ""
        If strType = "" Then Exit Sub
        Dim strHead As String = "d.DOC_ID, IFNULL(d.USER_DOC_NO, CAST(d.DOC_NO AS TEXT)), d.DOC_DATE, d.COM_ID, d.LOC_ID, d.LOB_ID, " & _
            "IFNULL(a.ACC_CODE, IFNULL(lc.LOC_ID, d.ACC_ID)), IFNULL(a.ACC_NAME, lc.LOC_NAME), IFNULL(a.ADD1, lc.LOC_ADD1), IFNULL(a.ADD2, lc.LOC_ADD2), " & _
            "IFNULL(a.CITY, lc.LOC_CITY), IFNULL(a.STATE_ID, lc.LOC_STATE), a.GSTNO, " & _
            "IFNULL((SELECT s.DOC_NO FROM SndSalesOrder s WHERE s.COMP_DOC_ID = d.ORDER_NO), d.ORDER_NO), "
        Dim strFrom As String = " FROM SndDocDetail l JOIN SndDocument d ON d.DOC_ID = l.DOC_ID LEFT JOIN SndAccounts a ON a.ACC_ID = d.ACC_ID " & _
            "LEFT JOIN SndHoLocation lc ON lc.LOC_ID = d.ACC_ID OR 'L' || lc.LOC_ID = d.ACC_ID " & _
            "LEFT JOIN SndDocDispatch x ON x.DOC_ID = d.DOC_ID LEFT JOIN SndTransporter t ON t.TRANSPORTER_ID = x.TRANSPORTER_ID " & _
            "LEFT JOIN SndHoProduct p ON p.PROD_ID = l.PROD_ID LEFT JOIN SndBatch b ON b.LOC_ID = d.LOC_ID AND b.PROD_ID = l.PROD_ID AND b.BATCH_ID = l.BATCH_ID " & _
            "WHERE l.DOC_ID = ?"
        Dim strEl As String = "(SELECT SUM(EL_VAL) FROM SndDocElement e WHERE e.DOC_ID = d.DOC_ID AND e.EL_ID = '{0}')"
        Using cn = Db.Open()
            Using tx = cn.BeginTransaction()
                If strType = "ST" Then
                    Db.Execute(cn, "DELETE FROM SNDRPTSTNDOCUMENT WHERE DOC_ID = ?", strDocId)
                    Db.Execute(cn, "INSERT INTO SNDRPTSTNDOCUMENT (DOC_ID, DOC_NO, DOC_DATE, COM_ID, LOC_ID, LOB_ID, PARTY_CODE, PARTY_NAME, PARTY_ADD1, PARTY_ADD2, PARTY_CITY, PARTY_STATE, PARTY_TIN, " & _
                        "REF_NO, TRANSPORTER, LR_NO, VEHICLE_NO, ROAD_PERMIT, CASES, SR_NO, PROD_CODE, PROD_NAME, PACK, BATCH_NO, EXP_DATE, QTY, RATE, TAX_AMT, AMOUNT, GROSS_AMT, TOTAL_TAX, NET_AMT, REMARKS) " & _
                        "SELECT " & strHead & "t.TRANSPORTER_NAME, x.LR_NO, x.VEHICLE_NO, x.ROAD_PERMIT, x.PACKAGES, l.LINE_NO, IFNULL(p.PROD_CODE, l.PROD_ID), p.PROD_NAME, p.PACK, l.BATCH_ID, b.EXP_DATE, " & _
                        "l.QTY, l.RATE, l.TAX_AMT, l.AMOUNT, NULL, NULL, d.DOC_AMT, x.REMARKS" & strFrom, strDocId)
                Else
                    Db.Execute(cn, "DELETE FROM SndRptInvoiceDocument WHERE DOC_ID = ?", strDocId)
                    Db.Execute(cn, "INSERT INTO SndRptInvoiceDocument (DOC_ID, DOC_NO, DOC_DATE, COM_ID, LOC_ID, LOB_ID, PARTY_CODE, PARTY_NAME, PARTY_ADD1, PARTY_ADD2, PARTY_CITY, PARTY_STATE, PARTY_TIN, " & _
                        "REF_NO, REF_DATE, TRANSPORTER, LR_NO, CASES, SR_NO, PROD_CODE, PROD_NAME, PACK, BATCH_NO, EXP_DATE, QTY, FREE_QTY, MRP, RATE, DISC_AMT, TAX_PER, TAX_AMT, AMOUNT, " & _
                        "GROSS_AMT, TOTAL_DISC, TOTAL_TAX, ROUND_OFF, NET_AMT, REMARKS) " & _
                        "SELECT " & strHead & "(SELECT s.DOC_DATE FROM SndSalesOrder s WHERE s.COMP_DOC_ID = d.ORDER_NO), t.TRANSPORTER_NAME, x.LR_NO, x.PACKAGES, l.LINE_NO, " & _
                        "IFNULL(p.PROD_CODE, l.PROD_ID), p.PROD_NAME, p.PACK, l.BATCH_ID, b.EXP_DATE, l.QTY, l.FREE_QTY, NULL, l.RATE, " & _
                        "ROUND(l.QTY * l.RATE * IFNULL(l.DISC_PER, 0) / 100, 2), l.TAX_PER, l.TAX_AMT, l.AMOUNT, " & _
                        String.Format(strEl, bsBilling.EL_GROSS) & ", " & String.Format(strEl, bsBilling.EL_DISCOUNT) & ", " & String.Format(strEl, bsBilling.EL_TAX) & ", " & _
                        String.Format(strEl, bsBilling.EL_ROUNDING) & ", d.DOC_AMT, x.REMARKS" & strFrom, strDocId)
                End If
                tx.Commit()
            End Using
        End Using
    End Sub

End Class
