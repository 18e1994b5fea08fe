Imports BusServices
Imports BusServices.ConstStatus
Imports BusServices.WsRetGoodAdv
Partial Public Class FrmRGA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the GSTTaxCreditDate day and month in the year after the invoice date: an invoice in
    ''' year Y gives that day in Y+1. The last three parameters are overwritten before use, so
    ''' whatever the caller passes in for them is ignored.
    ''' </summary>
    Private Function GetGSTReturnDate(ByVal dtInvoiceDate As DateTime, ByVal dtInvNextYear As DateTime, ByVal strInvNextYear As String, ByVal dtTaxCreditDate As DateTime) As DateTime
        Try
            dtInvNextYear = DateAdd(DateInterval.Year, 1, dtInvoiceDate)
            strInvNextYear = DatePart(DateInterval.Year, dtInvNextYear)
            dtTaxCreditDate = CDate(GSTTaxCreditDate & "/" & strInvNextYear)
            Return dtTaxCreditDate
        Catch ex As Exception
            ' Rethrows with only the message text plus this form's type name and the failing
            ' method name appended; the original exception is not attached as the inner exception.
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Applies to a row only when column 29 is "R000001". It checks days from the expiry date
    ''' (column 14) to the return date, then, if an invoice date (column 8) is present, days from
    ''' the invoice date, each against a value limit and a tax limit. It returns nothing; its effect
    ''' is the grid changes.
    ''' </summary>
    Private Function ValidateExpReturns()
        If Trim(fgDet.get_TextMatrix(IntRows, 29)) = "R000001" Then
            ' DateDiff with "d" counts whole days from the expiry date to DtpLRDate, so a return
            ' dated before expiry gives a negative count and never trips the limit. An empty or
            ' unparsable column 14 makes CDate throw.
            If DateDiff("d", CDate(Trim(fgDet.get_TextMatrix(IntRows, 14))), DtpLRDate.Value) > gintExpiryExpDateRgaLrDateDiffLimit Then
                ' Column 37 records whether this row had a limit applied: "N" when VAT is hidden
                ' for the company, "Y" when the values were zeroed.
                If UCase(gstrHideVatForCompany) = "TRUE" Then
                    fgDet.set_TextMatrix(IntRows, 37, "N")
                Else
                    fgDet.set_TextMatrix(IntRows, 37, "Y")
                    MsgBox("Sales RGA value will not be calculated against this Return " & vbNewLine & "as difference between Expiry Date and Return Date is more than " & gintExpiryExpDateRgaLrDateDiffLimit & " days.", MsgBoxStyle.Information, "Message")
                    fgDet.set_TextMatrix(IntRows, 25, 0)
                End If
            End If
            ' Independent of the value check above, so a row past both limits gets two messages
            ' and loses both its value and its tax columns (21 and 40 to 43).
            If DateDiff("d", CDate(Trim(fgDet.get_TextMatrix(IntRows, 14))), DtpLRDate.Value) > gintExpiryExpDateRgaLrDateDiffTaxLimit Then
                If UCase(gstrHideVatForCompany) = "TRUE" Then
                    fgDet.set_TextMatrix(IntRows, 37, "N")
                Else
                    fgDet.set_TextMatrix(IntRows, 37, "Y")
                    MsgBox("Sales Tax value will not be calculated against this Return " & vbNewLine & "as difference between Expiry Date and Return Date is more than " & gintExpiryExpDateRgaLrDateDiffTaxLimit & " days.", MsgBoxStyle.Information, "Message")
                    fgDet.set_TextMatrix(IntRows, 21, 0)
                    fgDet.set_TextMatrix(IntRows, 40, 0)
                    fgDet.set_TextMatrix(IntRows, 41, 0)
                    fgDet.set_TextMatrix(IntRows, 42, 0)
                    fgDet.set_TextMatrix(IntRows, 43, 0)
                End If
            End If


            ' The invoice-date checks are optional here, unlike the other Validate functions,
            ' where an empty column 8 makes CDate throw.
            If Trim(fgDet.get_TextMatrix(IntRows, 8)) <> "" Then
                ' The extra test on column 25 skips this check when the expiry-date check above
                ' already zeroed the value, so the user is not told twice for the same row.
                If DateDiff("d", CDate(Trim(fgDet.get_TextMatrix(IntRows, 8))), DtpLRDate.Value) > gintExpiryInvDateRgaLrDateDiffLimit And Trim(fgDet.get_TextMatrix(IntRows, 25)) <> 0 Then
                    If UCase(gstrHideVatForCompany) = "TRUE" Then
                        fgDet.set_TextMatrix(IntRows, 37, "N")
                    Else
                        fgDet.set_TextMatrix(IntRows, 37, "Y")
                        MsgBox("Sales RGA value will not be calculated against this Return " & vbNewLine & "as difference between Invoice Date and Return Date is more than " & gintExpiryInvDateRgaLrDateDiffLimit & " days.", MsgBoxStyle.Information, "Message")
                        fgDet.set_TextMatrix(IntRows, 25, 0)
                    End If
                End If
                ' Likewise skipped when the tax in column 21 is already zero from the expiry-date
                ' tax check.
                If DateDiff("d", CDate(Trim(fgDet.get_TextMatrix(IntRows, 8))), DtpLRDate.Value) > gintExpiryInvDateRgaLrDateDiffTaxLimit And Trim(fgDet.get_TextMatrix(IntRows, 21)) <> 0 Then
                    If UCase(gstrHideVatForCompany) = "TRUE" Then
                        fgDet.set_TextMatrix(IntRows, 37, "N")
                    Else
                        fgDet.set_TextMatrix(IntRows, 37, "Y")
                        MsgBox("Sales Tax value will not be calculated against this Return " & vbNewLine & "as difference between Invoice Date and Return Date is more than " & gintExpiryInvDateRgaLrDateDiffTaxLimit & " days.", MsgBoxStyle.Information, "Message")
                        fgDet.set_TextMatrix(IntRows, 21, 0)
                        fgDet.set_TextMatrix(IntRows, 40, 0)
                        fgDet.set_TextMatrix(IntRows, 41, 0)
                        fgDet.set_TextMatrix(IntRows, 42, 0)
                        fgDet.set_TextMatrix(IntRows, 43, 0)
                    End If
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Salable returns are judged only on days since the invoice date in column 8, which must hold
    ''' a parsable date or CDate throws.
    ''' </summary>
    Private Function ValidateSalableReturn()
        If DateDiff("d", CDate(Trim(fgDet.get_TextMatrix(IntRows, 8))), DtpLRDate.Value) > gintSalableInvDateRgaLrDateDiffLimit Then
            If UCase(gstrHideVatForCompany) = "TRUE" Then
                fgDet.set_TextMatrix(IntRows, 37, "N")
            Else
                fgDet.set_TextMatrix(IntRows, 37, "Y")
                MsgBox("Sales RGA Product value will not be calculated against this Return " & vbNewLine & "as difference between Invoice Date and Return Date is more than " & gintSalableInvDateRgaLrDateDiffLimit & " days.", MsgBoxStyle.Information, "Messagae")
                fgDet.set_TextMatrix(IntRows, 25, 0)
            End If
        End If
        ' Same tax columns as the other validators (21 and 40 to 43) are zeroed; the value check
        ' above and this one fire independently.
        If DateDiff("d", CDate(Trim(fgDet.get_TextMatrix(IntRows, 8))), DtpLRDate.Value) > gintSalableInvDateRgaLrDateDiffTaxLimit Then
            If UCase(gstrHideVatForCompany) = "TRUE" Then
                fgDet.set_TextMatrix(IntRows, 37, "N")
            Else
                fgDet.set_TextMatrix(IntRows, 37, "Y")
                MsgBox("Sales Tax will not be calculated against this Return " & vbNewLine & "as difference between Invoice Date and Return Date is more than " & gintSalableInvDateRgaLrDateDiffTaxLimit & " days.", MsgBoxStyle.Information, "Messagae")
                fgDet.set_TextMatrix(IntRows, 21, 0)
                fgDet.set_TextMatrix(IntRows, 40, 0)
                fgDet.set_TextMatrix(IntRows, 41, 0)
                fgDet.set_TextMatrix(IntRows, 42, 0)
                fgDet.set_TextMatrix(IntRows, 43, 0)
            End If
        End If
    End Function

    ''' <summary>
    ''' Only rows with "Y" in column 34 are checked; other rows pass through unchanged.
    ''' </summary>
    Private Function ValidateNearExpReturn()
        If Trim(fgDet.get_TextMatrix(IntRows, 34)) = "Y" Then
            If DateDiff("d", CDate(Trim(fgDet.get_TextMatrix(IntRows, 8))), DtpLRDate.Value) > gintNearExpiryInvDateRgaLrDateDiffLimit Then
                If UCase(gstrHideVatForCompany) = "TRUE" Then
                    fgDet.set_TextMatrix(IntRows, 37, "N")
                Else
                    fgDet.set_TextMatrix(IntRows, 37, "Y")
                    MsgBox("Sales RGA Product will not be calculated against this Return " & vbNewLine & " as difference between Invoice Date and Return Date is more than " & gintNearExpiryInvDateRgaLrDateDiffLimit & " days.", MsgBoxStyle.Information, "Message")
                    fgDet.set_TextMatrix(IntRows, 25, 0)
                End If
            End If
            If DateDiff("d", CDate(Trim(fgDet.get_TextMatrix(IntRows, 8))), DtpLRDate.Value) > gintNearExpiryInvDateRgaLrDateDiffTaxLimit Then
                If UCase(gstrHideVatForCompany) = "TRUE" Then
                    fgDet.set_TextMatrix(IntRows, 37, "N")
                Else
                    fgDet.set_TextMatrix(IntRows, 37, "Y")
                    MsgBox("Sales Tax will not be calculated against this Return " & vbNewLine & " as difference between Invoice Date and Return Date is more than " & gintNearExpiryInvDateRgaLrDateDiffTaxLimit & " days.", MsgBoxStyle.Information, "Message")
                    fgDet.set_TextMatrix(IntRows, 21, 0)
                    fgDet.set_TextMatrix(IntRows, 40, 0)
                    fgDet.set_TextMatrix(IntRows, 41, 0)
                    fgDet.set_TextMatrix(IntRows, 42, 0)
                    fgDet.set_TextMatrix(IntRows, 43, 0)
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Same invoice-date checks as ValidateSalableReturn with the near-near-expiry limits and no
    ''' row filter, so every row it is called for is tested.
    ''' </summary>
    Private Function ValidateNearNearExpReturn()

        If DateDiff("d", CDate(Trim(fgDet.get_TextMatrix(IntRows, 8))), DtpLRDate.Value) > gintNearNearExpiryInvDateRgaLrDateDiffLimit Then
            If UCase(gstrHideVatForCompany) = "TRUE" Then
                fgDet.set_TextMatrix(IntRows, 37, "N")
            Else
                fgDet.set_TextMatrix(IntRows, 37, "Y")
                MsgBox("Sales RGA Product Value will not be calculated against this Return " & vbNewLine & "as difference between Invoice Date and Return Date is more than " & gintNearNearExpiryInvDateRgaLrDateDiffLimit & " days.", MsgBoxStyle.Information, "Messagae")
                fgDet.set_TextMatrix(IntRows, 25, 0)
            End If
        End If

        If DateDiff("d", CDate(Trim(fgDet.get_TextMatrix(IntRows, 8))), DtpLRDate.Value) > gintNearNearExpiryInvDateRgaLrDateDiffTaxLimit Then
            If UCase(gstrHideVatForCompany) = "TRUE" Then
                fgDet.set_TextMatrix(IntRows, 37, "N")
            Else
                fgDet.set_TextMatrix(IntRows, 37, "Y")
                MsgBox("Sales Tax will not be calculated against this Return " & vbNewLine & "as difference between Invoice Date and Return Date is more than " & gintNearNearExpiryInvDateRgaLrDateDiffTaxLimit & " days.", MsgBoxStyle.Information, "Messagae")
                fgDet.set_TextMatrix(IntRows, 21, 0)
                fgDet.set_TextMatrix(IntRows, 40, 0)
                fgDet.set_TextMatrix(IntRows, 41, 0)
                fgDet.set_TextMatrix(IntRows, 42, 0)
                fgDet.set_TextMatrix(IntRows, 43, 0)
            End If
        End If
    End Function

    ''' <summary>
    ''' Same invoice-date checks with the damage limits and no row filter.
    ''' </summary>
    Private Function ValidateDamageReturn()

        If DateDiff("d", CDate(Trim(fgDet.get_TextMatrix(IntRows, 8))), DtpLRDate.Value) > gintDamageInvDateRgaLrDateDiffLimit Then
            If UCase(gstrHideVatForCompany) = "TRUE" Then
                fgDet.set_TextMatrix(IntRows, 37, "N")
            Else
                fgDet.set_TextMatrix(IntRows, 37, "Y")
                MsgBox("Sales RGA Product Value will not be calculated against this Return " & vbNewLine & "as difference between Invoice Date and Return Date is more than " & gintDamageInvDateRgaLrDateDiffLimit & " days.", MsgBoxStyle.Information, "Messagae")
                fgDet.set_TextMatrix(IntRows, 25, 0)
            End If
        End If

        If DateDiff("d", CDate(Trim(fgDet.get_TextMatrix(IntRows, 8))), DtpLRDate.Value) > gintDamageInvDateRgaLrDateDiffTaxLimit Then
            If UCase(gstrHideVatForCompany) = "TRUE" Then
                fgDet.set_TextMatrix(IntRows, 37, "N")
            Else
                fgDet.set_TextMatrix(IntRows, 37, "Y")
                MsgBox("Sales Tax will not be calculated against this Return " & vbNewLine & "as difference between Invoice Date and Return Date is more than " & gintDamageInvDateRgaLrDateDiffTaxLimit & " days.", MsgBoxStyle.Information, "Messagae")
                fgDet.set_TextMatrix(IntRows, 21, 0)
                fgDet.set_TextMatrix(IntRows, 40, 0)
                fgDet.set_TextMatrix(IntRows, 41, 0)
                fgDet.set_TextMatrix(IntRows, 42, 0)
                fgDet.set_TextMatrix(IntRows, 43, 0)
            End If
        End If
    End Function

    ''' <summary>
    ''' Save flow: guard checks, confirmation, recalculation, validation, grid-to-DataSet
    ''' conversion, then an insert or update chosen by _StrMode and blnRGARequest, followed by
    ''' clearing the ProductData folder and resetting the form.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click

        ' Skips the save when saving is not allowed or the button is disabled.
        If mblnCanSave = False Or CmdSave.Enabled = False Then
            Exit Sub
        End If
        ' Stops before any prompt when the system date format check fails.
        If Main.isSystemDateFormatDDMMYYYY(False) = False Then Exit Sub
        ' No discards the entry by clearing and cancelling; Cancel does nothing and keeps the
        ' entry for editing.
        Select Case MsgBox("Save ", MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel, "Message")

            Case MsgBoxResult.No
                ClearForm()
                CmdCancel_Click(sender, e)
            Case MsgBoxResult.Cancel
            Case MsgBoxResult.Yes
                Try
                    ' Values are recalculated before validation so the validators and the saved
                    ' DataSet see current totals.
                    Call CalcluateValue()
                    Call CalcluateDocValue()
                    If ValidateHeader() = False Then Exit Sub
                    If ValidateDetail() = False Then Exit Sub
                    If ValidateGrdData() = False Then Exit Sub

                    txtInformation.Text = "Saving The Information..."
                    Me.Cursor = Cursors.AppStarting


                    Dim CustCode As String
                    ' If no customer is selected, SelectedItem is Nothing and this line throws;
                    ' the Catch below reports it.
                    CustCode = (CmbCustCode.SelectedItem.col2)

                    Dim bsRgaHeader As New BusServices.bsRGA
                    Dim objRGA As New ObjRetGoodAdv
                    Dim ds As New DataSet
                    Dim fnaLogin As New fnaLoginInf
                    Dim RetNo As String
                    Dim InstRes, UpdtRes As String
                    Dim blnCreditNoteDirect As Boolean

                    ' GetGridDataSet fills ds, and AddGrdToDataSet returns the DataSet that is
                    ' actually saved, replacing the reference.
                    GetGridDataSet(ds)
                    ds = AddGrdToDataSet(ds)

                    objRGA = setBsProperties()
                    fnaLogin = setLoginProperties()

                    ' A nonzero row count counts as True; an empty first table stops the save with
                    ' a message.
                    If ds.Tables(0).Rows.Count Then
                    Else
                        MsgBox("Could Not Fill The Data From The Grid", MsgBoxStyle.Information, "Message")
                        txtInformation.Text = "Failed to Save Data..."
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If

                    If _StrMode = "ADD" Then

                        If blnRGARequest = True Then
                            InstRes = bsRgaHeader.InsertRGARequest(ds, objRGA, fnaLogin, RetNo, gstrCurrency, gstrExchangeRate, objScanDoc)
                            ' An empty RetNo after the insert produces no message and no number on
                            ' screen, yet the flow still clears the folder and resets the form.
                            If RetNo = "" Then
                            Else
                                txtRgaNo.Text = RetNo
                                ' The Tag keeps the insert result; the update calls pass
                                ' txtRgaNo.Tag as the record to update.
                                txtRgaNo.Tag = InstRes
                                MsgBox("RGA Request No " & RetNo & " Saved.", MsgBoxStyle.Information, "Message")
                                txtInformation.Text = "Data Saved Successfully..."
                            End If
                        Else
                            InstRes = bsRgaHeader.InsertRGA(ds, objRGA, fnaLogin, RetNo, gstrCurrency, gstrExchangeRate)

                            If RetNo = "" Then
                            Else
                                txtRgaNo.Text = RetNo
                                txtRgaNo.Tag = InstRes
                                MsgBox("RGA No " & RetNo & " Saved.", MsgBoxStyle.Information, "Message")
                                txtInformation.Text = "Data Saved Successfully..."
                            End If

                            ' The loop body runs at most once, so the flag is True exactly when
                            ' the grid has at least one data row (Rows greater than 1). With no
                            ' data rows the flag stays False and no credit note is raised.
                            If UCase(gblnRGACreditNoteDirect) = "TRUE" Then
                                For IntRows = 1 To fgDet.Rows - 1
                                    blnCreditNoteDirect = True
                                    Exit For
                                Next

                                If blnCreditNoteDirect Then
                                    ' Marks the entry as approved before the credit note is raised
                                    ' from it.
                                    lblApproval.Tag = "Y"
                                    cmdCreditNote_Click(sender, e, blnCreditNoteDirect)
                                End If
                            End If
                        End If

                    ElseIf _StrMode = "EDIT" Then
                        If blnRGARequest = True Then
                            UpdtRes = bsRgaHeader.UpdateRGARequest(ds, objRGA, fnaLogin, txtRgaNo.Tag, objScanDoc)
                            ' An empty result means success; any other text is shown as the error
                            ' and the form is still reset below.
                            If UpdtRes = "" Then
                                MsgBox("RGA Request No. " & txtRgaNo.Text & " Updated Successfully", MsgBoxStyle.Information, "Message")
                                txtInformation.Text = "Data Updated Successfully..."
                            Else
                                MsgBox(UpdtRes, MsgBoxStyle.Critical, "Message")
                                txtInformation.Text = "Failed to Save Data..."
                            End If
                        Else
                            UpdtRes = bsRgaHeader.UpdateRGA(ds, objRGA, fnaLogin, txtRgaNo.Tag)
                            If UpdtRes = "" Then
                                MsgBox("RGA No. " & txtRgaNo.Text & " Updated Successfully", MsgBoxStyle.Information, "Message")
                                txtInformation.Text = "Data Updated Successfully..."
                            Else
                                MsgBox(UpdtRes, MsgBoxStyle.Critical, "Message")
                                txtInformation.Text = "Failed to Save Data..."
                            End If
                        End If
                    End If

                    ' Releasing these references does not undo the save; the business calls have
                    ' already run.
                    bsRgaHeader = Nothing

                    objRGA = Nothing
                    ds = Nothing
                    fnaLogin = Nothing
                    'Delete Files Created While Constructing Xml Files
                    Dim dir As String
                    ' The ProductData folder under gstrFilePath_IbisParameter is deleted with its
                    ' contents and recreated empty after every save attempt that reaches here,
                    ' including failed updates.
                    dir = gstrFilePath_IbisParameter & "ProductData"
                    If IO.Directory.Exists(dir) Then IO.Directory.Delete(dir, True)
                    IO.Directory.CreateDirectory(dir)
                    ' Resets the form after saving, so the entered lines are no longer on screen.
                    CmdCancel_Click(sender, e)
                    Me.Cursor = Cursors.Default
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
                    txtInformation.Text = "ERROR_save : Data Not Updated, " & ex.Message
                    Me.Cursor = Cursors.Default
                End Try
        End Select
    End Sub

End Class
