' Reads in-transit stock transfer notes from two sheets in two steps, and the import step needs
' the validate step's output. cmdValidate_Click copies the Header and Details sheets and matches
' their company, location, product, batch and LOB text against the master tables, adding the
' resolved values as new columns. CmdImport_Click reads only those resolved columns and
' SheetDate's reading of the dates. Inside one transaction it writes each note's document, gate
' pass record, stock issues, batch and rate rows and tax rows. Txt, SheetDate, Scalar and Location
' are shared helpers that turn blank or missing values into "" or DBNull.
Namespace WsIntransitImport

    ''' <summary>
    ''' In-transit data import: stock transfer notes that another location sent (sheets Header and Details),
    ''' checked against the masters and written where the inter-depot GRN (bsIntDeptGRN) looks for them: an
    ''' SndDocument of type ISTN at the sending location whose ACC_ID is the receiving location's account
    ''' and USER_DOC_NO the reference number, its gate pass, LR and carrier in SndFGRN, its lines as issues
    ''' in SndStockLedger, the batch's dates and transfer rate at the sender (SndBatch, SndBatchRate) and its
    ''' goods value and tax in SndGrnTaxData.
    ''' </summary>
    Partial Public Class WsIntransitImport

        ''' <summary>
        ''' Document type written on every imported note, and part of the DOC_ID and DOC_NO
        ''' numbering.
        ''' </summary>
        Private Const DOC_TYPE As String = "ISTN"

        ''' <summary>
        ''' Header columns the import reads; validation adds any that the sheet lacks as empty text
        ''' columns, so a sheet missing one still validates.
        ''' </summary>
        Private Shared ReadOnly HEADER_SHEET As String() = {"REF_NO", "REF_DATE", "COM_ID", "From_LOC_ID", "TO_LOC_ID", "GP_NO", "GP_DATE", "LR_NO", _
            "LR_DATE", "CARRIER", "NO_OF_SHIPPERS", "DOC_VALUE"}
        ''' <summary>
        ''' Text columns of Details that the import and lookups read.
        ''' </summary>
        Private Shared ReadOnly DETAILS_SHEET As String() = {"REF_NO", "PROD_CODE", "BATCH_ID", "LOB_NAME"}
        ''' <summary>
        ''' Details amounts, stored as Double; a sheet column whose name matches one of these in any
        ''' letter case gets that type.
        ''' </summary>
        Private Shared ReadOnly DETAILS_NUMBERS As String() = {"QTY", "RATE", "VALUE", "CGST", "SGST", "IGST", "CGST_AMT", "SGST_AMT", "IGST_AMT"}

        ''' <summary>
        ''' Null and DBNull both become "", so callers compare against "" only.
        ''' </summary>
        Private Shared Function Txt(ByVal obj As Object) As String
            If obj Is Nothing OrElse IsDBNull(obj) Then Return ""
            ' Surrounding spaces are dropped, so " R1 " and "R1" match as the same reference.
            Return Trim(obj.ToString)
        End Function

        ''' <summary>A sheet date: dd/MM/yyyy as the sheets give it, or ISO.</summary>
        Private Shared Function SheetDate(ByVal obj As Object) As Object
            Dim str As String = Txt(obj)
            If str = "" Then Return DBNull.Value
            ' A cell that is already a Date is returned unchanged; the check comes after the blank
            ' test, which a Date never fails.
            If TypeOf obj Is Date Then Return obj
            Dim dtm As Date
            ' Exact formats with the invariant culture read day first, so "05/03/…" is always the
            ' 5th, whatever the machine's culture is.
            If Date.TryParseExact(str, New String() {"dd/MM/yyyy", "d/M/yyyy", "dd/MM/yyyy HH:mm:ss", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss"}, _
                                  Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dtm) Then Return dtm
            ' Any other text falls back to IsDate and CDate, which follow the current culture;
            ' text that neither reading accepts becomes DBNull.
            If IsDate(str) Then Return CDate(str)
            Return DBNull.Value
        End Function

        Private Shared Function Scalar(ByVal strSql As String, ByVal ParamArray objValues() As Object) As Object
            Dim obj As Object = Db.Scalar(strSql, objValues)
            ' "No row" and "NULL value" both come back as DBNull, so callers can test them with
            ' IsDBNull and store them in columns.
            If obj Is Nothing OrElse IsDBNull(obj) Then Return DBNull.Value
            Return obj
        End Function

        ''' <summary>A location of the company given by its id or its name.</summary>
        Private Shared Function Location(ByVal strComp As String, ByVal strValue As String) As Object
            ' A blank value resolves to nothing without a query.
            If strValue = "" Then Return DBNull.Value
            ' Matches a location of this company or one with no company, by id or by name in any
            ' case; only the first match counts.
            Return Scalar("SELECT LOC_ID FROM SndHoLocation WHERE (COM_ID = ? OR IFNULL(COM_ID, '') = '') AND (UPPER(LOC_ID) = UPPER(?) OR UPPER(LOC_NAME) = UPPER(?)) LIMIT 1", _
                          strComp, strValue, strValue)
        End Function

        ''' <summary>
        ''' The sheets with what the masters resolve: Header gains DOC_ID (the in-transit note already holding the
        ''' reference number and date, if any), Count1 (rows of the sheet with that reference), Mstr_COM_ID,
        ''' Mstr_From_LOC_ID, Mstr_TO_LOC_ID and FROM_LOC_ACC_ID; Details gains PROD_ID, MSTR_BATCH_ID, MSTR_LOB_NAME,
        ''' LOB_ID, MFG_DATE and EXP_DATE, its amounts as numbers.
        ''' </summary>
        Public Function cmdValidate_Click(ByVal dsHead As DataSet, ByVal dsDtls As DataSet) As DataSet
            Try
                Dim ds As New DataSet
                ' Works on a copy, so the caller's sheet table is left unchanged by the added
                ' columns and values.
                Dim dtHead As DataTable = dsHead.Tables(0).Copy()
                dtHead.TableName = "Header"
                For Each strCol As String In HEADER_SHEET
                    If Not dtHead.Columns.Contains(strCol) Then dtHead.Columns.Add(strCol, GetType(String))
                Next
                dtHead.Columns.Add("DOC_ID", GetType(String))
                dtHead.Columns.Add("Count1", GetType(Integer))
                For Each strCol As String In New String() {"Mstr_COM_ID", "Mstr_From_LOC_ID", "Mstr_TO_LOC_ID", "FROM_LOC_ACC_ID"}
                    dtHead.Columns.Add(strCol, GetType(String))
                Next
                For Each dr As DataRow In dtHead.Rows
                    Dim strRef As String = Txt(dr("REF_NO"))
                    Dim strComp As String = Txt(dr("COM_ID"))
                    ' The company may be given by id or name; once resolved, its id, rather than
                    ' the sheet text, scopes the location lookups.
                    dr("Mstr_COM_ID") = Scalar("SELECT COM_ID FROM SndHoCompany WHERE UPPER(COM_ID) = UPPER(?) OR UPPER(COM_NAME) = UPPER(?) LIMIT 1", strComp, strComp)
                    If Not IsDBNull(dr("Mstr_COM_ID")) Then strComp = CStr(dr("Mstr_COM_ID"))
                    dr("Mstr_From_LOC_ID") = Location(strComp, Txt(dr("From_LOC_ID")))
                    dr("Mstr_TO_LOC_ID") = Location(strComp, Txt(dr("TO_LOC_ID")))
                    If Not IsDBNull(dr("Mstr_From_LOC_ID")) Then
                        ' The sender's account is LOC_ACC_ID, or the location id itself when that
                        ' is NULL; the import stores it as the gate pass record's LOC_ACC_ID.
                        dr("FROM_LOC_ACC_ID") = Scalar("SELECT IFNULL(LOC_ACC_ID, LOC_ID) FROM SndHoLocation WHERE LOC_ID = ?", dr("Mstr_From_LOC_ID"))
                    End If
                    Dim objDate As Object = SheetDate(dr("REF_DATE"))
                    ' The existing-note lookup runs only when both the reference and a readable
                    ' date are present; otherwise DOC_ID stays DBNull.
                    If strRef <> "" And Not IsDBNull(objDate) Then
                        ' Any type ending in STN counts. An unresolved sender passes '' for both
                        ' location parameters, which drops the location filter.
                        dr("DOC_ID") = Scalar("SELECT DOC_ID FROM SndDocument WHERE DOC_TYPE LIKE '%STN' AND UPPER(USER_DOC_NO) = UPPER(?) AND date(DOC_DATE) = date(?) " & _
                            "AND (? = '' OR LOC_ID = ?) LIMIT 1", strRef, CDate(objDate), Txt(dr("Mstr_From_LOC_ID")), Txt(dr("Mstr_From_LOC_ID")))
                    End If
                    ' Count1 counts every header row with this reference in any case, itself
                    ' included, so 1 means unique; rows "r1" and "R1" both get 2.
                    Dim intCount As Integer = 0
                    For Each drOther As DataRow In dtHead.Rows
                        If Txt(drOther("REF_NO")).ToUpper = strRef.ToUpper Then intCount += 1
                    Next
                    dr("Count1") = intCount
                Next
                ds.Tables.Add(dtHead)

                ' The details with their amounts as numbers (a blank or text amount is 0, which the form's checks catch).
                Dim dtSheet As DataTable = dsDtls.Tables(0)
                ' Details is rebuilt rather than copied so that the amount columns can hold
                ' numbers.
                Dim dtDtls As DataTable = ds.Tables.Add("Details")
                For Each dc As DataColumn In dtSheet.Columns
                    If Array.IndexOf(DETAILS_NUMBERS, dc.ColumnName.ToUpper) >= 0 Then
                        dtDtls.Columns.Add(dc.ColumnName, GetType(Double))
                    Else
                        dtDtls.Columns.Add(dc.ColumnName, GetType(String))
                    End If
                Next
                For Each strCol As String In DETAILS_SHEET
                    If Not dtDtls.Columns.Contains(strCol) Then dtDtls.Columns.Add(strCol, GetType(String))
                Next
                For Each strCol As String In DETAILS_NUMBERS
                    If Not dtDtls.Columns.Contains(strCol) Then dtDtls.Columns.Add(strCol, GetType(Double))
                Next
                For Each strCol As String In New String() {"PROD_ID", "MSTR_BATCH_ID", "MSTR_LOB_NAME", "LOB_ID", "MFG_DATE", "EXP_DATE"}
                    dtDtls.Columns.Add(strCol, GetType(String))
                Next
                For Each drSheet As DataRow In dtSheet.Rows
                    ' Each sheet row becomes a new typed row; the columns the sheet lacks start as
                    ' DBNull.
                    Dim dr As DataRow = dtDtls.NewRow()
                    For Each dc As DataColumn In dtSheet.Columns
                        If dtDtls.Columns(dc.ColumnName).DataType Is GetType(Double) Then
                            ' Val reads leading numerals only, so "12.5 kg" gives 12.5, "1,200"
                            ' gives 1, and blank or text gives 0.
                            dr(dc.ColumnName) = Val(Txt(drSheet(dc)))
                        ElseIf Not IsDBNull(drSheet(dc)) Then
                            dr(dc.ColumnName) = Txt(drSheet(dc))
                        End If
                    Next
                    ' Amount columns the sheet did not have stay DBNull until here, where they
                    ' become 0.
                    For Each strCol As String In DETAILS_NUMBERS
                        If IsDBNull(dr(strCol)) Then dr(strCol) = 0
                    Next
                    ' The product matches by code in any case or by exact id.
                    dr("PROD_ID") = Scalar("SELECT PROD_ID FROM SndHoProduct WHERE UPPER(PROD_CODE) = UPPER(?) OR PROD_ID = ? LIMIT 1", Txt(dr("PROD_CODE")), Txt(dr("PROD_CODE")))
                    If Not IsDBNull(dr("PROD_ID")) Then
                        ' The batch is looked up only for a resolved product. Its dates come back
                        ' as dd/MM/yyyy text, which SheetDate reads again at import.
                        Dim dsBatch As DataSet = Db.GetDataSet("Batch", "SELECT BATCH_ID, strftime('%d/%m/%Y', MFG_DATE) AS MFG_DATE, strftime('%d/%m/%Y', EXP_DATE) AS EXP_DATE FROM SndBatch " & _
                            "WHERE PROD_ID = ? AND UPPER(BATCH_ID) = UPPER(?) LIMIT 1", dr("PROD_ID"), Txt(dr("BATCH_ID")))
                        If dsBatch.Tables(0).Rows.Count > 0 Then
                            dr("MSTR_BATCH_ID") = dsBatch.Tables(0).Rows(0)("BATCH_ID")
                            dr("MFG_DATE") = dsBatch.Tables(0).Rows(0)("MFG_DATE")
                            dr("EXP_DATE") = dsBatch.Tables(0).Rows(0)("EXP_DATE")
                        End If
                    End If
                    ' The LOB is looked up by name or id in any case; the master's spelling goes
                    ' to MSTR_LOB_NAME.
                    Dim dsLob As DataSet = Db.GetDataSet("Lob", "SELECT LOB_ID, LOB_NAME FROM SndHoLob WHERE UPPER(LOB_NAME) = UPPER(?) OR UPPER(LOB_ID) = UPPER(?) LIMIT 1", _
                        Txt(dr("LOB_NAME")), Txt(dr("LOB_NAME")))
                    If dsLob.Tables(0).Rows.Count > 0 Then
                        dr("MSTR_LOB_NAME") = dsLob.Tables(0).Rows(0)("LOB_NAME")
                        dr("LOB_ID") = dsLob.Tables(0).Rows(0)("LOB_ID")
                    End If
                    dtDtls.Rows.Add(dr)
                Next
                ' Marks every added row as unchanged before the set goes back.
                ds.AcceptChanges()
                Return ds
            Catch ex As Exception
                ' Only the message carries over; the original exception type is not kept.
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Writes each validated note (Header) with its lines (Details of its REF_NO) as an in-transit stock
        ''' transfer from its sending location to its receiving one. Returns the message shown.
        ''' </summary>
        Public Function CmdImport_Click(ByVal dsData As DataSet, ByVal strCompId As String, ByVal strLocId As String, ByVal strYear As String, _
                                        ByVal strUnused As String, ByVal strUserId As String, ByVal objLoginDate As Object) As String
            Try
                Dim dtHead As DataTable = dsData.Tables("Header")
                Dim dtDtls As DataTable = dsData.Tables("Details")
                ' A missing or empty Header gives a message instead of an error.
                If dtHead Is Nothing OrElse dtHead.Rows.Count = 0 Then Return "No Intransit Data to Import."
                ' References written so far, listed in the success message.
                Dim lstDocs As New List(Of String)
                Using cn = Db.Open()
                    ' All notes are written in one transaction and committed only after the last
                    ' one, so any ERROR return leaves none of this call's notes in place.
                    Using tx = cn.BeginTransaction()
                        For Each drHead As DataRow In dtHead.Rows
                            Dim strRef As String = Txt(drHead("REF_NO"))
                            Dim strComp As String = Txt(drHead("Mstr_COM_ID"))
                            Dim strFrom As String = Txt(drHead("Mstr_From_LOC_ID"))
                            Dim strTo As String = Txt(drHead("Mstr_TO_LOC_ID"))
                            Dim objRefDate As Object = SheetDate(drHead("REF_DATE"))
                            ' Reads the Mstr_ columns, so an unresolved company or location from
                            ' validation shows up here as blank and stops the whole import.
                            If strRef = "" Or strComp = "" Or strFrom = "" Or strTo = "" Or IsDBNull(objRefDate) Then
                                Return "ERROR : Reference " & strRef & " is not valid; validate the data again."
                            End If
                            ' Runs on the transaction's connection, so a note written earlier in
                            ' this loop also counts; a reference repeated in the sheet fails on
                            ' its second row.
                            If CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndDocument WHERE DOC_TYPE LIKE '%STN' AND UPPER(USER_DOC_NO) = UPPER(?) AND date(DOC_DATE) = date(?) AND LOC_ID = ?", _
                                              strRef, CDate(objRefDate), strFrom)) > 0 Then
                                Return "ERROR : Reference No / Date " & strRef & " already exists in Intransit."
                            End If
                            ' Quotes are doubled for the filter expression, so O'NEIL is matched
                            ' as 'O''NEIL'.
                            Dim drLines() As DataRow = dtDtls.Select("REF_NO = '" & strRef.Replace("'", "''") & "'")
                            If drLines.Length = 0 Then Return "ERROR : Details are not Available for Reference " & strRef & "."
                            ' The receiving location's account becomes the document's ACC_ID, and
                            ' its state picks the transfer rate row.
                            Dim dsTo As DataSet = Db.GetDataSet("Loc", "SELECT IFNULL(LOC_ACC_ID, LOC_ID) AS ACC_ID, LOC_STATE FROM SndHoLocation WHERE LOC_ID = ?", strTo)
                            Dim strToAcc As String = Txt(dsTo.Tables(0).Rows(0)("ACC_ID"))
                            Dim strToState As String = Txt(dsTo.Tables(0).Rows(0)("LOC_STATE"))
                            ' The note's LOB is the first line's resolved LOB_ID.
                            Dim strLob As String = Txt(drLines(0)("LOB_ID"))
                            ' Numbering runs per company, sending location and type: if the
                            ' highest DOC_NO is 41, the note gets 42 and DOC_ID "B01/ISTN/000042"
                            ' for sender B01.
                            Dim intNo As Integer = CInt(Db.Scalar(cn, "SELECT IFNULL(MAX(DOC_NO), 0) + 1 FROM SndDocument WHERE COM_ID = ? AND LOC_ID = ? AND DOC_TYPE = ?", strComp, strFrom, DOC_TYPE))
                            Dim strDocId As String = strFrom & "/" & DOC_TYPE & "/" & intNo.ToString("000000")
                            ' The time is dropped, so DOC_DATE holds the reference date only.
                            Dim dtmRef As Date = CDate(objRefDate).Date
                            Dim objLrDate As Object = SheetDate(drHead("LR_DATE"))
                            Dim dblValue As Double = Val(Txt(drHead("DOC_VALUE")))
                            ' The LR number and date go into ORDER_REF_NO and ORDER_REF_DATE. The
                            ' remarks name the importing location passed by the caller.
                            Db.Execute(cn, "INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_SUB_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, DOC_AMT, " & _
                                "ORDER_REF_NO, ORDER_REF_DATE, REMARKS, STATUS, CREATED_BY, CREATED_DATE) VALUES (?, ?, ?, ?, ?, 'IM', ?, ?, ?, ?, ?, ?, ?, ?, 'A', ?, ?)", _
                                strDocId, strComp, strFrom, strLob, DOC_TYPE, intNo, strRef, dtmRef, strToAcc, dblValue, Txt(drHead("LR_NO")), objLrDate, _
                                "Intransit import at " & strLocId, strUserId, Now)
                            ' The gate pass record repeats the document's key and reference, with
                            ' transfer mode 'T' and the sender's account from validation.
                            Db.Execute(cn, "INSERT INTO SndFGRN (DOC_ID, COM_ID, LOC_ID, LOB_ID, TRF_MODE, ACC_ID, REF_NO, REF_DATE, GP_NO, GP_DATE, LR_NO, LR_DATE, CARRIER, " & _
                                "STN_VALUE, NO_OF_SHIPPERS, LOC_ACC_ID, USER_ID, LOG_DATE) VALUES (?, ?, ?, ?, 'T', ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", _
                                strDocId, strComp, strFrom, strLob, strToAcc, strRef, dtmRef, Txt(drHead("GP_NO")), SheetDate(drHead("GP_DATE")), Txt(drHead("LR_NO")), objLrDate, _
                                Txt(drHead("CARRIER")), dblValue, Val(Txt(drHead("NO_OF_SHIPPERS"))), Txt(drHead("FROM_LOC_ACC_ID")), strUserId, Now)
                            Dim dblGoods As Double = 0, dblTax As Double = 0
                            For Each drLine As DataRow In drLines
                                Dim strProd As String = Txt(drLine("PROD_ID"))
                                Dim strBatch As String = Txt(drLine("MSTR_BATCH_ID"))
                                ' A line without its own LOB uses the note's LOB.
                                Dim strLineLob As String = If(Txt(drLine("LOB_ID")) = "", strLob, Txt(drLine("LOB_ID")))
                                ' The quantity is always stored as an issue: a sheet QTY of 12 or
                                ' -12 both become -12.
                                Db.Execute(cn, "INSERT INTO SndStockLedger (COM_ID, LOB_ID, LOC_ID, DOC_ID, DOC_DATE, PROD_ID, BATCH_ID, QTY, DOC_TYPE, USER_ID, LOG_DATE) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", _
                                    strComp, strLineLob, strFrom, strDocId, dtmRef, strProd, strBatch, -Math.Abs(Val(drLine("QTY").ToString)), DOC_TYPE, strUserId, Now)
                                ' The sender's batch and its transfer rate for the receiving state, where the GRN reads them.
                                If CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndBatch WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ?", strFrom, strProd, strBatch)) = 0 Then
                                    ' The batch is created at the sender only when it is missing
                                    ' there, with stock 0 and the validated dates read back
                                    ' through SheetDate.
                                    Db.Execute(cn, "INSERT INTO SndBatch (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, MFG_DATE, EXP_DATE, QTY, USER_ID, LOG_DATE) VALUES (?, ?, ?, ?, ?, ?, ?, 0, ?, ?)", _
                                        strComp, strLineLob, strFrom, strProd, strBatch, SheetDate(drLine("MFG_DATE")), SheetDate(drLine("EXP_DATE")), strUserId, Now)
                                End If
                                ' One rate row exists per sender, product, batch and receiving
                                ' state; an existing row is left as it is.
                                If CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndBatchRate WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ? AND STATE_ID = ?", strFrom, strProd, strBatch, strToState)) = 0 Then
                                    ' Selecting from (SELECT 1) with a LEFT JOIN always inserts
                                    ' one row. MRP, UED, NRP and RATE1 to RATE9 are copied from an
                                    ' existing rate for this product and batch, preferring the
                                    ' receiving state, and are NULL when none exists. TRF is the
                                    ' sheet's RATE.
                                    Db.Execute(cn, "INSERT INTO SndBatchRate (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, STATE_ID, MRP, UED, NRP, TRF, RATE1, RATE2, RATE3, RATE4, RATE5, RATE6, RATE7, RATE8, RATE9, USER_ID, LOG_DATE) " & _
                                        "SELECT ?, ?, ?, ?, ?, ?, R.MRP, R.UED, R.NRP, ?, R.RATE1, R.RATE2, R.RATE3, R.RATE4, R.RATE5, R.RATE6, R.RATE7, R.RATE8, R.RATE9, ?, ? " & _
                                        "FROM (SELECT 1) X LEFT JOIN (SELECT * FROM SndBatchRate WHERE PROD_ID = ? AND BATCH_ID = ? ORDER BY (STATE_ID = ?) DESC LIMIT 1) R", _
                                        strComp, strLineLob, strFrom, strProd, strBatch, strToState, Val(drLine("RATE").ToString), strUserId, Now, strProd, strBatch, strToState)
                                End If
                                ' Line values and GST amounts add up per note; for example, values
                                ' 100 and 250.456 give goods of 350.46 after rounding at the
                                ' insert.
                                dblGoods += Val(drLine("VALUE").ToString)
                                dblTax += Val(drLine("CGST_AMT").ToString) + Val(drLine("SGST_AMT").ToString) + Val(drLine("IGST_AMT").ToString)
                            Next
                            ' One goods-value row per note, with BASED_ON and ELE_VALUE both set
                            ' to the rounded goods total.
                            Db.Execute(cn, "INSERT INTO SndGrnTaxData (DOC_ID, PROD_ID, BATCH_ID, SEQ_ID, ELE_ID, ELE_NAME, ELE_POSITION, EFFECT, ELE_TYPE, ELE_RATE, BASED_ON, ELE_VALUE, FORMULA, ACC_ID) " & _
                                "VALUES (?, '', '', 1, '01', 'GOODS VALUE', 1, 'A', 'V', 0, ?, ?, '', '')", strDocId, Math.Round(dblGoods, 2), Math.Round(dblGoods, 2))
                            ' The input tax row is written only when the three GST amounts add up
                            ' to something other than 0; it is based on the goods total.
                            If dblTax <> 0 Then
                                Db.Execute(cn, "INSERT INTO SndGrnTaxData (DOC_ID, PROD_ID, BATCH_ID, SEQ_ID, ELE_ID, ELE_NAME, ELE_POSITION, EFFECT, ELE_TYPE, ELE_RATE, BASED_ON, ELE_VALUE, FORMULA, ACC_ID) " & _
                                    "VALUES (?, '', '', 2, '05', 'INPUT TAX', 5, 'A', 'V', 0, ?, ?, '', '')", strDocId, Math.Round(dblGoods, 2), Math.Round(dblTax, 2))
                            End If
                            lstDocs.Add(strRef)
                        Next
                        ' Reached only when every note has passed its checks.
                        tx.Commit()
                    End Using
                End Using
                Return "Intransit Data Imported Successfully. Reference No : " & String.Join(", ", lstDocs.ToArray())
            Catch ex As Exception
                ' Unlike validation, a failure comes back as message text, and the transaction is
                ' left uncommitted.
                Return "ERROR : " & ex.Message
            End Try
        End Function

    End Class

End Namespace
