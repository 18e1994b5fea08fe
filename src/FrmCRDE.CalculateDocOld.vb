Option Strict Off
Option Explicit On
Imports BusServices.WSCDMiscelleanous
Imports System.Drawing.Printing
Imports BusServices.DataValidation
Imports BusServices.EInvoice
Imports System.Xml
Imports Microsoft.Office.Interop
Imports System.IO
Partial Public Class FrmCRDE
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resizes the caller's array in place and fills dstTax, dstSalesTax and DocValue on each
    ''' element. Any failure is rethrown as an ApplicationException from the Catch at the end.
    ''' </summary>
    Public Function calculateDocOld(ByRef objWSCDMisc() As CustomerDetails)
        Dim lintInc As Integer
        Dim lintRow As Integer
        Dim lintIndex As Integer
        Dim rowNumber As Integer
        lintIndex = 0

        ' Cuts the caller's array to one slot; its contents are replaced as the grid is scanned.
        ReDim Preserve objWSCDMisc(lintIndex)
        Dim strRefFile As String
        ' Folder that holds the per-line XML files; the names inside it are formed as "/TaxData"
        ' or "/SalesTax" plus a cleaned invoice, product and batch key plus ".xml".
        strRefFile = gstrFilePath_IbisParameter & "CrdNdebN"

        Dim lblnFound As Boolean
        Dim ldblValue As Double


        Try
            Dim lindex As Integer
            Dim mlRowIndex As Integer
            Dim mrow As DataRow
            Dim mdsTaxDtls As DataSet
            Dim mdsTaxDtls2 As DataSet
            Dim mdsSalesTax As DataSet
            Dim mblnFound As Boolean
            Dim mintRowIndex As Integer
            Dim mintRowIndex1 As Integer
            Dim mintRowIndex2 As Integer
            Dim mintRowIndex3 As Integer
            Dim mstrICAID As String

            ' Only the duplicate test differs between the two branches: customer number alone
            ' here, customer number plus invoice in the Else branch.
            If gstrCDReasonType <> "D000004" Then
                'for item chroges create files for each distinct customer number and product
                For lintRow = 1 To flxCNDN.Rows - 1

                    ' Each grid row puts a fresh blank record in the slot at lintIndex. It is kept
                    ' only if the row is ticked and its key is new; otherwise the next row
                    ' overwrites it.
                    ReDim Preserve objWSCDMisc(lintIndex)
                    objWSCDMisc(lintIndex) = New CustomerDetails
                    lblnFound = False
                    ' Column 49 holds the tick flag; only rows whose trimmed text is exactly "Y"
                    ' take part in any pass.
                    If Trim(flxCNDN.get_TextMatrix(lintRow, 49)) = "Y" Then
                        'Finding 
                        For lintInc = 0 To objWSCDMisc.Length - 1
                            If objWSCDMisc(lintInc).CustNo = Trim(flxCNDN.get_TextMatrix(lintRow, 5)) Then
                                lblnFound = True
                                Exit For
                            End If
                        Next
                        If lblnFound = False Then
                            ' The first ticked row of a customer supplies the invoice, product and
                            ' batch; later rows of the same customer add nothing here.
                            objWSCDMisc(lintIndex).CustNo = Trim(flxCNDN.get_TextMatrix(lintRow, 5))
                            objWSCDMisc(lintIndex).InvoiceId = Trim(flxCNDN.get_TextMatrix(lintRow, 3))
                            objWSCDMisc(lintIndex).Prod_ID = flxCNDN.get_TextMatrix(lintRow, 7)
                            objWSCDMisc(lintIndex).Batch_ID = flxCNDN.get_TextMatrix(lintRow, 10)
                            ' Grows the array by one and moves to the next slot so the kept record
                            ' is not overwritten.
                            ReDim Preserve objWSCDMisc(lintIndex + 1)
                            lintIndex = lintIndex + 1

                        End If
                    End If
                Next
            Else
                For lintRow = 1 To flxCNDN.Rows - 1
                    ReDim Preserve objWSCDMisc(lintIndex)
                    objWSCDMisc(lintIndex) = New CustomerDetails
                    lblnFound = False
                    If Trim(flxCNDN.get_TextMatrix(lintRow, 49)) = "Y" Then
                        'Finding 
                        For lintInc = 0 To objWSCDMisc.Length - 1
                            ' Composite key: a customer with two invoices gives two records, e.g.
                            ' rows (C1, I1), (C1, I2), (C1, I1) give records C1/I1 and C1/I2.
                            If objWSCDMisc(lintInc).CustNo = Trim(flxCNDN.get_TextMatrix(lintRow, 5)) And objWSCDMisc(lintInc).InvoiceId = Trim(flxCNDN.get_TextMatrix(lintRow, 3)) Then
                                lblnFound = True
                                Exit For
                            End If
                        Next
                        If lblnFound = False Then
                            objWSCDMisc(lintIndex).CustNo = Trim(flxCNDN.get_TextMatrix(lintRow, 5))
                            objWSCDMisc(lintIndex).DocValue = Val(objWSCDMisc(lintIndex).DocValue) + Val((flxCNDN.get_TextMatrix(lintRow, 52)).Trim)
                            objWSCDMisc(lintIndex).InvoiceId = Trim(flxCNDN.get_TextMatrix(lintRow, 3))
                            objWSCDMisc(lintIndex).Prod_ID = flxCNDN.get_TextMatrix(lintRow, 7)
                            objWSCDMisc(lintIndex).Batch_ID = flxCNDN.get_TextMatrix(lintRow, 10)
                            ReDim Preserve objWSCDMisc(lintIndex + 1)
                            lintIndex = lintIndex + 1

                        End If
                    End If
                Next
            End If
            If lintIndex > 0 Then
                ReDim Preserve objWSCDMisc(lintIndex - 1)
            End If

            ' Tax pass: for each record, every ticked grid row of the same customer has its
            ' TaxData file merged into one DataSet.
            For rowNumber = 0 To (objWSCDMisc.Length - 1)
                Dim dsBDTax As New DataSet
                mblnFound = False
                lindex = 0
                mdsTaxDtls2 = New DataSet
                Dim lstrBDfile As String = ""
                lstrBDfile = objWSCDMisc(rowNumber).InvoiceId & objWSCDMisc(rowNumber).Prod_ID & objWSCDMisc(rowNumber).Batch_ID
                ' Spaces and slashes become hyphens so the key can sit in a file name, e.g.
                ' invoice "INV 12/3", product "P1", batch "B7" give "INV-12-3P1B7" and the file
                ' "TaxDataINV-12-3P1B7.xml".
                lstrBDfile = Replace(lstrBDfile, " ", "-")
                lstrBDfile = Replace(lstrBDfile, "/", "-")
                If System.IO.File.Exists(strRefFile & "/TaxData" & lstrBDfile & ".xml") Then
                    mdsTaxDtls2.ReadXml(strRefFile & "/TaxData" & lstrBDfile & ".xml")
                    ' The copy keeps the file's column layout, and clearing the rows leaves an
                    ' empty table ready to collect totals. If the file is missing, dsBDTax has no
                    ' tables and the first Tables(0) access below throws.
                    dsBDTax = mdsTaxDtls2.Copy()
                    dsBDTax.Tables(0).Rows.Clear()
                Else

                End If

                'for item chroges create files for each distinct customer number and product
                For lintRow = 1 To flxCNDN.Rows - 1
                    ' A fresh DataSet per grid row keeps one row's tax lines from carrying over
                    ' into the next row.
                    mdsTaxDtls = New DataSet
                    mstrICAID = ""
                    ' Same invoice (3), product (7) and batch (10) key as the record's file name,
                    ' built from this grid row.
                    mstrICAID = flxCNDN.get_TextMatrix(lintRow, 3) & flxCNDN.get_TextMatrix(lintRow, 7) & flxCNDN.get_TextMatrix(lintRow, 10)
                    mstrICAID = Replace(mstrICAID, " ", "-")
                    mstrICAID = Replace(mstrICAID, "/", "-")
                    ' The file is read for every grid row before the tick test. A ticked row with
                    ' no file leaves mdsTaxDtls without tables, so Tables(0) below throws.
                    If System.IO.File.Exists(strRefFile & "/TaxData" & mstrICAID & ".xml") Then
                        mdsTaxDtls.ReadXml(strRefFile & "/TaxData" & mstrICAID & ".xml")
                    Else

                    End If
                    If Trim(flxCNDN.get_TextMatrix(lintRow, 49)) = "Y" Then
                        'Finding 
                        If objWSCDMisc(rowNumber).CustNo = Trim(flxCNDN.get_TextMatrix(lintRow, 5)) And (gstrCDReasonType <> "D000004" OrElse objWSCDMisc(rowNumber).InvoiceId = Trim(flxCNDN.get_TextMatrix(lintRow, 3))) Then
                            'Save the Detailed Tax Values

                            For mintRowIndex = 0 To mdsTaxDtls.Tables(0).Rows.Count - 1
                                ' Rows from grid row 1 are appended without a search; rows from
                                ' later grid rows are first matched against the lines already
                                ' collected.
                                If lintRow > 1 Then


                                    For mintRowIndex1 = 0 To dsBDTax.Tables(0).Rows.Count - 1
                                        ' A tax line matches when both ElId and ElPC are equal;
                                        ' DBNull on either side counts as an empty string, so two
                                        ' null ElPC values match.
                                        If (IIf(IsDBNull(dsBDTax.Tables(0).Rows(mintRowIndex1)("ElId")), "", dsBDTax.Tables(0).Rows(mintRowIndex1)("ElId")) = IIf(IsDBNull(mdsTaxDtls.Tables(0).Rows(mintRowIndex)("ElId")), "", mdsTaxDtls.Tables(0).Rows(mintRowIndex)("ElId"))) And (IIf(IsDBNull(dsBDTax.Tables(0).Rows(mintRowIndex1)("ElPC")), "", dsBDTax.Tables(0).Rows(mintRowIndex1)("ElPC")) = IIf(IsDBNull(mdsTaxDtls.Tables(0).Rows(mintRowIndex)("ElPC")), "", mdsTaxDtls.Tables(0).Rows(mintRowIndex)("ElPC"))) Then
                                            dsBDTax.Tables(0).Rows(mintRowIndex1)("ElId") = mdsTaxDtls.Tables(0).Rows(mintRowIndex)("ElId")
                                            dsBDTax.Tables(0).Rows(mintRowIndex1)("ElPC") = mdsTaxDtls.Tables(0).Rows(mintRowIndex)("ElPC")
                                            dsBDTax.Tables(0).Rows(mintRowIndex1)("ElPos") = mdsTaxDtls.Tables(0).Rows(mintRowIndex)("ElPos")
                                            dsBDTax.Tables(0).Rows(mintRowIndex1)("Effect") = mdsTaxDtls.Tables(0).Rows(mintRowIndex)("Effect")
                                            dsBDTax.Tables(0).Rows(mintRowIndex1)("Basis4Cal") = mdsTaxDtls.Tables(0).Rows(mintRowIndex)("Basis4Cal")
                                            ' Val turns the stored text into numbers so values
                                            ' from several grid rows add up instead of joining as
                                            ' strings.
                                            dsBDTax.Tables(0).Rows(mintRowIndex1)("ElVal") = Val(dsBDTax.Tables(0).Rows(mintRowIndex1)("ElVal")) + Val(mdsTaxDtls.Tables(0).Rows(mintRowIndex)("ElVal"))
                                            dsBDTax.Tables(0).Rows(mintRowIndex1)("NetVal") = Val(dsBDTax.Tables(0).Rows(mintRowIndex1)("NetVal")) + Val(mdsTaxDtls.Tables(0).Rows(mintRowIndex)("NetVal"))
                                            mblnFound = True
                                            Exit For
                                        Else
                                            mblnFound = False
                                        End If
                                    Next
                                    ' No existing line had the same ElId and ElPC, so a new line
                                    ' is appended.
                                    If mblnFound = False Then
                                        mrow = dsBDTax.Tables(0).NewRow
                                        dsBDTax.Tables(0).Rows.Add(mrow)
                                        dsBDTax.Tables(0).Rows(mintRowIndex1)("ElId") = mdsTaxDtls.Tables(0).Rows(mintRowIndex)("ElId")

                                        dsBDTax.Tables(0).Rows(mintRowIndex1)("ElPC") = mdsTaxDtls.Tables(0).Rows(mintRowIndex)("ElPC")
                                        dsBDTax.Tables(0).Rows(mintRowIndex1)("ElPos") = mdsTaxDtls.Tables(0).Rows(mintRowIndex)("ElPos")
                                        dsBDTax.Tables(0).Rows(mintRowIndex1)("Effect") = mdsTaxDtls.Tables(0).Rows(mintRowIndex)("Effect")
                                        dsBDTax.Tables(0).Rows(mintRowIndex1)("Basis4Cal") = mdsTaxDtls.Tables(0).Rows(mintRowIndex)("Basis4Cal")
                                        dsBDTax.Tables(0).Rows(mintRowIndex1)("ElVal") = dsBDTax.Tables(0).Rows(mintRowIndex1)("ElVal") + mdsTaxDtls.Tables(0).Rows(mintRowIndex)("ElVal")
                                        dsBDTax.Tables(0).Rows(mintRowIndex1)("NetVal") = dsBDTax.Tables(0).Rows(mintRowIndex1)("NetVal") + mdsTaxDtls.Tables(0).Rows(mintRowIndex)("NetVal")
                                    End If

                                Else
                                    mrow = dsBDTax.Tables(0).NewRow
                                    dsBDTax.Tables(0).Rows.Add(mrow)
                                    mintRowIndex1 = dsBDTax.Tables(0).Rows.Count - 1
                                    dsBDTax.Tables(0).Rows(mintRowIndex1)("ElId") = mdsTaxDtls.Tables(0).Rows(mintRowIndex)("ElId")
                                    dsBDTax.Tables(0).Rows(mintRowIndex1)("ElPC") = mdsTaxDtls.Tables(0).Rows(mintRowIndex)("ElPC")
                                    dsBDTax.Tables(0).Rows(mintRowIndex1)("ElPos") = mdsTaxDtls.Tables(0).Rows(mintRowIndex)("ElPos")
                                    dsBDTax.Tables(0).Rows(mintRowIndex1)("Effect") = mdsTaxDtls.Tables(0).Rows(mintRowIndex)("Effect")
                                    dsBDTax.Tables(0).Rows(mintRowIndex1)("Basis4Cal") = mdsTaxDtls.Tables(0).Rows(mintRowIndex)("Basis4Cal")
                                    dsBDTax.Tables(0).Rows(mintRowIndex1)("ElVal") = dsBDTax.Tables(0).Rows(mintRowIndex1)("ElVal") + mdsTaxDtls.Tables(0).Rows(mintRowIndex)("ElVal")
                                    dsBDTax.Tables(0).Rows(mintRowIndex1)("NetVal") = dsBDTax.Tables(0).Rows(mintRowIndex1)("NetVal") + mdsTaxDtls.Tables(0).Rows(mintRowIndex)("NetVal")
                                End If

                            Next
                        End If
                    End If
                Next
                ' The merged tax set is stored on the record; the sales-tax pass below reads it.
                objWSCDMisc(rowNumber).dstTax = dsBDTax
                lindex = lindex + 1

            Next

            'CaL the total S tax for the file

            'for item chroges create files for each distinct customer number and product
            For rowNumber = 0 To (objWSCDMisc.Length - 1)

                ' Sales-tax pass: merges SalesTax files in the same way, but keeps only elements
                ' that the record's dstTax computes on basis "P" or "V".
                Dim dsBDSalesTax As New DataSet
                mblnFound = False
                lindex = 0
                mdsSalesTax = New DataSet
                Dim lstrBDStaxfile As String = ""
                lstrBDStaxfile = objWSCDMisc(rowNumber).InvoiceId & objWSCDMisc(rowNumber).Prod_ID & objWSCDMisc(rowNumber).Batch_ID
                lstrBDStaxfile = Replace(lstrBDStaxfile, " ", "-")
                lstrBDStaxfile = Replace(lstrBDStaxfile, "/", "-")
                Dim mrowst As DataRow
                If System.IO.File.Exists(strRefFile & "/SalesTax" & lstrBDStaxfile & ".xml") Then

                    mdsSalesTax.ReadXml(strRefFile & "/SalesTax" & lstrBDStaxfile & ".xml")
                    ' Replaced at the end of this iteration by the merged set, so the raw file
                    ' contents never reach the caller.
                    objWSCDMisc(rowNumber).dstSalesTax = mdsSalesTax
                    dsBDSalesTax = mdsSalesTax.Copy()
                    dsBDSalesTax.Tables(0).Rows.Clear()
                    ' Seeds one blank row; new elements are written into the last row and another
                    ' blank row is then added, so the table always ends with one empty row.
                    mrowst = dsBDSalesTax.Tables(0).NewRow
                    dsBDSalesTax.Tables(0).Rows.Add(mrowst)


                Else

                End If

                For lintRow = 1 To flxCNDN.Rows - 1
                    If Trim(flxCNDN.get_TextMatrix(lintRow, 49)) = "Y" Then
                        'Finding 
                        If objWSCDMisc(rowNumber).CustNo = Trim(flxCNDN.get_TextMatrix(lintRow, 5)) And (gstrCDReasonType <> "D000004" OrElse objWSCDMisc(rowNumber).InvoiceId = Trim(flxCNDN.get_TextMatrix(lintRow, 3))) Then

                            ' Read only for ticked rows of this customer, unlike the tax pass,
                            ' which reads before the tick test.
                            mdsSalesTax = New DataSet
                            mstrICAID = ""
                            mstrICAID = flxCNDN.get_TextMatrix(lintRow, 3) & flxCNDN.get_TextMatrix(lintRow, 7) & flxCNDN.get_TextMatrix(lintRow, 10)
                            mstrICAID = Replace(mstrICAID, " ", "-")
                            mstrICAID = Replace(mstrICAID, "/", "-")
                            If System.IO.File.Exists(strRefFile & "/SalesTax" & mstrICAID & ".xml") Then
                                mdsSalesTax.ReadXml(strRefFile & "/SalesTax" & mstrICAID & ".xml")
                            Else

                            End If
                            ' Walks the tax lines gathered by the tax pass; a missing TaxData file
                            ' here means dstTax has no table and the access throws.
                            For mintRowIndex = 0 To objWSCDMisc(rowNumber).dstTax.Tables(0).Rows.Count - 1
                                ' A tax line with a null Basis4Cal is skipped instead of being
                                ' compared.
                                If Not IsDBNull(objWSCDMisc(rowNumber).dstTax.Tables(0).Rows(mintRowIndex)("Basis4Cal")) Then
                                    ' Only lines computed on basis "P" or "V" bring in sales tax;
                                    ' any other basis adds nothing to dstSalesTax.
                                    If objWSCDMisc(rowNumber).dstTax.Tables(0).Rows(mintRowIndex)("Basis4Cal") = "P" Or objWSCDMisc(rowNumber).dstTax.Tables(0).Rows(mintRowIndex)("Basis4Cal") = "V" Then
                                        For mintRowIndex1 = 0 To mdsSalesTax.Tables(0).Rows.Count - 1
                                            ' Finds the sales-tax rows for this tax element; a
                                            ' null ElId in the file is compared as an empty
                                            ' string.
                                            If objWSCDMisc(rowNumber).dstTax.Tables(0).Rows(mintRowIndex)("ElId") = IIf(IsDBNull(mdsSalesTax.Tables(0).Rows(mintRowIndex1)("ElId")), "", mdsSalesTax.Tables(0).Rows(mintRowIndex1)("ElId")) Then
                                                For mintRowIndex2 = 0 To dsBDSalesTax.Tables(0).Rows.Count - 1
                                                    ' A collected row matches on ElId and PC, with
                                                    ' DBNull read as an empty string, e.g. two files
                                                    ' each with (E1, 10) merge into one row whose
                                                    ' BaseVal and ElVal are the sums.
                                                    If (IIf(IsDBNull(dsBDSalesTax.Tables(0).Rows(mintRowIndex2)("ElId")), "", dsBDSalesTax.Tables(0).Rows(mintRowIndex2)("ElId")) = IIf(IsDBNull(mdsSalesTax.Tables(0).Rows(mintRowIndex1)("ElId")), "", mdsSalesTax.Tables(0).Rows(mintRowIndex1)("ElId"))) And _
                                                              (IIf(IsDBNull(dsBDSalesTax.Tables(0).Rows(mintRowIndex2)("PC")), "", dsBDSalesTax.Tables(0).Rows(mintRowIndex2)("PC")) = IIf(IsDBNull(mdsSalesTax.Tables(0).Rows(mintRowIndex1)("PC")), "", mdsSalesTax.Tables(0).Rows(mintRowIndex1)("PC"))) Then
                                                        dsBDSalesTax.Tables(0).Rows(mintRowIndex2)("BaseVal") = Val(dsBDSalesTax.Tables(0).Rows(mintRowIndex2)("BaseVal")) + Val(mdsSalesTax.Tables(0).Rows(mintRowIndex1)("BaseVal"))
                                                        dsBDSalesTax.Tables(0).Rows(mintRowIndex2)("pc") = mdsSalesTax.Tables(0).Rows(mintRowIndex1)("PC")
                                                        dsBDSalesTax.Tables(0).Rows(mintRowIndex2)("ElVal") = Val(dsBDSalesTax.Tables(0).Rows(mintRowIndex2)("ElVal")) + Val(mdsSalesTax.Tables(0).Rows(mintRowIndex1)("ElVal"))
                                                        ' Same flag as the grouping step; it is set again on
                                                        ' every comparison, so only the last comparison
                                                        ' before leaving the loop decides below.
                                                        lblnFound = True
                                                        Exit For
                                                    Else
                                                        lblnFound = False
                                                    End If
                                                Next
                                                ' No match: the trailing blank row takes the new
                                                ' element's values, and a new blank row is added for
                                                ' the next one.
                                                If lblnFound = False Then
                                                    ' Writes into the last row, which by the seeding
                                                    ' rule above is always the empty one.
                                                    dsBDSalesTax.Tables(0).Rows(dsBDSalesTax.Tables(0).Rows.Count - 1)("ElId") = mdsSalesTax.Tables(0).Rows(mintRowIndex1)("ElId")
                                                    dsBDSalesTax.Tables(0).Rows(dsBDSalesTax.Tables(0).Rows.Count - 1)("BaseVal") = mdsSalesTax.Tables(0).Rows(mintRowIndex1)("BaseVal")
                                                    dsBDSalesTax.Tables(0).Rows(dsBDSalesTax.Tables(0).Rows.Count - 1)("pc") = mdsSalesTax.Tables(0).Rows(mintRowIndex1)("pc")
                                                    dsBDSalesTax.Tables(0).Rows(dsBDSalesTax.Tables(0).Rows.Count - 1)("ElVal") = mdsSalesTax.Tables(0).Rows(mintRowIndex1)("ElVal")
                                                    mrowst = dsBDSalesTax.Tables(0).NewRow
                                                    dsBDSalesTax.Tables(0).Rows.Add(mrowst)

                                                End If
                                            End If
                                        Next
                                    End If

                                End If
                            Next

                        End If
                    End If
                Next
                ' The merged set, including its trailing blank row, becomes the record's sales-tax
                ' details.
                objWSCDMisc(rowNumber).dstSalesTax = dsBDSalesTax
                lindex = lindex + 1

            Next


            'Documented Value
            For rowNumber = 0 To (objWSCDMisc.Length - 1)
                ' Document value pass: the total restarts at zero for each record.
                ldblValue = 0
                For lintRow = 1 To flxCNDN.Rows - 1
                    If Trim(flxCNDN.get_TextMatrix(lintRow, 49)) = "Y" Then
                        'Finding 
                        If Trim(flxCNDN.get_TextMatrix(lintRow, 5)) = objWSCDMisc(rowNumber).CustNo And (gstrCDReasonType <> "D000004" OrElse Trim(flxCNDN.get_TextMatrix(lintRow, 3)) = objWSCDMisc(rowNumber).InvoiceId) Then
                            ' Adds column 50 of every ticked row of this customer; with Option
                            ' Strict Off the cell text is converted to a number, and non-numeric
                            ' text throws, which lands in the Catch.
                            ldblValue = ldblValue + flxCNDN.get_TextMatrix(lintRow, 50)
                        End If
                    End If

                Next
                ' Sets DocValue for every record, replacing any value written while the records
                ' were built.
                objWSCDMisc(rowNumber).DocValue = ldblValue
            Next

        Catch ex As Exception
            ' Only the message, the form's type name and the failing method's name are passed on;
            ' the original exception object is not attached.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
End Class
