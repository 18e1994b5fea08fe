Partial Public Class FrmArap
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Load runs once when the form opens. It sets up the grid, chooses the fill path from
    ''' CallArapTrasaction and ViewArap, and decides which buttons and controls are shown. The
    ''' cursor stays busy until the end, or until one of the early exits that resets it itself.
    ''' </summary>
    Private Sub FrmArap_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.AppStarting
        Try
            Dim objMisc As New BusServices.bsMiscelleanous
            Dim objArapdatasetXML, objArapdatasetNew As DataSet
            lblAccountName.Text = accountname
            ' The amount is shown with two fixed decimals, so AccAmount 1234.5 displays as
            ' "1234.50".
            lblAmt.Text = Format(AccAmount, "0.00")
            ' Any value other than "Amount" or "Deductions" leaves the label text as designed.
            If CallArapFromAmtOrDeduc = "Amount" Then
                lblReceiptPayment.Text = "Debit Amount:"
            ElseIf CallArapFromAmtOrDeduc = "Deductions" Then
                lblReceiptPayment.Text = "Credit Amount:"
            End If
            ' These settings are read from IbisParameters.xml, keyed by company, line of business
            ' and location; a flag is True only when its text is TRUE in any case.
            gblnCashDiscPerForARAP = UCase(objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnCashDiscPerForARAP", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
            gblnDBInterestOnOverDueAdjust = UCase(objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnDBInterestOnOverDueAdjust", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
            gstrIntDBNTOnChqDt = objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrIntDBNTOnChqDt", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            ' This is called on every path before any grid filling happens.
            MainFgColName()
            '***********************FILL GRID*************************
            If CallArapTrasaction = "IN" Then
                madoArapInsertDataRs = ArapDataSet()
                ' Trim makes a blank or spaces-only id count as missing. ViewArap is then forced
                ' False, and because the later non-view branch skips "IN", no rows are filled at
                ' all.
                If Trim(InvDocId) <> "" Then
                    FillDocuments()
                Else
                    ViewArap = False
                End If
            End If
            If CallArapTrasaction = "BR" Then
                ' This receipt setting is read only for "BR"; for other transactions the field
                ' keeps its previous value.
                gstrAutoAdustmentsofReceipts = objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrAutoAdustmentsofReceipts", gstrFilePath_IbisParameter + "IbisParameters.xml", "")
            End If
            If ViewArap = True Then
                If CallArapTrasaction = "IN" Then
                    flxArap.Visible = True
                    cmdOK.Visible = True
                    cmdCancel.Visible = True
                    cmdClose.Visible = False
                    ' In view mode an "IN" invoice still keeps the grid usable with OK and Cancel,
                    ' rather than switching to the read-only Close layout.
                    Me.Text = Me.Text + " ( Select Ctrl+A for select all )"
                    Me.Cursor = Cursors.Default
                ElseIf CallArapTrasaction = "JV" Then
                    objArapdatasetXML = New DataSet
                    ' A saved journal adjustment file is named AccountId_docno_AccLobID.xml. For
                    ' example, account "A1", document "5" and line of business "L" read
                    ' "A1_5_L.xml".
                    objArapdatasetXML.ReadXml(gstrFilePath_IbisParameter & AccountId & "_" & docno & "_" & AccLobID & ".xml")
                    Fill_GridXML(objArapdatasetXML)
                    flxArap.Height = 298
                    cmdOK.Visible = False
                    cmdCancel.Visible = False
                    cmdClose.Visible = True
                    Set_ControlVisible(False)
                    Me.Cursor = Cursors.Default
                    ' Exit Sub skips the grid enabling, the "View" handling, the hiding of the
                    ' entry boxes, the gblnSingleInvoice read and the BlnCancelValue reset.
                    Exit Sub
                Else
                    ' This local variable shadows the public accountname field, so the label set
                    ' earlier is not affected.
                    Dim accountname As String
                    objArapdatasetNew = New DataSet
                    accountname = AccountId

                    ' An asterisk in the account id becomes an underscore in the file name. For
                    ' example, "AC*01" with docno "7" reads "AC_01_7.xml", which has no
                    ' line-of-business part, unlike the journal file.
                    If accountname.Contains("*") Then
                        accountname = accountname.Replace("*", "_")
                    End If
                    objArapdatasetNew.ReadXml(gstrFilePath_IbisParameter & accountname & "_" & docno & ".xml")
                    Fill_GridXML(objArapdatasetNew)
                    flxArap.Height = 298
                    cmdOK.Visible = False
                    cmdCancel.Visible = False
                    cmdClose.Visible = True
                    Set_ControlVisible(False)
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            Else
                If ViewArap = False Then
                    If CallArapTrasaction <> "IN" Then
                        Call GetDataSet() 'Call GetDataSet function if not in Sales Invoice
                        ' The filter keeps only documents of the account's line of business.
                        ' ToTable then copies just the visible rows. If no rows match, the grid is
                        ' filled by FillDocuments instead.
                        dstARAP.Tables(0).DefaultView.RowFilter = "DocLobID='" & AccLobID & "'"
                        If dstARAP.Tables(0).DefaultView.Count > 0 Then
                            FillGridFromDatatable(dstARAP.Tables(0).DefaultView.ToTable)
                        Else
                            Call FillDocuments() 'in other transactions fill by direct grid filling not getting dataset.
                        End If
                        ' The fresh-entry grid is shorter (238) than the read-only saved view
                        ' (298).
                        flxArap.Height = 238
                    End If
                End If
            End If
            Call VisibleControls(True)
            ' A row count of 1 means only the header row exists, so an empty list disables the
            ' grid.
            If flxArap.Rows = 1 Then
                flxArap.Enabled = False
            Else
                flxArap.Enabled = True
            End If
            ' "View" re-enables the grid even when it is empty, and hides the amount and its
            ' caption.
            If CallArapTrasaction = "View" Then
                Call VisibleControls(False)
                flxArap.Enabled = True
                lblAmt.Visible = False
                lblReceiptPayment.Visible = False
            End If
            ' The entry boxes always start hidden, and the discount percent starts empty.
            txtDebitAmount.Visible = False
            txtCashDiscount.Visible = False
            txtCreditAmount.Visible = False
            txtCashDiscPer.Visible = False
            txtCashDiscPer.Text = ""
            If CallArapTrasaction <> "IN" Then
                gblnSingleInvoice = UCase(objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnSingleInvoice", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
            End If
            BlnCancelValue = False
            objMisc = Nothing
        Catch ex As Exception
            ' Errors, including those rethrown from Fill_GridXML, end the load with a message box,
            ' and the cursor is still reset afterward.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Fill_GridXML rebuilds the grid from the first table of a saved adjustment dataset, adding
    ''' one grid row per data row below the header. Columns 12 and 13 hold debit and credit, 10
    ''' holds the nonzero one, and 11, 17 and 19 hold the side. Column 22 holds the flag, 20 and 21
    ''' the adjusted amount, and 28 and 29 the discount and discount percent.
    ''' </summary>
    Private Sub Fill_GridXML(ByVal madoArapRs As DataSet)
        Try
            ' Setting Rows back to 1 drops any earlier rows but keeps the header. A dataset with
            ' no tables leaves only that header.
            flxArap.Rows = 1
            If madoArapRs.Tables.Count > 0 Then
                ' IntRows is a form-level field, so its value is still there after the loop ends.
                For IntRows = 0 To madoArapRs.Tables(0).Rows.Count - 1
                    flxArap.Rows = flxArap.Rows + 1
                    flxArap.Row = flxArap.Rows - 1
                    flxArap.set_TextMatrix(flxArap.Row, 1, madoArapRs.Tables(0).Rows(IntRows).Item("doc_type"))
                    flxArap.set_TextMatrix(flxArap.Row, 8, (CDate((madoArapRs.Tables(0).Rows(IntRows).Item("doc_date")))))
                    ' The due_date column is optional. If it is absent, column 9 stays empty.
                    If Not IsNothing(madoArapRs.Tables(0).Columns("due_date")) Then
                        If IsDBNull(madoArapRs.Tables(0).Rows(IntRows).Item("due_date")) Then
                            flxArap.set_TextMatrix(flxArap.Row, 9, "")
                        Else
                            flxArap.set_TextMatrix(flxArap.Row, 9, (CDate((madoArapRs.Tables(0).Rows(IntRows).Item("due_date")))))
                        End If
                    End If
                    flxArap.set_TextMatrix(flxArap.Row, 7, (madoArapRs.Tables(0).Rows(IntRows).Item("USER_DOC_NO")))
                    ' Column 10 shows the debit if it is nonzero, otherwise the credit. For
                    ' example, DebitAmount 1500 with CreditAmount 0 gives "1,500.00" with
                    ' FormatNumber's grouping, and all three side columns get "Dr".
                    If Val((madoArapRs.Tables(0).Rows(IntRows).Item("DebitAmount"))) <> 0.0 Then
                        flxArap.set_TextMatrix(flxArap.Row, 10, IIf(madoArapRs.Tables(0).Rows(IntRows).Item("DebitAmount") = 0, "", FormatNumber(madoArapRs.Tables(0).Rows(IntRows).Item("DebitAmount"), 2)))
                    Else
                        flxArap.set_TextMatrix(flxArap.Row, 10, IIf(madoArapRs.Tables(0).Rows(IntRows).Item("CreditAmount") = 0, "", FormatNumber(madoArapRs.Tables(0).Rows(IntRows).Item("CreditAmount"), 2)))
                    End If

                    flxArap.set_TextMatrix(flxArap.Row, 12, IIf(madoArapRs.Tables(0).Rows(IntRows).Item("DebitAmount") = 0, "", FormatNumber(madoArapRs.Tables(0).Rows(IntRows).Item("DebitAmount"), 2)))
                    flxArap.set_TextMatrix(flxArap.Row, 13, IIf(madoArapRs.Tables(0).Rows(IntRows).Item("CreditAmount") = 0, "", FormatNumber(madoArapRs.Tables(0).Rows(IntRows).Item("CreditAmount"), 2)))
                    If Val((madoArapRs.Tables(0).Rows(IntRows).Item("DebitAmount"))) <> 0.0 Then
                        flxArap.set_TextMatrix(flxArap.Row, 17, "Dr")
                        flxArap.set_TextMatrix(flxArap.Row, 19, "Dr")
                        flxArap.set_TextMatrix(flxArap.Row, 11, "Dr")
                    Else
                        flxArap.set_TextMatrix(flxArap.Row, 17, "Cr")
                        flxArap.set_TextMatrix(flxArap.Row, 19, "Cr")
                        flxArap.set_TextMatrix(flxArap.Row, 11, "Cr")
                    End If
                    If Val((madoArapRs.Tables(0).Rows(IntRows).Item("DebitAmount"))) <> 0.0 Then
                        ' The flag is set only when at least one amount is nonzero; a row with
                        ' both amounts zero leaves column 22 empty.
                        flxArap.set_TextMatrix(flxArap.Row, 22, "Y")
                    ElseIf Val((madoArapRs.Tables(0).Rows(IntRows).Item("CreditAmount"))) <> 0.0 Then
                        flxArap.set_TextMatrix(flxArap.Row, 22, "Y")
                    End If
                    ' Debit rows take camount into column 20, and credit rows take damount into
                    ' column 21. Commas are stripped, so camount 1500 is stored as "1500.00".
                    If flxArap.get_TextMatrix(flxArap.Row, 17) = "Dr" Then
                        flxArap.set_TextMatrix(flxArap.Row, 20, Replace(IIf(madoArapRs.Tables(0).Rows(IntRows).Item("camount") = 0, "", FormatNumber(madoArapRs.Tables(0).Rows(IntRows).Item("camount"), 2)), ",", ""))
                    Else
                        flxArap.set_TextMatrix(flxArap.Row, 21, Replace(IIf(madoArapRs.Tables(0).Rows(IntRows).Item("damount") = 0, "", FormatNumber(madoArapRs.Tables(0).Rows(IntRows).Item("damount"), 2)), ",", ""))
                    End If
                    ' A null discount shows "0.00", but a stored zero shows an empty cell. The
                    ' discount percent below follows the same pattern.
                    If IsDBNull(madoArapRs.Tables(0).Rows(IntRows).Item("Discount")) Then
                        flxArap.set_TextMatrix(flxArap.Row, 28, "0.00")
                    Else
                        flxArap.set_TextMatrix(flxArap.Row, 28, Replace(IIf(madoArapRs.Tables(0).Rows(IntRows).Item("Discount") = 0, "", FormatNumber(madoArapRs.Tables(0).Rows(IntRows).Item("Discount"), 2)), ",", ""))
                    End If

                    If IsDBNull(madoArapRs.Tables(0).Rows(IntRows).Item("Discount_PER")) Then
                        flxArap.set_TextMatrix(flxArap.Row, 29, "0.00")
                    Else
                        flxArap.set_TextMatrix(flxArap.Row, 29, Replace(IIf(madoArapRs.Tables(0).Rows(IntRows).Item("Discount_PER") = 0, "", FormatNumber(madoArapRs.Tables(0).Rows(IntRows).Item("Discount_PER"), 2)), ",", ""))

                    End If
                Next
            End If
        Catch ex As Exception
            ' The exception is rethrown with the form type and failing method name appended.
            ' FrmArap_Load catches it and shows the message box.
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub

End Class
