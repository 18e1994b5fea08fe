''' <summary>
''' Special (institutional) price lists (SndHoInstPrice): the products a list may hold, the lists
''' found for a location, customer and doctor, and saving a list.
''' </summary>
Partial Public Class bsRateInsti

    ''' <summary>Table Product (PROD_ID, PROD_CODE, PROD_NAME) of the team's active products ("" for every product).</summary>
    Public Function OpenProduct(ByVal strLobId As String, ByVal strProdId As String, ByVal strLocId As String) As DataSet
        Try
            If Trim(strLobId) = "" Then strLobId = "%"
            If Trim(strProdId) = "" Then strProdId = "%"
            Return Db.GetDataSet("Product", "SELECT PROD_ID, PROD_CODE, PROD_NAME FROM SndHoProduct WHERE IFNULL(LOB_ID, ?) LIKE ? AND PROD_ID LIKE ? " &
                "AND IFNULL(ISACTIVE, 'Y') = 'Y' ORDER BY PROD_NAME", strLobId, strLobId, strProdId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The price lists of a location whose validity overlaps dtFrom..dtTo, for a customer and a
    ''' doctor ("%" for any; the team only when strLobwise is TRUE): table InstPrice (one row per
    ''' product) and table InstList (one row per list). Dates come as dd/MM/yyyy text, the way the
    ''' form filters and shows them.
    ''' </summary>
    Public Function OpenProductInstPrices(ByVal strLobId As String, ByVal strLocId As String, ByVal strCustId As String, ByVal dtFrom As Date, ByVal dtTo As Date, ByVal strLobwise As String, ByVal strDoctorId As String) As DataSet
        Try
            If Trim(strCustId) = "" Then strCustId = "%"
            If Trim(strDoctorId) = "" Then strDoctorId = "%"
            Dim strLob As String = If(UCase(Trim(strLobwise)) = "TRUE", strLobId, "%")
            Dim strWhere As String = " FROM SndHoInstPrice I LEFT JOIN SndAccounts A ON A.ACC_ID = I.ACC_ID LEFT JOIN SndInstitution D ON D.ACC_ID = I.INST_ID " &
                "LEFT JOIN SndHoProduct P ON P.PROD_ID = I.PROD_ID " &
                "WHERE I.LOC_ID = ? AND IFNULL(I.ACC_ID, '') LIKE ? AND IFNULL(I.INST_ID, '') LIKE ? AND IFNULL(I.LOB_ID, '') LIKE ? " &
                "AND date(I.FROM_DATE) <= date(?) AND date(I.TO_DATE) >= date(?)"
            Dim objValues() As Object = {strLocId, strCustId, strDoctorId, strLob, dtTo, dtFrom}
            Dim strCols As String = "I.COM_ID, I.LOC_ID, IFNULL(I.ACC_ID, '') AS ACC_ID, A.ACC_NAME, strftime('%d/%m/%Y', I.FROM_DATE) AS FROM_DATE, " &
                "strftime('%d/%m/%Y', I.TO_DATE) AS TO_DATE, IFNULL(I.INST_ID, '') AS INST_ID, D.ACC_NAME AS INST_NAME, IFNULL(I.REF_NO, '') AS REF_NO"
            Dim dsPrices As DataSet = Db.GetDataSet("InstPrice", "SELECT " & strCols & ", I.REF_DATE, I.PROD_ID, P.PROD_NAME, P.PROD_CODE, I.INST_PRICE" & strWhere &
                " ORDER BY P.PROD_NAME", objValues)
            Db.Fill(dsPrices, "InstList", "SELECT DISTINCT " & strCols & strWhere & " ORDER BY A.ACC_NAME, I.FROM_DATE, I.REF_NO", objValues)
            Return dsPrices
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Saves a price list: the products of table Product (ProductID, ProductInstPrice, KeyColumn =
    ''' the product the row was loaded with) replace the list's earlier rows (same location,
    ''' customer, doctor, reference and dates). Returns the message the form shows; "Successfully"
    ''' in it means saved.
    ''' </summary>
    Public Function InsertData(ByVal strCompId As String, ByVal strLocId As String, ByVal strCustId As String, ByVal dtFrom As Date, ByVal dtTo As Date, ByVal dsProducts As DataSet, ByVal strLoginLocId As String, ByVal strUserId As String, ByVal strLoginDate As String, ByVal strSystemIp As String, ByVal strLobId As String, ByVal strLobwise As String, ByVal strDoctorId As String, ByVal strRefNo As String, ByVal dtRefDate As Date) As String
        Try
            Dim dtProducts As DataTable = dsProducts.Tables(0)
            If dtProducts.Rows.Count = 0 Then Return "No product with a price to save."
            Dim lstSeen As New List(Of String)
            For Each dr As DataRow In dtProducts.Rows
                If lstSeen.Contains(CStr(dr("ProductID"))) Then Return "Product " & CStr(dr("ProductName")) & " is entered more than once."
                lstSeen.Add(CStr(dr("ProductID")))
            Next
            Dim strLob As String = If(UCase(Trim(strLobwise)) = "TRUE", strLobId, "%")
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    Db.Execute(cn, "DELETE FROM SndHoInstPrice WHERE COM_ID = ? AND LOC_ID = ? AND IFNULL(ACC_ID, '') = ? AND IFNULL(INST_ID, '') = ? " &
                        "AND IFNULL(REF_NO, '') = ? AND date(FROM_DATE) = date(?) AND date(TO_DATE) = date(?) AND IFNULL(LOB_ID, '') LIKE ?",
                        strCompId, strLocId, Trim(strCustId), Trim(strDoctorId), Trim(strRefNo), dtFrom.Date, dtTo.Date, strLob)
                    For Each dr As DataRow In dtProducts.Rows
                        Db.Execute(cn, "INSERT INTO SndHoInstPrice (COM_ID, LOB_ID, LOC_ID, ACC_ID, INST_ID, REF_NO, REF_DATE, PROD_ID, FROM_DATE, TO_DATE, INST_PRICE, " &
                            "MODIFIED_BY, MODIFIED_DATE, LOGIN_LOC_ID, SYSTEM_IP) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                            strCompId, strLobId, strLocId, Trim(strCustId), Trim(strDoctorId), Trim(strRefNo), dtRefDate.Date, dr("ProductID"),
                            dtFrom.Date, dtTo.Date, CDbl(dr("ProductInstPrice")), strUserId, Now, strLoginLocId, strSystemIp)
                    Next
                    tx.Commit()
                End Using
            End Using
            Return "Special Prices Saved Successfully for " & dtProducts.Rows.Count & " product(s)."
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class
