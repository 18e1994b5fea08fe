' Records, per agent and date, the orders an agent brought in for commission, the lines of those
' orders and the commission types each line earns. DoesPartyExists and CheckOrderNoExits let the
' screen refuse a second entry for a date or a repeated product on an order. OpenOrder lists
' entries, and GetOrderDetails loads one as the Header, Details and DetailsType tables that
' cmdSave_Click takes back. Saving an existing entry deletes its lines and types and writes them
' again from those tables, all in one transaction.
Namespace WsOrderCommission

    ''' <summary>
    ''' Order BDSS: an agent's orders entered for commission (SndOrderBDS, one row a date), their lines
    ''' (SndOrderBDSDetails: order no/date, product, qty, rate, value) and the commission types each line
    ''' earns (SndOrderBDSType).
    ''' </summary>
    Partial Public Class WsOrderCommission

        ''' <summary>True when the agent already has an order BDSS entry on the date.</summary>
        Public Function DoesPartyExists(ByVal strAccId As Object, ByVal dtmDate As Date) As Boolean
            Try
                ' date() on both sides compares days only, so an entry saved at any time on that
                ' day counts; a Nothing agent is matched as "".
                Return CInt(Db.Scalar("SELECT COUNT(*) FROM SndOrderBDS WHERE ACC_ID = ? AND date(ORDERBDS_DATE) = date(?)", If(strAccId, "").ToString, dtmDate.Date)) > 0
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>True when the agent's order (number and date) already holds the product.</summary>
        Public Function CheckOrderNoExits(ByVal strAccId As Object, ByVal strOrderNo As String, ByVal dtmOrderDate As Date, ByVal strProdId As Object) As Boolean
            Try
                ' A match needs the same agent, order number, order day and product, searched
                ' across all of the agent's entries.
                Return CInt(Db.Scalar("SELECT COUNT(*) FROM SndOrderBDSDetails d JOIN SndOrderBDS h ON h.ORDERBDS_ID = d.ORDERBDS_ID " & _
                    "WHERE h.ACC_ID = ? AND d.ORDER_NO = ? AND date(d.ORDER_DATE) = date(?) AND d.PROD_ID = ?", _
                    If(strAccId, "").ToString, strOrderNo, dtmOrderDate.Date, If(strProdId, "").ToString)) > 0
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Saves Header (one row; ORDERBDS_ID empty for a new entry), Details and DetailsType. A line's
        ''' types are the DetailsType rows of its ORDERBDSDETAILS_ID, or, for a new line, those of its product.</summary>
        Public Function cmdSave_Click(ByVal dsDetails As DataSet) As String
            Try
                Dim drHead As DataRow = dsDetails.Tables("Header").Rows(0)
                Dim dtLines As DataTable = dsDetails.Tables("Details")
                Dim dtTypes As DataTable = dsDetails.Tables("DetailsType")
                ' An empty list is reported as a returned message, not an exception, and nothing
                ' is written.
                If dtLines.Rows.Count = 0 Then Return "Add at least one order line to the list."
                Dim lngId As Long
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        ' An empty or NULL ORDERBDS_ID means a new entry, whose generated id is
                        ' then read with last_insert_rowid on the same connection.
                        If IsDBNull(drHead("ORDERBDS_ID")) OrElse drHead("ORDERBDS_ID").ToString = "" Then
                            Db.Execute(cn, "INSERT INTO SndOrderBDS (ACC_ID, ORDERBDS_DATE, CREATED_DATE) VALUES (?, ?, ?)", drHead("ACC_ID"), CDate(drHead("ORDERBDS_DATE")).Date, Now)
                            lngId = CLng(Db.Scalar(cn, "SELECT last_insert_rowid()"))
                        Else
                            lngId = CLng(drHead("ORDERBDS_ID"))
                            ' For an existing entry, its type rows and lines are deleted and each
                            ' line still in the list is inserted again, so a line removed on the
                            ' screen disappears.
                            Db.Execute(cn, "DELETE FROM SndOrderBDSType WHERE ORDERBDS_ID = ?", lngId)
                            Db.Execute(cn, "DELETE FROM SndOrderBDSDetails WHERE ORDERBDS_ID = ?", lngId)
                        End If
                        For Each dr As DataRow In dtLines.Rows
                            ' A deleted row's values cannot be read, so it is skipped and not
                            ' written back.
                            If dr.RowState = DataRowState.Deleted Then Continue For
                            Dim strOldLine As String = If(IsDBNull(dr("ORDERBDSDETAILS_ID")), "", dr("ORDERBDSDETAILS_ID").ToString)
                            If strOldLine <> "" Then
                                ' A line that was saved before keeps its ORDERBDSDETAILS_ID, so
                                ' DetailsType rows carrying that id still find it.
                                Db.Execute(cn, "INSERT INTO SndOrderBDSDetails (ORDERBDSDETAILS_ID, ORDERBDS_ID, ORDER_NO, ORDER_DATE, PROD_ID, QTY, RATE, VALUE, COMMISSIONTYPE) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?)", _
                                    CLng(strOldLine), lngId, dr("ORDER_NO"), dr("ORDER_DATE"), dr("PROD_ID"), dr("QTY"), dr("RATE"), dr("VALUE"), dr("CommissionType"))
                            Else
                                Db.Execute(cn, "INSERT INTO SndOrderBDSDetails (ORDERBDS_ID, ORDER_NO, ORDER_DATE, PROD_ID, QTY, RATE, VALUE, COMMISSIONTYPE) VALUES (?, ?, ?, ?, ?, ?, ?, ?)", _
                                    lngId, dr("ORDER_NO"), dr("ORDER_DATE"), dr("PROD_ID"), dr("QTY"), dr("RATE"), dr("VALUE"), dr("CommissionType"))
                            End If
                            ' This id, whether kept or new, is the one the line's type rows are
                            ' saved under.
                            Dim lngLine As Long = CLng(Db.Scalar(cn, "SELECT last_insert_rowid()"))
                            Dim lstDone As New List(Of String)
                            For Each drType As DataRow In dtTypes.Rows
                                If drType.RowState = DataRowState.Deleted Then Continue For
                                Dim strTypeLine As String = If(IsDBNull(drType("ORDERBDSDETAILS_ID")), "", drType("ORDERBDSDETAILS_ID").ToString)
                                Dim blnMine As Boolean
                                ' A saved line takes the type rows carrying its own id. A new line
                                ' takes those with no line id and the same product, so two new
                                ' lines of one product both get them.
                                If strOldLine <> "" Then
                                    blnMine = (strTypeLine = strOldLine)
                                Else
                                    blnMine = (strTypeLine = "" AndAlso drType("PROD_ID").ToString = dr("PROD_ID").ToString)
                                End If
                                If blnMine AndAlso Not lstDone.Contains(drType("CommissionType_ID").ToString) Then
                                    lstDone.Add(drType("CommissionType_ID").ToString)
                                    Db.Execute(cn, "INSERT INTO SndOrderBDSType (ORDERBDS_ID, ORDERBDSDETAILS_ID, PROD_ID, COMMISSIONTYPE_ID) VALUES (?, ?, ?, ?)", _
                                        lngId, lngLine, dr("PROD_ID"), CLng(drType("CommissionType_ID")))
                                End If
                            Next
                        Next
                        tx.Commit()
                    End Using
                End Using
                Return "Order BDSS Saved Successfully."
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The commission types of one line (table DetailsType).</summary>
        Public Function GetCommissionTypeId(ByVal objOrderBdsId As Object, ByVal objLineId As Object) As DataSet
            Try
                ' The ids are cast to text so they compare as strings with the values
                ' cmdSave_Click reads through ToString.
                Return Db.GetDataSet("DetailsType", "SELECT CAST(ORDERBDS_ID AS TEXT) AS ORDERBDS_ID, CAST(ORDERBDSDETAILS_ID AS TEXT) AS ORDERBDSDETAILS_ID, PROD_ID, COMMISSIONTYPE_ID AS CommissionType_ID " & _
                    "FROM SndOrderBDSType WHERE ORDERBDS_ID = ? AND ORDERBDSDETAILS_ID = ?", objOrderBdsId, objLineId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The agent's entries (all agents when none is given) on the date (table OrderBDS).</summary>
        Public Function OpenOrder(ByVal strAccId As Object, ByVal dtmDate As Date) As DataSet
            Try
                Dim strAcc As String = If(strAccId, "").ToString
                ' The agent is bound twice: when it is empty the first test is true, and every
                ' agent's entries for the day are listed.
                Return Db.GetDataSet("OrderBDS", "SELECT h.ORDERBDS_ID, h.ACC_ID, a.ACC_NAME, h.ORDERBDS_DATE FROM SndOrderBDS h LEFT JOIN SndAccounts a ON a.ACC_ID = h.ACC_ID " & _
                    "WHERE (? = '' OR h.ACC_ID = ?) AND date(h.ORDERBDS_DATE) = date(?) ORDER BY a.ACC_NAME", strAcc, strAcc, dtmDate.Date)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>One entry: Header, Details (as the screen's list) and DetailsType.</summary>
        Public Function GetOrderDetails(ByVal strAccId As String, ByVal objOrderBdsId As Object) As DataSet
            Try
                ' The three table names are the ones cmdSave_Click reads, and the ids come back as
                ' text, as in GetCommissionTypeId.
                Dim ds As DataSet = Db.GetDataSet("Header", "SELECT CAST(h.ORDERBDS_ID AS TEXT) AS ORDERBDS_ID, h.ACC_ID, a.ACC_NAME, h.ORDERBDS_DATE FROM SndOrderBDS h LEFT JOIN SndAccounts a ON a.ACC_ID = h.ACC_ID WHERE h.ORDERBDS_ID = ?", objOrderBdsId)
                Db.Fill(ds, "Details", "SELECT CAST(d.ORDERBDS_ID AS TEXT) AS ORDERBDS_ID, CAST(d.ORDERBDSDETAILS_ID AS TEXT) AS ORDERBDSDETAILS_ID, d.ORDER_NO, d.ORDER_DATE, d.PROD_ID, p.PROD_CODE, p.PROD_NAME, d.QTY, d.RATE, d.VALUE, d.COMMISSIONTYPE AS CommissionType " & _
                    "FROM SndOrderBDSDetails d LEFT JOIN SndHoProduct p ON p.PROD_ID = d.PROD_ID WHERE d.ORDERBDS_ID = ? ORDER BY d.ORDERBDSDETAILS_ID", objOrderBdsId)
                ' DetailsType holds the types of every line of the entry, told apart by
                ' ORDERBDSDETAILS_ID.
                Db.Fill(ds, "DetailsType", "SELECT CAST(ORDERBDS_ID AS TEXT) AS ORDERBDS_ID, CAST(ORDERBDSDETAILS_ID AS TEXT) AS ORDERBDSDETAILS_ID, PROD_ID, CAST(COMMISSIONTYPE_ID AS TEXT) AS CommissionType_ID FROM SndOrderBDSType WHERE ORDERBDS_ID = ?", objOrderBdsId)
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
