' Stores an agent's commission terms for a date period, with rates and targets for each product,
' and serves the screens that edit them. FrmCommisionMaster_Load supplies the pick lists.
' OpenCommision finds records whose period overlaps a date range, GetCommision loads one record as
' Header and Details tables, and cmdSave_Click writes those tables back. The record id travels in
' the Details rows rather than in the Header, so a save edits an existing record only when its
' Details rows still carry that id. DoesPartyExists reports whether an agent and product already
' have terms in an overlapping period.
Namespace WsCommissionMaster

    ''' <summary>
    ''' BDSS (commission) master: an agent's commission terms for a period (SndCommission) with one row a
    ''' product (SndCommissionDetails: order BDS %, invoice BDS %, payment commission %, incentive %,
    ''' advance, targets).
    ''' </summary>
    Partial Public Class WsCommissionMaster

        ''' <summary>The lists the BDSS screens fill: Agent (ACC_ID, ACC_NAME: active customers), Product
        ''' (PROD_ID, PROD_CODE, PROD_NAME: active products) and CommissionType (CommissionType_ID, CommissionType_Name).</summary>
        Public Function FrmCommisionMaster_Load(ByVal strLocId As String) As DataSet
            Try
                ' Only accounts with ACC_TYPE 'D' are listed, and a NULL ACTIVE counts as active;
                ' each list becomes its own table in the one DataSet.
                Dim ds As DataSet = Db.GetDataSet("Agent", "SELECT ACC_ID, ACC_NAME FROM SndAccounts WHERE ACC_TYPE = 'D' AND IFNULL(ACTIVE, 'Y') = 'Y' ORDER BY ACC_NAME")
                Db.Fill(ds, "Product", "SELECT PROD_ID, PROD_CODE, PROD_NAME FROM SndHoProduct WHERE IFNULL(ISACTIVE, 'Y') = 'Y' ORDER BY PROD_NAME")
                Db.Fill(ds, "CommissionType", "SELECT CommissionType_ID, CommissionType_Name FROM SndCommissionType ORDER BY CommissionType_ID")
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>True when the agent already has terms for the product in a period that overlaps the given one.</summary>
        Public Function DoesPartyExists(ByVal strAccId As Object, ByVal dtmFrom As Date, ByVal dtmTo As Date, ByVal strProdId As Object) As Boolean
            Try
                ' Two periods overlap when the stored start is on or before the asked end and the
                ' stored end is on or after the asked start. Stored days 10–20 against asked days
                ' 15–30 give 10 <= 30 and 20 >= 15, so the result is true; asked days 21–30 fail
                ' because 20 >= 21 is false. date() on both sides ignores the time of day, and
                ' Nothing or DBNull ids are sent as empty text.
                Return CInt(Db.Scalar("SELECT COUNT(*) FROM SndCommission h JOIN SndCommissionDetails d ON d.COMMISSION_ID = h.COMMISSION_ID " & _
                    "WHERE h.ACC_ID = ? AND d.PROD_ID = ? AND date(h.FROM_DATE) <= date(?) AND date(h.TO_DATE) >= date(?)", _
                    If(strAccId, "").ToString, If(strProdId, "").ToString, dtmTo.Date, dtmFrom.Date)) > 0
            Catch ex As Exception
                ' Callers receive an ApplicationException that carries only the message text of
                ' the failure.
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Saves the Header row and the Details rows. Details rows that carry a COMMISSION_ID edit that
        ''' record (its product rows are replaced); otherwise a new record is made. Returns the message shown.</summary>
        Public Function cmdSave_Click(ByVal dsDetails As DataSet) As String
            Try
                ' Only the first Header row is read; a DataSet with no Header row throws here and
                ' reaches the catch.
                Dim drHead As DataRow = dsDetails.Tables("Header").Rows(0)
                Dim dtDetails As DataTable = dsDetails.Tables("Details")
                ' Rows.Count includes rows marked Deleted, so only a Details table with no rows at
                ' all is refused.
                If dtDetails.Rows.Count = 0 Then Return "Add at least one product to the list."
                Dim lngId As Long = 0
                For Each dr As DataRow In dtDetails.Rows
                    ' RowState is tested first because reading a field of a Deleted row throws,
                    ' and AndAlso stops before that read. The first live row with a non-empty id
                    ' decides that an existing record is edited.
                    If dr.RowState <> DataRowState.Deleted AndAlso Not IsDBNull(dr("COMMISSION_ID")) AndAlso dr("COMMISSION_ID").ToString <> "" Then
                        lngId = CLng(dr("COMMISSION_ID"))
                        Exit For
                    End If
                Next
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        ' A new record's id comes from last_insert_rowid() on the same connection,
                        ' straight after the insert, so every product row below points at this
                        ' header.
                        If lngId = 0 Then
                            Db.Execute(cn, "INSERT INTO SndCommission (ACC_ID, FROM_DATE, TO_DATE, CREDIT_PERIOD, REMARKS, INTEREST, TDS, SERVICETAX, CREATED_DATE) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?)", _
                                drHead("ACC_ID"), CDate(drHead("FROM_DATE")).Date, CDate(drHead("TO_DATE")).Date, drHead("CREDIT_PERIOD"), drHead("REMARKS"), _
                                drHead("INTEREST"), drHead("TDS"), drHead("GSTTAX"), Now)
                            lngId = CLng(Db.Scalar(cn, "SELECT last_insert_rowid()"))
                        Else
                            ' An edit keeps ACC_ID, FROM_DATE and TO_DATE as stored and changes
                            ' only the terms; in both branches the tax rate is read from Header's
                            ' GSTTAX and stored in SERVICETAX.
                            Db.Execute(cn, "UPDATE SndCommission SET CREDIT_PERIOD = ?, REMARKS = ?, INTEREST = ?, TDS = ?, SERVICETAX = ?, MODIFIED_DATE = ? WHERE COMMISSION_ID = ?", _
                                drHead("CREDIT_PERIOD"), drHead("REMARKS"), drHead("INTEREST"), drHead("TDS"), drHead("GSTTAX"), Now, lngId)
                            ' All product rows are removed and rewritten from Details, so a
                            ' product left out of the table is dropped from the record.
                            Db.Execute(cn, "DELETE FROM SndCommissionDetails WHERE COMMISSION_ID = ?", lngId)
                        End If
                        For Each dr As DataRow In dtDetails.Rows
                            ' Deleted rows are skipped before any field is read, because reading
                            ' one would throw.
                            If dr.RowState = DataRowState.Deleted Then Continue For
                            Db.Execute(cn, "INSERT INTO SndCommissionDetails (COMMISSION_ID, PROD_ID, ORDERBDS, INVBDS, PAYMENTCOMM, INCENTIVE, ADVANCE, TARGET_QTY, TARGET_VALUE, TARGET_REMARKS) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", _
                                lngId, dr("PROD_ID"), dr("ORDERBDS"), dr("INVBDS"), dr("PAYMENTCOMM"), dr("INCENTIVE"), dr("ADVANCE"), dr("TARGET_QTY"), dr("TARGET_VALUE"), dr("TARGET_REMARKS"))
                        Next
                        ' Commit comes only after the header and every product row are written; an
                        ' exception skips it, and the transaction is then disposed uncommitted.
                        tx.Commit()
                    End Using
                End Using
                Return "BDSS details Saved Successfully."
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The records (table Commission) of the agent (all agents when none is given) whose period
        ''' overlaps the given dates.</summary>
        Public Function OpenCommision(ByVal strAccId As Object, ByVal dtmFrom As Date, ByVal dtmTo As Date) As DataSet
            Try
                ' Nothing and DBNull both become empty text, and (? = '' OR h.ACC_ID = ?) then
                ' lets every agent through; the periods are filtered with the same overlap test as
                ' DoesPartyExists.
                Dim strAcc As String = If(strAccId, "").ToString
                Return Db.GetDataSet("Commission", "SELECT h.COMMISSION_ID, h.ACC_ID, a.ACC_NAME, h.FROM_DATE, h.TO_DATE, h.TDS, h.INTEREST AS Interest, h.SERVICETAX AS ServiceTax " & _
                    "FROM SndCommission h LEFT JOIN SndAccounts a ON a.ACC_ID = h.ACC_ID WHERE (? = '' OR h.ACC_ID = ?) AND date(h.FROM_DATE) <= date(?) AND date(h.TO_DATE) >= date(?) ORDER BY a.ACC_NAME, h.FROM_DATE", _
                    strAcc, strAcc, dtmTo.Date, dtmFrom.Date)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>One record: Header (one row) and Details (its products, columns as the screen's list).</summary>
        Public Function GetCommision(ByVal strAccId As String, ByVal dtmFrom As Date, ByVal dtmTo As Date, ByVal objCommissionId As Object) As DataSet
            Try
                ' The LEFT JOIN keeps the record when its account row is missing, with ACC_NAME
                ' left NULL.
                Dim ds As DataSet = Db.GetDataSet("Header", "SELECT h.ACC_ID, a.ACC_NAME, h.FROM_DATE, h.TO_DATE, h.CREDIT_PERIOD, h.REMARKS, h.INTEREST, h.TDS, h.SERVICETAX AS ServiceTax, h.COMMISSION_ID AS Commission_ID " & _
                    "FROM SndCommission h LEFT JOIN SndAccounts a ON a.ACC_ID = h.ACC_ID WHERE h.COMMISSION_ID = ?", objCommissionId)
                ' COMMISSION_ID is cast to text so that the Details column is a string, which is
                ' the form cmdSave_Click tests against empty text before taking the record id from
                ' it.
                Db.Fill(ds, "Details", "SELECT CAST(d.COMMISSION_ID AS TEXT) AS COMMISSION_ID, d.PROD_ID, p.PROD_CODE, p.PROD_NAME, d.ORDERBDS, d.INVBDS, d.PAYMENTCOMM, d.INCENTIVE, d.ADVANCE, d.TARGET_QTY, d.TARGET_VALUE, d.TARGET_REMARKS " & _
                    "FROM SndCommissionDetails d LEFT JOIN SndHoProduct p ON p.PROD_ID = d.PROD_ID WHERE d.COMMISSION_ID = ? ORDER BY p.PROD_NAME", objCommissionId)
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
