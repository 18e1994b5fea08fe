''' <summary>
''' The LR (lorry receipt) of free replacements (FRC): stand alone FRCs (DOC_TYPE SAMF) and RGA
''' FRCs (SAMR), the stock adjustment documents of a customer (SndSamHeader, IS_ENTRY 'N'). Their
''' LR number, date, transporter and cases go where order processing keeps an invoice's
''' (SndDocDispatch: LR_NO, LR_DATE, TRANSPORTER_ID, PACKAGES), one row a document.
''' </summary>
Partial Public Class bsFRCLRUpdate

    ''' <summary>The company's teams: LOB_NAME, LOB_ID (strLobId a team or "%").</summary>
    Public Function GetLOB(ByVal strCompId As String, ByVal strLobId As String) As DataSet
        Try
            Return Db.GetDataSet("LOB", "SELECT LOB_NAME, LOB_ID FROM SndHoLob WHERE IFNULL(COM_ID, ?) = ? AND LOB_ID LIKE ? ORDER BY LOB_NAME", strCompId, strCompId, If(strLobId, "%"))
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The customer types: CUST_TYPE, KEY_ID.</summary>
    Public Function GetCustomerType(ByVal strCompId As String, ByVal strLobId As String) As DataSet
        Try
            Return Db.GetDataSet("CUSTTYPE", "SELECT CUST_TYPE, KEY_ID FROM SndHoCustType WHERE IFNULL(COM_ID, ?) = ? ORDER BY CUST_TYPE", strCompId, strCompId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The transporters: TRANSPORTER_NAME, TRANSPORTER_ID.</summary>
    Public Function GetTranspData(ByVal strLocId As String) As DataSet
        Try
            Return Db.GetDataSet("TRANSPORTER", "SELECT TRANSPORTER_NAME, TRANSPORTER_ID FROM SndTransporter ORDER BY TRANSPORTER_NAME")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The FRCs (strDocType SAMF or SAMR) of the location: of customer strAccId ("" all), team
    ''' strLobId ("%" all) and customer type strCustType ("" or "%" all), the latest intMax when
    ''' given; blnPending keeps those without an LR. Columns doc_id, doc_no, doc_date, acc_id,
    ''' acc_name, acc_code, LR_NO, LR_DATE, DOC_VALUE (the lines at the batch's NRP), TRANSPORTER_ID,
    ''' TRANSPORTER_NAME, CASES.
    ''' </summary>
    Public Function GetFRC(ByVal strCompId As String, ByVal strLocId As String, ByVal strAccId As String, ByVal intMax As Integer, ByVal blnPending As Boolean, _
                           ByVal strDocType As String, ByVal strLobId As String, ByVal strCustType As String) As DataSet
        Try
            Dim strSql As String = "SELECT H.DOC_ID AS doc_id, CAST(H.DOC_NO AS TEXT) AS doc_no, H.DOC_DATE AS doc_date, H.ACC_ID AS acc_id, IFNULL(A.ACC_NAME, '') AS acc_name, " & _
                "IFNULL(A.ACC_CODE, H.ACC_ID) AS acc_code, NULLIF(D.LR_NO, '') AS LR_NO, D.LR_DATE, " & _
                "IFNULL((SELECT SUM(L.QTY * IFNULL((SELECT R.NRP FROM SndBatchRate R WHERE R.LOC_ID = H.LOC_ID AND R.PROD_ID = L.PROD_ID AND R.BATCH_ID = L.BATCH_ID LIMIT 1), 0)) " & _
                "FROM SndSamDetail L WHERE L.DOC_ID = H.DOC_ID), 0) AS DOC_VALUE, D.TRANSPORTER_ID, T.TRANSPORTER_NAME, " & _
                "CASE WHEN D.PACKAGES IS NULL THEN NULL ELSE CAST(CAST(D.PACKAGES AS INTEGER) AS TEXT) END AS CASES " & _
                "FROM SndSamHeader H LEFT JOIN SndAccounts A ON A.ACC_ID = H.ACC_ID LEFT JOIN SndDocDispatch D ON D.DOC_ID = H.DOC_ID " & _
                "LEFT JOIN SndTransporter T ON T.TRANSPORTER_ID = D.TRANSPORTER_ID " & _
                "WHERE H.COM_ID = ? AND H.LOC_ID = ? AND H.DOC_TYPE = ? AND IFNULL(H.IS_ENTRY, 'N') = 'N' AND IFNULL(H.STATUS, 'A') <> 'C' " & _
                "AND IFNULL(H.LOB_ID, '') LIKE ? AND IFNULL(CAST(A.CUST_TYPE_ID AS TEXT), '') LIKE ? "
            Dim lst As New ArrayList From {strCompId, strLocId, strDocType, If(Trim(strLobId & "") = "", "%", strLobId), If(Trim(strCustType & "") = "", "%", Trim(strCustType))}
            If Trim(strAccId & "") <> "" Then strSql &= "AND H.ACC_ID = ? " : lst.Add(Trim(strAccId))
            If blnPending Then strSql &= "AND IFNULL(D.LR_NO, '') = '' "
            strSql &= "ORDER BY H.DOC_DATE DESC, H.DOC_NO DESC"
            If intMax > 0 Then strSql &= " LIMIT " & CStr(intMax)
            Return Db.GetDataSet("FRC", strSql, lst.ToArray())
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Saves the LR of each FRC of table Details (doc_id, lr_no, lr_date as the screen shows it,
    ''' TRANS_ID, CASES). A row without LR number or date is left as it was. Returns the message
    ''' the screen shows.
    ''' </summary>
    Public Function UpdateLR(ByVal dsGrid As DataSet) As String
        Try
            Dim intDone As Integer = 0
            Dim strSkipped As String = ""
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    For Each dr As DataRow In dsGrid.Tables("Details").Rows
                        Dim strDocId As String = Trim(dr("doc_id").ToString())
                        Dim strLrNo As String = Trim(dr("lr_no").ToString()), strLrDate As String = Trim(dr("lr_date").ToString())
                        If strDocId = "" Then Continue For
                        If strLrNo = "" Or strLrDate = "" Then
                            strSkipped &= If(strSkipped = "", "", ", ") & CStr(Db.Scalar(cn, "SELECT DOC_NO FROM SndSamHeader WHERE DOC_ID = ?", strDocId))
                            Continue For
                        End If
                        Dim objRow As Object = Db.Scalar(cn, "SELECT COM_ID || '|' || LOC_ID FROM SndSamHeader WHERE DOC_ID = ?", strDocId)
                        If objRow Is Nothing Then Continue For
                        Dim strKeys() As String = CStr(objRow).Split("|"c)
                        Dim dtLr As Date = bsBilling.LoginDate(strLrDate)
                        Dim objCases As Object = If(Trim(dr("CASES").ToString()) = "", CObj(DBNull.Value), CObj(Val(dr("CASES").ToString())))
                        Dim objTrans As Object = If(Trim(dr("TRANS_ID").ToString()) = "", CObj(DBNull.Value), CObj(Trim(dr("TRANS_ID").ToString())))
                        If CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndDocDispatch WHERE DOC_ID = ?", strDocId)) = 0 Then
                            Db.Execute(cn, "INSERT INTO SndDocDispatch (DOC_ID, COM_ID, LOC_ID, LR_NO, LR_DATE, TRANSPORTER_ID, PACKAGES) VALUES (?, ?, ?, ?, ?, ?, ?)", _
                                strDocId, strKeys(0), strKeys(1), strLrNo, dtLr, objTrans, objCases)
                        Else
                            Db.Execute(cn, "UPDATE SndDocDispatch SET LR_NO = ?, LR_DATE = ?, TRANSPORTER_ID = ?, PACKAGES = ? WHERE DOC_ID = ?", strLrNo, dtLr, objTrans, objCases, strDocId)
                        End If
                        intDone += 1
                    Next
                    tx.Commit()
                End Using
            End Using
            Dim strMsg As String = If(intDone = 0, "No LR details to update.", "LR details updated for " & intDone & " FRC(s).")
            If strSkipped <> "" Then strMsg &= vbCrLf & "LR No. and LR Date are both needed; not updated: FRC No. " & strSkipped
            Return strMsg
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class
