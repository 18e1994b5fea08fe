Imports BusServices.WsPackList
Imports Microsoft.Reporting.WinForms
Partial Public Class frmPacklistNew
    Inherits System.Windows.Forms.Form

#Region "Subs"


    ''' <summary>
    ''' Builds the free-product grid row by row: it recalculates schemes on a copy of the order
    ''' table, collects the distinct free product ids, and loads product, LOB, tax, batch and rate
    ''' data for them in bulk. It then writes one grid row per available batch and splits each
    ''' product's total free quantity across those batches. Afterwards it removes rows that have
    ''' neither a batch nor an allocation and shows the dialog only if rows remain. Any exception is
    ''' rethrown as an ApplicationException.
    ''' </summary>
    Private Sub ProductToProductScheme(ByVal fnaPackList As BusServices.WsPackList.fnaPackList, ByVal fnaLoginData As BusServices.fnaLoginData, ByVal StrFilePath As String)
        Try
            Dim objbsmisc As New BusServices.bsMiscelleanous
            Dim bspacklist As New BusServices.bsPackList
            Dim DsOrderFlxdup As New DataSet
            Dim dsProdDet As New DataSet
            Dim strprodid As String
            Dim strPrevProdid As String
            Dim strFilledProdid As String = "'"
            strprodid = "'"
            Dim bsBatch As New BusServices.bsBatch
            Dim dsBatch As DataSet
            Dim dsBatchQtyRate As DataSet
            Dim DsOrderFlx As New DataSet
            ObjFrmInvoiceFreeProduct.blnConvertToPacklist = True
            ObjFrmInvoiceFreeProduct.flxSettingLoad()

            ' If this returns False, no rows are filled, but pruning, CalculateAllocatedQty and
            ' the dialog check below still run on the grid as prepared.
            If bspacklist.calcAllocatedQty(fnaPackList.FlxOrd, fnaPackList) = True Then
                ' Scheme calculation runs on a copy, so fnaPackList.FlxOrd itself is not passed to
                ' FlxSchemeInvoice here.
                DsOrderFlxdup.Tables.Add(fnaPackList.FlxOrd.Tables(0).Copy)
                ' Free products are filled only for this document type and only when the sub-type
                ' has no "G".
                If mstrDocType = "ININ" And gstrSubTranType.Contains("G") = False Then
                    FlxSchemeInvoice(DsOrderFlxdup, _
                                     fnaPackList, _
                                     fnaLoginData, _
                                     StrFilePath & "IbisParameters.xml", _
                                     "")

                    ' Snapshot taken after the scheme step; its DefaultView is filtered repeatedly
                    ' to total each free product's quantity without disturbing the rows being
                    ' iterated.
                    DsOrderFlx = DsOrderFlxdup.Copy


                    With DsOrderFlxdup.Tables(0)
                        Dim strLOBID As String
                        ' Passed as the LOB argument to both batch queries, alongside the other
                        ' "%" arguments.
                        strLOBID = "%"
                        ' First pass: keeps a free product only when its row has a nonzero
                        ' allocated quantity, a non-empty LOBID and a positive free quantity;
                        ' duplicates are skipped by searching the list built so far.
                        For RowInd As Integer = 0 To .Rows.Count - 1
                            If Val(.Rows(RowInd).Item("ToTAlocQty")) <> 0 Then
                                If .Rows(RowInd).Item("LOBID") <> "" Then
                                    If Val(.Rows(RowInd).Item("FreeProdQty")) > 0 Then
                                        If strprodid.Contains("'" & CStr(.Rows(RowInd).Item("FREEPRODID")) & "'") = False Then
                                            strprodid = strprodid & .Rows(RowInd).Item("FREEPRODID") & "','"
                                        End If
                                    End If
                                End If
                            End If
                        Next
                        strprodid = strprodid & "'"
                        ' The returned tables are read by position: 0 for code, name and UOM by
                        ' PROD_ID, 1 for LOB names, 2 for LTAX_RATE and 3 for CST_RATE.
                        dsProdDet = bspacklist.GetProductDetails(ModGlobal.gStrLocCode, strprodid)
                        Dim objStrStateID As String
                        Dim intCustType As Integer
                        ' This state is compared with ModGlobal.gStrLocState to choose which tax
                        ' table supplies column 30.
                        objStrStateID = objbsmisc.GetCustStateID(CmbOrderAccCode.SelectedValue, fnaLoginData.LocCode)
                        intCustType = CType(CmbOrderAccCode.DataSource, DataTable).Rows(CmbOrderAccCode.SelectedIndex).Item("CUST_TYPE_ID")
                        dsBatch = bsBatch.GetAvailBatchs(fnaLoginData.CompCode, _
                                                         fnaLoginData.LocCode, _
                                                         True, _
                                                         False, _
                                                         True, _
                                                         strprodid, _
                                                         strLOBID, _
                                                         "%", _
                                                         "%")

                        dsBatchQtyRate = bsBatch.GetBatchesQtyRateForPacklist(fnaLoginData.CompCode, fnaLoginData.LocCode, strLOBID, "%", "%", _
                                                                                "N", _
                                                                                objStrStateID, _
                                                                                True, _
                                                                                False, _
                                                                                strprodid, _
                                                                                "")
                        ' Second pass over every row with a positive free quantity. Each free
                        ' product is filled once, on its first row, because strFilledProdid
                        ' lists the products already filled: rows A, B, A fill A once.
                        For RowNum As Integer = 0 To .Rows.Count - 1
                            If Val(.Rows(RowNum).Item("FreeProdQty")) > 0 Then
                                ' Totals the free quantity over every row of the snapshot with
                                ' this free product, not just consecutive ones; rows with 2 and 3
                                ' give 5 in column 12.
                                Dim lngOrdQty As Double = 0
                                If strPrevProdid <> .Rows(RowNum).Item("FreeProdid") And strFilledProdid.Contains("'" & CStr(.Rows(RowNum).Item("FREEPRODID")) & "'") = False Then
                                    strFilledProdid = strFilledProdid & CStr(.Rows(RowNum).Item("FREEPRODID")) & "','"
                                    ' Chooses the target grid row: data row 0 reuses the grid's
                                    ' last row, a different product otherwise appends a row, and
                                    ' the same product as the last grid row overwrites it. Blank
                                    ' rows left behind are removed by the pruning loop.
                                    If RowNum = 0 And .Rows(RowNum).Item("FREEPRODID") <> ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 4) Then
                                    ElseIf .Rows(RowNum).Item("FREEPRODID") <> ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 4) Then
                                        ObjFrmInvoiceFreeProduct.FlxDetails.Rows = ObjFrmInvoiceFreeProduct.FlxDetails.Rows + 1
                                    End If
                                    DsOrderFlx.Tables(0).DefaultView.RowFilter = ""
                                    DsOrderFlx.Tables(0).DefaultView.RowFilter = "FreeProdid='" & .Rows(RowNum).Item("FreeProdid") & "'"
                                    For RowNum1 As Integer = 0 To DsOrderFlx.Tables(0).DefaultView.Count - 1
                                        lngOrdQty = lngOrdQty + Val(DsOrderFlx.Tables(0).DefaultView.Item(RowNum1).Item("FreeProdQty"))
                                    Next
                                    ' Column 4 holds the free product and column 3 the product
                                    ' that earned it; other code compares column 4 between rows to
                                    ' detect a change of product.
                                    ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 4) = .Rows(RowNum).Item("FREEPRODID")
                                    ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 3) = .Rows(RowNum).Item("PRODID")
                                    dsProdDet.Tables(0).DefaultView.RowFilter = "PROD_ID='" & .Rows(RowNum).Item("FREEPRODID") & "'"
                                    If dsProdDet.Tables(0).DefaultView.Count > 0 Then
                                        ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 5) = dsProdDet.Tables(0).DefaultView.Item(0).Item("PROD_CODE")
                                        ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 6) = dsProdDet.Tables(0).DefaultView.Item(0).Item("PROD_NAME")
                                        ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 8) = dsProdDet.Tables(0).DefaultView.Item(0).Item("UOM")
                                    End If
                                    dsProdDet.Tables(1).DefaultView.RowFilter = "LOB_ID='" & .Rows(RowNum).Item("LOBID") & "'"
                                    If dsProdDet.Tables(1).DefaultView.Count > 0 Then
                                        ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 1) = .Rows(RowNum).Item("LOBID")
                                        ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 2) = dsProdDet.Tables(1).DefaultView.Item(0).Item("LOB_NAME")
                                    End If
                                    ' When the location's state differs from the customer's,
                                    ' CST_RATE from table 3 goes into column 30; otherwise
                                    ' LTAX_RATE from table 2 does.
                                    If ModGlobal.gStrLocState <> objStrStateID Then
                                        dsProdDet.Tables(3).DefaultView.RowFilter = "PROD_ID='" & .Rows(RowNum).Item("FREEPRODID") & "'"
                                        If dsProdDet.Tables(3).DefaultView.Count > 0 Then
                                            ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 30) = dsProdDet.Tables(3).DefaultView.Item(0).Item("CST_RATE")
                                        End If
                                    Else
                                        dsProdDet.Tables(2).DefaultView.RowFilter = "PROD_ID='" & .Rows(RowNum).Item("FREEPRODID") & "'"
                                        If dsProdDet.Tables(2).DefaultView.Count > 0 Then
                                            ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 30) = dsProdDet.Tables(2).DefaultView.Item(0).Item("LTAX_RATE")
                                        End If
                                    End If
                                    ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 12) = lngOrdQty
                                    ' If no batch matches, the row keeps its product data but
                                    ' columns 7 and 14 stay empty, so the pruning loop removes it.
                                    dsBatch.Tables(0).DefaultView.RowFilter = "PROD_ID = '" + .Rows(RowNum).Item("FREEPRODID") + "' AND LOB_ID='" + .Rows(RowNum).Item("LOBID") + "'"
                                    If dsBatch.Tables(0).DefaultView.Count > 0 Then
                                        ' The first batch fills the row prepared above; each later
                                        ' batch appends a row and copies the product, LOB,
                                        ' quantity and tax fields into it.
                                        For inti As Integer = 0 To dsBatch.Tables(0).DefaultView.Count - 1
                                            If inti <> 0 Then
                                                ObjFrmInvoiceFreeProduct.FlxDetails.Rows = ObjFrmInvoiceFreeProduct.FlxDetails.Rows + 1
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 4) = .Rows(RowNum).Item("FREEPRODID")
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 3) = .Rows(RowNum).Item("PRODID")
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 5) = dsProdDet.Tables(0).DefaultView.Item(0).Item("PROD_CODE")
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 6) = dsProdDet.Tables(0).DefaultView.Item(0).Item("PROD_NAME")
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 8) = dsProdDet.Tables(0).DefaultView.Item(0).Item("UOM")
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 1) = .Rows(RowNum).Item("LOBID")
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 2) = dsProdDet.Tables(1).DefaultView.Item(0).Item("LOB_NAME")
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 12) = lngOrdQty
                                                If ModGlobal.gStrLocState <> objStrStateID Then
                                                    dsProdDet.Tables(3).DefaultView.RowFilter = "PROD_ID='" & .Rows(RowNum).Item("FREEPRODID") & "'"
                                                    If dsProdDet.Tables(3).DefaultView.Count > 0 Then
                                                        ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 30) = dsProdDet.Tables(3).DefaultView.Item(0).Item("CST_RATE")
                                                    End If
                                                Else
                                                    dsProdDet.Tables(2).DefaultView.RowFilter = "PROD_ID='" & .Rows(RowNum).Item("FREEPRODID") & "'"
                                                    If dsProdDet.Tables(2).DefaultView.Count > 0 Then
                                                        ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 30) = dsProdDet.Tables(2).DefaultView.Item(0).Item("LTAX_RATE")
                                                    End If
                                                End If
                                            End If
                                            ' In VB this local keeps its value between iterations
                                            ' because it has no initializer, so the remaining
                                            ' quantity carries from one batch row to the next.
                                            Dim lngOrderQty As Double
                                            ' Reloads the product total only on the product's
                                            ' first batch row, detected by a different product in
                                            ' the row above. For a total of 10 with batches
                                            ' holding 6 and 8, the first batch gets 6, leaving 4
                                            ' for the second.
                                            If ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 4) <> ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 2, 4) Then
                                                lngOrderQty = Val(ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 12))
                                            End If
                                            ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 7) = dsBatch.Tables(0).DefaultView.Item(inti).Item("BATCH_ID")
                                            ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 13) = dsBatch.Tables(0).DefaultView.Item(inti).Item("AvlQty")
                                            ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 9) = dsBatch.Tables(0).DefaultView.Item(inti).Item("MFG_DATE")
                                            ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 10) = dsBatch.Tables(0).DefaultView.Item(inti).Item("EXP_DATE")
                                            ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 16) = dsBatch.Tables(0).DefaultView.Item(inti).Item("UCP")
                                            dsBatchQtyRate.Tables(0).DefaultView.RowFilter = "PROD_ID = '" + .Rows(RowNum).Item("FREEPRODID") + "' AND BATCH_ID='" + dsBatch.Tables(0).DefaultView.Item(inti).Item("BATCH_ID") + "'"
                                            ' With no rate row, column 14 stays empty and the
                                            ' remaining quantity passes unchanged to the next
                                            ' batch. Column 7 is still set, so the row survives
                                            ' pruning.
                                            If dsBatchQtyRate.Tables(0).DefaultView.Count > 0 Then
                                                Dim drv As DataRowView
                                                drv = dsBatchQtyRate.Tables(0).DefaultView.Item(0)
                                                ' Allocates the smaller of the remaining quantity
                                                ' and the batch's available quantity.
                                                If lngOrderQty >= Val(ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 13)) Then
                                                    ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 14) = CStr(Val(ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 13)))
                                                Else
                                                    ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 14) = CStr(lngOrderQty)
                                                End If
                                                lngOrderQty = lngOrderQty - Val(ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 14))
                                                ' Customer-type price; columns 17-25 then hold RATE1
                                                ' to RATE9 whatever the customer type.
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 11) = drv("RATE" & LTrim(intCustType))
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 17) = drv("RATE1")
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 18) = drv("RATE2")
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 19) = drv("RATE3")
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 20) = drv("RATE4")
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 21) = drv("RATE5")
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 22) = drv("RATE6")
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 23) = drv("RATE7")
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 24) = drv("RATE8")
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 25) = drv("RATE9")
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 26) = drv("MRP")
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 27) = drv("NRP")
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 28) = drv("UED")
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 29) = drv("TRF")
                                                drv = Nothing
                                            End If
                                        Next
                                    End If
                                End If
                            End If
                            ' Updated for every row, including those with no free quantity.
                            strPrevProdid = .Rows(RowNum).Item("FREEPRODID")
                        Next
                    End With
                End If
            End If

            ' Walks bottom-up so RemoveItem does not shift rows not yet visited; row 0, the
            ' header, is never examined.
            For intRow As Integer = ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1 To 1 Step -1
                If intRow <= ObjFrmInvoiceFreeProduct.FlxDetails.Rows Then
                    If ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(intRow, 7) = "" And ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(intRow, 14) = "" Then
                        ' MSFlexGrid will not remove its last non-fixed row, so a row is added
                        ' first and the grid ends with one empty data row.
                        If ObjFrmInvoiceFreeProduct.FlxDetails.Rows = 2 Then
                            ObjFrmInvoiceFreeProduct.FlxDetails.Rows = 3
                        End If
                        ObjFrmInvoiceFreeProduct.FlxDetails.RemoveItem(intRow)
                    End If
                End If
            Next
            ' Runs after pruning, so it sees only rows with a batch or an allocation.
            CalculateAllocatedQty(ObjFrmInvoiceFreeProduct.FlxDetails)
            ' The dialog opens only when the first data row names a free product.
            If ObjFrmInvoiceFreeProduct.FlxDetails.Rows > 1 And ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(1, 4) <> "" Then
                ObjFrmInvoiceFreeProduct.ShowDialog()
            End If
            ' After the dialog, the flag is cleared if it is still True but dsFreeProductDetails
            ' is Nothing; with no free-product rows it is forced to True.
            If ObjFrmInvoiceFreeProduct.FlxDetails.Rows > 1 And ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(1, 4) <> "" Then
                If ObjFrmInvoiceFreeProduct.blnConvertToPacklist = True Then
                    If ObjFrmInvoiceFreeProduct.dsFreeProductDetails IsNot Nothing Then
                    Else
                        ObjFrmInvoiceFreeProduct.blnConvertToPacklist = False
                    End If
                End If
            Else
                ObjFrmInvoiceFreeProduct.blnConvertToPacklist = True
            End If
        Catch ex As Exception
            ' The new message is the original message, a newline, this form's type name, a colon
            ' and the name of the method that threw.
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

#End Region


End Class
