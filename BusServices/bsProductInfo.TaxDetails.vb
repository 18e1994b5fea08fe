''' <summary>
''' Product tax details per location (SndHoProdInfo) as FrmProdInfo lists and saves them, with the
''' location's other taxes (SndHoOtherTax: each names the SndHoProdInfo column holding its rate).
''' </summary>
Partial Public Class bsProductInfo

    ''' <summary>The SndHoProdInfo columns that an other tax may name.</summary>
    Private Shared ReadOnly mstrOtherTaxColumns() As String = {"Tax2", "Tax3", "Tax4", "Tax5", "Tax6", "Tax7", "Tax8", "Tax9", "Tax10"}

    ''' <summary>
    ''' Tables LOB (COM_ID, LOB_ID, LOB_NAME) and LOC (LOC_ID, LOC_NAME, COM_ID) for the division and
    ''' location lists.
    ''' </summary>
    Public Function OpenLocation() As DataSet
        Try
            Dim dsLocation As DataSet = Db.GetDataSet("LOB", "SELECT COM_ID, LOB_ID, LOB_NAME FROM SndHoLob ORDER BY LOB_NAME")
            Db.Fill(dsLocation, "LOC", "SELECT LOC_ID, LOC_NAME, COM_ID FROM SndHoLocation ORDER BY LOC_NAME")
            Return dsLocation
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The other taxes of a location ("%" or "" for every location): TAX_NAME, TAX_COLUMN_ID, one
    ''' row per tax, in column order.
    ''' </summary>
    Public Function OpenOtherTaxes(ByVal strLocId As String) As DataSet
        Try
            If Trim(strLocId) = "" Then strLocId = "%"
            Return Db.GetDataSet("OtherTaxes", "SELECT TAX_NAME, TAX_COLUMN_ID FROM SndHoOtherTax WHERE LOC_ID LIKE ? " &
                "GROUP BY TAX_NAME, TAX_COLUMN_ID ORDER BY CAST(SUBSTR(TAX_COLUMN_ID, 4) AS INTEGER), TAX_NAME", strLocId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The stored tax details of a location ("" for every location), optionally of one product:
    ''' table ProdInfo. Column 24 is Tax2, the first other-tax column, which the form checks before
    ''' it reads the other taxes.
    ''' </summary>
    Public Function OpenProdInfo(ByVal strLocId As String, Optional ByVal strProdId As String = "%") As DataSet
        Try
            If Trim(strLocId) = "" Then strLocId = "%"
            If Trim(strProdId) = "" Then strProdId = "%"
            Return Db.GetDataSet("ProdInfo", "SELECT INFO_PROD_ID, COM_ID, LOC_ID, PROD_ID, ROQ, LocalTaxRate, CentralTaxRate, OldSalesTax, OCT_RATE, " &
                "Tax1, TaxPG, TaxOnMrp, TaxOnFree, EXCISE_RATE, ExciseOnMRP, EXCISE_ABT_PER, LegRtnTaxOnMRP, LegRtnTaxOnFree, TaxNetDisc, " &
                "CGST, SGST, IGST, LOB_ID, MODIFIED_DATE, Tax2, Tax3, Tax4, Tax5, Tax6, Tax7, Tax8, Tax9, Tax10 " &
                "FROM SndHoProdInfo WHERE LOC_ID LIKE ? AND PROD_ID LIKE ? ORDER BY LOC_ID, PROD_ID", strLocId, strProdId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Saves the tax grid (table TaxDetails, one text column per grid header: "Loc ID", "Product ID",
    ''' "KeyColumn" (INFO_PROD_ID, 0 for none), "Min. Qty.", "LST (%)" … "IGST (%)", then one
    ''' "Name (%)" column per other tax and "Select"). A row without stored details and without any
    ''' value is skipped. Returns the message the form shows.
    ''' </summary>
    Public Function UpdateData(ByVal dsTaxRates As DataSet, ByVal strLocId As String, ByVal strCompId As String, ByVal strLoginLocId As String, ByVal strLobId As String, ByVal strUserId As String, ByVal strLoginDate As String, ByVal strSystemIp As String) As String
        Dim strRates() As String = {"ROQ|Min. Qty.", "LocalTaxRate|LST (%)", "CentralTaxRate|CST (%)", "OldSalesTax|Rtn. Tax (%)", "OCT_RATE|Octroi (%)",
            "Tax1|SC (%)", "EXCISE_RATE|Excise (%)", "EXCISE_ABT_PER|Excise Abt (%)", "CGST|CGST (%)", "SGST|SGST (%)", "IGST|IGST (%)"}
        Dim strFlags() As String = {"TaxPG|Tax PG", "TaxOnMrp|Tax On Mrp", "TaxOnFree|Tax On Free", "ExciseOnMRP|Exc.On MRP",
            "LegRtnTaxOnMRP|Leg. Rtn. Tax On MRP", "LegRtnTaxOnFree|Leg. Rtn. Tax On Free", "TaxNetDisc|Tax Net Of Disc"}
        Dim intCount As Integer
        Try
            Dim dtGrid As DataTable = dsTaxRates.Tables(0)
            Dim dtOther As DataTable = Db.GetDataSet("OtherTaxes", "SELECT LOC_ID, TAX_NAME, TAX_COLUMN_ID FROM SndHoOtherTax").Tables(0)
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    For Each dr As DataRow In dtGrid.Rows
                        Dim strRowLoc As String = Trim(CStr(dr("Loc ID")))
                        Dim strProdId As String = Trim(CStr(dr("Product ID")))
                        If strRowLoc = "" Or strProdId = "" Then Continue For
                        Dim lstCols As New List(Of String)
                        Dim lstValues As New List(Of Object)
                        Dim blnAny As Boolean = False
                        For Each strPair As String In strRates
                            Dim strPart() As String = strPair.Split("|"c)
                            If Not dtGrid.Columns.Contains(strPart(1)) Then Continue For
                            Dim strValue As String = Trim(CStr(dr(strPart(1))))
                            If Val(strValue) <> 0 Then blnAny = True
                            lstCols.Add(strPart(0))
                            lstValues.Add(Val(strValue.Replace(",", "")))
                        Next
                        For Each strPair As String In strFlags
                            Dim strPart() As String = strPair.Split("|"c)
                            If Not dtGrid.Columns.Contains(strPart(1)) Then Continue For
                            Dim strValue As String = UCase(Trim(CStr(dr(strPart(1)))))
                            If strValue = "Y" Then blnAny = True
                            lstCols.Add(strPart(0))
                            lstValues.Add(If(strValue = "Y", "Y", "N"))
                        Next
                        For Each drTax As DataRow In dtOther.Select("LOC_ID = '" & strRowLoc.Replace("'", "''") & "'")
                            Dim strHeader As String = StrConv(Trim(CStr(drTax("TAX_NAME"))) & " (%)", VbStrConv.ProperCase)
                            Dim strColumn As String = Array.Find(mstrOtherTaxColumns, Function(s) String.Equals(s, Trim(CStr(drTax("TAX_COLUMN_ID"))), StringComparison.OrdinalIgnoreCase))
                            If strColumn Is Nothing OrElse Not dtGrid.Columns.Contains(strHeader) OrElse lstCols.Contains(strColumn) Then Continue For
                            Dim strValue As String = Trim(CStr(dr(strHeader)))
                            If Val(strValue) <> 0 Then blnAny = True
                            lstCols.Add(strColumn)
                            lstValues.Add(Val(strValue.Replace(",", "")))
                        Next

                        Dim objKey As Object = Db.Scalar(cn, "SELECT INFO_PROD_ID FROM SndHoProdInfo WHERE LOC_ID = ? AND PROD_ID = ?", strRowLoc, strProdId)
                        If objKey Is Nothing OrElse IsDBNull(objKey) Then
                            If Not blnAny Then Continue For
                            Db.Execute(cn, "INSERT INTO SndHoProdInfo (COM_ID, LOB_ID, LOC_ID, PROD_ID) VALUES (?, ?, ?, ?)", strCompId, strLobId, strRowLoc, strProdId)
                            objKey = Db.Scalar(cn, "SELECT last_insert_rowid()")
                        End If
                        lstValues.AddRange(New Object() {strUserId, Now, strLoginLocId, strSystemIp, objKey})
                        Db.Execute(cn, "UPDATE SndHoProdInfo SET " & String.Join(", ", lstCols.Select(Function(s) s & " = ?")) &
                            If(lstCols.Count > 0, ", ", "") & "MODIFIED_BY = ?, MODIFIED_DATE = ?, LOGIN_LOC_ID = ?, SYSTEM_IP = ? WHERE INFO_PROD_ID = ?", lstValues.ToArray())
                        intCount += 1
                    Next
                    tx.Commit()
                End Using
            End Using
            Return "Tax details saved for " & intCount & " product(s)."
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class
