''' <summary>
''' Batch barcodes (FrmBarcode): a ten-character code reads brand (1), product (2), month of make (1)
''' and year of make (1). The brand gives the team and location (SndHoBrand), the product code the
''' product of that brand (SndHoProduct.MFG_ID, BARCODE_CODE), and the two masks the month and year.
''' </summary>
Partial Public Class bsPurchaseGrn

    ''' <summary>The brand of the barcode letter: {BRAND_ID, LOB_ID, LOC_ID}; {""} when none.</summary>
    Public Function Openloc(ByVal strBrandCode As String, ByVal strCompId As String) As Object
        Try
            Dim ds As DataSet = Db.GetDataSet("Brand", "SELECT BRAND_ID, LOB_ID, LOC_ID FROM SndHoBrand WHERE BRAND_CODE = ? AND COM_ID = ?", strBrandCode, strCompId)
            If ds.Tables(0).Rows.Count = 0 Then Return New String() {""}
            With ds.Tables(0).Rows(0)
                Return New String() {.Item("BRAND_ID").ToString, .Item("LOB_ID").ToString, .Item("LOC_ID").ToString}
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The brand's active product of the barcode's product code (table PurchaseGRN).</summary>
    Public Function Open_Products_Barcode(ByVal strProdId As String, ByVal strBrandId As String, ByVal strIdentity As String, ByVal strActiveMaster As String, ByVal strActive As String, _
                                          ByVal strLobId As String, ByVal strCompId As String, ByVal strProdCode As String, ByVal strBarcode As String) As DataSet
        Try
            Return Db.GetDataSet("PurchaseGRN", "SELECT P.PROD_ID, P.PROD_CODE, P.PROD_NAME, IFNULL(P.BATCH_ITEM, 'Y') AS BATCH_ITEM, IFNULL(P.UOM, '') AS UOM, IFNULL(P.UCP, 'N') AS UCP, " & _
                "IFNULL(P.LOB_ID, '') AS LOB_ID, IFNULL(L.LOB_NAME, '') AS LOB_NAME FROM SndHoProduct P LEFT JOIN SndHoLob L ON L.LOB_ID = P.LOB_ID " & _
                "WHERE P.PROD_ID LIKE ? AND P.MFG_ID = ? AND IFNULL(P.PROD_IDENTITY, 'F') LIKE ? AND IFNULL(P.ISACTIVE, 'Y') = ? AND P.BARCODE_CODE = ? ORDER BY P.PROD_ID", _
                If(strProdId, "%"), strBrandId, If(strIdentity, "%"), If(strActive, "Y"), strProdCode)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The month (01..12) of a month letter; "" when unknown.</summary>
    Public Function OpenMonthMask(ByVal strMask As String) As String
        Try
            Dim obj As Object = Db.Scalar("SELECT MONTH_NO FROM SndHoMonthMask WHERE MASK_CHAR = ?", strMask)
            Return If(obj Is Nothing OrElse IsDBNull(obj), "", obj.ToString)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The year of a year character; "" when unknown.</summary>
    Public Function OpenYearMask(ByVal strMask As String) As String
        Try
            Dim obj As Object = Db.Scalar("SELECT YEAR_NO FROM SndHoYearMask WHERE MASK_CHAR = ?", strMask)
            Return If(obj Is Nothing OrElse IsDBNull(obj), "", obj.ToString)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The prices of a barcode's batch at the location (table Batchrate): the batch's own, or for a batch new there those of the product's latest batch.</summary>
    Public Function OpenBarcodeRate(ByVal strLocId As String, ByVal strProdId As String, ByVal strBatchId As String) As DataSet
        Try
            Dim dt As DataTable = BatchRates(strLocId, strProdId, strBatchId)
            If dt.Rows.Count = 0 Then dt = BatchRates(strLocId, strProdId, LatestBatch(strLocId, strProdId, strBatchId))
            Dim ds As New DataSet
            Dim dtRate As DataTable = dt.Copy()
            dtRate.TableName = "Batchrate"
            ds.Tables.Add(dtRate)
            Return ds
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class
