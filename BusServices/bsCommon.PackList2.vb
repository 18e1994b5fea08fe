''' <summary>Scheme look-up of a product, as the pack lists (frmPacklistNew) and order entry call it.</summary>
Partial Public Class bsCommon

    ''' <summary>
    ''' The scheme (scheme master SndHoScheme, when there is one) of the product whose slab holds the
    ''' quantity dblQty: strFreeProdId, strSchemeNo and strSchemeType get the scheme's; dblValue gets
    ''' for a free-goods scheme (S000001/S000002) the free quantity the quantity earns (FREE_VALUE
    ''' for every BASE_VALUE), for the others its BASE_VALUE (special price, grace period); a
    ''' discount scheme (S000005/S000011) puts its rate in strDiscRate and its number in
    ''' strDiscSchemeNo. blnIsMultiple is True when the quantity is a multiple of the scheme's base
    ''' (lngMultiple: the base). Nothing found: empty type and 0.
    ''' </summary>
    Public Sub Get_Scheme(ByVal strCompId As String, ByVal strLobId As String, ByVal strProdId As String, ByVal dblQty As Double, ByVal dtApplyDate As Object, ByVal strLocId As String, _
                          ByVal strCustType As Object, ByVal strTaxBase As String, ByVal strAccId As String, ByVal strInstId As String, ByVal strBaseType As String, _
                          ByRef strFreeProdId As String, ByRef strSchemeNo As String, ByRef strSchemeType As String, ByRef dblValue As Double, _
                          ByVal dblOrderQty As Double, ByRef dblSchemeRate As Double, ByVal strParamFile As String, ByVal dblOrderValue As Double, _
                          ByVal blnCalOrdRefQty As Boolean, ByRef blnIsMultiple As Boolean, ByRef lngMultiple As Long, ByRef strDiscRate As String, ByRef strDiscSchemeNo As String, _
                          ByVal strCall As String, ByVal blnGracePeriod As Boolean, ByVal dblExtra As Double, ByVal dblOrdQty As Double)
        Try
            strFreeProdId = "" : strSchemeNo = "" : strSchemeType = "" : dblValue = 0 : strDiscRate = "" : strDiscSchemeNo = ""
            blnIsMultiple = True : lngMultiple = 0
            Dim lst As New List(Of String)
            lst.Add(strProdId)
            Dim dt As DataTable = WsPackListNew.WsPackListNew.SchemeTable(lst)
            Dim drFound As DataRow = Nothing
            For Each dr As DataRow In dt.Rows
                If dblQty < CDbl(dr("FROM_SLAB")) OrElse dblQty > CDbl(dr("UPTO_SLAB")) Then Continue For
                If dr("ACC_ID").ToString <> "" AndAlso dr("ACC_ID").ToString <> If(strAccId, "") Then Continue For
                If dr("LOC_ID").ToString <> "" AndAlso dr("LOC_ID").ToString <> If(strLocId, "") Then Continue For
                If drFound Is Nothing OrElse dr("ACC_ID").ToString > drFound("ACC_ID").ToString Then drFound = dr
            Next
            If drFound Is Nothing Then Exit Sub
            strSchemeNo = drFound("SCHEME_No").ToString
            strSchemeType = drFound("SCHEME_TYPE").ToString
            strFreeProdId = drFound("FREE_PROD_ID").ToString
            Dim dblBase As Double = CDbl(drFound("BASE_VALUE")), dblFree As Double = CDbl(drFound("FREE_VALUE"))
            Select Case strSchemeType
                Case "S000001", "S000002"
                    If dblBase > 0 Then dblValue = Math.Floor(dblQty / dblBase) * dblFree
                    lngMultiple = CLng(dblBase)
                    blnIsMultiple = dblBase <= 0 OrElse (dblQty Mod dblBase) = 0
                Case "S000005", "S000011"
                    strDiscRate = CStr(dblBase) : strDiscSchemeNo = strSchemeNo
                Case Else
                    dblValue = dblBase
            End Select
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Sub

End Class
