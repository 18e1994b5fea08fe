''' <summary>CST rates of products sold from a location into another state (SndHoProductCST).</summary>
Partial Public Class bsProductCST

    ''' <summary>Tables State (STATE_NAME, STATE_SHORT, STATE_ID) and LOB (LOB_NAME, LOB_ID).</summary>
    Public Function FillState() As DataSet
        Try
            ' A state with no short name shows its id instead.
            Dim dsData As DataSet = Db.GetDataSet("State", "SELECT STATE_NAME, IFNULL(STATE_SHORT, STATE_ID) AS STATE_SHORT, STATE_ID FROM SndHoState ORDER BY STATE_NAME")
            ' Both tables end up in the one DataSet returned.
            Db.Fill(dsData, "LOB", "SELECT LOB_NAME, LOB_ID FROM SndHoLob ORDER BY LOB_NAME")
            Return dsData
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Fills dsProducts with the products of the team (PROD_ID, PROD_NAME, PROD_CODE) and returns
    ''' their CST rates from the location into the state (Prod_ID, CST_RATE, RGA_CST_RATE, TaxNetDisc).
    ''' </summary>
    Public Function OpenProductCST(ByVal dsProducts As DataSet, ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strStateId As String, ByVal strProdId As String) As DataSet
        Try
            ' Products are filled into the caller's DataSet, while rates come back in a new one. A
            ' NULL team or a NULL ISACTIVE counts as a match; strProdId is a LIKE pattern, "%" for
            ' all.
            Db.Fill(dsProducts, "Product", "SELECT PROD_ID, PROD_NAME, PROD_CODE FROM SndHoProduct WHERE IFNULL(LOB_ID, ?) LIKE ? AND PROD_ID LIKE ? AND IFNULL(ISACTIVE, 'Y') = 'Y' ORDER BY PROD_NAME", strLobId, strLobId, strProdId)
            ' These are the rates from this company and location into strStateId; a product with
            ' no stored rate is absent here but still present in Product.
            Return Db.GetDataSet("ProductCST", "SELECT PROD_ID AS Prod_ID, CST_RATE, RGA_CST_RATE, TAX_NET_DISC AS TaxNetDisc FROM SndHoProductCST WHERE COM_ID = ? AND LOC_ID = ? AND STATE_ID = ? AND PROD_ID LIKE ?",
                strCompId, strLocId, strStateId, strProdId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Saves the rates of every row of table Product (ProductID, ProductCST, ProductOldCST, ProductTaxNetDisc).</summary>
    Public Function InsertData(ByVal dsData As DataSet, ByVal strLocId As String, ByVal strStateId As String, ByVal strCompId As String, ByVal strLoginLocId As String, ByVal strLobId As String, ByVal strUserId As String, ByVal strLoginDate As String, ByVal strSystemIp As String) As String
        Try
            Dim intCount As Integer
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    For Each dr As DataRow In dsData.Tables(0).Rows
                        ' Rows with a blank ProductID are skipped and not counted.
                        If Trim(dr("ProductID").ToString) = "" Then Continue For
                        ' Delete then insert per product acts as a replace keyed by company,
                        ' location, state and product; LOB_ID is stored but is not part of that
                        ' key.
                        Db.Execute(cn, "DELETE FROM SndHoProductCST WHERE COM_ID = ? AND LOC_ID = ? AND STATE_ID = ? AND PROD_ID = ?", strCompId, strLocId, strStateId, dr("ProductID"))
                        ' Val reads the leading number, so 12.5 gives 12.5 and blank or text gives
                        ' 0; only an exact uppercase Y sets TaxNetDisc, and anything else stores
                        ' N.
                        Db.Execute(cn, "INSERT INTO SndHoProductCST (COM_ID, LOB_ID, LOC_ID, STATE_ID, PROD_ID, CST_RATE, RGA_CST_RATE, TAX_NET_DISC, MODIFIED_BY, MODIFIED_DATE) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                            strCompId, strLobId, strLocId, strStateId, dr("ProductID"), Val(dr("ProductCST").ToString), Val(dr("ProductOldCST").ToString),
                            IIf(dr("ProductTaxNetDisc").ToString = "Y", "Y", "N"), strUserId, Date.Now)
                        intCount += 1
                    Next
                    ' All rows commit together; an error on any row leaves the stored rates
                    ' unchanged.
                    tx.Commit()
                End Using
            End Using
            ' The count covers the rows written, not the rates that changed.
            Return "CST rates saved for " & intCount & " products."
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class
