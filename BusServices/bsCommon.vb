''' <summary>Scheme look-ups shared by order entry, pack lists and invoices.</summary>
Partial Public Class bsCommon

    ''' <summary>The largest whole number not above the value.</summary>
    Public Function Floor_Number(ByVal dblValue As Double) As Long
        Return CLng(Math.Floor(dblValue))
    End Function

    ''' <summary>
    ''' The scheme that applies to a product for the customer on the date (most specific first:
    ''' customer, location, customer type, tax base) and the order quantity. Gives back its number,
    ''' type and free product, the free quantity the quantity earns (dblFreeQty), and whether the
    ''' quantity is a whole multiple of the scheme's base (blnIsMultiple; lngMultiple the base).
    ''' Returns the matching schemes (table Scheme).
    ''' </summary>
    Public Function Get_Scheme(ByVal strCompId As String, ByVal strLobId As String, ByVal strProdId As String, ByVal dblAllocatedQty As Double, ByVal dtApplyDate As Date, _
                               ByVal strLocId As String, ByVal strCustType As String, ByVal strTaxBase As String, ByVal strAccId As String, ByVal strInstId As String, _
                               ByVal strSchBaseType As String, ByRef strFreeProdId As String, ByRef strSchemeNo As String, ByRef strSchemeType As String, _
                               ByRef dblFreeQty As Double, ByVal dblOrderQty As Double, ByVal dblRefOrderQty As Double, ByVal strFilePath As String, _
                               ByRef dblOrderValue As Double, ByVal blnCalOrdRefQty As Boolean, ByRef blnIsMultiple As Boolean, ByRef lngMultiple As Long, _
                               ByRef strRateDiscPerc As String, ByRef strRateDiscPercNo As String, ByVal strCall As String, ByVal blnIsGracePeriodCall As Boolean, _
                               ByVal dblX As Double, ByVal dblQty As Double) As DataSet
        Try
            Dim dblQtyNow As Double = If(dblQty > 0, dblQty, If(dblOrderQty > 0, dblOrderQty, dblAllocatedQty))
            Dim ds As DataSet = New bsOrderEntry().GetScheme(strCompId, strLobId, strLocId, strAccId, strCustType, strTaxBase, dtApplyDate, strInstId, "'" & strProdId & "'")
            Dim dv As DataView = ds.Tables("Scheme").DefaultView
            dv.RowFilter = dblQtyNow & " >= FROM_SLAB AND " & dblQtyNow & " <= UPTO_SLAB"
            dv.Sort = "ACC_ID DESC, LOC_ID DESC, CUST_TYPE_ID DESC, TAX_BASE DESC"
            blnIsMultiple = True
            lngMultiple = 0
            dblFreeQty = 0
            If dv.Count = 0 Then Return ds
            strSchemeNo = CStr(dv(0)("SCHEME_NO"))
            strSchemeType = CStr(dv(0)("SCHEME_TYPE"))
            strFreeProdId = strProdId
            Dim dblBase As Double = Val(dv(0)("BASE_VALUE"))
            Dim dblFree As Double = Val(dv(0)("FREE_VALUE"))
            If (strSchemeType = "S000001" Or strSchemeType = "S000002") And dblBase > 0 Then
                Dim dblLot As Double = If(CStr(dv(0)("IS_EXCLUSIVE")) = "Y", dblBase, dblBase + dblFree)
                dblFreeQty = Floor_Number(dblQtyNow / dblLot) * dblFree
                lngMultiple = CLng(dblLot)
                blnIsMultiple = (dblQtyNow Mod dblLot = 0)
            Else
                strRateDiscPerc = CStr(dblBase)
                strRateDiscPercNo = strSchemeNo
            End If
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
