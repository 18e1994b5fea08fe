Imports System.Text.RegularExpressions

Namespace wsEntryFinishedGoods

    ''' <summary>
    ''' Entry of finished goods received from a supplier, waiting for quality approval: a
    ''' SndDocument row (DOC_TYPE FGEN, sub type FG) with its header in SndFinishedGoods (REF_NO,
    ''' REF_DATE, SUPPLIER_NAME, FG_STATUS N pending) and its products and batches in
    ''' SndFinishedGoodsDetail. A pending entry can be cancelled (FG_STATUS and STATUS C).
    ''' </summary>
    Partial Public Class wsEntryFinishedGoods

        Friend Const DOC_TYPE As String = "FGEN"

        Friend Const HEADER_SQL As String = "SELECT snddocument.DOC_ID, IFNULL(snddocument.USER_DOC_NO, snddocument.DOC_NO) AS DOC_NO, snddocument.DOC_DATE, " & _
            "SndFinishedGoods.REF_NO, SndFinishedGoods.REF_DATE, SndFinishedGoods.SUPPLIER_NAME, snddocument.REMARKS, SndFinishedGoods.FG_STATUS " & _
            "FROM snddocument INNER JOIN SndFinishedGoods ON SndFinishedGoods.DOC_ID = snddocument.DOC_ID " & _
            "WHERE snddocument.DOC_TYPE = 'FGEN' AND IFNULL(snddocument.STATUS, 'A') <> 'C' "

        ''' <summary>
        ''' The active products to pick (ProdDtls: ProductID, ProductCode, ProductName). No FGoods table
        ''' comes with them: the lines are typed into the grid's own cells, so the grid stays unbound
        ''' (under Mono a grid bound to an empty table drops what is typed into its unbound cells).
        ''' </summary>
        Public Function Details() As DataSet
            Try
                Return Db.Fill(New DataSet, "ProdDtls", "SELECT PROD_ID AS ProductID, PROD_CODE AS ProductCode, PROD_NAME AS ProductName FROM SndHoProduct WHERE IFNULL(ISACTIVE, 'Y') = 'Y' ORDER BY PROD_CODE")
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The product batches of pending entries (ProdStatus: PROD_ID, BATCH_ID).</summary>
        Public Function checkPendingGoods(ByVal dsStatus As DataSet) As DataSet
            Try
                Return Db.GetDataSet("ProdStatus", "SELECT DISTINCT T.PROD_ID, IFNULL(T.BATCH_ID, '') AS BATCH_ID FROM SndFinishedGoodsDetail T " & _
                    "INNER JOIN SndFinishedGoods H ON H.DOC_ID = T.DOC_ID WHERE H.FG_STATUS = 'N'")
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Saves a new entry: header (table Goods: REF_No, REF_DATE MM/dd/yyyy, SUPPLIER_NAME), lines
        ''' (GoodsDtls: PROD_ID, BATCH_ID, QTY, SAMPLING_QTY, LAB_NAME, REMARKS; rows without a product
        ''' are skipped) and the login (dsProperty: LOB_ID, LOC_ID, COM_ID, YEAR_ID, DOC_DATE, REMARKS,
        ''' USER_ID, CURRENCYID, EXCHANGERATE). Returns the message with the new number.
        ''' </summary>
        Public Function InsertData(ByVal dsData As DataSet, ByVal dsProperty As DataSet) As String
            Try
                Dim drP As DataRow = dsProperty.Tables("dsProperty").Rows(0)
                Dim drH As DataRow = dsData.Tables("Goods").Rows(0)
                Dim lstLines As New List(Of DataRow)
                For Each dr As DataRow In dsData.Tables("GoodsDtls").Rows
                    If Trim(dr("PROD_ID").ToString) <> "" Then lstLines.Add(dr)
                Next
                If lstLines.Count = 0 Then Return "No Finished Goods Details Are Available."
                Dim dtDocDate As Date = CDate(drP("DOC_DATE"))
                Dim objRefDate As Object = ParseDate(drH("REF_DATE"))
                Dim strDocNo As String = ""
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        Dim strDocId As String = bsBilling.NewDocument(cn, drP("COM_ID").ToString, drP("LOC_ID").ToString, drP("LOB_ID").ToString, DOC_TYPE, "FG", dtDocDate, "", 0, "", _
                                                                        drP("REMARKS").ToString, drP("USER_ID").ToString, strDocNo)
                        Db.Execute(cn, "INSERT INTO SndFinishedGoods (DOC_ID, COM_ID, LOC_ID, LOB_ID, YEAR_ID, REF_NO, REF_DATE, SUPPLIER_NAME, FG_STATUS, CURRENCY_ID, EXCHANGE_RATE, USER_ID, LOG_DATE) " & _
                            "VALUES (?, ?, ?, ?, ?, ?, ?, ?, 'N', ?, ?, ?, ?)", strDocId, drP("COM_ID").ToString, drP("LOC_ID").ToString, drP("LOB_ID").ToString, drP("YEAR_ID").ToString, _
                            Trim(drH("REF_No").ToString), objRefDate, Trim(drH("SUPPLIER_NAME").ToString), drP("CURRENCYID").ToString, drP("EXCHANGERATE").ToString, drP("USER_ID").ToString, Now)
                        Dim intSeq As Integer = 0
                        For Each dr As DataRow In lstLines
                            intSeq += 1
                            Db.Execute(cn, "INSERT INTO SndFinishedGoodsDetail (DOC_ID, SEQ_ID, PROD_ID, BATCH_ID, QTY, SAMPLING_QTY, LAB_NAME, REMARKS) VALUES (?, ?, ?, ?, ?, ?, ?, ?)", _
                                strDocId, intSeq, dr("PROD_ID").ToString, UCase(Trim(dr("BATCH_ID").ToString)), Val(dr("QTY").ToString), Val(dr("SAMPLING_QTY").ToString), _
                                dr("LAB_NAME").ToString, dr("REMARKS").ToString)
                        Next
                        tx.Commit()
                    End Using
                End Using
                Return "Finished Goods Doc No. " & strDocNo & " Saved Successfully."
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' The entries of the company that match the form's filter (strFilter: " AND …" on
        ''' snddocument.COM_ID / LOC_ID / DOC_NO / DOC_DATE and SndFinishedGoods.REF_NO / REF_DATE /
        ''' SUPPLIER_NAME, dates as 'MM/dd/yyyy'), table EFGoods.
        ''' </summary>
        Public Function OpenDocEFGoods(ByVal strFilter As String, ByVal strCompId As String, ByVal strLocId As String) As DataSet
            Try
                Return Db.GetDataSet("EFGoods", HEADER_SQL & "AND snddocument.COM_ID = ? " & DateFilter(strFilter) & " ORDER BY snddocument.DOC_NO DESC", strCompId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The lines of an entry (FGoodsDtls: PROD_ID, PROD_CODE, PROD_NAME, BATCH_ID, Qty, SAMPLING_QTY, Lab_Name, Remarks).</summary>
        Public Function OpenDocDtls(ByVal strCompId As String, ByVal strLocId As String, ByVal strDocId As String) As DataSet
            Try
                Return Db.GetDataSet("FGoodsDtls", "SELECT T.PROD_ID, IFNULL(P.PROD_CODE, T.PROD_ID) AS PROD_CODE, IFNULL(P.PROD_NAME, '') AS PROD_NAME, T.BATCH_ID, T.QTY AS Qty, " & _
                    "T.SAMPLING_QTY, T.LAB_NAME AS Lab_Name, T.REMARKS AS Remarks FROM SndFinishedGoodsDetail T LEFT JOIN SndHoProduct P ON P.PROD_ID = T.PROD_ID " & _
                    "WHERE T.DOC_ID = ? ORDER BY T.SEQ_ID", strDocId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Cancels a pending entry; one already approved or rejected stays. Returns the message for the user.</summary>
        Public Function CheckOrderStatus(ByVal strDocId As String) As String
            Try
                Dim objStatus As Object = Db.Scalar("SELECT FG_STATUS FROM SndFinishedGoods WHERE DOC_ID = ?", strDocId)
                If objStatus Is Nothing OrElse IsDBNull(objStatus) Then Return "Finished Goods Entry not found."
                Select Case CStr(objStatus)
                    Case "A" : Return "Finished Goods already Approved, cannot be cancelled."
                    Case "D" : Return "Finished Goods already Rejected, cannot be cancelled."
                    Case "C" : Return "Finished Goods already Cancelled."
                End Select
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        Db.Execute(cn, "UPDATE SndFinishedGoods SET FG_STATUS = 'C' WHERE DOC_ID = ?", strDocId)
                        Db.Execute(cn, "UPDATE SndDocument SET STATUS = 'C' WHERE DOC_ID = ?", strDocId)
                        tx.Commit()
                    End Using
                End Using
                Return "Finished Goods Cancelled Successfully."
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' The forms' filters compare dates as SQL Server did: a quoted 'MM/dd/yyyy' becomes the
        ''' stored 'yyyy-MM-dd' and the DOC_DATE / REF_DATE columns are compared by their day.
        ''' </summary>
        Friend Shared Function DateFilter(ByVal strFilter As String) As String
            If strFilter Is Nothing Then Return ""
            Dim strSql As String = Regex.Replace(strFilter, "\b(snddocument|SndFinishedGoods)\.(DOC_DATE|REF_DATE)\b", "DATE($1.$2)", RegexOptions.IgnoreCase)
            Return Regex.Replace(strSql, "'(\d{1,2})/(\d{1,2})/(\d{4})'", _
                Function(m As Match) String.Format("'{0}-{1:00}-{2:00}'", m.Groups(3).Value, CInt(m.Groups(1).Value), CInt(m.Groups(2).Value)))
        End Function

        ''' <summary>A date sent as text (MM/dd/yyyy) as a Date; DBNull when blank or unreadable.</summary>
        Private Shared Function ParseDate(ByVal objValue As Object) As Object
            If objValue Is Nothing OrElse IsDBNull(objValue) Then Return DBNull.Value
            If TypeOf objValue Is Date Then Return objValue
            Dim dt As Date
            If Date.TryParseExact(Trim(objValue.ToString), New String() {"MM/dd/yyyy", "M/d/yyyy", "MM-dd-yyyy", "MM.dd.yyyy"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dt) Then Return dt
            Return DBNull.Value
        End Function

    End Class

End Namespace
