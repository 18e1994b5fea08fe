#Region "NameSpace"
Imports Microsoft.Office.Interop
Imports System.Data.SqlClient
Imports BusServices
Imports BusServices.BsCommon
Imports BusServices.BsCommon.FindStockValue
Imports BusServices.StockNorms.ItemWiseSTockNorms
Imports BusServices.StockNorms.CategoryWise
Imports BusServices.StockNorms.CategoryWise.NbStockNorms
Imports BusServices.NbStockNorms.CateWiseStockNormsInsert
#End Region

Partial Public Class FrmPackList
    Inherits System.Windows.Forms.Form

#Region "Declaration of Varibles"
#End Region


#Region "Product Sale Scheme Start"
    ''' <summary>
    ''' Computes allocated quantities, runs the invoice scheme to find earned free products, and
    ''' fetches product, tax and batch data for all of them in one go. It then writes one group
    ''' of grid rows per free product, one row per available batch, and spreads the product's
    ''' total free quantity over those batches in order. Afterwards it drops rows with no batch
    ''' and no allocation, shows the dialog, and sets blnConvertToPacklist from the result.
    ''' </summary>
    Private Sub ProductToProductScheme(ByVal fnaPackList As BusServices.WsPackList.fnaPackList, ByVal fnaLoginData As BusServices.fnaLoginData, ByVal StrFilePath As String)
        Dim i As Integer
        ' StrDoneFreeProd (below) starts empty, so the first scheme row for each free product
        ' starts a new group; dtNetTotal carries the free quantity still left to place while walking
        ' one product's batches.
        Dim StrCompStateId As String,
            DblTotFreeProdTot As Double,
            dtNetTotal As Double,
            StrPrevPackProdId As String = ""
        Try
            Dim ObjbsMiscelleanous As New BusServices.bsMiscelleanous
            Dim ObjbsPackList As New BusServices.bsPackList
            Dim DsBatchQty As New DataSet
            Dim dsTotalDetails As New DataSet
            ' The list opens with a quote, each id is appended followed by "','", and a
            ' closing quote is added after the loop. For ids A then B it grows "'" → "'A','" →
            ' "'A','B','" → "'A','B',''", a quoted IN-style list with an extra empty entry at
            ' the end.
            Dim StrSqlFreeProd As String = "'"
            Dim StrDoneFreeProd As String = "'"
            Dim ObjBsBatch As New BusServices.bsBatch
            Dim dsFreeProdDetails As New DataSet
            Dim dsProductDetails As DataSet
            Dim dsBatchDetails As DataSet
            ' The flag is set to True before the grid is prepared and stays True unless the
            ' checks after the dialog clear it.
            objfrminvoicefreeproduct.blnConvertToPacklist = True
            ObjFrmInvoiceFreeProduct.flxSettingLoad()
            ' Scheme work runs only when allocation succeeds. The row cleanup, the dialog and
            ' the flag handling below run either way.
            If ObjbsPackList.calcAllocatedQty(fnaPackList.FlxOrd, fnaPackList) = True Then
                ' The scheme is computed on a copy of the order table, so FlxSchemeInvoice
                ' never writes into fnaPackList.FlxOrd itself.
                dsTotalDetails.Tables.Add(fnaPackList.FlxOrd.Tables(0).Copy)
                ' Free goods are worked out only for invoice transactions; any other TRANSTYPE
                ' skips straight to cleanup.
                If fnaPackList.TRANSTYPE = "INV" Then
                    ObjbsPackList.FlxSchemeInvoice(dsTotalDetails, fnaPackList, fnaLoginData, StrFilePath & "IbisParameters.xml", "")
                    ' A second copy is taken so its DefaultView can be filtered by free
                    ' product to sum quantities while dtSchemeDetails is walked row by row.
                    dsFreeProdDetails = dsTotalDetails.Copy
                    Dim dtSchemeDetails As DataTable = dsTotalDetails.Tables(0)
                    For i = 0 To dtSchemeDetails.Rows.Count - 1
                        ' A line earns free goods only when its allocated quantity is
                        ' non-zero, it has a LOBID and its FreeProdQty is positive. The
                        ' Contains check keeps each free product id in the list once.
                        If Val(dtSchemeDetails.Rows(i).Item("ToTAlocQty")) <> 0 Then
                            If (dtSchemeDetails.Rows(i).Item("LOBID") <> "") Then
                                If Val(dtSchemeDetails.Rows(i).Item("FreeProdQty")) > 0 Then
                                    If StrSqlFreeProd.Contains("'" & dtSchemeDetails.Rows(i).Item("FREEPRODID") & "'") = False Then
                                        StrSqlFreeProd = StrSqlFreeProd & dtSchemeDetails.Rows(i).Item("FREEPRODID") & "','"
                                    End If
                                End If
                            End If
                        End If
                    Next i
                    StrSqlFreeProd = StrSqlFreeProd & "'"
                    ' As read below, the tables returned are 0 with PROD_CODE, PROD_NAME and
                    ' UOM, 1 with LOB_NAME, 2 with LTAX_RATE and 3 with CST_RATE, all filtered
                    ' per free product or LOB.
                    dsProductDetails = ObjbsPackList.GetProductDetails(gStrLocCode, StrSqlFreeProd)
                    ' The customer's state decides further down whether the local or the
                    ' inter-state tax rate is used.
                    StrCompStateId = ObjbsMiscelleanous.GetCustStateID(fnaPackList.ACC_ID, fnaLoginData.LocCode)

                    ' dsBatchDetails supplies each batch's BATCH_ID, AvlQty, dates and UCP;
                    ' DsBatchQty supplies the RATE1 to RATE9, MRP, NRP, UED and TRF values per
                    ' product and batch.
                    dsBatchDetails = ObjBsBatch.GetAvailBatchs(fnaLoginData.CompCode, fnaLoginData.LocCode, True, False, True, StrSqlFreeProd, "%", "%", "%")
                    DsBatchQty = ObjBsBatch.GetBatchesQtyRateForPacklist(fnaLoginData.CompCode, fnaLoginData.LocCode, "%", "%", "%", "N", StrCompStateId, True, False, StrSqlFreeProd, "")
                    For j = 0 To dtSchemeDetails.Rows.Count - 1
                        If (Val(dtSchemeDetails.Rows(j).Item("FreeProdQty")) > 0) Then
                            DblTotFreeProdTot = 0
                            ' Only the first scheme row for a free product starts a new
                            ' group. Later rows for the same product are skipped because
                            ' the sum below already covers them all.
                            If StrDoneFreeProd.Contains("'" & dtSchemeDetails.Rows(j).Item("FreeProdid") & "'") = False Then
                                StrDoneFreeProd = StrDoneFreeProd & dtSchemeDetails.Rows(j).Item("FreeProdid") & "','"
                                ' For the very first scheme row, the grid's last, unused row
                                ' is reused instead of adding one. Otherwise a row is added
                                ' whenever the last row holds a different product. If the
                                ' first qualifying row is not row 0, a row is added after the
                                ' blank one, and the cleanup loop later removes that blank
                                ' row.
                                If (j = 0 And dtSchemeDetails.Rows(j).Item("FREEPRODID") <> ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 4)) Then

                                ElseIf dtSchemeDetails.Rows(j).Item("FREEPRODID") <> ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 4) Then
                                    ObjFrmInvoiceFreeProduct.FlxDetails.Rows = ObjFrmInvoiceFreeProduct.FlxDetails.Rows + 1
                                End If
                                dsFreeProdDetails.Tables(0).DefaultView.RowFilter = ""
                                dsFreeProdDetails.Tables(0).DefaultView.RowFilter = "FreeProdid=" & "'" & dtSchemeDetails.Rows(j).Item("FreeProdid") & "'"
                                ' The total covers every scheme row for this free product. For
                                ' example, two order lines earning 2 and 3 of the same free
                                ' item give 5, which goes into column 12.
                                For k = 0 To dsFreeProdDetails.Tables(0).DefaultView.Count - 1
                                    DblTotFreeProdTot = DblTotFreeProdTot + Val(dsFreeProdDetails.Tables(0).DefaultView(k).Item("FreeProdQty"))
                                Next k
                                ' Column layout used throughout: 1 LOB id, 2 LOB name, 3
                                ' ordered product, 4 free product, 5 code, 6 name, 8 UOM, 12
                                ' total free quantity, 30 tax rate.
                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 4) = dtSchemeDetails.Rows(j).Item("FREEPRODID")
                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 3) = dtSchemeDetails.Rows(j).Item("PRODID")

                                dsProductDetails.Tables(0).DefaultView.RowFilter = "PROD_ID=" & "'" & dtSchemeDetails.Rows(j).Item("FREEPRODID") & "'"
                                If (dsProductDetails.Tables(0).DefaultView.Count > 0) Then
                                    ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 5) = dsProductDetails.Tables(0).DefaultView(0).Item("PROD_CODE")
                                    ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 6) = dsProductDetails.Tables(0).DefaultView(0).Item("PROD_NAME")
                                    ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 8) = dsProductDetails.Tables(0).DefaultView(0).Item("UOM")
                                End If
                                dsProductDetails.Tables(1).DefaultView.RowFilter = "LOB_ID=" & "'" & dtSchemeDetails.Rows(j).Item("LOBID") & "'"
                                If (dsProductDetails.Tables(1).DefaultView.Count > 0) Then
                                    ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 1) = dtSchemeDetails.Rows(j).Item("LOBID")
                                    ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 2) = dsProductDetails.Tables(1).DefaultView(0).Item("LOB_NAME")
                                End If
                                ' When the location's state differs from the customer's, the
                                ' CST rate (table 3) is used; otherwise the local tax rate
                                ' (table 2) is used.
                                If gStrLocState <> StrCompStateId Then
                                    dsProductDetails.Tables(3).DefaultView.RowFilter = "PROD_ID=" & "'" & dtSchemeDetails.Rows(j).Item("FREEPRODID") & "'"
                                    If (dsProductDetails.Tables(3).DefaultView.Count > 0) Then
                                        ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 30) = dsProductDetails.Tables(3).DefaultView(0).Item("CST_RATE")
                                    End If
                                Else
                                    dsProductDetails.Tables(2).DefaultView.RowFilter = "PROD_ID=" & "'" & dtSchemeDetails.Rows(j).Item("FREEPRODID") & "'"
                                    If (dsProductDetails.Tables(2).DefaultView.Count > 0) Then
                                        ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 30) = dsProductDetails.Tables(2).DefaultView(0).Item("LTAX_RATE")
                                    End If
                                End If

                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 12) = DblTotFreeProdTot

                                ' Batches are matched on both the free product and the scheme
                                ' row's LOB. With no match, columns 7 and 14 stay empty and
                                ' the cleanup loop removes the row.
                                dsBatchDetails.Tables(0).DefaultView.RowFilter = "PROD_ID=" & "'" & dtSchemeDetails.Rows(j).Item("FREEPRODID") & "'" _
                                                                            & " AND " + "LOB_ID=" & "'" & dtSchemeDetails.Rows(j).Item("LOBID") & "'"
                                If dsBatchDetails.Tables(0).DefaultView.Count > 0 Then
                                    For k = 0 To dsBatchDetails.Tables(0).DefaultView.Count - 1
                                        ' The first batch fills the row prepared above. Each
                                        ' further batch adds a row repeating the product
                                        ' fields, read from DefaultView(0) of tables 0 and 1,
                                        ' which still carry the product and LOB filters set
                                        ' for this group.
                                        If (k <> 0) Then
                                            ObjFrmInvoiceFreeProduct.FlxDetails.Rows = ObjFrmInvoiceFreeProduct.FlxDetails.Rows + 1
                                            ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 4) = dtSchemeDetails.Rows(j).Item("FREEPRODID")
                                            ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 3) = dtSchemeDetails.Rows(j).Item("PRODID")
                                            ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 5) = dsProductDetails.Tables(0).DefaultView(0).Item("PROD_CODE")
                                            ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 6) = dsProductDetails.Tables(0).DefaultView(0).Item("PROD_NAME")
                                            ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 8) = dsProductDetails.Tables(0).DefaultView(0).Item("UOM")
                                            ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 1) = dtSchemeDetails.Rows(j).Item("LOBID")
                                            ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 2) = dsProductDetails.Tables(1).DefaultView(0).Item("LOB_NAME")
                                            ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 12) = DblTotFreeProdTot
                                            If gStrLocState <> StrCompStateId Then
                                                dsProductDetails.Tables(3).DefaultView.RowFilter = "PROD_ID=" & "'" & dtSchemeDetails.Rows(j).Item("FREEPRODID") & "'"
                                                If (dsProductDetails.Tables(3).DefaultView.Count > 0) Then
                                                    ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 30) = dsProductDetails.Tables(3).DefaultView(0).Item("CST_RATE")
                                                End If
                                            Else
                                                dsProductDetails.Tables(2).DefaultView.RowFilter = "PROD_ID=" & "'" & dtSchemeDetails.Rows(j).Item("FREEPRODID") & "'"
                                                If (dsProductDetails.Tables(2).DefaultView.Count > 0) Then
                                                    ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 30) = dsProductDetails.Tables(2).DefaultView(0).Item("LTAX_RATE")
                                                End If
                                            End If

                                        End If
                                        ' A row whose product differs from the row above is
                                        ' the first batch of its group, so the remaining
                                        ' quantity is reset to that product's total. Later
                                        ' batches of the same product keep using what is left.
                                        If ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 4) <> ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 2, 4) Then
                                            dtNetTotal = Val(ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 12))
                                        End If
                                        ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 7) = dsBatchDetails.Tables(0).DefaultView(k).Item("BATCH_ID")
                                        ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 13) = dsBatchDetails.Tables(0).DefaultView(k).Item("AvlQty")
                                        ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 9) = dsBatchDetails.Tables(0).DefaultView(k).Item("MFG_DATE")
                                        ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 10) = dsBatchDetails.Tables(0).DefaultView(k).Item("EXP_DATE")
                                        ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 16) = dsBatchDetails.Tables(0).DefaultView(k).Item("UCP")
                                        DsBatchQty.Tables(0).DefaultView.RowFilter = "PROD_ID=" & "'" & dtSchemeDetails.Rows(j).Item("FREEPRODID") & "'" _
                                                                                    & " AND " + "BATCH_ID=" & "'" & dsBatchDetails.Tables(0).DefaultView(k).Item("BATCH_ID") & "'"
                                        ' If no rate row exists for this batch, column 14
                                        ' stays empty and dtNetTotal is not reduced. Because
                                        ' column 7 is filled, the cleanup loop keeps such a
                                        ' row.
                                        If DsBatchQty.Tables(0).DefaultView.Count > 0 Then
                                            With DsBatchQty.Tables(0).DefaultView(0)
                                                ' Each batch gets the smaller of the remaining
                                                ' quantity and its AvlQty. With a total of 5 and
                                                ' batches holding 3 and 4, the first gets 3, leaving
                                                ' 2, and the second gets 2; any further batches get
                                                ' 0.
                                                If (dtNetTotal >= Val(ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 13))) Then
                                                    ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 14) = Val(ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 13))
                                                Else
                                                    ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 14) = dtNetTotal
                                                End If
                                                dtNetTotal = dtNetTotal - Val(ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 14))
                                                ' Column 11 takes the rate matching the customer
                                                ' type, e.g. CUSTTYPE "3" selects RATE3. Columns 17
                                                ' to 25 hold all nine rates, followed by MRP, NRP,
                                                ' UED and TRF in 26 to 29.
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 11) = .Item("RATE" & Val(fnaPackList.CUSTTYPE))
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 17) = .Item("RATE1")
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 18) = .Item("RATE2")
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 19) = .Item("RATE3")
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 20) = .Item("RATE4")
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 21) = .Item("RATE5")
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 22) = .Item("RATE6")
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 23) = .Item("RATE7")
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 24) = .Item("RATE8")
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 25) = .Item("RATE9")
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 26) = .Item("MRP")
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 27) = .Item("NRP")
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 28) = .Item("UED")
                                                ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1, 29) = .Item("TRF")
                                            End With
                                        Else
                                        End If
                                    Next k
                                End If
                            End If
                        End If
                        ' Updated for every scheme row, including rows that earn nothing.
                        StrPrevPackProdId = dtSchemeDetails.Rows(j).Item("FREEPRODID")
                    Next j
                    dtSchemeDetails = Nothing
                End If
            End If
            ' The loop runs backwards so that RemoveItem never shifts a row that has not been
            ' checked yet. Row 0 is never visited.
            For i = ObjFrmInvoiceFreeProduct.FlxDetails.Rows - 1 To 1 Step -1
                If (i <= ObjFrmInvoiceFreeProduct.FlxDetails.Rows) Then
                    ' A row is dropped only when it has neither a batch (column 7) nor an
                    ' allocated quantity (column 14).
                    If ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(i, 7) = "" And ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(i, 14) = "" Then
                        ' With only one data row left, a row is added first, so after the
                        ' removal the grid still holds one empty data row below row 0.
                        If ObjFrmInvoiceFreeProduct.FlxDetails.Rows = 2 Then
                            ObjFrmInvoiceFreeProduct.FlxDetails.Rows = 3
                        End If
                        ObjFrmInvoiceFreeProduct.FlxDetails.RemoveItem(i)
                    End If
                End If
            Next i
            ' Runs on the cleaned grid, before the user sees it.
            CalculateAllocatedQty(ObjFrmInvoiceFreeProduct.FlxDetails)
            ' The dialog opens only when at least one free product survived the cleanup.
            If ObjFrmInvoiceFreeProduct.FlxDetails.Rows > 1 And ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(1, 4) <> "" Then
                ObjFrmInvoiceFreeProduct.ShowDialog()
            End If
            ' After the dialog, conversion stays enabled only if it produced
            ' dsFreeProductDetails. When no free goods were found, the flag is forced back to
            ' True so the packing list can still be made.
            If ObjFrmInvoiceFreeProduct.FlxDetails.Rows > 1 And ObjFrmInvoiceFreeProduct.FlxDetails.TextMatrix(1, 4) <> "" Then
                If (ObjFrmInvoiceFreeProduct.blnConvertToPacklist = True) Then
                    If ObjFrmInvoiceFreeProduct.dsFreeProductDetails IsNot Nothing Then

                    Else
                        ObjFrmInvoiceFreeProduct.blnConvertToPacklist = False
                    End If
                End If
            Else
                ObjFrmInvoiceFreeProduct.blnConvertToPacklist = True
            End If
        Catch ex As Exception
            ' Any failure is rethrown with the original message, this form's type name and the
            ' name of the method that threw.
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
#End Region
End Class
