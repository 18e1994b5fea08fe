Namespace WsDispatchConfirmation

    ''' <summary>
    ''' Dispatch confirmation of invoices (SndDocument DOC_TYPE 'IN') and stock transfer notes ('ST'):
    ''' the issue and dispatch dates, the e-way bill and the gate pass number that goes with the
    ''' invoices leaving together. The gate pass numbers run on per location (the largest number
    ''' given there plus one).
    ''' </summary>
    Partial Public Class WsDispatchConfirmation

        ''' <summary>The document kinds the logistics screens list (DocType, Description, DocSubType; '' for any sub type).</summary>
        Friend Shared Function DocTypes() As DataTable
            Dim dt As New DataTable("DocType")
            dt.Columns.Add("DocType", GetType(String))
            dt.Columns.Add("Description", GetType(String))
            dt.Columns.Add("DocSubType", GetType(String))
            dt.Rows.Add("IN", "Invoice", "")
            dt.Rows.Add("ST", "Stock Transfer Note", "")
            Return dt
        End Function

        ''' <summary>The party of a document: the account, else the location it went to.</summary>
        Friend Const PARTY_NAME As String = "COALESCE(A.ACC_NAME, L.LOC_NAME, D.ACC_ID, '')"
        Friend Const PARTY_JOIN As String = " LEFT JOIN SndAccounts A ON A.ACC_ID = D.ACC_ID LEFT JOIN SndHoLocation L ON IFNULL(L.LOC_ACC_ID, L.LOC_ID) = D.ACC_ID "

        ''' <summary>
        ''' The combos: Location (every location at the head office, else only the login location),
        ''' LoB (LOB_ID, LOB_NAME) and DocType.
        ''' </summary>
        Public Function FrmDispatchConfirmation_Load(ByVal strLocId As String) As DataSet
            Try
                Dim ds As DataSet
                If UCase(strLocId) = "HDOF" Then
                    ds = Db.GetDataSet("Location", "SELECT LOC_ID, LOC_NAME FROM SndHoLocation ORDER BY LOC_NAME")
                Else
                    ds = Db.GetDataSet("Location", "SELECT LOC_ID, LOC_NAME FROM SndHoLocation WHERE LOC_ID = ?", strLocId)
                End If
                Db.Fill(ds, "LoB", "SELECT LOB_ID, LOB_NAME FROM SndHoLob ORDER BY LOB_NAME")
                ds.Tables.Add(DocTypes())
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' The documents of a location, kind (and sub type when given) and team (any when none is
        ''' chosen) dated in the range (table DispatchInfo: chk first, DOC_ID, DOC_NO, DOC_DATE, LR_NO,
        ''' LR_DT, ACC_NAME, ISSUE_DATE, DISPATCH_DATE, EWAY_NO, EWAY_DATE, Details). Without Show All
        ''' only those not yet dispatched; with the gate pass mode only those without a gate pass.
        ''' </summary>
        Public Function cmdView_Click(ByVal strLocId As Object, ByVal strDocType As Object, ByVal strDocSubType As String, ByVal dtFrom As Date, ByVal dtTo As Date, _
                                      ByVal blnShowAll As Boolean, ByVal strLobId As Object, ByVal blnGatePassNo As Boolean) As DataSet
            Try
                Dim strSql As String = "SELECT D.DOC_ID, IFNULL(D.USER_DOC_NO, D.DOC_NO) AS DOC_NO, D.DOC_DATE, D.LR_NO, D.LR_DT, " & PARTY_NAME & " AS ACC_NAME, " & _
                    "D.ISSUE_DATE, D.DISPATCH_DATE, D.EWAY_NO, D.EWAY_DATE, 'Details' AS Details FROM SndDocument D" & PARTY_JOIN & _
                    "WHERE D.LOC_ID = ? AND D.DOC_TYPE = ? AND IFNULL(D.STATUS, 'A') <> 'C' AND DATE(D.DOC_DATE) BETWEEN DATE(?) AND DATE(?) "
                Dim lst As New List(Of Object) From {NullText(strLocId), NullText(strDocType), dtFrom, dtTo}
                If strDocSubType <> "" Then strSql &= "AND D.DOC_SUB_TYPE = ? " : lst.Add(strDocSubType)
                If NullText(strLobId) <> "" Then strSql &= "AND D.LOB_ID = ? " : lst.Add(NullText(strLobId))
                If Not blnShowAll Then strSql &= "AND D.DISPATCH_DATE IS NULL "
                If blnGatePassNo Then strSql &= "AND IFNULL(D.GATE_PASS_NO, '') = '' "
                Dim ds As DataSet = Db.GetDataSet("DispatchInfo", strSql & "ORDER BY D.DOC_DATE, D.DOC_NO", lst.ToArray())
                Dim dt As DataTable = ds.Tables("DispatchInfo")
                Dim col As DataColumn = dt.Columns.Add("chk", GetType(Boolean))
                col.DefaultValue = False
                col.SetOrdinal(0)
                For Each dr As DataRow In dt.Rows
                    dr("chk") = False
                Next
                dt.AcceptChanges()
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Saves the issue and dispatch dates and the e-way bill of every row (table 0: DOC_ID, chk,
        ''' ISSUE_DATE, DISPATCH_DATE, EWAY_NO, EWAY_DATE), and the gate pass number on the selected
        ''' rows when one is given. A document dispatched before it was issued or before its own date
        ''' is refused, and then nothing is saved.
        ''' </summary>
        Public Function CmdSave_Click(ByVal dsData As DataSet, ByVal strGatePassNo As String) As String
            Try
                Dim dt As DataTable = dsData.Tables(0)
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        For Each dr As DataRow In dt.Rows
                            Dim strDocId As String = dr("DOC_ID").ToString
                            Dim objDoc As Object = Db.Scalar(cn, "SELECT IFNULL(USER_DOC_NO, DOC_NO) || '|' || DATE(DOC_DATE) FROM SndDocument WHERE DOC_ID = ?", strDocId)
                            If objDoc Is Nothing OrElse IsDBNull(objDoc) Then Continue For
                            Dim strParts() As String = CStr(objDoc).Split("|"c)
                            Dim objIssue As Object = DateOrNull(dr("ISSUE_DATE")), objDispatch As Object = DateOrNull(dr("DISPATCH_DATE"))
                            If Not IsDBNull(objDispatch) Then
                                If Not IsDBNull(objIssue) AndAlso CDate(objDispatch).Date < CDate(objIssue).Date Then
                                    Return "Dispatch Date of Document No. " & strParts(0) & " cannot be before its Issue Date."
                                End If
                                If strParts(1) <> "" AndAlso CDate(objDispatch).Date < Date.Parse(strParts(1), Globalization.CultureInfo.InvariantCulture) Then
                                    Return "Dispatch Date of Document No. " & strParts(0) & " cannot be before the Document Date."
                                End If
                            End If
                            Db.Execute(cn, "UPDATE SndDocument SET ISSUE_DATE = ?, DISPATCH_DATE = ?, EWAY_NO = ?, EWAY_DATE = ? WHERE DOC_ID = ?", _
                                objIssue, objDispatch, TextOrNull(dr("EWAY_NO")), DateOrNull(dr("EWAY_DATE")), strDocId)
                            If Trim(strGatePassNo) <> "" AndAlso dt.Columns.Contains("chk") AndAlso Not IsDBNull(dr("chk")) AndAlso CBool(dr("chk")) Then
                                Db.Execute(cn, "UPDATE SndDocument SET GATE_PASS_NO = ? WHERE DOC_ID = ?", Trim(strGatePassNo), strDocId)
                            End If
                        Next
                        tx.Commit()
                        If Trim(strGatePassNo) <> "" Then Return "Data Updated Successfully. Gate Pass No. " & Trim(strGatePassNo)
                        Return "Data Updated Successfully."
                    End Using
                End Using
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' The next gate pass number of a location (table Counter: NewGatePassNo) and the last one given
        ''' (table OldCounter: srno, 0 when none).
        ''' </summary>
        Public Function Get_GatePassNo(ByVal strLocId As Object, ByVal strCompId As String, ByVal strYear As String, ByVal dtLoginDate As Date, ByVal strLobId As Object) As DataSet
            Try
                Dim ds As DataSet = Db.GetDataSet("OldCounter", "SELECT IFNULL(MAX(CAST(GATE_PASS_NO AS INTEGER)), 0) AS srno FROM SndDocument WHERE COM_ID = ? AND LOC_ID = ? AND IFNULL(GATE_PASS_NO, '') <> ''", _
                    strCompId, NullText(strLocId))
                Dim lngLast As Long = CLng(ds.Tables("OldCounter").Rows(0)("srno"))
                Dim dt As DataTable = ds.Tables.Add("Counter")
                dt.Columns.Add("NewGatePassNo", GetType(String))
                dt.Rows.Add(CStr(lngLast + 1))
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' A document's header (table InvoiceHeader, first: ACC_NAME, USER_DOC_NO, DOC_DATE, LR_NO,
        ''' LR_DT) and its lines (InvoiceDetails: PROD_ID, PROD_CODE, PROD_NAME, BATCH_ID, QTY,
        ''' FREE_QTY, RATE, AMOUNT).
        ''' </summary>
        Public Function GetInvoiceDetails(ByVal strLocId As Object, ByVal strCompId As String, ByVal strDocId As Object) As DataSet
            Try
                Dim ds As DataSet = Db.GetDataSet("InvoiceHeader", "SELECT " & PARTY_NAME & " AS ACC_NAME, IFNULL(D.USER_DOC_NO, D.DOC_NO) AS USER_DOC_NO, D.DOC_DATE, D.LR_NO, D.LR_DT " & _
                    "FROM SndDocument D" & PARTY_JOIN & "WHERE D.DOC_ID = ?", NullText(strDocId))
                Return Db.Fill(ds, "InvoiceDetails", "SELECT T.PROD_ID, IFNULL(P.PROD_CODE, '') AS PROD_CODE, IFNULL(P.PROD_NAME, '') AS PROD_NAME, T.BATCH_ID, T.QTY, T.FREE_QTY, T.RATE, T.AMOUNT " & _
                    "FROM SndDocDetail T LEFT JOIN SndHoProduct P ON P.PROD_ID = T.PROD_ID WHERE T.DOC_ID = ? ORDER BY T.LINE_NO", NullText(strDocId))
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        Friend Shared Function NullText(ByVal objValue As Object) As String
            If objValue Is Nothing OrElse IsDBNull(objValue) Then Return ""
            Return objValue.ToString
        End Function

        Private Shared Function TextOrNull(ByVal objValue As Object) As Object
            If objValue Is Nothing OrElse IsDBNull(objValue) OrElse Trim(objValue.ToString) = "" Then Return DBNull.Value
            Return Trim(objValue.ToString)
        End Function

        ''' <summary>A grid date (a DateTime, or text the user typed) as a Date; DBNull when blank or unreadable.</summary>
        Private Shared Function DateOrNull(ByVal objValue As Object) As Object
            If objValue Is Nothing OrElse IsDBNull(objValue) Then Return DBNull.Value
            If TypeOf objValue Is Date Then Return CDate(objValue)
            Dim dt As Date
            If Date.TryParseExact(Trim(objValue.ToString), New String() {"dd/MM/yyyy", "d/M/yyyy", "dd/MM/yyyy HH:mm:ss", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss"}, _
                                  Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dt) Then Return dt
            Return DBNull.Value
        End Function

    End Class

End Namespace
