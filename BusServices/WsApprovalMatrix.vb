' Runs multi-level document approval and maintains the matrix of approvers. GetLevelsAndLocations
' tells the screen which locations the user approves and at which level, as text such as LEVEL2.
' GetCustomersAndDocNo then lists pending documents whose approved log rows cover exactly the
' levels below, and GetDocumentDetails shows one document's lines. The approve and reject handlers
' pass the chosen rows to Decide, which rewrites the level's row in SndApprovalLog and, on a
' rejection or at the location's top level, has bsOrderApproval settle the document itself.
' SndApprovalLog is the state that listing and deciding share, and SaveApprovalMatrix rewrites the
' levels Decide measures against.
Imports Mono.Data.Sqlite

Namespace WsApprovalMatrix

    ''' <summary>
    ''' Approval by levels (FrmApproval) and the approval matrix behind it (FrmApprovalMatrix):
    ''' SndApprovalMatrix names, for a company, team, location, document type (O sales order, R RGA,
    ''' C credit note, D debit note, P purchase return) and sub type, the user of each level (LEVEL_ID
    ''' 1, 2 …). A level sees the documents (view SndApproval) that every lower level has approved
    ''' (SndApprovalLog); the last level's approval approves the document itself (bsOrderApproval).
    ''' </summary>
    Partial Public Class WsApprovalMatrix

        ''' <summary>Teams of the company (table LOB: LOB_ID, LOB_NAME).</summary>
        Public Function GetLOBInfo(ByVal strCompId As String) As DataSet
            Try
                Return Db.GetDataSet("LOB", "SELECT LOB_ID, LOB_NAME FROM SndHoLob WHERE COM_ID = ? ORDER BY LOB_NAME", strCompId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The reasons of a source (R RGA, C credit note, D debit note, W, L …): table DocSubType (Reason_id, Reason_Name).</summary>
        Public Function GetDocSubType(ByVal strSourceId As String) As DataSet
            Try
                Return Db.GetDataSet("DocSubType", "SELECT REASON_ID AS Reason_id, REASON_NAME AS Reason_Name FROM SndHoReason WHERE SOURCE_ID = ? ORDER BY REASON_NAME", strSourceId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' The levels of the document type and sub type (table NoOfLevels: LEVEL_ID; all sub types when
        ''' none is given) and the locations whose documents the user approves, with the user's level
        ''' (table Location: LOC_ID, LOC_NAME, LEVEL_ID as LEVELn).
        ''' </summary>
        Public Function GetLevelsAndLocations(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strDocType As String, _
                                              ByVal strDocSubType As String, ByVal strUserId As String) As DataSet
            Try
                ' Nothing becomes "" so that the (DOC_SUB_TYPE = ? OR ? = '') tests match every
                ' sub type.
                strDocSubType = If(strDocSubType, "")
                Dim ds As DataSet = Db.GetDataSet("NoOfLevels", "SELECT DISTINCT LEVEL_ID FROM SndApprovalMatrix WHERE COM_ID = ? AND LOB_ID = ? AND DOC_TYPE = ? " & _
                    "AND (DOC_SUB_TYPE = ? OR ? = '') ORDER BY LEVEL_ID", strCompId, strLobId, strDocType, strDocSubType, strDocSubType)
                ' The inner join drops matrix rows whose location is not in SndHoLocation. MIN
                ' gives a user named on several levels of one location the lowest of them,
                ' returned as 'LEVEL' followed by the number, e.g. LEVEL1, the form LevelNo reads.
                Return Db.Fill(ds, "Location", "SELECT M.LOC_ID, L.LOC_NAME, 'LEVEL' || MIN(M.LEVEL_ID) AS LEVEL_ID FROM SndApprovalMatrix M JOIN SndHoLocation L ON L.LOC_ID = M.LOC_ID " & _
                    "WHERE M.COM_ID = ? AND M.LOB_ID = ? AND M.DOC_TYPE = ? AND (M.DOC_SUB_TYPE = ? OR ? = '') AND M.USER_ID = ? GROUP BY M.LOC_ID, L.LOC_NAME ORDER BY L.LOC_NAME", _
                    strCompId, strLobId, strDocType, strDocSubType, strDocSubType, strUserId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Skips the five letters of "LEVEL" and reads the digits after: "LEVEL3" gives 3 and
        ''' "LEVEL12" gives 12. Nothing, "" or text without digits there gives 0, which Decide
        ''' treats as not an approver.
        ''' </summary>
        Private Shared Function LevelNo(ByVal strLevelId As String) As Integer
            Return CInt(Val(Mid(If(strLevelId, "") & "", 6)))
        End Function

        ''' <summary>
        ''' A column template: {0} becomes the level number, and the column holds who approved that
        ''' level, or null when the level has no approved log row. Sales orders must also match the
        ''' sub type. The trailing comma lets the next columns follow.
        ''' </summary>
        Private Const CONST_LEVEL_SQL As String = "(SELECT G.APPROVED_BY FROM SndApprovalLog G WHERE G.DOC_ID = SndApproval.DOC_ID AND G.DOC_TYPE = SndApproval.DOC_TYPE " & _
            "AND (SndApproval.DOC_TYPE <> 'O' OR G.DOC_SUB_TYPE = SndApproval.DOC_SUB_TYPE) AND G.STATUS = 'A' AND G.LEVEL_ID = {0} LIMIT 1) AS LEVEL{0}, "

        ''' <summary>
        ''' The documents waiting for the level (strLevelId LEVELn: every lower level has approved them)
        ''' that strWhere (conditions on SndApproval, starting with AND) selects: table Customer.
        ''' Sales orders carry their credit figures and the stop-supply reason.
        ''' </summary>
        Public Function GetCustomersAndDocNo(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strDocType As String, _
                                             ByVal strDocSubType As String, ByVal strLevelId As String, ByVal strWhere As String) As DataSet
            Try
                strDocSubType = If(strDocSubType, "")
                Dim strLevels As String = ""
                ' Exactly ten level columns, LEVEL1 to LEVEL10, are built whatever the matrix
                ' holds.
                For i As Integer = 1 To 10
                    strLevels &= String.Format(CONST_LEVEL_SQL, i)
                Next
                Dim strSql As String = "SELECT SndApproval.DOC_ID, SndApproval.USER_DOC_NO, SndApproval.DOC_DATE, A.ACC_CODE, A.ACC_NAME, '' AS APPROVAL_NO, " & strLevels
                ' Sales orders add their credit figures. TOTAL_OUTSTANDING is outstanding plus
                ' order amount, e.g. 40000 + 15000 = 55000, and CREDIT_LIMIT_INCREMENT starts at
                ' 0.
                If strDocType = "O" Then
                    strSql &= "'' AS APPROVED_BY, IFNULL(OA.REMARKS, '') AS REMARKS, IFNULL(SndApproval.DETAILS, '') AS REASON, SndApproval.DOC_SUB_TYPE AS STOPSUPPLY_REASON, " & _
                        "OA.STOPSUPPLY_REASON_DESC, IFNULL(OA.OUTSTANDING_AMOUNT, 0) AS OUTSTANDING_AMOUNT, IFNULL(OA.ORDER_AMOUNT, 0) AS ORDER_AMOUNT, " & _
                        "IFNULL(OA.ACTUAL_CREDIT_LIMIT, 0) AS ACTUAL_CREDIT_LIMIT, IFNULL(OA.OUTSTANDING_AMOUNT, 0) + IFNULL(OA.ORDER_AMOUNT, 0) AS TOTAL_OUTSTANDING, " & _
                        "0 AS CREDIT_LIMIT_INCREMENT, "
                End If
                ' These columns close the select list for every type, which is why the level and
                ' order column blocks above can each end with a comma.
                strSql &= "SndApproval.COM_ID, SndApproval.LOC_ID, SndApproval.LOB_ID, SndApproval.ACC_ID, SndApproval.DOC_VALUE " & _
                    "FROM SndApproval LEFT JOIN SndAccounts A ON A.ACC_ID = SndApproval.ACC_ID "
                If strDocType = "O" Then
                    ' The CASE maps SndOrderApproval's reason codes B, O and C to the sub types
                    ' CQBC, 1 and 2, leaving others unchanged. This is the reverse of
                    ' StopSupplyType, so each order joins only its matching approval row.
                    strSql &= "LEFT JOIN SndOrderApproval OA ON OA.SND_DOC_ID = SndApproval.DOC_ID AND (CASE OA.STOPSUPPLY_REASON WHEN 'B' THEN 'CQBC' WHEN 'O' THEN '1' " & _
                        "WHEN 'C' THEN '2' ELSE OA.STOPSUPPLY_REASON END) = SndApproval.DOC_SUB_TYPE "
                End If
                ' Credit / debit note requests keep their own sub type, not the reason the matrix names.
                strSql &= "WHERE SndApproval.COM_ID = ? AND SndApproval.LOB_ID = ? AND SndApproval.DOC_TYPE = ? AND SndApproval.STATUS = 'P' " & _
                    "AND (SndApproval.DOC_SUB_TYPE = ? OR ? = '' OR SndApproval.DOC_TYPE IN ('C', 'D', 'P')) " & _
                    "AND (SELECT COUNT(DISTINCT G.LEVEL_ID) FROM SndApprovalLog G WHERE G.DOC_ID = SndApproval.DOC_ID AND G.DOC_TYPE = SndApproval.DOC_TYPE " & _
                    "AND (SndApproval.DOC_TYPE <> 'O' OR G.DOC_SUB_TYPE = SndApproval.DOC_SUB_TYPE) AND G.STATUS = 'A') = ? " & If(strWhere, "") & _
                    " ORDER BY SndApproval.DOC_ID"
                ' The last argument is the count of distinct approved levels a document must
                ' already have: LEVEL3 asks for 2, LEVEL1 for 0. Only the count is checked, not
                ' which levels it covers, and only STATUS 'P' documents appear. strWhere is
                ' appended as raw SQL, so it must start with AND and add no placeholders.
                Return Db.GetDataSet("Customer", strSql, strCompId, strLobId, strDocType, strDocSubType, strDocSubType, LevelNo(strLevelId) - 1)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>A document's header and lines (table Details): order lines, RGA request lines, or the lines of a note / return request.</summary>
        Public Function GetDocumentDetails(ByVal strCompId As String, ByVal strLobId As String, ByVal strDocType As String, ByVal strSubType As String, ByVal strDocId As String) As DataSet
            Try
                Dim strHead As String = "SELECT H.COM_ID, H.LOC_ID, H.LOB_ID, H.DOC_ID, H.ACC_ID, IFNULL(A.ACC_NAME, '') AS ACC_NAME, IFNULL(A.ACC_CODE, '') AS ACC_CODE, " & _
                    "H.USER_DOC_NO, H.DOC_DATE, IFNULL(H.DOC_VALUE, 0) AS DOC_VALUE, IFNULL(H.DETAILS, '') AS REMARKS, "
                ' LIMIT 1 keeps one SndApproval row per document. The LEFT JOIN that follows still
                ' returns that header once when the document has no lines, with the line columns
                ' null.
                Dim strFrom As String = " FROM (SELECT * FROM SndApproval WHERE DOC_ID = ? AND DOC_TYPE = ? LIMIT 1) H LEFT JOIN SndAccounts A ON A.ACC_ID = H.ACC_ID "
                Dim strSql As String
                ' O reads sales order lines from SndSOD by COMP_DOC_ID, R reads RGA lines with
                ' their reason names, and every other type reads SndDocDetail. Each names its line
                ' number SEQ_ID for the screen.
                Select Case strDocType
                    Case "O"
                        strSql = strHead & "L.SEQ_NO AS SEQ_ID, L.PROD_ID, IFNULL(P.PROD_NAME, L.PROD_ID) AS PRODUCT, L.QTY, L.FREE_QTY, L.RATE" & strFrom & _
                            "LEFT JOIN SndSOD L ON L.COMP_DOC_ID = H.DOC_ID LEFT JOIN SndHoProduct P ON P.PROD_ID = L.PROD_ID ORDER BY L.SEQ_NO"
                    Case "R"
                        strSql = strHead & "L.SEQ_ID, L.PROD_ID, IFNULL(P.PROD_NAME, L.PROD_ID) AS PRODUCT, L.BATCH_ID AS BATCH, L.QTY, L.FQTY AS FREE_QTY, L.PRICE, " & _
                            "L.DISC_RATE, L.PROD_VALUE AS VALUE, L.REASON_ID, IFNULL(N.REASON_NAME, '') AS REASON" & strFrom & _
                            "LEFT JOIN SndRGADetail L ON L.DOC_ID = H.DOC_ID LEFT JOIN SndHoProduct P ON P.PROD_ID = L.PROD_ID " & _
                            "LEFT JOIN SndHoReason N ON N.REASON_ID = L.REASON_ID ORDER BY L.SEQ_ID"
                    Case Else
                        strSql = strHead & "L.LINE_NO AS SEQ_ID, L.PROD_ID, IFNULL(P.PROD_NAME, L.PROD_ID) AS PRODUCT, L.BATCH_ID AS BATCH, L.QTY, L.RATE, L.AMOUNT" & strFrom & _
                            "LEFT JOIN SndDocDetail L ON L.DOC_ID = H.DOC_ID LEFT JOIN SndHoProduct P ON P.PROD_ID = L.PROD_ID ORDER BY L.LINE_NO"
                End Select
                ' Arguments match the two placeholders inside strFrom: document id, then type.
                Return Db.GetDataSet("Details", strSql, strDocId, strDocType)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Records the level's approval of the rows of table 0 (COM_ID, LOB_ID, LOC_ID, DOC_TYPE,
        ''' DOC_SUB_TYPE, DOC_ID, ACC_ID, APPROVED_BY, APPROVAL_NO, APPROVAL_DATE, REMARKS,
        ''' CreditLimitInc, Reason); at the location's last level the document itself is approved.
        ''' </summary>
        Public Function cmdApproveOK_Click(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strLevelId As String, ByVal strDocType As String, _
                                           ByVal strDocSubType As String, ByVal ds As DataSet, ByVal strLobYear As String, ByVal strCurrency As String, ByVal strExchangeRate As String, _
                                           ByVal strUserId As String, ByVal strSystemIp As String, ByVal strSystemName As String, ByVal strLoginDate As String, ByVal strUserLocId As String) As String
            Try
                ' An approval row without its own APPROVAL_DATE takes the login date read by
                ' bsBilling.LoginDate.
                Return Decide(strCompId, strLobId, strLocId, strLevelId, strDocType, ds, strUserId, "A", bsBilling.LoginDate(strLoginDate))
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Records the level's rejection of the rows of table 0; a rejected document is rejected at once.</summary>
        Public Function cmdReject_Click(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strLevelId As String, ByVal strDocType As String, _
                                        ByVal strDocSubType As String, ByVal ds As DataSet, ByVal strLobYear As String, ByVal strCurrency As String, ByVal strExchangeRate As String, _
                                        ByVal strUserId As String, ByVal strSystemIp As String, ByVal strSystemName As String) As String
            Try
                ' A rejection row without its own APPROVAL_DATE takes today's date, which Decide
                ' also hands to ApproveDocRequest.
                Return Decide(strCompId, strLobId, strLocId, strLevelId, strDocType, ds, strUserId, "R", Today)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        Private Shared Function Txt(ByVal obj As Object) As String
            ' Nothing and DBNull both become ""; CStr turns any other value into text, which is
            ' then trimmed.
            If obj Is Nothing OrElse IsDBNull(obj) Then Return ""
            Return CStr(obj).Trim
        End Function

        ''' <summary>
        ''' Applies one decision, A or R, of one level to every row of table 0 in a single
        ''' transaction and returns the summary message. It catches nothing, so the calling handler
        ''' wraps any failure, and disposing the uncommitted transaction rolls the batch back.
        ''' </summary>
        Private Function Decide(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strLevelId As String, ByVal strDocType As String, _
                                ByVal ds As DataSet, ByVal strUserId As String, ByVal strStatus As String, ByVal dtDate As Date) As String
            Dim intLevel As Integer = LevelNo(strLevelId)
            ' A level that LevelNo cannot read stops here, before any write.
            If intLevel = 0 Then Return "You are not an approver of these documents."
            Dim intFinal As Integer = 0, intLevelled As Integer = 0
            Using cn As SqliteConnection = Db.Open()
                Using tx As SqliteTransaction = cn.BeginTransaction()
                    For Each dr As DataRow In ds.Tables(0).Rows
                        Dim strDocId As String = Txt(dr("DOC_ID")), strSub As String = Txt(dr("DOC_SUB_TYPE")), strLoc As String = Txt(dr("LOC_ID"))
                        ' A row without its own location falls back to the screen's location,
                        ' which also chooses the matrix whose top level is compared below.
                        If strLoc = "" Then strLoc = strLocId
                        ' CObj makes both branches Object, so the row's own date is stored as it
                        ' came.
                        Dim objDate As Object = If(IsDBNull(dr("APPROVAL_DATE")), CObj(dtDate), dr("APPROVAL_DATE"))
                        Dim strNo As String = Txt(dr("APPROVAL_NO")), strBy As String = Txt(dr("APPROVED_BY")), strRemarks As String = Txt(dr("REMARKS"))
                        ' Deleting first keeps one log row per document, sub type and level, so
                        ' deciding again at the same level replaces the earlier decision; e.g. a
                        ' rejection followed by an approval leaves only the approval.
                        Db.Execute(cn, "DELETE FROM SndApprovalLog WHERE DOC_ID = ? AND DOC_TYPE = ? AND DOC_SUB_TYPE = ? AND LEVEL_ID = ?", strDocId, strDocType, strSub, intLevel)
                        Db.Execute(cn, "INSERT INTO SndApprovalLog (COM_ID, LOB_ID, LOC_ID, DOC_TYPE, DOC_SUB_TYPE, DOC_ID, LEVEL_ID, STATUS, APPROVAL_NO, APPROVAL_DATE, APPROVED_BY, REMARKS, USER_ID, LOG_DATE) " & _
                            "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", strCompId, strLobId, strLoc, strDocType, strSub, strDocId, intLevel, strStatus, strNo, objDate, strBy, strRemarks, strUserId, Now)
                        ' Finds the top level for the row's location. Credit notes, debit notes
                        ' and purchase returns match a matrix row of any sub type, as they do in
                        ' the listing.
                        Dim objMax As Object = Db.Scalar(cn, "SELECT MAX(LEVEL_ID) FROM SndApprovalMatrix WHERE COM_ID = ? AND LOB_ID = ? AND LOC_ID = ? AND DOC_TYPE = ? " & _
                            "AND (DOC_SUB_TYPE = ? OR ? IN ('C', 'D', 'P'))", strCompId, strLobId, strLoc, strDocType, strSub, strDocType)
                        ' With no matrix rows for the location, the deciding level counts as the
                        ' top.
                        Dim intMax As Integer = If(objMax Is Nothing OrElse IsDBNull(objMax), intLevel, CInt(objMax))
                        ' A rejection settles the document at any level; an approval settles it
                        ' only at or above the top. Example: with levels 1 to 3, LEVEL2 approving
                        ' counts as levelled and LEVEL3 approving settles it.
                        If strStatus = "R" OrElse intLevel >= intMax Then
                            Select Case strDocType
                                Case "O"
                                    ' The order sub type is turned back into its stop-supply code.
                                    ' CreditLimitInc is read through Val, so it becomes 0 when
                                    ' blank.
                                    bsOrderApproval.ApproveStopSupply(cn, strDocId, StopSupplyType(strSub), strStatus, strNo, objDate, strBy, strRemarks, Val(Txt(dr("CreditLimitInc"))), strUserId)
                                Case "R"
                                    ' A and R become Y and R for the RGA and note requests.
                                    bsOrderApproval.ApproveRGA(cn, strDocId, If(strStatus = "A", "Y", "R"), strNo, objDate, strBy, strRemarks, strUserId)
                                Case Else
                                    bsOrderApproval.ApproveDocRequest(cn, strDocId, If(strStatus = "A", "Y", "R"), strNo, objDate, strBy, strRemarks, strUserId, dtDate)
                            End Select
                            intFinal += 1
                        Else
                            intLevelled += 1
                        End If
                    Next
                    ' One commit covers all rows: if any row fails, none of the batch is kept.
                    tx.Commit()
                End Using
            End Using
            If strStatus = "R" Then Return intFinal & " Document(s) Rejected."
            If intLevelled = 0 Then Return intFinal & " Document(s) Approved."
            ' Example: 3 rows levelled and 1 settled at LEVEL2 gives "3 Document(s) Approved at
            ' Level 2, sent to the next level. 1 Document(s) Approved."
            Return intLevelled & " Document(s) Approved at Level " & intLevel & ", sent to the next level." & If(intFinal > 0, " " & intFinal & " Document(s) Approved.", "")
        End Function

        ''' <summary>The stop-supply type (SndStopSupplyApproval.APPROVAL_TYPE) of a sales order sub type.</summary>
        Private Shared Function StopSupplyType(ByVal strSub As String) As String
            ' Reverse of the CASE in GetCustomersAndDocNo's join.
            Select Case strSub
                Case "CQBC" : Return "B"
                Case "1" : Return "O"
                Case "2" : Return "C"
                Case Else : Return strSub
            End Select
        End Function

#Region " The matrix (FrmApprovalMatrix) "

        ''' <summary>The levels of a location's document type and sub type (table Matrix: LEVEL_ID, USER_ID, USER_NAME) and the users (table Users: USER_NAME, USER_ID).</summary>
        Public Function GetApprovalMatrix(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strDocType As String, ByVal strDocSubType As String) As DataSet
            Try
                ' The sub type is matched exactly here, with Nothing read as "", unlike the
                ' listing queries where "" means any sub type.
                Dim ds As DataSet = Db.GetDataSet("Matrix", "SELECT M.LEVEL_ID, M.USER_ID, IFNULL(U.USER_NAME, M.USER_ID) AS USER_NAME FROM SndApprovalMatrix M LEFT JOIN SndHoUser U ON U.USER_ID = M.USER_ID " & _
                    "WHERE M.COM_ID = ? AND M.LOB_ID = ? AND M.LOC_ID = ? AND M.DOC_TYPE = ? AND M.DOC_SUB_TYPE = ? ORDER BY M.LEVEL_ID", strCompId, strLobId, strLocId, strDocType, If(strDocSubType, ""))
                ' Users with a null IS_ACTIVE count as active.
                Return Db.Fill(ds, "Users", "SELECT USER_NAME, USER_ID FROM SndHoUser WHERE IFNULL(IS_ACTIVE, 'Y') = 'Y' ORDER BY USER_NAME")
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Replaces the levels of a location's document type and sub type with the rows of table Matrix (LEVEL_ID, USER_ID).</summary>
        Public Function SaveApprovalMatrix(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strDocType As String, ByVal strDocSubType As String, _
                                           ByVal dsMatrix As DataSet) As String
            Try
                Using cn As SqliteConnection = Db.Open()
                    Using tx As SqliteTransaction = cn.BeginTransaction()
                        ' All levels of these five keys are deleted first, so an empty Matrix
                        ' table clears the location's levels and saving twice does not duplicate
                        ' them.
                        Db.Execute(cn, "DELETE FROM SndApprovalMatrix WHERE COM_ID = ? AND LOB_ID = ? AND LOC_ID = ? AND DOC_TYPE = ? AND DOC_SUB_TYPE = ?", strCompId, strLobId, strLocId, strDocType, If(strDocSubType, ""))
                        For Each dr As DataRow In dsMatrix.Tables("Matrix").Rows
                            ' Rows are inserted as given, duplicate levels included. A null or
                            ' non-numeric LEVEL_ID makes CInt throw, and then nothing of the save
                            ' is kept.
                            Db.Execute(cn, "INSERT INTO SndApprovalMatrix (COM_ID, LOB_ID, LOC_ID, DOC_TYPE, DOC_SUB_TYPE, LEVEL_ID, USER_ID) VALUES (?, ?, ?, ?, ?, ?, ?)", _
                                strCompId, strLobId, strLocId, strDocType, If(strDocSubType, ""), CInt(dr("LEVEL_ID")), Txt(dr("USER_ID")))
                        Next
                        tx.Commit()
                    End Using
                End Using
                Return "Approval Matrix Saved Successfully."
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

#End Region

    End Class

End Namespace
