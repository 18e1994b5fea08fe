Namespace WsRetailOrderEntry

    ''' <summary>Retail order and quick invoice services.</summary>
    Partial Public Class WsRetailOrderEntry

        ''' <summary>
        ''' Every slab of the active schemes of the product on the date that fit the location,
        ''' customer, customer type and tax base (a scheme without one of them fits any), as table
        ''' Scheme: SCHEME_NO, SCHEME_TYPE, FROM_SLAB, UPTO_SLAB, BASE_VALUE, FREE_VALUE,
        ''' IS_EXCLUSIVE, FREE_PROD_ID and the scope columns ACC_ID ('NA' for any), TAX_BASE ('X'),
        ''' CUST_TYPE_ID ('NA') and LOC_ID (the location asked for when any). The caller picks the
        ''' slab; the ByRef values are left as given.
        ''' </summary>
        Public Function Get_Scheme(ByVal strComId As String, ByVal strLobId As String, ByVal strProdId As String, ByVal dblAllocatedQty As Double, ByVal dtApplyDate As Date, _
                                   ByVal strLocId As String, ByVal strCustType As String, ByVal strTaxBase As String, ByVal strAccId As String, ByVal strInstId As String, _
                                   ByVal strSchBaseType As String, ByRef strFreeProdId As String, ByRef strSchemeNo As String, ByRef strSchemeType As String, _
                                   ByRef dblFreeQty As Double, ByVal dblOrderQty As Double, ByRef dblRefOrderQty As Double, ByRef dblOrderValue As Double, _
                                   ByVal blnCalOrdRefQty As Boolean, ByRef blnIsMultiple As Boolean, ByRef lngMultiple As Long, ByRef strRateDiscPerc As String, _
                                   ByRef strRateDiscPercNo As String, ByVal strCall As String, ByVal blnIsGracePeriodCall As Boolean) As DataSet
            Try
                Return Db.GetDataSet("Scheme", "SELECT SCHEME_NO, SCHEME_TYPE, SCHEME_DESC, PROD_ID, IFNULL(NULLIF(FREE_PROD_ID, ''), '') AS FREE_PROD_ID, " & _
                    "IFNULL(NULLIF(ACC_ID, ''), 'NA') AS ACC_ID, IFNULL(NULLIF(TAX_BASE, ''), 'X') AS TAX_BASE, " & _
                    "CASE WHEN IFNULL(CUST_TYPE_ID, '') = '' THEN 'NA' ELSE printf('%02d', CAST(CUST_TYPE_ID AS INTEGER)) END AS CUST_TYPE_ID, " & _
                    "IFNULL(NULLIF(LOC_ID, ''), ?) AS LOC_ID, CAST(FROM_SLAB AS REAL) AS FROM_SLAB, CAST(UPTO_SLAB AS REAL) AS UPTO_SLAB, " & _
                    "CAST(BASE_VALUE AS REAL) AS BASE_VALUE, CAST(FREE_VALUE AS REAL) AS FREE_VALUE, IFNULL(IS_EXCLUSIVE, 'N') AS IS_EXCLUSIVE " & _
                    "FROM SndHoSchemeFlat WHERE PROD_ID = ? AND IFNULL(COM_ID, ?) = ? AND IFNULL(ISACTIVE, 'Y') = 'Y' " & _
                    "AND IFNULL(NULLIF(LOC_ID, ''), ?) = ? AND IFNULL(NULLIF(ACC_ID, ''), ?) = ? AND IFNULL(NULLIF(TAX_BASE, ''), ?) = ? " & _
                    "AND (IFNULL(CUST_TYPE_ID, '') = '' OR CAST(CUST_TYPE_ID AS INTEGER) = CAST(? AS INTEGER)) " & _
                    "AND date(FROM_DT) <= date(?) AND date(UPTO_DT) >= date(?) ORDER BY FROM_SLAB", _
                    strLocId, strProdId, strComId, strComId, strLocId, strLocId, If(strAccId, ""), If(strAccId, ""), If(strTaxBase, ""), If(strTaxBase, ""), _
                    Val(If(strCustType, "")), dtApplyDate, dtApplyDate)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
