''' <summary>
''' Which products a team and location may invoice and receive (SndHoProductRights); also the
''' company, team and location lists that several masters fill their combos from.
''' </summary>
Partial Public Class bsProductMapping

    ''' <summary>Fills the products (PROD_NAME, PROD_CODE, PROD_ID, PROD_IDENTITY) and the companies (COM_NAME, COM_ID).</summary>
    Public Sub FillComboData(ByRef dsProduct As DataSet, ByRef dsCompany As DataSet)
        Try
            If dsProduct Is Nothing Then dsProduct = New DataSet
            If dsCompany Is Nothing Then dsCompany = New DataSet
            Db.Fill(dsProduct, "Product", "SELECT PROD_NAME, PROD_CODE, PROD_ID, PROD_IDENTITY FROM SndHoProduct WHERE IFNULL(ISACTIVE, 'Y') = 'Y' ORDER BY PROD_NAME")
            Db.Fill(dsCompany, "Company", "SELECT COM_NAME, COM_ID FROM SndHoCompany ORDER BY COM_NAME")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Sub

    ''' <summary>The teams of a company (LOB_NAME, LOB_ID), in table ExsistInfo.</summary>
    Public Function FillLob(ByVal strCompId As String) As DataSet
        Try
            Return Db.GetDataSet("ExsistInfo", "SELECT LOB_NAME, LOB_ID FROM SndHoLob WHERE COM_ID = ? ORDER BY LOB_NAME", strCompId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The locations of a company: LOC_NAME, LOC_CODE, LOC_ID, LOC_STATE, STATE_ID, STATE_NAME.</summary>
    Public Function FillLocation(ByVal strCompId As String) As DataSet
        Try
            Return Db.GetDataSet("Location", "SELECT L.LOC_NAME, L.LOC_ID AS LOC_CODE, L.LOC_ID, L.LOC_STATE, L.LOC_STATE AS STATE_ID, S.STATE_NAME FROM SndHoLocation L " &
                "LEFT JOIN SndHoState S ON S.STATE_ID = L.LOC_STATE WHERE L.COM_ID = ? ORDER BY L.LOC_NAME", strCompId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Every product (of the identity, or the one given) for every team and location asked for,
    ''' with its flags (Inv, Stn, GRN: N where none is set); strStatus Y or N keeps those whose
    ''' invoice flag is that.
    ''' </summary>
    Public Function getRsProductRights(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strProdId As String, ByVal strStatus As String, ByVal strAcrossLob As String, ByVal strSingle As String, ByVal strProdIdentity As String) As DataSet
        Try
            Dim strSql As String = "SELECT P.PROD_CODE AS Prod_Code, P.PROD_ID AS Prod_Id, P.PROD_NAME AS Prod_Name, L.LOC_ID AS Loc_Id, L.LOC_NAME AS loc_name, " &
                "C.COM_ID AS Com_Id, C.COM_NAME AS Com_name, B.LOB_ID AS Lob_Id, B.LOB_NAME AS lob_name, IFNULL(R.ACCROSS_LOB, ?) AS Accross_LOB, " &
                "IFNULL(R.INV, 'N') AS Inv, IFNULL(R.STN, 'N') AS Stn, IFNULL(R.GRN, 'N') AS GRN " &
                "FROM SndHoCompany C JOIN SndHoLob B ON B.COM_ID = C.COM_ID JOIN SndHoLocation L ON L.COM_ID = C.COM_ID JOIN SndHoProduct P " &
                "LEFT JOIN SndHoProductRights R ON R.COM_ID = C.COM_ID AND R.LOB_ID = B.LOB_ID AND R.LOC_ID = L.LOC_ID AND R.PROD_ID = P.PROD_ID " &
                "WHERE C.COM_ID = ? AND B.LOB_ID LIKE ? AND L.LOC_ID LIKE ? AND P.PROD_ID LIKE ? AND IFNULL(P.ISACTIVE, 'Y') = 'Y'"
            If strProdId = "%" Then strSql &= " AND IFNULL(P.PROD_IDENTITY, 'F') LIKE '" & Replace(strProdIdentity, "'", "''") & "'"
            If strStatus <> "%" Then strSql &= " AND IFNULL(R.INV, 'N') = '" & Replace(strStatus, "'", "''") & "'"
            Return Db.GetDataSet("ProductRights", strSql & " ORDER BY P.PROD_NAME, L.LOC_NAME", strAcrossLob, strCompId, strLobId, strLocId, strProdId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Saves the flags of every row of table Product (the grid) for its company, team, location and product.</summary>
    Public Function insertData(ByVal dsData As DataSet, ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strLoginLocId As String, ByVal strUserId As String, ByVal strLoginDate As String, ByVal strSystemIp As String) As String
        Try
            Dim intCount As Integer
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    For Each dr As DataRow In dsData.Tables(0).Rows
                        If Trim(dr("ProdId").ToString) = "" Then Continue For
                        Dim strCom As String = IIf(Trim(dr("CompanyID").ToString) = "", strCompId, dr("CompanyID").ToString)
                        Db.Execute(cn, "DELETE FROM SndHoProductRights WHERE COM_ID = ? AND LOB_ID = ? AND LOC_ID = ? AND PROD_ID = ?", strCom, dr("TeamId"), dr("LocationID"), dr("ProdId"))
                        Db.Execute(cn, "INSERT INTO SndHoProductRights (COM_ID, LOB_ID, LOC_ID, PROD_ID, ACCROSS_LOB, INV, STN, GRN, MODIFIED_BY, MODIFIED_DATE) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                            strCom, dr("TeamId"), dr("LocationID"), dr("ProdId"), dr("Across_LOB"), IIf(dr("Invoice").ToString = "Y", "Y", "N"),
                            IIf(dr("STN").ToString = "Y", "Y", "N"), IIf(dr("GRN").ToString = "Y", "Y", "N"), strUserId, Date.Now)
                        intCount += 1
                    Next
                    tx.Commit()
                End Using
            End Using
            Return "Product mapping saved (" & intCount & " rows)."
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class
