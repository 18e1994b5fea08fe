Namespace WSCDMiscelleanous

    ''' <summary>Job-work service invoices (debit notes on delivery challans) and institution special prices.</summary>
    Partial Public Class WSCDMiscelleanous

        ''' <summary>The reasons of job-work service invoices (FRM_TYPE JI), as FillReasonAndAcc gives them.</summary>
        Public Function FillReasonForJobWorkInvoices(ByVal strLocId As String, ByVal strCompId As String, ByVal blnCN As Boolean, ByVal strCDReasonType As String) As DataSet
            Try
                Dim ds As DataSet = Db.GetDataSet("ReasonMisc", "SELECT REASON_NAME, REASON_ID, IFNULL(IS_SYSTEM, 'N') AS IsSystem, IFNULL(IS_MISC, 'N') AS IsMiscellaneous FROM SndHoReason " & _
                    "WHERE SOURCE_ID = ? AND FRM_TYPE = 'JI' ORDER BY REASON_NAME", IIf(blnCN, "C", "D"))
                bsCDMiscelleanous.FillAccounts(ds, strCompId)
                Db.Fill(ds, "Reason", "SELECT REASON_ID, REASON_NAME FROM SndHoReason WHERE REASON_ID = ?", strCDReasonType & "")
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>A customer's delivery challans (SndDocument DOC_TYPE DC) as table Invoice: DOC_NO, DOC_ID, DOC_DATE.</summary>
        Public Function GetDeliveryChallanDst(ByVal strLocId As String, ByVal strLobId As String, ByVal strCompId As String, ByVal strYear As String, ByVal strAccId As String) As DataSet
            Try
                Return Db.GetDataSet("Invoice", "SELECT USER_DOC_NO AS DOC_NO, DOC_ID, DOC_DATE FROM SndDocument WHERE DOC_TYPE = 'DC' AND LOC_ID = ? AND COM_ID = ? AND ACC_ID = ? ORDER BY DOC_ID", _
                    strLocId, strCompId, strAccId & "")
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' The products that went out on a challan (its SndStockLedger lines) as table DeliveryChallan:
        ''' chk, DOC_ID, SEQ_ID, PROD_ID, PROD_NAME, BATCH_ID, OUT_QTY, RATE, VALUE.
        ''' </summary>
        Public Function GetDeliveryChallanProductList(ByVal strDocId As String) As DataSet
            Try
                Return Db.GetDataSet("DeliveryChallan", "SELECT 'FALSE' AS chk, l.DOC_ID, l.ROWID AS SEQ_ID, l.PROD_ID, IFNULL(p.PROD_NAME, l.PROD_ID) AS PROD_NAME, l.BATCH_ID, " & _
                    "ABS(l.QTY) AS OUT_QTY, 0.0 AS RATE, 0.0 AS VALUE FROM SndStockLedger l LEFT JOIN SndHoProduct p ON p.PROD_ID = l.PROD_ID WHERE l.DOC_ID = ? ORDER BY l.ROWID", strDocId & "")
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The challan lines a job-work invoice was raised on (table DCDetails).</summary>
        Public Function GetDCDetails(ByVal strDocId As String) As DataSet
            Try
                Return Db.GetDataSet("DCDetails", "SELECT 'TRUE' AS chk, d.INV_ID AS DOC_ID, d.SEQ_ID, d.PROD_ID, IFNULL(p.PROD_NAME, d.PROD_ID) AS PROD_NAME, d.BATCH_ID, " & _
                    "d.QTY AS OUT_QTY, d.NEW_RATE AS RATE, d.VALUE FROM SndCNDNDetail d LEFT JOIN SndHoProduct p ON p.PROD_ID = d.PROD_ID WHERE d.DOC_ID = ? ORDER BY d.SEQ_ID", strDocId & "")
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
