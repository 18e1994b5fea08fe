''' <summary>Scheme look-ups shared by order entry, pack lists and invoices.</summary>
Partial Public Class bsCommon

    ''' <summary>The largest whole number not above the value.</summary>
    Public Function Floor_Number(ByVal dblValue As Double) As Long
        Return CLng(Math.Floor(dblValue))
    End Function

    ''' <summary>
    ''' The scheme that applies to a product for the customer on the date (most specific first:
    ''' customer, location, customer type, tax base) whose slab holds the quantity: the allocated
    ''' quantity (pack lists), else dblQty or the order quantity (order entry). Gives back its
    ''' number, type and free product (the slab's, else the scheme's, else the product itself).
    ''' dblValue: for a free-goods scheme (S000001/S000002) the free quantity the quantity earns
    ''' (FREE_VALUE for every lot: BASE_VALUE when IS_EXCLUSIVE is Y, else BASE_VALUE + FREE_VALUE),
    ''' blnIsMultiple telling whether the quantity is a whole number of lots (lngMultiple: the lot);
    ''' a discount scheme (S000005/S000011) puts its rate in strRateDiscPerc and its number in
    ''' strRateDiscPercNo; any other (grace period, special price, value discount) its BASE_VALUE
    ''' in dblValue. Nothing found: empty type and 0. Returns the matching schemes (table Scheme).
    ''' </summary>
    Public Function Get_Scheme(ByVal strCompId As String, ByVal strLobId As String, ByVal strProdId As String, ByVal dblAllocatedQty As Double, ByVal dtApplyDate As Date, _
                               ByVal strLocId As String, ByVal strCustType As String, ByVal strTaxBase As String, ByVal strAccId As String, ByVal strInstId As String, _
                               ByVal strSchBaseType As String, ByRef strFreeProdId As String, ByRef strSchemeNo As String, ByRef strSchemeType As String, _
                               ByRef dblValue As Double, ByVal dblOrderQty As Double, ByVal dblRefOrderQty As Double, ByVal strFilePath As String, _
                               ByVal dblOrderValue As Double, ByVal blnCalOrdRefQty As Boolean, ByRef blnIsMultiple As Boolean, ByRef lngMultiple As Long, _
                               ByRef strRateDiscPerc As String, ByRef strRateDiscPercNo As String, ByVal strCall As String, ByVal blnIsGracePeriodCall As Boolean, _
                               ByVal dblX As Double, ByVal dblQty As Double) As DataSet
        Try
            Dim dblQtyNow As Double = If(dblAllocatedQty > 0, dblAllocatedQty, If(dblQty > 0, dblQty, dblOrderQty))
            strFreeProdId = "" : strSchemeNo = "" : strSchemeType = "" : dblValue = 0 : strRateDiscPerc = "" : strRateDiscPercNo = ""
            blnIsMultiple = True : lngMultiple = 0
            Dim ds As DataSet = New bsOrderEntry().GetScheme(strCompId, strLobId, strLocId, If(strAccId, ""), If(strCustType, ""), If(strTaxBase, ""), dtApplyDate, strInstId, "'" & strProdId & "'")
            Dim dv As DataView = ds.Tables("Scheme").DefaultView
            dv.RowFilter = dblQtyNow & " >= FROM_SLAB AND " & dblQtyNow & " <= UPTO_SLAB"
            dv.Sort = "ACC_ID DESC, LOC_ID DESC, CUST_TYPE_ID DESC, TAX_BASE DESC"
            If dv.Count = 0 Then Return ds
            strSchemeNo = CStr(dv(0)("SCHEME_NO"))
            strSchemeType = CStr(dv(0)("SCHEME_TYPE"))
            strFreeProdId = If(IsDBNull(dv(0)("FREE_PROD_ID")) OrElse CStr(dv(0)("FREE_PROD_ID")) = "", strProdId, CStr(dv(0)("FREE_PROD_ID")))
            Dim dblBase As Double = Val(dv(0)("BASE_VALUE"))
            Dim dblFree As Double = Val(dv(0)("FREE_VALUE"))
            Select Case strSchemeType
                Case "S000001", "S000002"
                    If dblBase > 0 Then
                        Dim dblLot As Double = If(dv(0)("IS_EXCLUSIVE").ToString = "Y", dblBase, dblBase + dblFree)
                        dblValue = Floor_Number(dblQtyNow / dblLot) * dblFree
                        lngMultiple = CLng(dblLot)
                        blnIsMultiple = (dblQtyNow Mod dblLot = 0)
                    End If
                Case "S000005", "S000011"
                    strRateDiscPerc = CStr(dblBase)
                    strRateDiscPercNo = strSchemeNo
                Case Else
                    dblValue = dblBase
            End Select
            Return ds
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function


    ''' <summary>The reasons of a type (SndHoReason.SOURCE_ID: Q cheque bounce, I receiver …): Reason_Name, Reason_ID.</summary>
    Public Function getReasons(ByVal strSourceId As String, ByRef strError As String) As DataSet
        Try
            strError = ""
            Return Db.GetDataSet("Reasons", "SELECT REASON_NAME AS Reason_Name, REASON_ID AS Reason_ID FROM SndHoReason WHERE SOURCE_ID = ? ORDER BY REASON_NAME", strSourceId)
        Catch ex As Exception
            strError = ex.Message
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class
