Imports System.Data.OleDb
Imports Excel = Microsoft.Office.Interop.Excel 
Imports System.Math
Imports System.IO
Imports System.Drawing.Printing
Partial Public Class FrmCRDE
    Inherits System.Windows.Forms.Form


#Region "Function For Calculating Schemes And Covnerting TO +VE IF Reason Type is Credit Note  "
    ''' <summary>
    ''' Returns no value; its results are the updated DataSet fields and the ByRef customer array.
    ''' Status "Y" is what loads the billing screen's scheme and tax rows for adding. Any exception
    ''' is passed on to the caller as an ApplicationException, which shows it.
    ''' </summary>
    Private Function CalculateSchemeDiscount(ByRef objWSCDMisc() As BusServices.WSCDMiscelleanous.CustomerDetails, ByVal objBilling As FrmBilling, ByVal Status As String)

        Dim count As Integer = 0
        Dim Chking As Boolean
        Dim Dtst As DataSet
        Dim chkCrdeNde As String
        Dim j As Integer
        Dim found As Boolean


        ' Cuts the array to one slot and keeps index 0, or creates a one-slot array when it is
        ' Nothing; count marks the next free slot while the list is built.
        ReDim Preserve objWSCDMisc(count)

        ' Folder under the parameter path that holds the per-line TaxData, SalesTax and ProductTax
        ' XML files.
        chkCrdeNde = gstrFilePath_IbisParameter & "CrdNdebN"

        Try
            If gstrCDReasonType = "C000005" Then
                For i As Integer = 1 To flxCNDN.Rows - 1
                    ' The fresh entry is placed in the next slot before the duplicate check, so
                    ' the check scans the filled slots plus this blank one; if the customer is
                    ' already listed, the slot is overwritten by the next row.
                    objWSCDMisc(count) = New BusServices.WSCDMiscelleanous.CustomerDetails
                    Chking = False
                    For l1 As Integer = 0 To objWSCDMisc.Length - 1
                        If objWSCDMisc(l1).CustNo = flxCNDN.TextMatrix(i, 5).Trim Then
                            Chking = True
                            Exit For
                        End If
                    Next

                    ' Only the first occurrence of a customer is kept, with the invoice id of that
                    ' first row. For example, rows for customers A, B, A give entries A and B plus
                    ' one trailing slot that holds no customer, because the array grows by one
                    ' after every add.
                    If Chking = False Then
                        objWSCDMisc(count).CustNo = flxCNDN.TextMatrix(i, 5).Trim
                        objWSCDMisc(count).InvoiceId = flxCNDN.TextMatrix(i, 3).Trim
                        ReDim Preserve objWSCDMisc(count + 1)
                        count = count + 1
                    End If
                Next
            End If

            Dim Cstdtst As DataSet
            Cstdtst = New DataSet()
            ' Cstdtst is a copy, so the merge never changes the billing screen's set; on first use
            ' the combined set gets the same schema by cloning it.
            If Status = "Y" Then
                If dstEleCombined.Tables.Count = 0 Then
                    dstEleCombined = objBilling.dsCrNoteSchemeTax.Clone
                End If
                Cstdtst = objBilling.dsCrNoteSchemeTax.Copy
            End If

            ' Every customer entry is checked against the current row only (flxCNDN.Row), so the
            ' work below runs for each entry whose customer matches that row.
            For z As Integer = 0 To objWSCDMisc.Length - 1

                found = False

                Dim modRow As Boolean
                modRow = False
                count = 0

                j = flxCNDN.Row
                If flxCNDN.TextMatrix(j, 49).Trim = "Y" Then
                    If objWSCDMisc(z).CustNo = flxCNDN.TextMatrix(j, 5).Trim Then
                        ' Rows are merged on the pair ElId and ElPC, with DBNull read as an empty
                        ' string on both sides. A matched row has its descriptive columns
                        ' overwritten and ElVal and NetVal added; for example, 40 already held
                        ' plus 15 incoming gives 55.
                        For rCst As Integer = 0 To Cstdtst.Tables(0).Rows.Count - 1
                            Dim r As Integer
                            For r = 0 To dstEleCombined.Tables(0).Rows.Count - 1
                                If (IIf(IsDBNull(dstEleCombined.Tables(0).Rows(r)("ElId")), "", dstEleCombined.Tables(0).Rows(r)("ElId")) = IIf(IsDBNull(Cstdtst.Tables(0).Rows(rCst)("ElId")), "", Cstdtst.Tables(0).Rows(rCst)("ElId"))) And (IIf(IsDBNull(dstEleCombined.Tables(0).Rows(r)("ElPC")), "", dstEleCombined.Tables(0).Rows(r)("ElPC")) = IIf(IsDBNull(Cstdtst.Tables(0).Rows(rCst)("ElPC")), "", Cstdtst.Tables(0).Rows(rCst)("ElPC"))) Then

                                    dstEleCombined.Tables(0).Rows(r)("ElId") = Cstdtst.Tables(0).Rows(rCst)("ElId")
                                    dstEleCombined.Tables(0).Rows(r)("ElPC") = Cstdtst.Tables(0).Rows(rCst)("ElPC")
                                    dstEleCombined.Tables(0).Rows(r)("ElPos") = Cstdtst.Tables(0).Rows(rCst)("ElPos")
                                    dstEleCombined.Tables(0).Rows(r)("Effect") = Cstdtst.Tables(0).Rows(rCst)("Effect")
                                    dstEleCombined.Tables(0).Rows(r)("Basis4Cal") = Cstdtst.Tables(0).Rows(rCst)("Basis4Cal")

                                    dstEleCombined.Tables(0).Rows(r)("ElVal") = Val(dstEleCombined.Tables(0).Rows(r)("ElVal")) + Val(Cstdtst.Tables(0).Rows(rCst)("ElVal"))
                                    dstEleCombined.Tables(0).Rows(r)("NetVal") = Val(IIf(IsDBNull(dstEleCombined.Tables(0).Rows(r)("NetVal")), 0, dstEleCombined.Tables(0).Rows(r)("NetVal"))) + Val(Cstdtst.Tables(0).Rows(rCst)("NetVal"))

                                    modRow = True
                                    Exit For
                                Else
                                    modRow = False
                                End If
                            Next
                            ' When the For loop finds no match, r ends equal to the old row count,
                            ' so the newly added row is exactly Rows(r). For example, with 3 rows
                            ' the loop leaves r = 3 and the added row sits at index 3.
                            If Not modRow Then
                                Dim rowCombine As DataRow
                                rowCombine = dstEleCombined.Tables(0).NewRow
                                dstEleCombined.Tables(0).Rows.Add(rowCombine)
                                dstEleCombined.Tables(0).Rows(r)("ElId") = Cstdtst.Tables(0).Rows(rCst)("ElId")
                                dstEleCombined.Tables(0).Rows(r)("ElPC") = Cstdtst.Tables(0).Rows(rCst)("ElPC")
                                dstEleCombined.Tables(0).Rows(r)("ElPos") = Cstdtst.Tables(0).Rows(rCst)("ElPos")
                                dstEleCombined.Tables(0).Rows(r)("Effect") = Cstdtst.Tables(0).Rows(rCst)("Effect")
                                dstEleCombined.Tables(0).Rows(r)("Basis4Cal") = Cstdtst.Tables(0).Rows(rCst)("Basis4Cal")

                                ' The null guard matters because the new row starts empty, so 0
                                ' plus the incoming value stores the incoming value itself.
                                dstEleCombined.Tables(0).Rows(r)("ElVal") = Val(IIf(IsDBNull(dstEleCombined.Tables(0).Rows(r)("ElVal")), 0, dstEleCombined.Tables(0).Rows(r)("ElVal"))) + Val(Cstdtst.Tables(0).Rows(rCst)("ElVal"))
                                dstEleCombined.Tables(0).Rows(r)("NetVal") = Val(IIf(IsDBNull(dstEleCombined.Tables(0).Rows(r)("NetVal")), 0, dstEleCombined.Tables(0).Rows(r)("NetVal"))) + Val(Cstdtst.Tables(0).Rows(rCst)("NetVal"))
                            End If
                        Next
                    End If
                Else
                    ' For an unselected line, the contribution it made earlier is backed out using
                    ' the file saved under its reference.
                    Dtst = New DataSet
                    Dim strRefDocNo As String

                    strRefDocNo = ""
                    ' The reference joins the main document, product and batch ids, with spaces
                    ' and slashes turned into dashes so it can form part of a file name; for
                    ' example, "INV 7", "P/2" and "B1" give "INV-7P-2B1".
                    strRefDocNo = flxCNDN.TextMatrix(j, 3) & flxCNDN.TextMatrix(j, 7) & flxCNDN.TextMatrix(j, 10)

                    strRefDocNo = Replace(strRefDocNo, " ", "-")
                    strRefDocNo = Replace(strRefDocNo, "/", "-")

                    If File.Exists(chkCrdeNde & "/TaxData" & strRefDocNo & ".xml") = True Then
                        Dtst.ReadXml(chkCrdeNde & "/TaxData" & strRefDocNo & ".xml")
                    Else
                    End If


                    ' Subtracts ElVal and NetVal from the row with the same ElId and ElPC. File
                    ' rows with no match in the totals are skipped, and no row is ever added here.
                    If objWSCDMisc(z).CustNo = flxCNDN.TextMatrix(j, 5).Trim AndAlso Dtst.Tables.Count > 0 Then
                        For rCrNo As Integer = 0 To Dtst.Tables(0).Rows.Count - 1
                            For r As Integer = 0 To dstEleCombined.Tables(0).Rows.Count - 1
                                If (IIf(IsDBNull(dstEleCombined.Tables(0).Rows(r)("ElId")), "", dstEleCombined.Tables(0).Rows(r)("ElId")) = IIf(IsDBNull(Dtst.Tables(0).Rows(rCrNo)("ElId")), "", Dtst.Tables(0).Rows(rCrNo)("ElId"))) And (IIf(IsDBNull(dstEleCombined.Tables(0).Rows(r)("ElPC")), "", dstEleCombined.Tables(0).Rows(r)("ElPC")) = IIf(IsDBNull(Dtst.Tables(0).Rows(rCrNo)("ElPC")), "", Dtst.Tables(0).Rows(rCrNo)("ElPC"))) Then
                                    dstEleCombined.Tables(0).Rows(r)("ElVal") = Val(IIf(IsDBNull(dstEleCombined.Tables(0).Rows(r)("ElVal")), 0, dstEleCombined.Tables(0).Rows(r)("ElVal"))) - Val(Dtst.Tables(0).Rows(rCrNo)("ElVal"))
                                    dstEleCombined.Tables(0).Rows(r)("NetVal") = Val(IIf(IsDBNull(dstEleCombined.Tables(0).Rows(r)("NetVal")), 0, dstEleCombined.Tables(0).Rows(r)("NetVal"))) - Val(Dtst.Tables(0).Rows(rCrNo)("NetVal"))
                                    Exit For
                                End If
                            Next
                        Next
                    End If
                    Dtst = Nothing
                End If
            Next

            ' Runs the same add or back-out pass for sales tax, but the key is ElId with Pc
            ' instead of ElPC, and the sums are BaseVal and ElVal instead of ElVal and NetVal.
            Dim CstdtstTaxes As DataSet
            If Status = "Y" Then
                If dstEleCombinedTaxes.Tables.Count = 0 Then
                    dstEleCombinedTaxes = objBilling.dsCrNoteSchemeSalesTax.Clone
                End If
                CstdtstTaxes = objBilling.dsCrNoteSchemeSalesTax.Copy
            End If

            For lngZ As Integer = 0 To objWSCDMisc.Length - 1

                Dim modRow As Boolean

                j = flxCNDN.Row
                If flxCNDN.TextMatrix(j, 49).Trim = "Y" Then
                    If objWSCDMisc(lngZ).CustNo = flxCNDN.TextMatrix(j, 5).Trim Then
                        For rCst As Integer = 0 To CstdtstTaxes.Tables(0).Rows.Count - 1
                            For r As Integer = 0 To dstEleCombinedTaxes.Tables(0).Rows.Count - 1
                                If (IIf(IsDBNull(dstEleCombinedTaxes.Tables(0).Rows(r)("ElId")), "", dstEleCombinedTaxes.Tables(0).Rows(r)("ElId")) = IIf(IsDBNull(CstdtstTaxes.Tables(0).Rows(rCst)("ElId")), "", CstdtstTaxes.Tables(0).Rows(rCst)("ElId"))) And (IIf(IsDBNull(dstEleCombinedTaxes.Tables(0).Rows(r)("Pc")), "", dstEleCombinedTaxes.Tables(0).Rows(r)("Pc")) = IIf(IsDBNull(CstdtstTaxes.Tables(0).Rows(rCst)("Pc")), "", CstdtstTaxes.Tables(0).Rows(rCst)("Pc"))) Then
                                    dstEleCombinedTaxes.Tables(0).Rows(r)("BaseVal") = Val(dstEleCombinedTaxes.Tables(0).Rows(r)("BaseVal")) + Val(CstdtstTaxes.Tables(0).Rows(rCst)("BaseVal"))
                                    ' On a match the stored Pc is replaced by the incoming one
                                    ' while BaseVal and ElVal accumulate.
                                    dstEleCombinedTaxes.Tables(0).Rows(r)("pc") = CstdtstTaxes.Tables(0).Rows(rCst)("PC")
                                    dstEleCombinedTaxes.Tables(0).Rows(r)("ElVal") = Val(dstEleCombinedTaxes.Tables(0).Rows(r)("ElVal")) + Val(CstdtstTaxes.Tables(0).Rows(rCst)("ElVal"))
                                    modRow = True
                                    Exit For
                                Else
                                    modRow = False
                                End If
                            Next
                            ' The new tax row is addressed as Rows.Count - 1, which is the row
                            ' just added, and it takes the incoming values unchanged.
                            If modRow = False Then
                                Dim rowCombine As DataRow
                                rowCombine = dstEleCombinedTaxes.Tables(0).NewRow
                                dstEleCombinedTaxes.Tables(0).Rows.Add(rowCombine)
                                dstEleCombinedTaxes.Tables(0).Rows(dstEleCombinedTaxes.Tables(0).Rows.Count - 1)("ElId") = CstdtstTaxes.Tables(0).Rows(rCst)("ElId")
                                dstEleCombinedTaxes.Tables(0).Rows(dstEleCombinedTaxes.Tables(0).Rows.Count - 1)("BaseVal") = CstdtstTaxes.Tables(0).Rows(rCst)("BaseVal")
                                dstEleCombinedTaxes.Tables(0).Rows(dstEleCombinedTaxes.Tables(0).Rows.Count - 1)("pc") = CstdtstTaxes.Tables(0).Rows(rCst)("pc")
                                dstEleCombinedTaxes.Tables(0).Rows(dstEleCombinedTaxes.Tables(0).Rows.Count - 1)("ElVal") = CstdtstTaxes.Tables(0).Rows(rCst)("ElVal")
                            End If
                        Next
                    End If
                Else
                    Dtst = New DataSet
                    Dim strRefDocNo As String

                    strRefDocNo = ""
                    strRefDocNo = flxCNDN.TextMatrix(j, 3) & flxCNDN.TextMatrix(j, 7) & flxCNDN.TextMatrix(j, 10)

                    strRefDocNo = Replace(strRefDocNo, " ", "-")
                    strRefDocNo = Replace(strRefDocNo, "/", "-")

                    ' The back-out reads the line's SalesTax file and subtracts BaseVal and ElVal
                    ' from the row with the same ElId and Pc; the Pc value is taken from the file.
                    If File.Exists(chkCrdeNde & "/SalesTax" & strRefDocNo & ".xml") = True Then
                        Dtst.ReadXml(chkCrdeNde & "/SalesTax" & strRefDocNo & ".xml")
                    Else
                    End If
                    If objWSCDMisc(lngZ).CustNo = flxCNDN.TextMatrix(j, 5).Trim AndAlso Dtst.Tables.Count > 0 Then
                        For rCrNo As Integer = 0 To Dtst.Tables(0).Rows.Count - 1
                            For r As Integer = 0 To dstEleCombinedTaxes.Tables(0).Rows.Count - 1
                                If (IIf(IsDBNull(dstEleCombinedTaxes.Tables(0).Rows(r)("ElId")), "", dstEleCombinedTaxes.Tables(0).Rows(r)("ElId")) = IIf(IsDBNull(Dtst.Tables(0).Rows(rCrNo)("ElId")), "", Dtst.Tables(0).Rows(rCrNo)("ElId"))) And (IIf(IsDBNull(dstEleCombinedTaxes.Tables(0).Rows(r)("Pc")), "", dstEleCombinedTaxes.Tables(0).Rows(r)("Pc")) = IIf(IsDBNull(Dtst.Tables(0).Rows(rCrNo)("Pc")), "", Dtst.Tables(0).Rows(rCrNo)("Pc"))) Then
                                    dstEleCombinedTaxes.Tables(0).Rows(r)("BaseVal") = Val(dstEleCombinedTaxes.Tables(0).Rows(r)("BaseVal")) - Val(Dtst.Tables(0).Rows(rCrNo)("BaseVal"))
                                    dstEleCombinedTaxes.Tables(0).Rows(r)("pc") = Dtst.Tables(0).Rows(rCrNo)("PC")
                                    dstEleCombinedTaxes.Tables(0).Rows(r)("ElVal") = Val(dstEleCombinedTaxes.Tables(0).Rows(r)("ElVal")) - Val(Dtst.Tables(0).Rows(rCrNo)("ElVal"))
                                    Exit For
                                End If
                            Next
                        Next
                    End If
                End If


            Next
            ' Product tax rows are replaced, not summed. This loop does not test the customer, so
            ' it repeats once per array entry, and deleting before each import stops the line's
            ' rows from being listed more than once.
            For z As Integer = 0 To objWSCDMisc.Length - 1
                Dim dstCCnDN As DataSet
                dstCCnDN = New DataSet
                j = flxCNDN.Row
                If flxCNDN.TextMatrix(j, 49).Trim = "Y" Then
                    Dim strRefDocNo As String

                    strRefDocNo = ""
                    strRefDocNo = flxCNDN.TextMatrix(j, 3) & flxCNDN.TextMatrix(j, 7) & flxCNDN.TextMatrix(j, 10)

                    strRefDocNo = Replace(strRefDocNo, " ", "-")
                    strRefDocNo = Replace(strRefDocNo, "/", "-")

                    ' For a selected line whose ProductTax file is missing, nothing in the product
                    ' tax set changes.
                    If File.Exists(chkCrdeNde & "/ProductTax" & strRefDocNo & ".xml") = True Then
                        dstCCnDN.ReadXml(chkCrdeNde & "/ProductTax" & strRefDocNo & ".xml")

                        ' On first use, copying the file's set and clearing its rows gives the
                        ' combined set the file's schema with no rows.
                        If dstEleProductTaxes.Tables.Count = 0 Then
                            dstEleProductTaxes = dstCCnDN.Copy
                            dstEleProductTaxes.Tables(0).Rows.Clear()
                        End If
                        If dstEleProductTaxes.Tables.Count > 0 Then
                            Dim rowDatas() As DataRow
                            ' Finds the rows already held for this document, product and batch, so
                            ' that they can be removed one by one from the array that Select
                            ' returned.
                            rowDatas = dstEleProductTaxes.Tables(0).Select("MainDocID='" & flxCNDN.TextMatrix(j, 3) & "' and ProdId='" & flxCNDN.TextMatrix(j, 7) & "' and BatchId='" & flxCNDN.TextMatrix(j, 10) & "'")
                            For j1 As Integer = rowDatas.Count - 1 To 0 Step -1
                                dstEleProductTaxes.Tables(0).Rows.Remove(rowDatas(j1))
                            Next
                        End If
                        ' ImportRow copies each row of the file into the combined table together
                        ' with its values.
                        For ProductTaxRow As Integer = 0 To dstCCnDN.Tables(0).Rows.Count - 1
                            dstEleProductTaxes.Tables(0).ImportRow(dstCCnDN.Tables(0).Rows(ProductTaxRow))

                        Next

                    End If
                Else
                    ' For an unselected line, its product tax rows are removed; this branch needs
                    ' no file.
                    If dstEleProductTaxes.Tables.Count > 0 Then
                        Dim rowDatas() As DataRow
                        rowDatas = dstEleProductTaxes.Tables(0).Select("MainDocID='" & flxCNDN.TextMatrix(j, 3) & "' and ProdId='" & flxCNDN.TextMatrix(j, 7) & "' and BatchId='" & flxCNDN.TextMatrix(j, 10) & "'")
                        For j1 As Integer = rowDatas.Count - 1 To 0 Step -1
                            dstEleProductTaxes.Tables(0).Rows.Remove(rowDatas(j1))
                        Next
                    End If
                End If
            Next


        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Function
#End Region


End Class
