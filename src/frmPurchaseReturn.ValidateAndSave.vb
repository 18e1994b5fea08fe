Imports BusServices.clsUIControlsEnabling

Partial Public Class FrmPurchaseReturn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when every check passes. Each failing check shows a message, often focuses
    ''' the control or moves the grid row, and exits with False. The checks run in a fixed order, so
    ''' only the first problem found is reported.
    ''' </summary>
    Private Function Validate() As Boolean
        ' Any runtime error, such as CDate failing on malformed expiry text, jumps to L1, shows
        ' the error and leaves the result False.
        On Error GoTo L1
        Dim r As Integer
        Dim c As Integer
        Dim bsPurchaseReturn As New BusServices.bsPurchaseReturn
        Dim dsStock As DataSet
        Dim dblStockQty As Double
        Dim dblReturnQty As Double
        Dim strProductID As String
        Dim strBatchNo As String
        Dim stritemDesc As String
        Validate = False

        ' Header checks run first: document number, return date when its picker is enabled,
        ' supplier, LR number and LR date. Each failure puts focus on the control at fault.
        If Trim(txtDocNo.Text) = "" Then
            MsgBox("Purchase Return Number is missing.", MsgBoxStyle.Information, "Message")
            txtDocNo.Focus()
            Exit Function
        End If

        If DtpPurReturnDate.Enabled = True Then
            If Trim(DtpPurReturnDate.Text = "") Then
                MsgBox("Enter Purchase Return Date.", MsgBoxStyle.Information, "Message")
                DtpPurReturnDate.Focus()
                Exit Function
            ElseIf Trim(DtpPurReturnDate.Text) <> "" Then
                If IsDate(DtpPurReturnDate.Text) = False Then
                    MsgBox("Enter Valid Purchase Return Date.", MsgBoxStyle.Information, "Message")
                    DtpPurReturnDate.Focus()
                    Exit Function
                End If
            End If
        End If

        If CmbCustName.Text = "" Then
            MsgBox("Supplier Name is missing.", MsgBoxStyle.Information, "Message")
            CmbCustName.Focus()
            Exit Function
        End If

        If Trim(txtLRNo.Text) = "" Then
            MsgBox("Enter Supplier's LR No. .", MsgBoxStyle.Information, "Message")
            txtLRNo.Focus()
            Exit Function
        End If
        If Trim(DtpLRDate.Text = "") Then
            MsgBox("Enter LR Date.", MsgBoxStyle.Information, "Message")
            DtpLRDate.Focus()
            Exit Function
        ElseIf Trim(DtpLRDate.Text) <> "" Then
            If IsDate(DtpLRDate.Text) = False Then
                MsgBox("Enter Valid LR Date.", MsgBoxStyle.Information, "Message")
                DtpLRDate.Focus()
                Exit Function
            End If
        End If
        Dim IntReturnItemCnt As Integer
        IntReturnItemCnt = 0
        ' Rows equal to 1 means only the header row exists, so there is nothing to return.
        If FgDet.Rows = 1 Then
            MsgBox("Please Fill The GRN Details ", MsgBoxStyle.Information, "Message")
            Exit Function
        End If
        ' Counts rows that carry a reason and a non-zero return quantity. A negative quantity in
        ' such a row stops validation and reports that row number.
        For r = 1 To FgDet.Rows - 1
            If Not Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.RESIDUALSTOCK)) = "" And Not (FgDet.TextMatrix(r, ModGlobal.EnumGrn.RETURNQTY) = 0) Then
                If Val(Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.RETURNQTY))) > 0 Then
                    IntReturnItemCnt = IntReturnItemCnt + 1
                Else
                    MsgBox(" Enter valid Return Qty. in the Row: " & r, MsgBoxStyle.Information, "Message")
                    Exit Function
                End If
            End If
        Next
        If Val(IntReturnItemCnt) = 0 Then
            MsgBox(" Enter the Reason for Purchase Return", MsgBoxStyle.Information, "Message")
            Exit Function
        End If
        ' No row with a positive return quantity may return more than was accepted, so accepted 10
        ' with return 12 fails. Rows marked GRN in the SUPPLIER column must also have a positive
        ' per-row return value.
        For r = 1 To FgDet.Rows - 1
            If Val(Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.RETURNQTY))) > 0 Then
                If Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.SUPPLIER)) = "GRN" Then
                    If Val(FgDet.TextMatrix(r, ModGlobal.EnumGrn.ACCEPTEDQTY)) < Val(FgDet.TextMatrix(r, ModGlobal.EnumGrn.RETURNQTY)) Then
                        MsgBox("Purchase Return Qty cannot be more than GRN qty for " & vbCrLf & "Product:  " & Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.COLPRODUCTDESCR)) & vbCrLf & "BatchNo : " & Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.COLBATCHNO)), MsgBoxStyle.Information, "Message")
                        Exit Function
                    End If

                    If Val(FgDet.TextMatrix(r, ModGlobal.EnumGrn.PURRETVALUE)) <= 0 Then
                        MsgBox("Purchase Return Value cannot be 0  " & vbCrLf & Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.COLPRODUCTDESCR)) & " BatchNo : " & Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.COLBATCHNO)), MsgBoxStyle.Information, "Message")
                        Exit Function
                    End If
                Else
                    If Val(FgDet.TextMatrix(r, ModGlobal.EnumGrn.ACCEPTEDQTY)) < Val(FgDet.TextMatrix(r, ModGlobal.EnumGrn.RETURNQTY)) Then
                        MsgBox("Purchase Return Qty cannot be more than GRN qty for " & vbCrLf & "Product:  " & Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.COLPRODUCTDESCR)) & vbCrLf & "BatchNo : " & Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.COLBATCHNO)), MsgBoxStyle.Information, "Message")
                        Exit Function
                    End If
                End If
            End If
        Next
        ' The total is rounded before the test, so a total of 0.4 counts as zero while 0.6 passes.
        If Math.Round(Val(Trim(txtPurchaseReturnValue.Text))) = 0 Then
            MsgBox("Purchase Return value should not be zero", MsgBoxStyle.Information, "Message")
            Exit Function
        End If

        ' Compares every pair of rows that carry a reason. Any two different codes stop validation
        ' and move the grid to the conflicting row c, so one return holds exactly one reason.
        If FgDet.Rows > 1 Then
            For r = 1 To FgDet.Rows - 1
                If Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.RESIDUALSTOCK)) <> "" Then
                    For c = 1 To FgDet.Rows - 1
                        If Trim(FgDet.TextMatrix(c, ModGlobal.EnumGrn.RESIDUALSTOCK)) <> "" Then
                            If r <> c Then
                                If Trim(FgDet.TextMatrix(c, ModGlobal.EnumGrn.RESIDUALSTOCK)) <> Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.RESIDUALSTOCK)) Then
                                    MsgBox(" Multiple Reasons Not Allowed in a single Purchase Return.", MsgBoxStyle.Information, "Message")
                                    FgDet.Row = c
                                    Exit Function
                                End If
                            End If
                        End If
                    Next
                End If
            Next
        End If
        For r = 1 To FgDet.Rows - 1
            If FgDet.TextMatrix(r, ModGlobal.EnumGrn.RESIDUALSTOCK) <> "" Then
                If FgDet.TextMatrix(r, ModGlobal.EnumGrn.RESIDUALSTOCK) = "R000001" Then
                    If FgDet.TextMatrix(r, ModGlobal.EnumGrn.BATCHEXPIRYDATE) <> "" Then
                        If DtpPurReturnDate.Text <> "" Then
                            If CDate("01/" & Mid(FgDet.TextMatrix(r, ModGlobal.EnumGrn.BATCHEXPIRYDATE), 4, 8)) > DtpPurReturnDate.Value Then
                                MsgBox("Can't Return this Product: " & Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.COLPRODUCTDESCR)) & vbCrLf & "BatchNo : " & Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.COLBATCHNO)) & " As Expired", MsgBoxStyle.Information, "Message")
                                FgDet.Row = r
                                Exit Function
                            End If
                        End If
                    End If
                End If
            End If
            If FgDet.TextMatrix(r, ModGlobal.EnumGrn.RESIDUALSTOCK) <> "" Then
                ' Near-expiry reason, applied only when Batch_ExpiryDays is positive. An expiry on
                ' or before the return date is rejected outright. Otherwise the number of
                ' calendar-month boundaries from the return date to the expiry is compared with
                ' Batch_ExpiryDays: a gap of five months against a value of 3 is rejected, while a
                ' gap of 2 passes.
                If FgDet.TextMatrix(r, ModGlobal.EnumGrn.RESIDUALSTOCK) = "R000002" Then
                    If FgDet.TextMatrix(r, ModGlobal.EnumGrn.BATCHEXPIRYDATE) <> "" Then
                        If DtpPurReturnDate.Text <> "" Then
                            If Trim(DtpPurReturnDate.Text) <> "" Then
                                If Val(FgDet.TextMatrix(r, ModGlobal.EnumGrn.Batch_ExpiryDays)) > 0 Then
                                    If CDate(FgDet.TextMatrix(r, ModGlobal.EnumGrn.BATCHEXPIRYDATE)) > DtpPurReturnDate.Value Then
                                        If DateDiff("m", DtpPurReturnDate.Value, Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.BATCHEXPIRYDATE))) > Val(FgDet.TextMatrix(r, ModGlobal.EnumGrn.Batch_ExpiryDays)) Then
                                            MsgBox("Can't Return this Product: " & Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.COLPRODUCTDESCR)) & vbCrLf & "BatchNo : " & Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.COLBATCHNO)) & " As Near Expiry", MsgBoxStyle.Information, "Message")
                                            FgDet.Row = r
                                            Exit Function
                                        End If
                                    Else
                                        MsgBox("Can't Return this Product: " & Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.COLPRODUCTDESCR)) & vbCrLf & "BatchNo : " & Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.COLBATCHNO)) & " As Near Expiry", MsgBoxStyle.Information, "Message")
                                        FgDet.Row = r
                                        Exit Function
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next
        ' For reasons R000003, R000004 and R000005, the expiry text is cut to its month and year
        ' (characters 4 to 11 of a dd/MM/yyyy value) and prefixed with 01, giving the first day of
        ' the expiry month. A return date on or after that day is rejected, so a batch counts as
        ' expired from the start of its expiry month.
        For r = 1 To FgDet.Rows - 1
            If FgDet.TextMatrix(r, ModGlobal.EnumGrn.RESIDUALSTOCK) <> "" Then
                If FgDet.TextMatrix(r, ModGlobal.EnumGrn.RESIDUALSTOCK) = "R000003" Then
                    If FgDet.TextMatrix(r, ModGlobal.EnumGrn.BATCHEXPIRYDATE) <> "" Then
                        If DtpPurReturnDate.Text <> "" Then
                            If Not (DtpPurReturnDate.Value < CDate("01/" & Mid(FgDet.TextMatrix(r, ModGlobal.EnumGrn.BATCHEXPIRYDATE), 4, 8))) Then
                                MsgBox(" The Batch in the Row: " & r & " is Expired hence can't be returned as Saleable.", MsgBoxStyle.Information, "Message")
                                FgDet.Row = r
                                Exit Function
                            End If
                        End If
                    End If
                Else
                    If FgDet.TextMatrix(r, ModGlobal.EnumGrn.RESIDUALSTOCK) = "R000004" Then
                        If FgDet.TextMatrix(r, ModGlobal.EnumGrn.BATCHEXPIRYDATE) <> "" Then
                            If DtpPurReturnDate.Text <> "" Then
                                If Not (DtpPurReturnDate.Value < CDate("01/" & Mid(FgDet.TextMatrix(r, ModGlobal.EnumGrn.BATCHEXPIRYDATE), 4, 8))) Then
                                    MsgBox(" The Batch in the Row: " & r & " is Expired hence can't be returned as ShortSupply.", MsgBoxStyle.Information, "Message")
                                    FgDet.Row = r
                                    Exit Function
                                End If
                            End If
                        End If
                    Else
                        If FgDet.TextMatrix(r, ModGlobal.EnumGrn.RESIDUALSTOCK) = "R000005" Then
                            If FgDet.TextMatrix(r, ModGlobal.EnumGrn.BATCHEXPIRYDATE) <> "" Then
                                If DtpPurReturnDate.Text <> "" Then
                                    If Not (DtpPurReturnDate.Value < CDate("01/" & Mid(FgDet.TextMatrix(r, ModGlobal.EnumGrn.BATCHEXPIRYDATE), 4, 8))) Then
                                        MsgBox(" The Batch in the Row: " & r & " is Expired hence can't be returned as Damages (Returns).", MsgBoxStyle.Information, "Message")
                                        FgDet.Row = r
                                        Exit Function
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next
        For r = 1 To FgDet.Rows - 1
            If FgDet.TextMatrix(r, ModGlobal.EnumGrn.RESIDUALSTOCK) <> "" Then
                If FgDet.TextMatrix(r, ModGlobal.EnumGrn.RESIDUALSTOCK) = "R000001" Then
                    If FgDet.TextMatrix(r, ModGlobal.EnumGrn.BATCHEXPIRYDATE) <> "" Then
                        If DtpPurReturnDate.Text <> "" Then
                        End If
                    End If
                End If
            End If
        Next
        stritemDesc = ""
        For r = 1 To FgDet.Rows - 1
            If Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.SUPPLIER)) <> "GRN" Then
                If Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.ACCEPTEDQTY)) <> "" Then
                    If Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.RESIDUALSTOCK)) = "R000005" Then
                        If Not Val(Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.ACCEPTEDQTY))) = 0 Then
                            stritemDesc = "'" & FgDet.TextMatrix(r, ModGlobal.EnumGrn.COLITEMDESCR) & "'," & stritemDesc
                        End If
                    End If
                End If
            End If
        Next

        ' Rows that share a product ID and both carry a reason must agree on IGST percentage,
        ' surcharge and tax on turnover. Values are compared as numbers, so 5 and 5.00 count as
        ' equal.
        If FgDet.Rows > 1 Then
            For r = 1 To FgDet.Rows - 1
                If Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.RESIDUALSTOCK)) <> "" Then
                    For c = 1 To FgDet.Rows - 1
                        If Trim(FgDet.TextMatrix(c, ModGlobal.EnumGrn.RESIDUALSTOCK)) <> "" Then
                            If r <> c Then
                                If Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.COLPRODUCTID)) = Trim(FgDet.TextMatrix(c, ModGlobal.EnumGrn.COLPRODUCTID)) = True Then
                                    If Val(Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.IGSTPERC))) <> Val(Trim(FgDet.TextMatrix(c, ModGlobal.EnumGrn.IGSTPERC))) Then
                                        MsgBox("Tax Value cann't be Diff. For the Same Product : " & Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.COLPRODUCTDESCR)), MsgBoxStyle.Information, "Message")
                                        Exit Function
                                    End If
                                    If Val(Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.COLSURCHARGE))) <> Val(Trim(FgDet.TextMatrix(c, ModGlobal.EnumGrn.COLSURCHARGE))) Then
                                        MsgBox("SurCharge cann't be Diff. For the Same Product : " & Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.COLPRODUCTDESCR)), MsgBoxStyle.Information, "Message")
                                        Exit Function
                                    End If
                                    If Val(Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.COLTAXONTURNOVER))) <> Val(Trim(FgDet.TextMatrix(c, ModGlobal.EnumGrn.COLTAXONTURNOVER))) Then
                                        MsgBox("Tax On Turnover cann't be Diff. For the Same Product : " & Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.COLPRODUCTDESCR)), MsgBoxStyle.Information, "Message")
                                        Exit Function
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            Next
        End If
        dsStock = New DataSet

        strProductID = "'"
        strBatchNo = "'"
        For r = 1 To FgDet.Rows - 1
            strProductID = strProductID & ",'" & FgDet.TextMatrix(r, ModGlobal.EnumGrn.COLPRODUCTID) & "'"
            strBatchNo = strBatchNo & ",'" & FgDet.TextMatrix(r, ModGlobal.EnumGrn.COLBATCHNO) & "'"
        Next

        strProductID = Mid(strProductID, 1, Len(strProductID) - 1)
        strBatchNo = Mid(strBatchNo, 1, Len(strBatchNo) - 1)

        dblReturnQty = 0.0
        If FgDet.Rows > 1 Then
            ' One stock query covers all the grid's products and batches. Each row is then matched
            ' locally through a DataView row filter instead of a query per row.
            dsStock = bsPurchaseReturn.GetStockstatus(strProductID, ModGlobal.gStrLocCode, ModGlobal.gStrCompCode, ModGlobal.gStrLOBCode, strBatchNo)
            For r = 1 To FgDet.Rows - 1
                If Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.RESIDUALSTOCK)) <> "" Then
                    ' Adds the return quantity of this row to that of every other row with the
                    ' same product and batch, so split lines are checked against stock together.
                    ' Rows of 3 and 4 against a stock of 5 give 7 and fail.
                    dblReturnQty = Val(Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.RETURNQTY)))
                    For c = 1 To FgDet.Rows - 1
                        If Not r = c Then
                            If Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.COLPRODUCTID)) = Trim(FgDet.TextMatrix(c, ModGlobal.EnumGrn.COLPRODUCTID)) And Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.COLBATCHNO)) = Trim(FgDet.TextMatrix(c, ModGlobal.EnumGrn.COLBATCHNO)) = True Then
                                dblReturnQty = dblReturnQty + Val(Trim(FgDet.TextMatrix(c, ModGlobal.EnumGrn.RETURNQTY)))
                            End If
                        End If
                    Next
                    ' When the filter finds no stock row, the available stock stays 0, so any
                    ' positive return for that batch fails.
                    dblStockQty = 0
                    dsStock.Tables(0).DefaultView.RowFilter = "PROD_ID='" & FgDet.TextMatrix(r, ModGlobal.EnumGrn.COLPRODUCTID) & "' AND BATCH_ID='" & FgDet.TextMatrix(r, ModGlobal.EnumGrn.COLBATCHNO) & "'"
                    If dsStock.Tables(0).DefaultView.Count > 0 Then
                        dblStockQty = dsStock.Tables(0).DefaultView(0)("Stock")
                    End If
                    If dblReturnQty > dblStockQty Then
                        MsgBox("Entered Return Quantity is Greater Than Available Purchase Order Stock for Product: " & Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.COLPRODUCTDESCR)) & " - BatchNo : " & Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.COLBATCHNO)) & vbCrLf & "Current Available Stock : " & dblStockQty, MsgBoxStyle.Information, "Message")
                        FgDet.Row = r
                        Exit Function
                    End If
                End If
            Next
        End If
' Removes rows with no positive return quantity and blank pay terms. RemoveItem shifts the later
' rows up, so the scan restarts from row 1 after every removal rather than going on with an index
' that now points one row too far.
Check_Loop:
        For r = 1 To FgDet.Rows - 1
            If Val(FgDet.TextMatrix(r, ModGlobal.EnumGrn.RETURNQTY)) <= 0 And (Trim(FgDet.TextMatrix(r, ModGlobal.EnumGrn.COLPAYTERMS)) = "") Then
                FgDet.RemoveItem(r)
                GoTo Check_Loop
            End If
        Next
        Validate = True
        Exit Function
' Error exit for the On Error handler. The message title includes the form's type name and the
' method, so it shows where the error came from.
L1:
10:
        MsgBox(Err.Description, MsgBoxStyle.Information, TypeName(Me) & "Validate()")

    End Function

    ''' <summary>
    ''' Runs the whole save path in order: transaction-date check, Validate, building the data for
    ''' billing, then the modal billing form.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim objOrderEntry As New BusServices.bsOrderEntry
        Dim dtmGetDate As Date
        Dim objBsPurchaseReturn As New BusServices.bsPurchaseReturn
        Dim objUtilities As New Utilities.Utilities
        Dim fnaLoginInfoPurReturn As New BusServices.WsPurchaseReturn.fnaLoginInfoPurReturn
        Dim ObjPurchaseReturn As New BusServices.WsPurchaseReturn.ObjPurchaseReturn
        Dim strDocNo As String = ""
        Dim WsPurchaseReturn As New BusServices.WsPurchaseReturn.WsPurchaseReturn

        Try
            ' A non-empty result is the error text for an unusable transaction date. It is shown
            ' together with dtmGetDate, which the call fills in, and nothing further runs.
            strDocNo = objOrderEntry.ValidateTransactDate(ModGlobal.gStrCompCode, ModGlobal.gStrLocCode, ModGlobal.gStrLoginDate, dtmGetDate, ModGlobal.gStrLOBCode)
            If strDocNo <> "" Then
                MsgBox(strDocNo & " " & objUtilities.DateInUIFormat(dtmGetDate), MsgBoxStyle.Information, "Error Message")
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Exit Sub
            Else
                ' Validate may delete grid rows, so it must run before the grid is read into
                ' dsDocData.
                If Not Validate() Then
                    Exit Sub
                End If
                Dim objPurRetBill As New FrmBilling()
                Dim dsDocData As New DataSet
                ' The business properties, grid rows and header data are gathered after validation
                ' and before the entry controls are hidden.
                ObjPurchaseReturn = setBsProperties()
                GetGridDataSet(dsDocData)
                dsDocData = AddGrdToDataSet(dsDocData)
                Set_ControlVisible(False)

                ' Billing settings are placed in shared ModGlobal fields before the billing form
                ' opens. The bill base is L when the selected supplier's col4 matches the location
                ' state and O otherwise, and the account comes from col3 of the same supplier.
                ModGlobal.gstrBillingElementsFor = "PurchaseReturn"
                ModGlobal.pstrDocID = ""
                ModGlobal.pstrBillBase = IIf(CmbCustName.SelectedItem.col4 = ModGlobal.gStrLocState, "L", "O")
                ModGlobal.pstrDocNo = ""
                ModGlobal.pstrDocType = "ININ"
                ModGlobal.pstrACC = CmbCustName.SelectedItem.col3
                ModGlobal.pstrDocDesc = "Doc No."

                ' The billing form receives the assembled DataSet and the purchase-request flag.
                ' It then runs modally, so the code below waits until it closes.
                objPurRetBill.dsDocData = New DataSet()
                objPurRetBill.dsDocData = dsDocData
                objPurRetBill.gblnPurchaseRequest = Me.gblnPurchaseRequest
                objPurRetBill.ShowDialog()
                ' Only a completed billing resets the form through CmdCancel_Click and clears
                ' _StrMode. Otherwise the entered return stays in place.
                If objPurRetBill.blnCalculated Then
                    CmdCancel_Click(sender, e)
                    _StrMode = ""
                End If
            End If
        Catch ex As Exception
            Set_ControlVisible(True)
            MsgBox(ex.Message, MsgBoxStyle.Information, TypeName(Me) & "CmdSave_Click()")
        End Try

    End Sub
End Class
