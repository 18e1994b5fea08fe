Option Strict Off
Option Explicit On

Imports System.IO


Partial Public Class FrmCRDE
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Loads two sets of three XML files for one document, product and batch: the saved set from
    ''' CrdNdebN and the revised set from CrdNdebNNew. For the price-revision reason types it
    ''' matches rows by position, warns on descriptive fields that differ and computes numeric
    ''' differences. It then writes totals into the current grid row and overwrites the saved files
    ''' with the difference rows.
    ''' </summary>
    Public Function calculateDocValue(ByVal strDocId As String, ByVal strProdID As String, ByVal strBatchId As String)
        Dim Objda As OleDb.OleDbDataAdapter
        Dim ObjDs As New DataSet
        Dim objval As Object
        Dim Strsql As String
        Dim TaxDS As New DataSet
        Dim TaxDSTmp As New DataSet
        Dim SalesTax As New DataSet
        Dim SalesTaxTmp As New DataSet
        Dim SalesTaxResult As New DataSet
        Dim ProductTax As New DataSet
        Dim ProductTaxTmp As New DataSet
        Dim ProductTaxResult As New DataSet
        Dim i As Integer
        Dim strPath As String
        Dim strName As String
        Dim valRow As DataRow
        Dim valRowTmp As DataRow
        Dim valRowResult As DataRow
        Dim strVal As DataRow
        Dim strTmp As DataRow
        Dim StrResult As DataRow
        Try

            strPath = gstrFilePath_IbisParameter
            ' The file key joins the three ids and turns spaces and slashes into hyphens, so the
            ' key stays inside the folder. Example: "INV 01/2", "P1", "B 2" gives "INV 01/2P1B 2",
            ' then "INV-01/2P1B-2", then "INV-01-2P1B-2".
            strName = strDocId & strProdID & strBatchId
            strName = Replace(strName, " ", "-")
            strName = Replace(strName, "/", "-")

            ' A missing file leaves its DataSet with no tables. In the comparison branch,
            ' Tables(0) on such a set then throws, and the Catch rethrows it as an
            ' ApplicationException.
            If File.Exists(strPath & "CrdNdebN/TaxData" & strName & ".xml") = True Then
                Call TaxDS.ReadXml(strPath & "CrdNdebN/TaxData" & strName & ".xml")
            End If
            If File.Exists(strPath & "CrdNdebN/SalesTax" & strName & ".xml") = True Then
                Call SalesTax.ReadXml(strPath & "CrdNdebN/SalesTax" & strName & ".xml")
            End If
            If File.Exists(strPath & "CrdNdebN/ProductTax" & strName & ".xml") = True Then
                Call ProductTax.ReadXml(strPath & "CrdNdebN/ProductTax" & strName & ".xml")
            End If


            ' The revised calculation for the same key is read from the parallel CrdNdebNNew
            ' folder. It uses the same three file prefixes.
            If File.Exists(strPath & "CrdNdebNNew/TaxData" & strName & ".xml") = True Then
                Call TaxDSTmp.ReadXml(strPath & "CrdNdebNNew/TaxData" & strName & ".xml")
            End If
            If File.Exists(strPath & "CrdNdebNNew/SalesTax" & strName & ".xml") = True Then
                Call SalesTaxTmp.ReadXml(strPath & "CrdNdebNNew/SalesTax" & strName & ".xml")
            End If
            If File.Exists(strPath & "CrdNdebNNew/ProductTax" & strName & ".xml") = True Then
                Call ProductTaxTmp.ReadXml(strPath & "CrdNdebNNew/ProductTax" & strName & ".xml")
            End If


            ' Results are built in copies so the original saved and revised rows stay intact for
            ' comparison. ObjDs starts from the saved billing elements. The two tax results start
            ' from the revised rows, so any tax column not overwritten below keeps its revised
            ' value.
            ObjDs = TaxDS.Copy
            SalesTaxResult = SalesTaxTmp.Copy
            ProductTaxResult = ProductTaxTmp.Copy

            ' Any other reason type loads the files but changes nothing, neither the grid nor the
            ' files.
            Select Case gstrCDReasonType
                Case "C000003", "D000003"
                    ' A row-count mismatch only warns, and processing continues. The loop runs
                    ' over the revised count and indexes the saved table at the same position. If
                    ' the revised set has more rows, that lookup throws and the whole call fails.
                    If TaxDS.Tables(0).Rows.Count <> TaxDSTmp.Tables(0).Rows.Count Then
                        MessageBox.Show(" Conflict in Billing Elements Calculation. ", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                    For i = 0 To TaxDSTmp.Tables(0).Rows.Count - 1

                        valRow = TaxDS.Tables(0).Rows(i)
                        valRowTmp = TaxDSTmp.Tables(0).Rows(i)
                        valRowResult = ObjDs.Tables(0).Rows(i)


                        ' Each descriptive field is checked only when the saved value is not
                        ' DBNull. StrComp returns 0 for equal text. A mismatch shows a message per
                        ' field but does not stop the loop, and the revised value is still copied
                        ' into the result below.
                        If Not IsDBNull(valRow("Basis4Cal")) Then
                            If (StrComp(valRow.Item("Basis4Cal"), valRowTmp.Item("Basis4Cal"))) = 0 Then

                            Else
                                MsgBox(" Conflict in Billing Elements Calculation. ", MsgBoxStyle.Critical, "BillingElements(Basis4Cal)")
                            End If
                        End If
                        If Not IsDBNull(valRow("DocNo")) Then
                            If (StrComp(valRow.Item("DocNo"), valRowTmp.Item("DocNo"))) = 0 Then

                            Else
                                MsgBox(" Conflict in Billing Elements Calculation. ", MsgBoxStyle.Critical, "BillingElements(DocNo)")
                            End If
                        End If

                        If Not IsDBNull(valRow("Effect")) Then
                            If (StrComp(valRow.Item("Effect"), valRowTmp.Item("Effect"))) = 0 Then

                            Else
                                MsgBox(" Conflict in Billing Elements Calculation. ", MsgBoxStyle.Critical, "BillingElements(Effect)")
                            End If
                        End If

                        If Not IsDBNull(valRow("ElDesc")) Then
                            If (StrComp(valRow.Item("ElDesc"), valRowTmp.Item("ElDesc"))) = 0 Then

                            Else
                                MsgBox(" Conflict in Billing Elements Calculation. ", MsgBoxStyle.Critical, "BillingElements(ElDesc)")
                            End If
                        End If
                        If Not IsDBNull(valRow("ElId")) Then
                            If (StrComp(valRow.Item("ElId"), valRowTmp.Item("ElId"))) = 0 Then

                            Else
                                MsgBox(" Conflict in Billing Elements Calculation. ", MsgBoxStyle.Critical, "BillingElements(ElId)")
                            End If
                        End If
                        If Not IsDBNull(valRow("ElPos")) Then
                            If (StrComp(valRow.Item("ElPos"), valRowTmp.Item("ElPos"))) = 0 Then

                            Else
                                MsgBox(" Conflict in Billing Elements Calculation. ", MsgBoxStyle.Critical, "BillingElements(ElPos)")
                            End If
                        End If

                        If Not IsDBNull(valRow("ProductWise")) Then
                            If (StrComp(valRow.Item("ProductWise"), valRowTmp.Item("ProductWise"))) = 0 Then

                            Else
                                MsgBox(" Conflict in Billing Elements Calculation. ", MsgBoxStyle.Critical, "BillingElements(ProductWise)")
                            End If
                        End If

                        If Not IsDBNull(valRow("Rounding")) Then
                            If (StrComp(valRow.Item("Rounding"), valRowTmp.Item("Rounding"))) = 0 Then

                            Else
                                MsgBox(" Conflict in Billing Elements Calculation. ", MsgBoxStyle.Critical, "BillingElements(Rounding)")
                            End If
                        End If

                        ' Descriptive columns are taken from the revised row. ElPC is set here and
                        ' then replaced by the difference computed just below.
                        valRowResult("ElPC") = valRowTmp.Item("ElPC")
                        valRowResult("Basis4Cal") = valRowTmp.Item("Basis4Cal")
                        valRowResult("DocNo") = valRowTmp.Item("DocNo")
                        valRowResult("Effect") = valRowTmp.Item("Effect")
                        valRowResult("ElDesc") = valRowTmp.Item("ElDesc")
                        valRowResult("ElId") = valRowTmp.Item("ElId")
                        valRowResult("ElPos") = valRowTmp.Item("ElPos")
                        valRowResult("ProductWise") = valRowTmp.Item("ProductWise")
                        valRowResult("Rounding") = valRowTmp.Item("Rounding")


                        ' Val reads the leading numeric text, and non-numeric text gives 0.
                        ' Example: saved NetVal 1000 and revised 900 give "100.00" for a credit
                        ' note and "-100.00" for a debit note. NetVal is stored as a two-decimal
                        ' string, while ElVal and ElPC stay unformatted numbers.
                        If gblnCN = True Then
                            valRowResult("ElVal") = (Val(valRow.Item("ElVal")) - Val(valRowTmp.Item("ElVal")))
                            valRowResult("NetVal") = (Format((Val(valRow.Item("NetVal")) - Val(valRowTmp.Item("NetVal"))), ".00"))
                            valRowResult("ElPC") = (Val(valRow.Item("ElPC")) - Val(valRowTmp.Item("ElPC"))) ' allow decimal round off value
                        Else
                            valRowResult("ElVal") = (Val(valRowTmp.Item("ElVal")) - Val(valRow.Item("ElVal")))
                            valRowResult("NetVal") = (Format((Val(valRowTmp.Item("NetVal")) - Val(valRow.Item("NetVal"))), ".00"))
                            valRowResult("ElPC") = (Val(valRowTmp.Item("ElPC")) - Val(valRow.Item("ElPC"))) ' allow decimal round off value
                        End If

                    Next
                    'For STaxes 
                    For i = 0 To SalesTaxTmp.Tables(0).Rows.Count - 1

                        ' Sales-tax rows are paired by position, the same way as billing elements.
                        ' The result row already holds the revised values, so only ElVal, pc, Slab
                        ' and BaseVal end up different from the revised row.
                        strVal = SalesTax.Tables(0).Rows(i)
                        strTmp = SalesTaxTmp.Tables(0).Rows(i)
                        StrResult = SalesTaxResult.Tables(0).Rows(i)

                        If Not IsDBNull(strVal("DocNo")) Then
                            If (StrComp(strVal.Item("DocNo"), strTmp.Item("DocNo"))) = 0 Then

                            Else
                                MsgBox(" Conflict in Billing Elements Calculation. ", MsgBoxStyle.Critical, "BillingElements(STaxes.DocNo)")
                            End If
                            StrResult("DocNo") = strTmp.Item("DocNo")
                        End If
                        If Not IsDBNull(strVal("ElId")) Then
                            If (StrComp(strVal.Item("ElId"), strTmp.Item("ElId"))) = 0 Then

                            Else
                                MsgBox(" Conflict in Billing Elements Calculation. ", MsgBoxStyle.Critical, "BillingElements(STaxes.ElId)")
                            End If
                            StrResult("ElId") = strTmp.Item("ElId")
                        End If
                        If Not IsDBNull(strVal("ElType")) Then
                            If (StrComp(strVal.Item("ElType"), strTmp.Item("ElType"))) = 0 Then

                            Else
                                MsgBox(" Conflict in Billing Elements Calculation. ", MsgBoxStyle.Critical, "BillingElements(STaxes.ElType)")
                            End If
                            StrResult("ElType") = strTmp.Item("ElType")
                        End If

                        ' Same sign rule as the billing elements. Example: saved ElVal 120 and
                        ' revised 108 give 12 for a credit note and -12 for a debit note.
                        If gblnCN = True Then
                            StrResult("ElVal") = Val(strVal.Item("ElVal")) - Val(strTmp.Item("ElVal"))
                            StrResult("pc") = Val(strVal.Item("pc")) - Val(strTmp.Item("pc"))
                            StrResult("Slab") = (Val(strVal.Item("Slab")) - Val(strTmp.Item("Slab")))
                        Else
                            StrResult("ElVal") = Val(strTmp.Item("ElVal")) - Val(strVal.Item("ElVal"))
                            StrResult("pc") = Val(strTmp.Item("pc")) - Val(strVal.Item("pc"))
                            StrResult("Slab") = (Val(strTmp.Item("Slab")) - Val(strVal.Item("Slab")))

                        End If
                        ' A zero rate difference means the rate did not change, so the revised
                        ' rate is put back instead of 0. Example: 12 and 12 give 0, which becomes
                        ' 12. A change from 12 to 18 keeps -6 on a credit note.
                        If StrResult("pc") = 0 Then
                            StrResult("pc") = strTmp.Item("pc")
                        End If
                        ' BaseVal is never a difference; it always carries the revised base value.
                        StrResult("BaseVal") = Val(strTmp.Item("baseVal"))

                    Next

                    'For Product Taxes 
                    For i = 0 To ProductTaxTmp.Tables(0).Rows.Count - 1

                        ' Product-tax rows follow the sales-tax rules but have no DocNo or Slab
                        ' columns.
                        strVal = ProductTax.Tables(0).Rows(i)
                        strTmp = ProductTaxTmp.Tables(0).Rows(i)
                        StrResult = ProductTaxResult.Tables(0).Rows(i)

                        If Not IsDBNull(strVal("ElId")) Then
                            If (StrComp(strVal.Item("ElId"), strTmp.Item("ElId"))) = 0 Then

                            Else
                                MsgBox(" Conflict in Billing Elements Calculation. ", MsgBoxStyle.Critical, "BillingElements(STaxes.ElId)")
                            End If
                            StrResult("ElId") = strTmp.Item("ElId")
                        End If
                        If Not IsDBNull(strVal("ElType")) Then
                            If (StrComp(strVal.Item("ElType"), strTmp.Item("ElType"))) = 0 Then

                            Else
                                MsgBox(" Conflict in Billing Elements Calculation. ", MsgBoxStyle.Critical, "BillingElements(STaxes.ElType)")
                            End If
                            StrResult("ElType") = strTmp.Item("ElType")
                        End If

                        If gblnCN = True Then
                            StrResult("ElVal") = Val(strVal.Item("ElVal")) - Val(strTmp.Item("ElVal"))
                            StrResult("pc") = Val(strVal.Item("pc")) - Val(strTmp.Item("pc"))
                        Else
                            StrResult("ElVal") = Val(strTmp.Item("ElVal")) - Val(strVal.Item("ElVal"))
                            StrResult("pc") = Val(strTmp.Item("pc")) - Val(strVal.Item("pc"))
                        End If
                        ' As with sales tax, an unchanged rate keeps the revised percentage rather
                        ' than 0.
                        If StrResult("pc") = 0 Then
                            StrResult("pc") = strTmp.Item("pc")
                        End If
                        StrResult("BaseVal") = Val(strTmp.Item("baseVal"))

                    Next

                    ' The grid and files are updated only when the saved billing-element table has
                    ' rows. Column 49 is flagged "Y". Column 50 receives the NetVal difference of
                    ' the last billing-element row.
                    If ObjDs.Tables(0).Rows.Count > 0 Then
                        flxCNDN.set_TextMatrix(flxCNDN.Row, 49, "Y")
                        flxCNDN.set_TextMatrix(flxCNDN.Row, 50, ObjDs.Tables(0).Rows(ObjDs.Tables(0).Rows.Count - 1).Item("NetVal"))

                        ' Columns 54, 55 and 56 receive the ElVal difference of the first row
                        ' whose ElId is 81, 82 and 83 respectively, or 0 when no such row exists.
                        ' The filter is cleared after each lookup so the next one starts from the
                        ' full view.
                        ObjDs.Tables(0).DefaultView.RowFilter = "ELID='81'"
                        If ObjDs.Tables(0).DefaultView.Count > 0 Then
                            flxCNDN.set_TextMatrix(flxCNDN.Row, 54, ObjDs.Tables(0).DefaultView.Item(0).Item("ElVal"))
                        Else
                            flxCNDN.set_TextMatrix(flxCNDN.Row, 54, 0)
                        End If
                        ObjDs.Tables(0).DefaultView.RowFilter = ""
                        ObjDs.Tables(0).DefaultView.RowFilter = "ELID='82'"
                        If ObjDs.Tables(0).DefaultView.Count > 0 Then
                            flxCNDN.set_TextMatrix(flxCNDN.Row, 55, ObjDs.Tables(0).DefaultView.Item(0).Item("ElVal"))
                        Else
                            flxCNDN.set_TextMatrix(flxCNDN.Row, 55, 0)
                        End If
                        ObjDs.Tables(0).DefaultView.RowFilter = ""
                        ObjDs.Tables(0).DefaultView.RowFilter = "ELID='83'"
                        If ObjDs.Tables(0).DefaultView.Count > 0 Then
                            flxCNDN.set_TextMatrix(flxCNDN.Row, 56, ObjDs.Tables(0).DefaultView.Item(0).Item("ElVal"))
                        Else
                            flxCNDN.set_TextMatrix(flxCNDN.Row, 56, 0)
                        End If

                        ' The revised folder is removed once it has been consumed. A repeated call
                        ' for the same key then finds no revised files and fails on Tables(0).
                        If Directory.Exists(gstrFilePath_IbisParameter & "CrdNdebNNew") = True Then
                            Call Directory.Delete(gstrFilePath_IbisParameter & "CrdNdebNNew", True)
                        End If

                        ' The saved folder is created if needed, and WriteXml replaces the
                        ' existing files. From then on CrdNdebN holds the difference rows rather
                        ' than the original calculation.
                        If Not Directory.Exists(gstrFilePath_IbisParameter & "CrdNdebN") = True Then
                            Call Directory.CreateDirectory(gstrFilePath_IbisParameter & "CrdNdebN")
                        End If
                        Call ObjDs.WriteXml(gstrFilePath_IbisParameter & "CrdNdebN/TaxData" & strName & ".xml")
                        Call SalesTaxResult.WriteXml(gstrFilePath_IbisParameter & "CrdNdebN/SalesTax" & strName & ".xml")
                        Call ProductTaxResult.WriteXml(gstrFilePath_IbisParameter & "CrdNdebN/ProductTax" & strName & ".xml")

                    End If
            End Select

            Return objval
        Catch ex As Exception

            ' The original exception is passed on only as text. Callers get an
            ' ApplicationException whose message adds the form's type name and the name of the
            ' method that threw.
            Throw New ApplicationException(ex.Message & ControlChars.NewLine & TypeName(Me) & ":" & ex.TargetSite.Name)

        End Try
    End Function

    ''' <summary>
    ''' On close, the grid snapshot file and any revised calculations still pending are removed.
    ''' This way the next opening of the form cannot pick up leftovers. Errors are shown rather than
    ''' thrown because the form is already closing.
    ''' </summary>
    Private Sub FrmCRDE_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        Dim Filepath As String = gstrFilePath_IbisParameter
        Try
            If File.Exists(Filepath + "CNDNGrd.xml") Then
                File.Delete(Filepath + "CNDNGrd.xml")
            End If
            If Directory.Exists(Filepath + "CrdNdebNNew") = True Then
                Call Directory.Delete(Filepath + "CrdNdebNNew", True)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub


    ''' <summary>
    ''' Returns True only when the current grid row has every column its reason type needs. The
    ''' result is set to False first, so each Exit Function returns False at the first gap. Reason
    ''' types not listed here pass without any check.
    ''' </summary>
    Function ValidateGrd() As Boolean
        Try
            ValidateGrd = False
            Select Case gstrCDReasonType
                Case "C000002", "D000002"
                    If flxCNDN.get_TextMatrix(flxCNDN.Row, 26) = "" Then
                        Exit Function
                    End If
                Case "C000003", "D000003"
                    If flxCNDN.get_TextMatrix(flxCNDN.Row, 3) = "" Then
                        Exit Function
                    ElseIf flxCNDN.get_TextMatrix(flxCNDN.Row, 31) = "" Then
                        Exit Function
                    End If
                Case "C000005"
                    If flxCNDN.get_TextMatrix(flxCNDN.Row, 11) = "" Then
                        Exit Function
                    ElseIf flxCNDN.get_TextMatrix(flxCNDN.Row, 16) = "" Then
                        Exit Function
                    ElseIf flxCNDN.get_TextMatrix(flxCNDN.Row, 25) = "" Then
                        Exit Function
                    ElseIf Val(flxCNDN.get_TextMatrix(flxCNDN.Row, 25)) = 0 Then
                        Exit Function
                    End If
                Case "D000004"
                    If flxCNDN.get_TextMatrix(flxCNDN.Row, 3) = "" Then
                        Exit Function
                    ElseIf CDbl(flxCNDN.get_TextMatrix(flxCNDN.Row, 44)) <= 0 Then
                        Exit Function
                    ElseIf CDbl(flxCNDN.get_TextMatrix(flxCNDN.Row, 46)) <= 0 Then
                        MsgBox("Interest Rate defined for Customer : " + flxCNDN.get_TextMatrix(flxCNDN.Row, 6) + " is invalid.", MsgBoxStyle.Information, "Message")
                        Exit Function
                    End If
            End Select

            ValidateGrd = True
        Catch ex As Exception
            ' The error text is left on the form before the exception is wrapped and passed up to
            ' the caller.
            txtInformation.Text = ex.Message
            Throw New ApplicationException(ex.Message & ControlChars.NewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
End Class
