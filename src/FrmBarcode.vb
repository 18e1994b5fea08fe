''' <summary>
''' Dialog that checks the pasted batch barcodes, splits each into its parts, looks up product and
''' location data through bsPurchaseGrn, and writes the collected rows from dstData to Barcode.xml
''' under gstrFilePath_IbisParameter. OK runs ValidEntry and then Addtodst; Cancel only hides the
''' form.
''' </summary>
Public Class FrmBarcode
    ''' <summary>
    ''' Holds the PurchaseGrn table that AddDatatodst fills and Addtodst writes to XML. It is a form
    ''' field, so it keeps its rows across clicks while the form instance lives, including after
    ''' Me.Hide.
    ''' </summary>
    Dim dstData As New DataSet
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' Any exception raised by validation, lookups or the file write lands in the empty Catch,
        ' so the click ends with no message and the form stays open.
        Try
            ' ValidEntry shows its own message and returns False, so nothing is looked up or saved
            ' for a list with a bad or repeated code.
            If ValidEntry() = False Then Exit Sub
            Addtodst()
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Returns True only if every non-blank line is exactly ten characters and no line occurs
    ''' twice. An early Exit Function leaves the Boolean result at its default of False.
    ''' </summary>
    Public Function ValidEntry() As Boolean
        Dim itemLines() As String
        Dim BatchLine As String
        Dim i As Integer
        Dim j As Integer
        Dim blnBatch As Boolean = False
        Dim intCounter As Integer
        ' Trimming the whole text drops blank lines at the start and end, so a trailing Enter
        ' after the last code does not add an empty entry.
        BatchLine = Trim(txtBarcode.Text)
        ' A multiline TextBox separates lines with CR LF, so splitting on that pair yields one
        ' entry per pasted line.
        itemLines = Split(BatchLine, Chr(13) + Chr(10))
        For i = 0 To UBound(itemLines)
            If Trim(itemLines(i)) <> "" Then
                ' The length is taken on the untrimmed line, so trailing spaces fail the check:
                ' "A12B3XXXXX " is 11 characters and is rejected.
                If Not Trim(Len(itemLines(i))) = 10 Then
                    MsgBox("Invalid Batch Format " & itemLines(i) & " Has been Entered", MsgBoxStyle.Information)
                    txtBarcode.Focus()
                    Exit Function
                End If
            End If
            ' The inner loop also compares the line with itself, so a count of 1 means unique and
            ' anything above 1 means another identical line exists. The comparison is exact and
            ' case-sensitive on the untrimmed text.
            intCounter = 0
            For j = 0 To UBound(itemLines)
                If itemLines(i).CompareTo(itemLines(j)) = 0 Then
                    intCounter = intCounter + 1
                End If
            Next
            If intCounter > 1 Then
                MsgBox("The Batch " & itemLines(i) & " Has been selected more than once", MsgBoxStyle.Information)
                txtBarcode.Focus()
                Exit Function
            End If
        Next
        blnBatch = True
        Return blnBatch
    End Function
    ''' <summary>
    ''' Parses each line by position and resolves its location and product. If dstData already holds
    ''' rows, it saves them to Barcode.xml and hides the form.
    ''' </summary>
    Public Function Addtodst() As DataSet
        Dim itemLines() As String
        Dim BatchLine As String
        Dim strBatchId As String
        Dim i As Integer
        Dim dtblProduct As DataSet
        Dim objGrn As New BusServices.bsPurchaseGrn
        Dim dstProduct As New DataSet
        Dim strMfgdate As String = ""
        Dim NxtMfgdate As String
        Dim strMfgyear As String = ""
        Dim strMfgMonth As String = ""
        Dim strExpdate As String
        Dim strprodName As String
        Dim strProdId As String
        Dim strProdCode As String
        Dim strLOBId As String
        Dim strBrandId As String
        Dim strLocId As String
        Dim objLocation As Object
        dtblProduct = New DataSet()
        BatchLine = Trim(txtBarcode.Text)
        itemLines = Split(BatchLine, Chr(13) + Chr(10))
        For i = 0 To UBound(itemLines)
            ' Fixed positions in the ten-character code, for example "A12B3XXXXX": brand "A",
            ' product code "12", month character "B", year character "3". Positions 6 to 10 are
            ' not read here; the full line is passed on as the batch.
            strBrandId = Mid(itemLines(i), 1, 1)
            strProdCode = Mid(itemLines(i), 2, 2)
            strMfgMonth = Mid(itemLines(i), 4, 1)
            strMfgyear = Mid(itemLines(i), 5, 1)
            objLocation = objGrn.Openloc(strBrandId, gStrCompCode)
            ' Openloc returns an array; index 0 replaces the one-character brand code with the
            ' looked-up brand id, and indexes 1 and 2 give the line of business and location.
            If objLocation.Length > 1 Then
                strBrandId = objLocation(0)
                strLOBId = objLocation(1)
                strLocId = objLocation(2)

                ' The full barcode line is passed along with the product code, and the first
                ' returned row supplies the name, id and canonical code.
                dstProduct = objGrn.Open_Products_Barcode("%", strBrandId, "F", "Y", "Y", gStrLOBCode, gStrCompCode, strProdCode, itemLines(i))
                If dstProduct.Tables("PurchaseGRN").Rows.Count > 0 Then
                    strprodName = dstProduct.Tables("PurchaseGRN").Rows(0).Item("PROD_NAME")
                    strProdId = dstProduct.Tables("PurchaseGRN").Rows(0).Item("PROD_ID")
                    strProdCode = dstProduct.Tables("PurchaseGRN").Rows(0).Item("PROD_CODE")

                    ' The month and year characters are decoded through OpenMonthMask and
                    ' OpenYearMask, and an empty result skips the date calculation for that line.
                    strMfgMonth = objGrn.OpenMonthMask(strMfgMonth)
                    If strMfgMonth <> "" Then
                        strMfgyear = objGrn.OpenYearMask(strMfgyear)
                        If strMfgyear <> "" Then
                            strMfgdate = strMfgMonth & "/" & strMfgyear
                            ' DateAdd converts the "month/year" text to a date using the current
                            ' culture and adds 18 months. For instance, March 2020 becomes
                            ' September 2021. The expiry then keeps the text after the first "/"
                            ' of that date's string form, so its exact shape depends on the
                            ' culture's date format.
                            NxtMfgdate = DateAdd("M", 18, strMfgdate)
                            strExpdate = Mid(NxtMfgdate, InStr(1, NxtMfgdate, "/") + 1)
                        End If
                    End If
                    strBatchId = itemLines(i)
                    dtblProduct = objGrn.OpenBarcodeRate(gStrLocCode, strProdId, strBatchId)
                    AddDatatodst(dtblProduct, dstProduct, strProdCode, strprodName, strMfgdate, strExpdate, strBatchId)

                End If
            End If
        Next

        Dim frmPur As New FrmPurchase
        If dstData.Tables(0).Rows.Count > 0 Then
            Dim strFile As String = gstrFilePath_IbisParameter
            If System.IO.Directory.Exists(strFile) = False Then
                System.IO.Directory.CreateDirectory(strFile)
            End If
            If System.IO.File.Exists(strFile & "\Barcode.xml") = False Then
                System.IO.File.Delete(strFile & "\Barcode.xml")
            End If
            dstData.WriteXml(strFile & "\Barcode.xml")
            Me.Hide()
        End If
    End Function
    ''' <summary>
    ''' Adds one receipt row for a batch, taking prices from the first row of dstRate's Batchrate
    ''' table and item details from the first row of dstProduct's first table.
    ''' </summary>
    Public Function AddDatatodst(ByVal dstRate As DataSet, ByVal dstProduct As DataSet, _
    ByVal strProdCode As String, _
    ByVal strProdName As String, _
    ByVal strMfgDate As String, _
    ByVal strExpDate As String, _
    ByVal strBatchId As String) As DataSet
        Dim drowPurchaseGrn As DataRow
        Dim dblRate As Double
        Dim dtblPurchaseGrn As New DataTable
        With dtblPurchaseGrn
            .Columns.Add("GRA_UOM", Type.GetType("System.String"))
            .Columns.Add("INDENT_ID", Type.GetType("System.String"))
            .Columns.Add("PROD_ID", Type.GetType("System.String"))
            .Columns.Add("PROD_CODE", Type.GetType("System.String"))
            .Columns.Add("PROD_NAME", Type.GetType("System.String"))
            .Columns.Add("LOB_NAME", Type.GetType("System.String"))
            .Columns.Add("BATCH_ID", Type.GetType("System.String"))
            .Columns.Add("IN_QTY", Type.GetType("System.String"))
            .Columns.Add("REF_QTY", Type.GetType("System.String"))
            .Columns.Add("FREE_QTY", Type.GetType("System.String"))
            .Columns.Add("NRP", Type.GetType("System.String"))
            .Columns.Add("MRP", Type.GetType("System.String"))
            .Columns.Add("UED", Type.GetType("System.String"))
            .Columns.Add("TRF", Type.GetType("System.String"))
            .Columns.Add("Rate", Type.GetType("System.String"))
            .Columns.Add("RATE1", Type.GetType("System.String"))
            .Columns.Add("RATE2", Type.GetType("System.String"))
            .Columns.Add("RATE3", Type.GetType("System.String"))
            .Columns.Add("RATE4", Type.GetType("System.String"))
            .Columns.Add("RATE5", Type.GetType("System.String"))
            .Columns.Add("RATE6", Type.GetType("System.String"))
            .Columns.Add("RATE7", Type.GetType("System.String"))
            .Columns.Add("RATE8", Type.GetType("System.String"))
            .Columns.Add("RATE9", Type.GetType("System.String"))
            .Columns.Add("MFG_DATE", Type.GetType("System.String"))
            .Columns.Add("EXP_DATE", Type.GetType("System.String"))
            .Columns.Add("BATCH_ITEM", Type.GetType("System.String"))
            .Columns.Add("DOC_ID", Type.GetType("System.String")).DefaultValue = ""
            .Columns.Add("PROD_VAL", Type.GetType("System.String"))
            .Columns.Add("GRA_Units", Type.GetType("System.String"))
            .Columns.Add("MFG_NAME", Type.GetType("System.String"))
            .Columns.Add("UCP", Type.GetType("System.String"))
            .Columns.Add("LOB_ID", Type.GetType("System.String"))
            .Columns.Add("IS_BARCODE", Type.GetType("System.String"))
            .Columns.Add("DISC_RATE", Type.GetType("System.String")).DefaultValue = "0"
            .Columns.Add("CARTONS", Type.GetType("System.String")).DefaultValue = "0"
            .Columns.Add("LOOSES", Type.GetType("System.String")).DefaultValue = "0"
        End With
        ' Only the first table gets the name PurchaseGrn. Later lookups by "PurchaseGRN" still
        ' find it, because DataSet table lookup falls back to a case-insensitive match.
        If dstData.Tables.Count = 0 Then
            dtblPurchaseGrn.TableName = "PurchaseGrn"
        End If
        dstData.Tables.Add(dtblPurchaseGrn)
        drowPurchaseGrn = dstData.Tables("PurchaseGRN").NewRow
        drowPurchaseGrn.Item("PROD_ID") = dstRate.Tables("Batchrate").Rows(0).Item("PROD_ID")
        drowPurchaseGrn.Item("MRP") = dstRate.Tables("Batchrate").Rows(0).Item("MRP")
        drowPurchaseGrn.Item("NRP") = dstRate.Tables("Batchrate").Rows(0).Item("NRP")
        drowPurchaseGrn.Item("UED") = dstRate.Tables("Batchrate").Rows(0).Item("UED")
        drowPurchaseGrn.Item("TRF") = dstRate.Tables("Batchrate").Rows(0).Item("TRF")
        drowPurchaseGrn.Item("RATE1") = dstRate.Tables("Batchrate").Rows(0).Item("RATE1")
        drowPurchaseGrn.Item("RATE2") = dstRate.Tables("Batchrate").Rows(0).Item("RATE2")
        drowPurchaseGrn.Item("RATE3") = dstRate.Tables("Batchrate").Rows(0).Item("RATE3")
        drowPurchaseGrn.Item("RATE4") = dstRate.Tables("Batchrate").Rows(0).Item("RATE4")
        drowPurchaseGrn.Item("RATE5") = dstRate.Tables("Batchrate").Rows(0).Item("RATE5")
        drowPurchaseGrn.Item("RATE6") = dstRate.Tables("Batchrate").Rows(0).Item("RATE6")
        drowPurchaseGrn.Item("RATE7") = dstRate.Tables("Batchrate").Rows(0).Item("RATE7")
        drowPurchaseGrn.Item("RATE8") = dstRate.Tables("Batchrate").Rows(0).Item("RATE8")
        drowPurchaseGrn.Item("RATE9") = dstRate.Tables("Batchrate").Rows(0).Item("RATE9")
        ' Each scanned barcode counts as one received unit with no free quantity.
        drowPurchaseGrn.Item("IN_QTY") = 1
        drowPurchaseGrn.Item("REF_QTY") = 1
        drowPurchaseGrn.Item("FREE_QTY") = 0
        drowPurchaseGrn.Item("MFG_NAME") = ""
        drowPurchaseGrn.Item("MFG_DATE") = strMfgDate
        drowPurchaseGrn.Item("EXP_DATE") = strExpDate
        drowPurchaseGrn.Item("PROD_CODE") = strProdCode
        drowPurchaseGrn.Item("PROD_NAME") = strProdName
        drowPurchaseGrn.Item("BATCH_ID") = strBatchId
        drowPurchaseGrn.Item("BATCH_ITEM") = dstProduct.Tables(0).Rows(0).Item("BATCH_ITEM")
        drowPurchaseGrn.Item("GRA_UOM") = dstProduct.Tables(0).Rows(0).Item("UOM")

        drowPurchaseGrn.Item("UCP") = dstProduct.Tables(0).Rows(0).Item("UCP")
        drowPurchaseGrn.Item("LOB_ID") = dstProduct.Tables(0).Rows(0).Item("LOB_ID")
        drowPurchaseGrn.Item("LOB_NAME") = dstProduct.Tables(0).Rows(0).Item("LOB_NAME")
        ' A zero rate means ReturnRate found no usable setting, and then Rate is left as DBNull
        ' instead of 0.
        dblRate = ReturnRate(dstRate.Tables("BatchRate"))
        If dblRate <> 0.0 Then
            drowPurchaseGrn.Item("Rate") = dblRate
        End If
        drowPurchaseGrn.Item("GRA_Units") = 1
        dstData.Tables("PurchaseGRN").Rows.Add(drowPurchaseGrn)
        Return dstData
    End Function
    ''' <summary>
    ''' Chooses which price column of the first row becomes the receipt rate. The choice comes from
    ''' the gintShowGRNRate setting in IbisParameters.xml, for example "12" picks MRP.
    ''' </summary>
    Public Function ReturnRate(ByVal dtblProduct As DataTable) As Double
        Dim strRateVal As String
        Dim objCore As BusServices.bsMiscelleanous
        Dim strParameterFile As String = gstrFilePath_IbisParameter + "IbisParameters.xml"
        Dim dblRate As Double
        objCore = New BusServices.bsMiscelleanous
        strRateVal = objCore.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gintShowGRNRate", strParameterFile, "")
        ' If the parameter is missing or its code matches no Case, dblRate keeps its default of 0.
        If strRateVal <> "Parameter Not Found!" Then
            Select Case strRateVal
                Case "11"
                    dblRate = dtblProduct.Rows(0).Item("NRP")
                Case "12"
                    dblRate = dtblProduct.Rows(0).Item("MRP")
                Case "13"
                    dblRate = dtblProduct.Rows(0).Item("UED")
                Case "14"
                    dblRate = dtblProduct.Rows(0).Item("TRF")
                Case "16"
                    dblRate = dtblProduct.Rows(0).Item("RATE2")
                Case "17"
                    dblRate = dtblProduct.Rows(0).Item("RATE3")
                Case "18"
                    dblRate = dtblProduct.Rows(0).Item("RATE4")
                Case "19"
                    dblRate = dtblProduct.Rows(0).Item("RATE5")
                Case "20"
                    dblRate = dtblProduct.Rows(0).Item("RATE6")
                Case "21"
                    dblRate = dtblProduct.Rows(0).Item("RATE7")
                Case "22"
                    dblRate = dtblProduct.Rows(0).Item("RATE8")
                Case "23"
                    dblRate = dtblProduct.Rows(0).Item("RATE9")
            End Select

        End If
        objCore = Nothing
        Return dblRate
    End Function
    ''' <summary>
    ''' Hide keeps the instance and its dstData alive, and FormClosed does not fire, so EnableMenus
    ''' is not called here.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Hide()
    End Sub

    ''' <summary>
    ''' This runs only when the form really closes, not when it is hidden by OK or Cancel.
    ''' </summary>
    Private Sub FrmBarcode_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        EnableMenus(Me)
    End Sub
End Class
