Option Strict Off
Option Explicit On

Partial Public Class FrmPurchase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Refills the goods-receipt grid from one table of a saved stock document, writing one grid
    ''' row per data row by setting fixed columns of the current grid row and then appending a blank
    ''' row. Several shared settings choose which columns are filled and how:
    ''' gstrMasterAsPerSYTENIA picks the quantity layout, gstrTransferMode ("T" or "P") and
    ''' gblnPurchasegrnforSapImport add the extra rate columns, and is_retail_loc together with
    ''' mblnAddFlag switches on retail conversion. The value column is either taken as stored or
    ''' recomputed from quantity and rate. After all rows are written it calls GridControls(False),
    ''' and any failure is rethrown as an ApplicationException.
    ''' </summary>
    Public Sub FillDetailsGrid(ByVal dstOpenStockLedger As DataSet, ByVal dtblName As String)
        Try
            Dim dr As DataRow
            Dim dblAmount As Double
            ' Cuts the grid back to the header row plus one data row; nothing resets Row here, so
            ' each record is written wherever Row points, and the loop's tail keeps it on the
            ' newest blank row.
            grdGrn.Rows = 2
            For Each dr In dstOpenStockLedger.Tables(dtblName).Rows
                grdGrn.TextMatrix(grdGrn.Row, 6) = dr("PROD_ID")
                grdGrn.TextMatrix(grdGrn.Row, 7) = dr("PROD_CODE")
                grdGrn.TextMatrix(grdGrn.Row, 8) = dr("PROD_NAME")
                grdGrn.TextMatrix(grdGrn.Row, 1) = IIf(IsDBNull(dr("GRA_UOM")), "", dr("GRA_UOM"))
                grdGrn.TextMatrix(grdGrn.Row, 10) = dr("BATCH_ID")
                ' A missing unit count defaults to "1" rather than blank.
                grdGrn.TextMatrix(grdGrn.Row, 37) = IIf(IsDBNull(dr("GRA_UNITS")), "1", dr("GRA_UNITS"))
                grdGrn.TextMatrix(grdGrn.Row, 11) = IIf(IsDBNull(dr("MFG_DATE")), "", dr("MFG_DATE"))
                grdGrn.TextMatrix(grdGrn.Row, 12) = IIf(IsDBNull(dr("EXP_DATE")), "", dr("EXP_DATE"))
                ' The flag is compared as text, case-insensitively; only an exact "FALSE" gives
                ' the stored IN_QTY/REF_QTY layout.
                If UCase(gstrMasterAsPerSYTENIA) = "FALSE" Then
                    grdGrn.TextMatrix(grdGrn.Row, 13) = dr("IN_QTY")
                    grdGrn.TextMatrix(grdGrn.Row, 14) = dr("REF_QTY")
                Else
                    ' Column 15 holds the paid quantity, free stock excluded: REF_QTY 12 with
                    ' Free_QTY 2 gives 10; in transfer mode the same figure also fills columns 13
                    ' and 14.
                    If dr("Free_Qty") > 0 Then
                        grdGrn.TextMatrix(grdGrn.Row, 15) = Val(dr("Ref_QTY") - dr("Free_QTY"))
                        If gstrTransferMode = "T" Then
                            grdGrn.TextMatrix(grdGrn.Row, 13) = Val(dr("Ref_QTY") - dr("Free_QTY"))
                            grdGrn.TextMatrix(grdGrn.Row, 14) = Val(dr("Ref_QTY") - dr("Free_QTY"))
                        End If
                    Else
                        grdGrn.TextMatrix(grdGrn.Row, 15) = Val(dr("Ref_QTY"))
                        If gstrTransferMode = "T" Then
                            grdGrn.TextMatrix(grdGrn.Row, 13) = Val(dr("Ref_QTY"))
                            grdGrn.TextMatrix(grdGrn.Row, 14) = Val(dr("Ref_QTY"))
                        End If
                    End If
                End If
                ' In retail add mode, quantities are multiplied by the conversion factor and
                ' prices divided by it, each rounded to 2 places. This overwrites columns 13 and
                ' 14 set above. Example with factor 12: IN_QTY 5 shows 60, and Rate 120 shows 10.
                If is_retail_loc = "Y" And mblnAddFlag = True Then
                    grdGrn.TextMatrix(grdGrn.Row, 13) = System.Math.Round(dr("IN_QTY") * dr("RETAIL_CONV_FACTOR"), 2)
                    grdGrn.TextMatrix(grdGrn.Row, 14) = System.Math.Round(dr("REF_QTY") * dr("RETAIL_CONV_FACTOR"), 2)
                    grdGrn.TextMatrix(grdGrn.Row, 16) = System.Math.Round(dr("Free_QTY") * dr("RETAIL_CONV_FACTOR"), 2)
                    ' The discount rate is only rounded, never converted, because it is not a
                    ' per-unit amount.
                    grdGrn.TextMatrix(grdGrn.Row, 17) = System.Math.Round(dr("DISC_RATE"), 2)
                    grdGrn.TextMatrix(grdGrn.Row, 22) = System.Math.Round(Val(dr("Rate")) / dr("RETAIL_CONV_FACTOR"), 2)
                Else
                    grdGrn.TextMatrix(grdGrn.Row, 16) = dr("Free_QTY")
                    grdGrn.TextMatrix(grdGrn.Row, 17) = dr("DISC_RATE")
                    grdGrn.TextMatrix(grdGrn.Row, 22) = Val(dr("Rate"))

                End If
                ' A null MRP shows "0.00"; otherwise MRP follows the same divide-by-factor rule as
                ' Rate.
                If IsDBNull(dr("MRP")) = True Then
                    grdGrn.TextMatrix(grdGrn.Row, 19) = "0.00"
                Else
                    If is_retail_loc = "Y" And mblnAddFlag = True Then
                        grdGrn.TextMatrix(grdGrn.Row, 19) = System.Math.Round(Val(dr("MRP")) / dr("RETAIL_CONV_FACTOR"), 2)
                    Else
                        grdGrn.TextMatrix(grdGrn.Row, 19) = Val(dr("MRP"))
                    End If
                End If
                grdGrn.TextMatrix(grdGrn.Row, 9) = dr("LOB_NAME")
                grdGrn.TextMatrix(grdGrn.Row, 40) = dr("LOB_ID")
                grdGrn.TextMatrix(grdGrn.Row, 32) = dr("BATCH_ITEM")
                grdGrn.TextMatrix(grdGrn.Row, 39) = dr("UCP")
                ' Document ID, cartons and looses are shown for ordinary receipts. In transfer or
                ' SAP-import mode only cartons and looses appear, and only when editing
                ' (mblnAddFlag False).
                If UCase(gstrTransferMode) <> "T" And UCase(gblnPurchasegrnforSapImport) = "FALSE" Then
                    grdGrn.TextMatrix(grdGrn.Row, 33) = dr("DOC_ID")
                    grdGrn.TextMatrix(grdGrn.Row, 34) = dr("CARTONS")
                    grdGrn.TextMatrix(grdGrn.Row, 35) = dr("LOOSES")
                ElseIf mblnAddFlag = False Then
                    grdGrn.TextMatrix(grdGrn.Row, 34) = dr("CARTONS")
                    grdGrn.TextMatrix(grdGrn.Row, 35) = dr("LOOSES")
                End If
                ' PO number and ID columns are filled only for purchase mode with the PO-in-GRN
                ' setting "TRUE".
                If UCase(gstrPONoInGRN) = "TRUE" And gstrTransferMode = "P" Then
                    grdGrn.TextMatrix(grdGrn.Row, 4) = dr("PO_NO")
                    grdGrn.TextMatrix(grdGrn.Row, 3) = dr("PO_ID").ToString
                End If

                If UCase(gblnPurchasegrnforSapImport) = "TRUE" And gstrTransferMode = "P" Then
                    ' SAP-import purchases start from the stored PROD_VAL. In retail add mode it
                    ' is replaced by the same recomputation used below, so the shown value matches
                    ' the converted quantities and rate.
                    grdGrn.TextMatrix(grdGrn.Row, 36) = Format(dr("PROD_VAL"), ".00")
                    If is_retail_loc = "Y" And mblnAddFlag = True Then
                        ' Value is (received minus free) times rate, all in retail units: IN_QTY
                        ' 5, FREE_QTY 1, factor 12, Rate 120 gives (60 - 12) * 10 = 480.
                        dblAmount = (Val(System.Math.Round(dr("IN_QTY") * dr("RETAIL_CONV_FACTOR"), 2)) - Val(System.Math.Round(dr("FREE_QTY") * dr("RETAIL_CONV_FACTOR"), 2))) * Val(System.Math.Round(Val(dr("Rate")) / dr("RETAIL_CONV_FACTOR"), 2))
                        grdGrn.TextMatrix(grdGrn.Row, 36) = Format(dblAmount, ".00")
                    End If
                Else
                    If is_retail_loc = "Y" And mblnAddFlag = True Then
                        dblAmount = (Val(System.Math.Round(dr("IN_QTY") * dr("RETAIL_CONV_FACTOR"), 2)) - Val(System.Math.Round(dr("FREE_QTY") * dr("RETAIL_CONV_FACTOR"), 2))) * Val(System.Math.Round(Val(dr("Rate")) / dr("RETAIL_CONV_FACTOR"), 2))
                    Else
                        ' Free quantity is excluded from the charged value: IN_QTY 10, FREE_QTY 2,
                        ' Rate 5.5 gives 44, shown as "44.00". The ".00" format gives no leading
                        ' zero, so 0.5 shows as ".50".
                        dblAmount = (Val(dr("IN_QTY")) - Val(dr("FREE_QTY"))) * Val(dr("Rate"))
                    End If
                    grdGrn.TextMatrix(grdGrn.Row, 36) = Format(dblAmount, ".00")
                End If

                ' The NRP, TRF and RATE1 to RATE9 columns (18, 21, 23 to 31) are loaded only when
                ' adding, in transfer mode or in SAP-import purchase mode; a null value becomes
                ' "0.00".
                If UCase(gstrTransferMode) = "T" And mblnAddFlag = True Then
                    grdGrn.TextMatrix(grdGrn.Row, 18) = IIf(IsDBNull(dr("NRP")), "0.00", dr("NRP"))
                    grdGrn.TextMatrix(grdGrn.Row, 21) = IIf(IsDBNull(dr("TRF")), "0.00", dr("TRF"))
                    grdGrn.TextMatrix(grdGrn.Row, 23) = IIf(IsDBNull(dr("RATE1")), "0.00", dr("RATE1"))
                    grdGrn.TextMatrix(grdGrn.Row, 24) = IIf(IsDBNull(dr("RATE2")), "0.00", dr("RATE2"))
                    grdGrn.TextMatrix(grdGrn.Row, 25) = IIf(IsDBNull(dr("RATE3")), "0.00", dr("RATE3"))
                    grdGrn.TextMatrix(grdGrn.Row, 26) = IIf(IsDBNull(dr("RATE4")), "0.00", dr("RATE4"))
                    grdGrn.TextMatrix(grdGrn.Row, 27) = IIf(IsDBNull(dr("RATE5")), "0.00", dr("RATE5"))
                    grdGrn.TextMatrix(grdGrn.Row, 28) = IIf(IsDBNull(dr("RATE6")), "0.00", dr("RATE6"))
                    grdGrn.TextMatrix(grdGrn.Row, 29) = IIf(IsDBNull(dr("RATE7")), "0.00", dr("RATE7"))
                    grdGrn.TextMatrix(grdGrn.Row, 30) = IIf(IsDBNull(dr("RATE8")), "0.00", dr("RATE8"))
                    grdGrn.TextMatrix(grdGrn.Row, 31) = IIf(IsDBNull(dr("RATE9")), "0.00", dr("RATE9"))

                Else

                    If (UCase(gstrTransferMode) = "P" And mblnAddFlag = True) And UCase(gblnPurchasegrnforSapImport) = "TRUE" Then

                        grdGrn.TextMatrix(grdGrn.Row, 18) = IIf(IsDBNull(dr("NRP")), "0.00", dr("NRP"))
                        grdGrn.TextMatrix(grdGrn.Row, 21) = IIf(IsDBNull(dr("TRF")), "0.00", dr("TRF"))
                        grdGrn.TextMatrix(grdGrn.Row, 23) = IIf(IsDBNull(dr("RATE1")), "0.00", dr("RATE1"))
                        grdGrn.TextMatrix(grdGrn.Row, 24) = IIf(IsDBNull(dr("RATE2")), "0.00", dr("RATE2"))
                        grdGrn.TextMatrix(grdGrn.Row, 25) = IIf(IsDBNull(dr("RATE3")), "0.00", dr("RATE3"))
                        grdGrn.TextMatrix(grdGrn.Row, 26) = IIf(IsDBNull(dr("RATE4")), "0.00", dr("RATE4"))
                        grdGrn.TextMatrix(grdGrn.Row, 27) = IIf(IsDBNull(dr("RATE5")), "0.00", dr("RATE5"))
                        grdGrn.TextMatrix(grdGrn.Row, 28) = IIf(IsDBNull(dr("RATE6")), "0.00", dr("RATE6"))
                        grdGrn.TextMatrix(grdGrn.Row, 29) = IIf(IsDBNull(dr("RATE7")), "0.00", dr("RATE7"))
                        grdGrn.TextMatrix(grdGrn.Row, 30) = IIf(IsDBNull(dr("RATE8")), "0.00", dr("RATE8"))
                        grdGrn.TextMatrix(grdGrn.Row, 31) = IIf(IsDBNull(dr("RATE9")), "0.00", dr("RATE9"))

                    End If

                End If

                ' In edit mode this runs once per row, so it last runs on the final record's row,
                ' and the button is hidden each time.
                If mblnAddFlag = False Then
                    Call SetControl(cmdViewProductwiseTax, grdGrn.Row, 44, grdGrn)
                    cmdViewProductwiseTax.Visible = False
                End If

                ' Runs after the rate columns are filled, so the values written above are
                ' converted in place by dividing by the factor. Cells the block above left blank
                ' are taken as zero.
                If is_retail_loc = "Y" And mblnAddFlag = True Then
                    grdGrn.TextMatrix(grdGrn.Row, 18) = System.Math.Round(Val(grdGrn.TextMatrix(grdGrn.Row, 18)) / dr("RETAIL_CONV_FACTOR"), 2)
                    grdGrn.TextMatrix(grdGrn.Row, 21) = System.Math.Round(Val(grdGrn.TextMatrix(grdGrn.Row, 21)) / dr("RETAIL_CONV_FACTOR"), 2)
                    grdGrn.TextMatrix(grdGrn.Row, 23) = System.Math.Round(Val(grdGrn.TextMatrix(grdGrn.Row, 23)) / dr("RETAIL_CONV_FACTOR"), 2)
                    grdGrn.TextMatrix(grdGrn.Row, 24) = System.Math.Round(Val(grdGrn.TextMatrix(grdGrn.Row, 24)) / dr("RETAIL_CONV_FACTOR"), 2)
                    grdGrn.TextMatrix(grdGrn.Row, 25) = System.Math.Round(Val(grdGrn.TextMatrix(grdGrn.Row, 25)) / dr("RETAIL_CONV_FACTOR"), 2)
                    grdGrn.TextMatrix(grdGrn.Row, 26) = System.Math.Round(Val(grdGrn.TextMatrix(grdGrn.Row, 26)) / dr("RETAIL_CONV_FACTOR"), 2)
                    grdGrn.TextMatrix(grdGrn.Row, 27) = System.Math.Round(Val(grdGrn.TextMatrix(grdGrn.Row, 27)) / dr("RETAIL_CONV_FACTOR"), 2)
                    grdGrn.TextMatrix(grdGrn.Row, 28) = System.Math.Round(Val(grdGrn.TextMatrix(grdGrn.Row, 28)) / dr("RETAIL_CONV_FACTOR"), 2)
                    grdGrn.TextMatrix(grdGrn.Row, 29) = System.Math.Round(Val(grdGrn.TextMatrix(grdGrn.Row, 29)) / dr("RETAIL_CONV_FACTOR"), 2)
                    grdGrn.TextMatrix(grdGrn.Row, 30) = System.Math.Round(Val(grdGrn.TextMatrix(grdGrn.Row, 30)) / dr("RETAIL_CONV_FACTOR"), 2)
                    grdGrn.TextMatrix(grdGrn.Row, 31) = System.Math.Round(Val(grdGrn.TextMatrix(grdGrn.Row, 31)) / dr("RETAIL_CONV_FACTOR"), 2)
                End If
                ' Appending a row and moving Row onto it leaves one empty row after the last
                ' record, ready for the next record or for manual entry.
                grdGrn.Rows = grdGrn.Rows + 1
                grdGrn.Row = grdGrn.Rows - 1
            Next
            ' Called once, after every record is loaded, rather than per row.
            GridControls(False)
        Catch ex As Exception
            ' The new message joins the original message with the form's type name and the name of
            ' the method that threw.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
End Class
