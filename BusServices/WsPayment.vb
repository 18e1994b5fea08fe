' Builds and saves the commission payments due to an agent on invoice lines linked to the agent's
' orders. CmdView_Click gathers the unpaid lines and takes each line's terms from the master valid
' on the invoice date. It adds the receipt that settled the invoice, the advance and the held
' OS/VAT amounts, then works out the payment, TDS, service tax and day counts.
' GetOSDeductionDocument lists held OS/VAT entries not yet deducted, and GetOSVatDetails lists
' those deducted but not paid back. CmdSave_Click writes the header and lines in one transaction
' and moves entries between those two states through DEDUCT_PAY_ID and PAY_ID. CmdFind_Click and
' GetPaymentDetails read saved payments back in the same typed layout, so a payment can be
' reopened and saved again.
Namespace WsPayment

    ''' <summary>
    ''' Commission payment (FrmPayment): the payment commission due to an agent (a customer account) on the
    ''' invoice lines linked to the agent's order BDSS (SndCommissionLinkDtls), at the master's PAYMENTCOMM
    ''' rate for the product on the invoice date, with the receipt that settled the invoice (SndArap,
    ''' SndPayInSlipData), the advance paid on it (SndAdvancePayDtls) and the OS-VAT held on it
    ''' (SndCommissionOSVATDtls). Saved in SndPayment / SndPaymentDtls; an OS deduction marks the held line
    ''' (DEDUCT_PAY_ID), a reimbursement pays it back (PAY_ID).
    ''' </summary>
    Partial Public Class WsPayment

        ''' <summary>The columns of the form's Payment table, in its order, with their types.</summary>
        Private Shared ReadOnly PAYMENT_COLUMNS As Object(,) = { _
            {"Chk", GetType(Boolean)}, {"Doc_Id", GetType(String)}, {"CommissionLinkDtls_id", GetType(String)}, {"Orderbdsdetails_id", GetType(String)}, _
            {"inv_no", GetType(String)}, {"inv_date", GetType(Date)}, {"lr_dt", GetType(Date)}, {"prod_id", GetType(String)}, {"prod_code", GetType(String)}, _
            {"prod_name", GetType(String)}, {"Allocated_Qty", GetType(Double)}, {"rate", GetType(Double)}, {"value", GetType(Double)}, _
            {"PaymentComm", GetType(Double)}, {"Payment_AMT", GetType(Double)}, {"Net_Amt", GetType(Double)}, {"Recevied_Amt", GetType(Double)}, _
            {"PAYRECD_DATE", GetType(Date)}, {"DDCHEQ_NO", GetType(String)}, {"DDCHEQ_DATE", GetType(Date)}, {"NO_OF_DAYS", GetType(Double)}, _
            {"Credit_Period", GetType(Double)}, {"INTEREST_DAYS", GetType(Double)}, {"INTEREST_AMT", GetType(Double)}, {"Advance_Amt", GetType(Double)}, _
            {"Cash_Disc", GetType(Double)}, {"TDS", GetType(Double)}, {"TDS_AMT", GetType(Double)}, {"ServiceTax", GetType(Double)}, _
            {"ST_AMT", GetType(Double)}, {"Interest", GetType(Double)}, {"IS_RTGS", GetType(String)}, {"OS_Amt", GetType(Double)}, _
            {"IS_DEDCUTVAT", GetType(Boolean)}, {"Vat_Amt", GetType(Double)}, {"IS_OS", GetType(String)}, {"IS_VAT", GetType(String)}, _
            {"OSDeductAmt", GetType(Double)}, {"VatDeductAmt", GetType(Double)}}

        ''' <summary>The columns of the form's Header table (and ACC_NAME), with their types.</summary>
        Private Shared ReadOnly HEADER_COLUMNS As Object(,) = { _
            {"Pay_ID", GetType(String)}, {"ACC_ID", GetType(String)}, {"ACC_NAME", GetType(String)}, {"Payment_DATE", GetType(Date)}, _
            {"Credit_Period", GetType(String)}, {"TotalBDS_Amt", GetType(Double)}, {"TotalInt_Amt", GetType(Double)}, {"TotalST_Amt", GetType(Double)}, _
            {"TotalBDSPayable_Amt", GetType(Double)}, {"TotalTDS_Amt", GetType(Double)}, {"TotalNet_Amt", GetType(Double)}, {"TotalOS_Amt", GetType(Double)}, _
            {"TotalVAT_Amt", GetType(Double)}, {"TotalAdvance_Amt", GetType(Double)}, {"TotalCashDisc", GetType(Double)}, {"TotalOSReimb_Amt", GetType(Double)}}

        ''' <summary>The master term (column of SndCommission c / SndCommissionDetails cd) of the agent lk.ACC_ID for product l.PROD_ID on the invoice date.</summary>
        Private Shared Function Term(ByVal strColumn As String) As String
            ' The fragment only works inside a query that defines the aliases lk, l and m, as
            ' LINE_FROM does. If several master entries cover the invoice date, the highest
            ' COMMISSION_ID wins. If none covers it, the term is 0, so the payment, TDS and
            ' service tax built on it also come out as 0.
            Return "IFNULL((SELECT " & strColumn & " FROM SndCommission c JOIN SndCommissionDetails cd ON cd.COMMISSION_ID = c.COMMISSION_ID " & _
                "WHERE c.ACC_ID = lk.ACC_ID AND cd.PROD_ID = l.PROD_ID AND date(c.FROM_DATE) <= date(m.DOC_DATE) AND date(c.TO_DATE) >= date(m.DOC_DATE) " & _
                "ORDER BY c.COMMISSION_ID DESC LIMIT 1), 0)"
        End Function

        ''' <summary>A held amount of the invoice m.DOC_ID of the kind (IS_OS / IS_VAT) not yet deducted by a payment.</summary>
        Private Shared Function Held(ByVal strKind As String) As String
            ' Only entries that are neither deducted (DEDUCT_PAY_ID) nor paid back (PAY_ID) count,
            ' with null and empty treated alike. strKind is joined into the SQL as a column name,
            ' so callers pass the literal IS_OS or IS_VAT. The result is 0 when nothing is held.
            Return "IFNULL((SELECT SUM(X.OSVAT_AMOUNT) FROM SndCommissionOSVATDtls X WHERE X.DOC_ID = m.DOC_ID AND X." & strKind & " = 'True' " & _
                "AND IFNULL(X.DEDUCT_PAY_ID, '') = '' AND IFNULL(X.PAY_ID, '') = ''), 0)"
        End Function

        ''' <summary>
        ''' The inner joins drop any line without a link header or an invoice document. The left
        ''' joins keep lines with no order detail or product, which then get rate 0 through IFNULL
        ''' and a null product code and name.
        ''' </summary>
        Private Const LINE_FROM As String = "FROM SndCommissionLinkDtls l JOIN SndCommissionLink lk ON lk.COMMISSIONLINK_ID = l.COMMISSIONLINK_ID " & _
            "JOIN SndDocument m ON m.DOC_ID = l.DOC_ID LEFT JOIN SndOrderBDSDetails d ON d.ORDERBDSDETAILS_ID = l.ORDERBDSDETAILS_ID " & _
            "LEFT JOIN SndHoProduct p ON p.PROD_ID = l.PROD_ID "

        ''' <summary>
        ''' Columns are added in the array's row order. GetUpperBound(0) is the index of the last
        ''' row, so every pair in the array becomes one column.
        ''' </summary>
        Private Shared Function NewTable(ByVal strName As String, ByVal objColumns As Object(,)) As DataTable
            Dim dt As New DataTable(strName)
            For i As Integer = 0 To objColumns.GetUpperBound(0)
                dt.Columns.Add(CStr(objColumns(i, 0)), CType(objColumns(i, 1), Type))
            Next
            Return dt
        End Function

        Private Shared Function ToDate(ByVal obj As Object) As Object
            ' Null, DBNull and blank text all become DBNull, so a date column never receives an
            ' empty string.
            If obj Is Nothing OrElse IsDBNull(obj) OrElse Trim(obj.ToString) = "" Then Return DBNull.Value
            If TypeOf obj Is Date Then Return obj
            Dim dtm As Date
            ' The three exact formats are tried with the invariant culture first, so text stored
            ' as yyyy-MM-dd or dd/MM/yyyy reads the same on any machine.
            If Date.TryParseExact(obj.ToString, New String() {"yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd", "dd/MM/yyyy"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dtm) Then Return dtm
            ' Anything else goes to CDate, which uses the current culture and throws on text it
            ' cannot read. The public callers catch that.
            Return CDate(obj)
        End Function

        ''' <summary>Copies the raw rows into a typed table: columns matched by name, absent ones null.</summary>
        Private Shared Function Typed(ByVal dtRaw As DataTable, ByVal strName As String, ByVal objColumns As Object(,)) As DataTable
            ' The new table gets one row per raw row in the same order, which lets CmdView_Click
            ' pair dt.Rows(i) with dtRaw.Rows(i).
            Dim dt As DataTable = NewTable(strName, objColumns)
            For Each drRaw As DataRow In dtRaw.Rows
                Dim dr As DataRow = dt.NewRow()
                For Each dc As DataColumn In dt.Columns
                    ' A column missing from the raw table, or a DBNull value, leaves the typed
                    ' cell as DBNull.
                    If Not dtRaw.Columns.Contains(dc.ColumnName) Then Continue For
                    Dim obj As Object = drRaw(dc.ColumnName)
                    If IsDBNull(obj) Then Continue For
                    If dc.DataType Is GetType(Date) Then
                        dr(dc) = ToDate(obj)
                    ElseIf dc.DataType Is GetType(Boolean) Then
                        ' Text "true" in any case or "1" reads as True, and anything else as
                        ' False.
                        dr(dc) = (obj.ToString.ToUpper = "TRUE" Or obj.ToString = "1")
                    Else
                        ' Other values are converted by the DataTable to the column's type, and
                        ' text that cannot convert throws.
                        dr(dc) = obj
                    End If
                Next
                dt.Rows.Add(dr)
            Next
            Return dt
        End Function

        ''' <summary>
        ''' The agent's linked invoice lines not yet paid (table Payment), with the receipt that settled each invoice
        ''' (received amount, its date, cheque and RTGS flag), the days late, the advance and the OS-VAT held.
        ''' </summary>
        Public Function CmdView_Click(ByVal strAccId As Object) As DataSet
            Try
                ' Lines already stored in any SndPaymentDtls row are left out, so a line appears
                ' here until some payment includes it. Recevied_Amt sums the non-reversed SndArap
                ' rows whose DR_ID is the invoice. RECEIPT_ID is the CR_ID of the latest such row,
                ' by ADJ_DATE and then SEQ_ID. lr_dt falls back from the document's LR_DT to the
                ' dispatch LR_DATE and then to the invoice date, so it is null only if all three
                ' are.
                Dim dsRaw As DataSet = Db.GetDataSet("Raw", "SELECT l.DOC_ID AS Doc_Id, CAST(l.COMMISSIONLINKDTLS_ID AS TEXT) AS CommissionLinkDtls_id, " & _
                    "CAST(l.ORDERBDSDETAILS_ID AS TEXT) AS Orderbdsdetails_id, m.USER_DOC_NO AS inv_no, m.DOC_DATE AS inv_date, COALESCE(m.LR_DT, (SELECT x.LR_DATE FROM SndDocDispatch x WHERE x.DOC_ID = m.DOC_ID), m.DOC_DATE) AS lr_dt, " & _
                    "l.PROD_ID AS prod_id, p.PROD_CODE AS prod_code, p.PROD_NAME AS prod_name, l.ALLOCATED_QTY AS Allocated_Qty, IFNULL(d.RATE, 0) AS rate, " & _
                    "ROUND(l.ALLOCATED_QTY * IFNULL(d.RATE, 0), 2) AS value, " & Term("cd.PAYMENTCOMM") & " AS PaymentComm, IFNULL(m.DOC_AMT, 0) AS Net_Amt, " & _
                    "IFNULL((SELECT SUM(a.AMOUNT) FROM SndArap a WHERE a.DR_ID = m.DOC_ID AND IFNULL(a.REVERSED, 'N') = 'N'), 0) AS Recevied_Amt, " & _
                    "(SELECT a.CR_ID FROM SndArap a WHERE a.DR_ID = m.DOC_ID AND IFNULL(a.REVERSED, 'N') = 'N' ORDER BY a.ADJ_DATE DESC, a.SEQ_ID DESC LIMIT 1) AS RECEIPT_ID, " & _
                    Term("c.CREDIT_PERIOD") & " AS Credit_Period, " & Term("c.INTEREST") & " AS Interest, " & Term("c.TDS") & " AS TDS, " & Term("c.SERVICETAX") & " AS ServiceTax, " & _
                    "IFNULL((SELECT SUM(v.ADVANCE_AMT) FROM SndAdvancePayDtls v WHERE v.DOC_ID = l.DOC_ID AND v.PROD_ID = l.PROD_ID), 0) AS Advance_Amt, " & _
                    "IFNULL((SELECT SUM(v.CASH_DISC) FROM SndAdvancePayDtls v WHERE v.DOC_ID = l.DOC_ID AND v.PROD_ID = l.PROD_ID), 0) AS Cash_Disc, " & _
                    Held("IS_OS") & " AS OS_Amt, " & Held("IS_VAT") & " AS Vat_Amt " & LINE_FROM & _
                    "WHERE lk.ACC_ID = ? AND NOT EXISTS (SELECT 1 FROM SndPaymentDtls x WHERE x.COMMISSIONLINKDTLS_ID = l.COMMISSIONLINKDTLS_ID) " & _
                    "ORDER BY m.DOC_DATE, m.USER_DOC_NO, l.COMMISSIONLINKDTLS_ID", If(strAccId, "").ToString)
                Dim dtRaw As DataTable = dsRaw.Tables("Raw")
                ' RECEIPT_ID is not a typed column, which is why the loop below reads it from
                ' dtRaw.
                Dim dt As DataTable = Typed(dtRaw, "Payment", PAYMENT_COLUMNS)
                Dim lstSeen As New List(Of String)
                For i As Integer = 0 To dt.Rows.Count - 1
                    Dim dr As DataRow = dt.Rows(i)
                    dr("Chk") = False
                    dr("IS_RTGS") = "N"
                    Dim objReceipt As Object = dtRaw.Rows(i)("RECEIPT_ID")
                    If Not IsDBNull(objReceipt) Then
                        ' One lookup per line that has a receipt, so an invoice with several lines
                        ' reads the same receipt several times. The left join keeps the receipt
                        ' date and IS_RTGS when there is no pay-in slip, and then CHQ_NO and
                        ' CHQ_DT are null.
                        Dim dsRec As DataSet = Db.GetDataSet("Receipt", "SELECT R.DOC_DATE, IFNULL(R.IS_RTGS, 'N') AS IS_RTGS, S.CHQ_NO, S.CHQ_DT FROM SndDocument R " & _
                            "LEFT JOIN SndPayInSlipData S ON S.DOC_ID = R.DOC_ID WHERE R.DOC_ID = ?", objReceipt)
                        If dsRec.Tables(0).Rows.Count > 0 Then
                            With dsRec.Tables(0).Rows(0)
                                dr("PAYRECD_DATE") = ToDate(.Item("DOC_DATE"))
                                ' IS_RTGS stays "N" when the invoice has no receipt or the receipt
                                ' is not found.
                                dr("IS_RTGS") = .Item("IS_RTGS")
                                If Not IsDBNull(.Item("CHQ_NO")) Then dr("DDCHEQ_NO") = .Item("CHQ_NO")
                                dr("DDCHEQ_DATE") = ToDate(.Item("CHQ_DT"))
                            End With
                        End If
                    End If
                    ' For example, 10 units at rate 250 give value 2500. A PaymentComm of 2 then
                    ' gives Payment_AMT 50.00, rounded to two places.
                    Dim dblPay As Double = Math.Round(CDbl(dr("value")) * CDbl(dr("PaymentComm")) / 100, 2)
                    dr("Payment_AMT") = dblPay
                    dr("INTEREST_AMT") = 0
                    If Not IsDBNull(dr("PAYRECD_DATE")) Then
                        ' Days run from lr_dt to the receipt date. A receipt 45 days after lr_dt
                        ' with Credit_Period 30 gives NO_OF_DAYS 45 and INTEREST_DAYS 15. A
                        ' receipt inside the period gives a negative INTEREST_DAYS.
                        Dim intDays As Integer = CInt(DateDiff(DateInterval.Day, CDate(dr("lr_dt")), CDate(dr("PAYRECD_DATE"))))
                        dr("NO_OF_DAYS") = intDays
                        dr("INTEREST_DAYS") = intDays - CDbl(dr("Credit_Period"))
                    End If
                    ' TDS and service tax are percentages of the payment. With Payment_AMT 50, TDS
                    ' 10 gives 5.00 and ServiceTax 12 gives 6.00.
                    dr("TDS_AMT") = Math.Round(dblPay * CDbl(dr("TDS")) / 100, 2)
                    dr("ST_AMT") = Math.Round(dblPay * CDbl(dr("ServiceTax")) / 100, 2)
                    ' The held amounts are the invoice's: they go on its first line only.
                    If lstSeen.Contains(dr("Doc_Id").ToString) Then
                        dr("OS_Amt") = 0
                        dr("Vat_Amt") = 0
                    End If
                    lstSeen.Add(dr("Doc_Id").ToString)
                    ' For example, an invoice with three lines and OS 500 shows 500 on its first
                    ' line and 0 on the other two, so summing the column counts it once. The
                    ' "True"/"False" text matches how SndCommissionOSVATDtls flags are compared in
                    ' the queries.
                    dr("IS_OS") = If(CDbl(dr("OS_Amt")) > 0, "True", "False")
                    dr("IS_VAT") = If(CDbl(dr("Vat_Amt")) > 0, "True", "False")
                    ' The VAT deduction starts ticked whenever the line carries VAT. The deduct
                    ' amounts start at 0 for the form to fill in.
                    dr("IS_DEDCUTVAT") = CDbl(dr("Vat_Amt")) > 0
                    dr("OSDeductAmt") = 0
                    dr("VatDeductAmt") = 0
                Next
                ' AcceptChanges makes the filled values the rows' original state, so the caller
                ' sees only its own edits as changes.
                dt.AcceptChanges()
                Dim ds As New DataSet
                ds.Tables.Add(dt)
                Return ds
            Catch ex As Exception
                ' Any failure is rethrown as an ApplicationException that carries only the
                ' message.
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The agent's credit period (table Commission, Credit_Period) from the latest BDSS master entry.</summary>
        Public Function GetCreditPeriod(ByVal strAccId As Object) As DataSet
            Try
                ' Returns the credit period of the master with the latest TO_DATE, breaking ties
                ' by the highest COMMISSION_ID. The table is empty when the agent has no master,
                ' and a null agent becomes an empty string.
                Return Db.GetDataSet("Commission", "SELECT CREDIT_PERIOD AS Credit_Period FROM SndCommission WHERE ACC_ID = ? ORDER BY TO_DATE DESC, COMMISSION_ID DESC LIMIT 1", If(strAccId, "").ToString)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The agent's outstanding held on invoices by OS-VAT entries and not yet deducted (table OSDocument).</summary>
        Public Function GetOSDeductionDocument(ByVal strAccId As Object) As DataSet
            Try
                Dim ds As New DataSet
                Dim dt As DataTable = ds.Tables.Add("OSDocument")
                ' CHK is added before the fill, so it sits first in the table. Each filled row
                ' then gets False.
                dt.Columns.Add("CHK", GetType(Boolean))
                ' Only OS entries with a positive amount that are neither deducted nor paid back
                ' are listed. These are the rows whose ticked DOC_ID the save marks with
                ' DEDUCT_PAY_ID.
                Db.Fill(ds, "OSDocument", "SELECT X.DOC_ID, X.USER_DOC_NO, X.DOC_DATE, X.OSVAT_AMOUNT FROM SndCommissionOSVATDtls X JOIN SndCommissionOSVAT H ON H.COMMISSIONOSVAT_ID = X.COMMISSIONOSVAT_ID " & _
                    "WHERE H.ACC_ID = ? AND X.IS_OS = 'True' AND X.OSVAT_AMOUNT > 0 AND IFNULL(X.DEDUCT_PAY_ID, '') = '' AND IFNULL(X.PAY_ID, '') = '' ORDER BY X.DOC_DATE, X.USER_DOC_NO", If(strAccId, "").ToString)
                For Each dr As DataRow In dt.Rows
                    dr("CHK") = False
                Next
                ds.AcceptChanges()
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The agent's held amounts that a payment deducted and none has paid back yet (table OSVAT).</summary>
        Public Function GetOSVatDetails(ByVal strAccId As Object) As DataSet
            Try
                ' These are entries already marked by a payment's DEDUCT_PAY_ID but without a
                ' PAY_ID. The amount is split into OS_Amt or Vat_Amt by its flags, so an entry
                ' flagged as both shows its amount in both columns.
                Dim dsRaw As DataSet = Db.GetDataSet("Raw", "SELECT X.DOC_ID AS Invoice_Id, X.USER_DOC_NO AS user_doc_no, X.DOC_DATE AS doc_date, " & _
                    "CASE WHEN X.IS_OS = 'True' THEN X.OSVAT_AMOUNT ELSE 0 END AS OS_Amt, CASE WHEN X.IS_VAT = 'True' THEN X.OSVAT_AMOUNT ELSE 0 END AS Vat_Amt, " & _
                    "X.IS_VAT, X.IS_OS, X.PAY_ID FROM SndCommissionOSVATDtls X JOIN SndCommissionOSVAT H ON H.COMMISSIONOSVAT_ID = X.COMMISSIONOSVAT_ID " & _
                    "WHERE H.ACC_ID = ? AND IFNULL(X.DEDUCT_PAY_ID, '') <> '' AND IFNULL(X.PAY_ID, '') = '' ORDER BY X.DOC_DATE, X.USER_DOC_NO", If(strAccId, "").ToString)
                ' The columns Chk, Invoice_Id, IS_OS and IS_VAT are the ones CmdSave_Click reads
                ' from its reimbursement table.
                Dim dt As DataTable = Typed(dsRaw.Tables("Raw"), "OSVAT", New Object(,) {{"Chk", GetType(Boolean)}, {"Invoice_Id", GetType(String)}, _
                    {"user_doc_no", GetType(String)}, {"doc_date", GetType(Date)}, {"OS_Amt", GetType(Double)}, {"Vat_Amt", GetType(Double)}, _
                    {"IS_VAT", GetType(String)}, {"IS_OS", GetType(String)}, {"PAY_ID", GetType(String)}})
                For Each dr As DataRow In dt.Rows
                    dr("Chk") = False
                Next
                dt.AcceptChanges()
                Dim ds As New DataSet
                ds.Tables.Add(dt)
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' A missing column or DBNull gives 0. Otherwise Val reads the leading number of the text,
        ''' so text that is not a number also gives 0.
        ''' </summary>
        Private Shared Function Val0(ByVal dr As DataRow, ByVal strCol As String) As Double
            If Not dr.Table.Columns.Contains(strCol) OrElse IsDBNull(dr(strCol)) Then Return 0
            Return Val(dr(strCol).ToString)
        End Function

        ''' <summary>
        ''' Blank or whitespace text is stored as DBNull, just like a missing column.
        ''' </summary>
        Private Shared Function Col(ByVal dr As DataRow, ByVal strCol As String) As Object
            If Not dr.Table.Columns.Contains(strCol) OrElse IsDBNull(dr(strCol)) Then Return DBNull.Value
            If TypeOf dr(strCol) Is String AndAlso Trim(CStr(dr(strCol))) = "" Then Return DBNull.Value
            Return dr(strCol)
        End Function

        ''' <summary>
        ''' Only text equal to "true" in any case ticks. Unlike Typed, "1" does not.
        ''' </summary>
        Private Shared Function Ticked(ByVal dr As DataRow, ByVal strCol As String) As Boolean
            If Not dr.Table.Columns.Contains(strCol) OrElse IsDBNull(dr(strCol)) Then Return False
            Return dr(strCol).ToString.ToUpper = "TRUE"
        End Function

        ''' <summary>
        ''' Saves a payment: Header (Pay_ID empty for a new one) and its ticked lines (Payment); the ticked
        ''' reimbursement picks (dsReimbursement, OSVATDetails) are paid back by it, the ticked OS documents
        ''' (dsOSDocument) and the VAT deducted on its lines are held back by it. Returns the message shown.
        ''' </summary>
        Public Function CmdSave_Click(ByVal dsDetails As DataSet, ByVal dsReimbursement As DataSet, ByVal dsOSDocument As DataSet) As String
            Try
                Dim dtHead As DataTable = dsDetails.Tables("Header")
                ' The last Header row is the one saved. An empty Header table throws here, and the
                ' catch turns that into an ERR message.
                Dim drHead As DataRow = dtHead.Rows(dtHead.Rows.Count - 1)
                Dim dtLines As DataTable = dsDetails.Tables("Payment")
                ' Every row of the Payment table is saved below, whatever its Chk value, so the
                ' caller passes only the lines it wants paid.
                If dtLines Is Nothing OrElse dtLines.Rows.Count = 0 Then Return "ERR: No invoice selected for payment."
                Dim lngId As Long
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        ' An empty or null Pay_ID inserts a new payment. Anything else updates the
                        ' existing one, but the update leaves ACC_ID, PAYMENT_DATE and
                        ' CREDIT_PERIOD as first saved.
                        If IsDBNull(drHead("Pay_ID")) OrElse drHead("Pay_ID").ToString = "" Then
                            Db.Execute(cn, "INSERT INTO SndPayment (ACC_ID, PAYMENT_DATE, CREDIT_PERIOD, TOTALBDS_AMT, TOTALINT_AMT, TOTALST_AMT, TOTALBDSPAYABLE_AMT, TOTALTDS_AMT, " & _
                                "TOTALNET_AMT, TOTALOS_AMT, TOTALVAT_AMT, TOTALADVANCE_AMT, TOTALCASHDISC, TOTALOSREIMB_AMT, CREATED_DATE) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", _
                                drHead("ACC_ID"), CDate(drHead("Payment_DATE")).Date, Val0(drHead, "Credit_Period"), Val0(drHead, "TotalBDS_Amt"), Val0(drHead, "TotalInt_Amt"), _
                                Val0(drHead, "TotalST_Amt"), Val0(drHead, "TotalBDSPayable_Amt"), Val0(drHead, "TotalTDS_Amt"), Val0(drHead, "TotalNet_Amt"), Val0(drHead, "TotalOS_Amt"), _
                                Val0(drHead, "TotalVAT_Amt"), Val0(drHead, "TotalAdvance_Amt"), Val0(drHead, "TotalCashDisc"), Val0(drHead, "TotalOSReimb_Amt"), Now)
                            ' last_insert_rowid() on the same connection gives the row just
                            ' inserted, which is used as the payment number for the lines and for
                            ' marking held entries.
                            lngId = CLng(Db.Scalar(cn, "SELECT last_insert_rowid()"))
                        Else
                            ' Val turns non-numeric text into 0, and the update then matches no
                            ' payment.
                            lngId = CLng(Val(drHead("Pay_ID").ToString))
                            Db.Execute(cn, "UPDATE SndPayment SET TOTALBDS_AMT = ?, TOTALINT_AMT = ?, TOTALST_AMT = ?, TOTALBDSPAYABLE_AMT = ?, TOTALTDS_AMT = ?, TOTALNET_AMT = ?, " & _
                                "TOTALOS_AMT = ?, TOTALVAT_AMT = ?, TOTALADVANCE_AMT = ?, TOTALCASHDISC = ?, TOTALOSREIMB_AMT = ?, MODIFIED_DATE = ? WHERE PAY_ID = ?", _
                                Val0(drHead, "TotalBDS_Amt"), Val0(drHead, "TotalInt_Amt"), Val0(drHead, "TotalST_Amt"), Val0(drHead, "TotalBDSPayable_Amt"), Val0(drHead, "TotalTDS_Amt"), _
                                Val0(drHead, "TotalNet_Amt"), Val0(drHead, "TotalOS_Amt"), Val0(drHead, "TotalVAT_Amt"), Val0(drHead, "TotalAdvance_Amt"), Val0(drHead, "TotalCashDisc"), _
                                Val0(drHead, "TotalOSReimb_Amt"), Now, lngId)
                            ' The old lines are deleted and all current lines reinserted, so lines
                            ' removed from the form's table drop out of the payment. This also
                            ' frees those lines to appear again in CmdView_Click.
                            Db.Execute(cn, "DELETE FROM SndPaymentDtls WHERE PAY_ID = ?", lngId)
                        End If
                        Dim strPayId As String = lngId.ToString
                        For Each dr As DataRow In dtLines.Rows
                            ' Dates pass through ToDate, so blank cells store as null. Amounts
                            ' pass through Val0, so blank amounts store as 0. IS_DEDCUTVAT is
                            ' stored as the text "True" or "False".
                            Db.Execute(cn, "INSERT INTO SndPaymentDtls (PAY_ID, DOC_ID, COMMISSIONLINKDTLS_ID, ORDERBDSDETAILS_ID, INV_NO, INV_DATE, LR_DT, PROD_ID, ALLOCATED_QTY, RATE, VALUE, " & _
                                "PAYMENTCOMM, PAYMENT_AMT, NET_AMT, RECEVIED_AMT, PAYRECD_DATE, DDCHEQ_NO, DDCHEQ_DATE, NO_OF_DAYS, CREDIT_PERIOD, INTEREST_DAYS, INTEREST_AMT, ADVANCE_AMT, " & _
                                "CASH_DISC, TDS, TDS_AMT, SERVICETAX, ST_AMT, INTEREST, IS_RTGS, OS_AMT, IS_DEDCUTVAT, VAT_AMT, IS_OS, IS_VAT, OSDEDUCTAMT, VATDEDUCTAMT) " & _
                                "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", _
                                lngId, Col(dr, "Doc_Id"), Col(dr, "CommissionLinkDtls_id"), Col(dr, "Orderbdsdetails_id"), Col(dr, "inv_no"), ToDate(Col(dr, "inv_date")), _
                                ToDate(Col(dr, "lr_dt")), Col(dr, "prod_id"), Val0(dr, "Allocated_Qty"), Val0(dr, "rate"), Val0(dr, "value"), Val0(dr, "PaymentComm"), _
                                Val0(dr, "Payment_AMT"), Val0(dr, "Net_Amt"), Val0(dr, "Recevied_Amt"), ToDate(Col(dr, "PAYRECD_DATE")), Col(dr, "DDCHEQ_NO"), ToDate(Col(dr, "DDCHEQ_DATE")), _
                                Val0(dr, "NO_OF_DAYS"), Val0(dr, "Credit_Period"), Val0(dr, "INTEREST_DAYS"), Val0(dr, "INTEREST_AMT"), Val0(dr, "Advance_Amt"), Val0(dr, "Cash_Disc"), _
                                Val0(dr, "TDS"), Val0(dr, "TDS_AMT"), Val0(dr, "ServiceTax"), Val0(dr, "ST_AMT"), Val0(dr, "Interest"), Col(dr, "IS_RTGS"), Val0(dr, "OS_Amt"), _
                                If(Ticked(dr, "IS_DEDCUTVAT"), "True", "False"), Val0(dr, "Vat_Amt"), Col(dr, "IS_OS"), Col(dr, "IS_VAT"), Val0(dr, "OSDeductAmt"), Val0(dr, "VatDeductAmt"))
                            ' VAT deducted on the line holds the invoice's VAT back until a reimbursement pays it.
                            If Val0(dr, "VatDeductAmt") > 0 Then
                                ' This marks every VAT entry of the invoice that is not yet
                                ' deducted, whatever VatDeductAmt says. The amount itself is kept
                                ' only on the line.
                                Db.Execute(cn, "UPDATE SndCommissionOSVATDtls SET DEDUCT_PAY_ID = ? WHERE DOC_ID = ? AND IS_VAT = 'True' AND IFNULL(DEDUCT_PAY_ID, '') = ''", strPayId, Col(dr, "Doc_Id"))
                            End If
                        Next
                        ' Only ticked rows are used. Each marks all of its invoice's OS entries
                        ' that are not yet deducted, so ticking the same invoice twice changes
                        ' nothing more.
                        If dsOSDocument IsNot Nothing AndAlso dsOSDocument.Tables.Count > 0 Then
                            For Each dr As DataRow In dsOSDocument.Tables(0).Rows
                                If Ticked(dr, "CHK") Then
                                    Db.Execute(cn, "UPDATE SndCommissionOSVATDtls SET DEDUCT_PAY_ID = ? WHERE DOC_ID = ? AND IS_OS = 'True' AND IFNULL(DEDUCT_PAY_ID, '') = ''", strPayId, Col(dr, "DOC_ID"))
                                End If
                            Next
                        End If
                        ' A pick pays back only entries that are already deducted and not yet
                        ' paid, and only of the kinds it flags. A pick with IS_OS "True" and
                        ' IS_VAT "False" sets PAY_ID on the invoice's OS entries only. A null flag
                        ' becomes empty text and matches no kind.
                        If dsReimbursement IsNot Nothing AndAlso dsReimbursement.Tables.Contains("OSVATDetails") Then
                            For Each dr As DataRow In dsReimbursement.Tables("OSVATDetails").Rows
                                If Ticked(dr, "Chk") Then
                                    Db.Execute(cn, "UPDATE SndCommissionOSVATDtls SET PAY_ID = ? WHERE DOC_ID = ? AND IFNULL(DEDUCT_PAY_ID, '') <> '' AND IFNULL(PAY_ID, '') = '' " & _
                                        "AND ((IS_OS = 'True' AND ? = 'TRUE') OR (IS_VAT = 'True' AND ? = 'TRUE'))", strPayId, Col(dr, "Invoice_Id"), _
                                        dr("IS_OS").ToString.ToUpper, dr("IS_VAT").ToString.ToUpper)
                                End If
                            Next
                        End If
                        ' Commit is reached only after every write has run. An exception skips it,
                        ' and the Using blocks dispose the transaction without committing.
                        tx.Commit()
                    End Using
                End Using
                Return "Payment Saved Successfully. Payment No : " & lngId.ToString
            Catch ex As Exception
                ' Unlike the other methods, failures here are returned as text starting with "ERR:
                ' " rather than thrown.
                Return "ERR: " & ex.Message
            End Try
        End Function

        ''' <summary>The agent's payments (all agents when none is chosen), table Payment.</summary>
        Public Function CmdFind_Click(ByVal strAccId As Object) As DataSet
            Try
                Dim strAcc As String = If(strAccId, "").ToString
                ' An empty or null agent lists every payment, through the ? = '' test. The agent
                ' is passed twice because the placeholders are positional.
                Return Db.GetDataSet("Payment", "SELECT CAST(P.PAY_ID AS TEXT) AS Pay_ID, P.ACC_ID, IFNULL(A.ACC_NAME, '') AS ACC_NAME, P.PAYMENT_DATE AS Payment_DATE, " & _
                    "P.CREDIT_PERIOD AS Credit_Period, P.TOTALNET_AMT AS TotalNet_Amt FROM SndPayment P LEFT JOIN SndAccounts A ON A.ACC_ID = P.ACC_ID " & _
                    "WHERE (? = '' OR P.ACC_ID = ?) ORDER BY P.PAYMENT_DATE, P.PAY_ID", strAcc, strAcc)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>One payment: Header (with ACC_NAME) and its lines (Payment, all ticked).</summary>
        Public Function GetPaymentDetails(ByVal strAccId As String, ByVal objPayId As Object) As DataSet
            Try
                ' A missing or non-numeric payment id becomes 0 and yields an empty Header and
                ' Payment.
                Dim lngId As Long = CLng(Val(If(objPayId, "").ToString))
                Dim dsRaw As DataSet = Db.GetDataSet("Header", "SELECT CAST(P.PAY_ID AS TEXT) AS Pay_ID, P.ACC_ID, IFNULL(A.ACC_NAME, '') AS ACC_NAME, P.PAYMENT_DATE AS Payment_DATE, " & _
                    "P.CREDIT_PERIOD AS Credit_Period, P.TOTALBDS_AMT AS TotalBDS_Amt, P.TOTALINT_AMT AS TotalInt_Amt, P.TOTALST_AMT AS TotalST_Amt, P.TOTALBDSPAYABLE_AMT AS TotalBDSPayable_Amt, " & _
                    "P.TOTALTDS_AMT AS TotalTDS_Amt, P.TOTALNET_AMT AS TotalNet_Amt, P.TOTALOS_AMT AS TotalOS_Amt, P.TOTALVAT_AMT AS TotalVAT_Amt, P.TOTALADVANCE_AMT AS TotalAdvance_Amt, " & _
                    "P.TOTALCASHDISC AS TotalCashDisc, P.TOTALOSREIMB_AMT AS TotalOSReimb_Amt FROM SndPayment P LEFT JOIN SndAccounts A ON A.ACC_ID = P.ACC_ID WHERE P.PAY_ID = ?", lngId)
                ' The line query fills a second table, Payment, into the same raw DataSet. Product
                ' code and name are read live from SndHoProduct, while the other values are the
                ' ones stored at save time.
                Db.Fill(dsRaw, "Payment", "SELECT D.DOC_ID AS Doc_Id, CAST(D.COMMISSIONLINKDTLS_ID AS TEXT) AS CommissionLinkDtls_id, CAST(D.ORDERBDSDETAILS_ID AS TEXT) AS Orderbdsdetails_id, " & _
                    "D.INV_NO AS inv_no, D.INV_DATE AS inv_date, D.LR_DT AS lr_dt, D.PROD_ID AS prod_id, p.PROD_CODE AS prod_code, p.PROD_NAME AS prod_name, D.ALLOCATED_QTY AS Allocated_Qty, " & _
                    "D.RATE AS rate, D.VALUE AS value, D.PAYMENTCOMM AS PaymentComm, D.PAYMENT_AMT AS Payment_AMT, D.NET_AMT AS Net_Amt, D.RECEVIED_AMT AS Recevied_Amt, D.PAYRECD_DATE, " & _
                    "D.DDCHEQ_NO, D.DDCHEQ_DATE, D.NO_OF_DAYS, D.CREDIT_PERIOD AS Credit_Period, D.INTEREST_DAYS, D.INTEREST_AMT, D.ADVANCE_AMT AS Advance_Amt, D.CASH_DISC AS Cash_Disc, " & _
                    "D.TDS, D.TDS_AMT, D.SERVICETAX AS ServiceTax, D.ST_AMT, D.INTEREST AS Interest, IFNULL(D.IS_RTGS, 'N') AS IS_RTGS, D.OS_AMT AS OS_Amt, D.IS_DEDCUTVAT, D.VAT_AMT AS Vat_Amt, " & _
                    "D.IS_OS, D.IS_VAT, D.OSDEDUCTAMT AS OSDeductAmt, D.VATDEDUCTAMT AS VatDeductAmt FROM SndPaymentDtls D LEFT JOIN SndHoProduct p ON p.PROD_ID = D.PROD_ID " & _
                    "WHERE D.PAY_ID = ? ORDER BY D.INV_DATE, D.INV_NO", lngId)
                Dim ds As New DataSet
                ' Typed gives both tables the same columns and types as CmdView_Click, so the form
                ' can show and save a reopened payment like a new one.
                ds.Tables.Add(Typed(dsRaw.Tables("Header"), "Header", HEADER_COLUMNS))
                Dim dt As DataTable = Typed(dsRaw.Tables("Payment"), "Payment", PAYMENT_COLUMNS)
                For Each dr As DataRow In dt.Rows
                    dr("Chk") = True
                    ' Lines stored without the flag get False, so the Boolean column never holds
                    ' null.
                    If IsDBNull(dr("IS_DEDCUTVAT")) Then dr("IS_DEDCUTVAT") = False
                Next
                ds.Tables.Add(dt)
                ds.AcceptChanges()
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
