''' <summary>Octroi per customer and product at a location (SndHoProductOctroi).</summary>
Partial Public Class bsProductOctroi

    ''' <summary>Tables sndHoLocation (LOC_NAME, LOC_ID) and sndHoProduct (PROD_NAME, PROD_CODE, PROD_ID).</summary>
    Public Function GetLocationsAndProducts(ByVal strCompId As String, ByVal strLocId As String, ByRef strErr As String) As DataSet
        Try
            ' strLocId is matched with LIKE, so a caller may pass an exact location id or a
            ' pattern such as "%" for every location of the company.
            Dim dsData As DataSet = Db.GetDataSet("sndHoLocation", "SELECT LOC_NAME, LOC_ID FROM SndHoLocation WHERE COM_ID = ? AND LOC_ID LIKE ? ORDER BY LOC_NAME", strCompId, strLocId)
            ' The products go into the same data set as a second table; a product whose ISACTIVE
            ' is null counts as active.
            Db.Fill(dsData, "sndHoProduct", "SELECT PROD_NAME, PROD_CODE, PROD_ID FROM SndHoProduct WHERE IFNULL(ISACTIVE, 'Y') = 'Y' ORDER BY PROD_NAME")
            Return dsData
        Catch ex As Exception
            ' Callers learn of a failure from strErr and a Nothing result, so they must test for
            ' Nothing before reading the tables.
            strErr = ex.Message
            Return Nothing
        End Try
    End Function

    ''' <summary>The customers of a location: table sndaccounts (ACC_NAME, ACC_CODE, ACC_ID).</summary>
    Public Function GetCustomers(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByRef strErr As String) As DataSet
        Try
            ' Only accounts of type 'D' at the matching locations are listed, sorted by name.
            Return Db.GetDataSet("sndaccounts", "SELECT ACC_NAME, ACC_CODE, ACC_ID FROM SndAccounts WHERE COM_ID = ? AND LOC_ID LIKE ? AND ACC_TYPE = 'D' ORDER BY ACC_NAME", strCompId, strLocId)
        Catch ex As Exception
            strErr = ex.Message
            Return Nothing
        End Try
    End Function

    ''' <summary>Every product (or the one given) with its octroi for the customer at the location (0 and N when none is set).</summary>
    Public Function GetProductOctroi(ByVal strProdId As String, ByVal strLocId As String, ByVal strAccId As String, ByRef strErr As String) As DataSet
        Try
            ' The location and customer conditions sit in the LEFT JOIN rather than the WHERE, so
            ' a product without a saved octroi still appears, e.g. with OCTROI 0, OctroiOnMRP 'N',
            ' IncludeFree 'N' and IncludeTax 'N'.
            Return Db.GetDataSet("ProductOctroi", "SELECT P.PROD_ID, P.PROD_CODE, P.PROD_NAME, IFNULL(O.OCTROI, 0) AS OCTROI, IFNULL(O.OCTROI_ON_MRP, 'N') AS OctroiOnMRP, " &
                "IFNULL(O.INCLUDE_FREE, 'N') AS IncludeFree, IFNULL(O.INCLUDE_TAX, 'N') AS IncludeTax FROM SndHoProduct P " &
                "LEFT JOIN SndHoProductOctroi O ON O.PROD_ID = P.PROD_ID AND O.LOC_ID = ? AND O.ACC_ID = ? " &
                "WHERE P.PROD_ID LIKE ? AND IFNULL(P.ISACTIVE, 'Y') = 'Y' ORDER BY P.PROD_NAME", strLocId, strAccId, strProdId)
        Catch ex As Exception
            strErr = ex.Message
            ' Unlike the other readers, failure yields an empty DataSet with no tables, not
            ' Nothing.
            Return New DataSet
        End Try
    End Function

    ''' <summary>Saves the changed rows of table ProductOctroi and the customer's octroi-on-MRP flag; "" when saved, else the error.</summary>
    Public Function UpdateData(ByVal dsData As DataSet, ByVal strLocId As String, ByVal strAccId As String, ByVal strOctroiOnMRP As String, ByVal strCompId As String, ByVal strLoginLocId As String, ByVal strLobId As String, ByVal strUserId As String, ByVal strLoginDate As String, ByVal strSystemIp As String) As String
        Try
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    ' Every row of the table is rewritten, changed or not: each product's row is
                    ' deleted and then inserted, so one row remains per company, location,
                    ' customer and product.
                    For Each dr As DataRow In dsData.Tables("ProductOctroi").Rows
                        Db.Execute(cn, "DELETE FROM SndHoProductOctroi WHERE COM_ID = ? AND LOC_ID = ? AND ACC_ID = ? AND PROD_ID = ?", strCompId, strLocId, strAccId, dr("PROD_ID"))
                        ' DataRow lookup ignores case, so "OCTROIONMRP" reads the OctroiOnMRP
                        ' alias of GetProductOctroi; Val turns text such as "2.5" into 2.5 and
                        ' non-numeric text into 0.
                        Db.Execute(cn, "INSERT INTO SndHoProductOctroi (COM_ID, LOB_ID, LOC_ID, ACC_ID, PROD_ID, OCTROI, OCTROI_ON_MRP, INCLUDE_FREE, INCLUDE_TAX, MODIFIED_BY, MODIFIED_DATE) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                            strCompId, strLobId, strLocId, strAccId, dr("PROD_ID"), Val(dr("OCTROI").ToString), dr("OCTROIONMRP"), dr("INCLUDEFREE"), dr("INCLUDETAX"), strUserId, Date.Now)
                    Next
                    ' The customer's flag is replaced the same way, leaving one row per company,
                    ' location and customer.
                    Db.Execute(cn, "DELETE FROM SndHoCustOctroi WHERE COM_ID = ? AND LOC_ID = ? AND ACC_ID = ?", strCompId, strLocId, strAccId)
                    Db.Execute(cn, "INSERT INTO SndHoCustOctroi (COM_ID, LOC_ID, ACC_ID, OCTROI_ON_MRP) VALUES (?, ?, ?, ?)", strCompId, strLocId, strAccId, strOctroiOnMRP)
                    ' The commit is the last step, so an exception on any row leaves the work
                    ' uncommitted.
                    tx.Commit()
                End Using
            End Using
            ' An empty string means the save succeeded; otherwise the exception message is
            ' returned, not thrown.
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

End Class
