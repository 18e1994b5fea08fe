Partial Public Class FrmPurchase
    Inherits System.Windows.Forms.Form

#Region " Form Level Constants/ Variables"


#End Region

#Region "Method For Checking/Creating Batch"
    ''' <summary>
    ''' Looks up the batch typed for the product selected in cmbProduct and fills the current grdGrn
    ''' row: its rates, product details, line of business and dates. If the lookup reports that the
    ''' batch is missing, it can open the batch creation dialog. All writes go to grdGrn.Row, so the
    ''' caller must position the grid on the receipt line before calling.
    ''' </summary>
    Sub FillRate(ByVal strBatchId As String)
        Dim blnExists As Boolean
        Dim blnHaveExpDate As Boolean
        Dim objPurchase As New BusServices.bsPurchaseGrn
        Dim dsTemp As New DataSet
        Dim intGrnRow As Integer
        Dim objMiscelleanous As New BusServices.bsMiscelleanous
        Dim strMessage As String = ""
        Dim strLob As String
        Dim dblTax As Double
        Dim dtExpDate As Date
        Dim dtMngDate As Date
        Dim objBatchCreation As FrmNewBatchEntry
        Dim dblRate As Double

        Try

            ' Saved before any step can move the grid, so the date pickers are placed over the row
            ' that started the lookup.
            intGrnRow = grdGrn.Row
            blnExists = False
            ' The code reads dsTemp, blnExists, blnHaveExpDate and strMessage after this call, so
            ' it relies on the call filling them. A True result means the batch was found; a False
            ' result leads to the creation prompt or the missing-format message.
            If objPurchase.Check_Batch(gStrCompCode, Mid(cmbProduct.SelectedItem.col4, 1), gStrLocCode, Mid(cmbProduct.SelectedItem.col3, 1), gStrLoginDate, dsTemp, "%", Trim(strBatchId), "%", "%", blnExists, "#1/1/1899#", "#1/1/1899#", blnHaveExpDate, strMessage) Then
                ' Even after a successful lookup, a message stops the method before any grid cell
                ' is touched.
                If strMessage <> "" Then
                    MsgBox(strMessage)
                    Exit Sub
                End If
                ' Only the first BatchRate row of the location's state (or ALL, or of any state
                ' when none matches) supplies the rates. With no rows, the line keeps its old
                ' values and the user is told that no rate is defined.
                If dsTemp.Tables("BatchRate").Rows.Count > 0 Then
                    dsTemp.Tables("BatchRate").DefaultView.RowFilter = " STATE_ID ='" & gStrLocState & "' OR STATE_ID='ALL'"
                    If dsTemp.Tables("BatchRate").DefaultView.Count = 0 Then dsTemp.Tables("BatchRate").DefaultView.RowFilter = ""
                    With grdGrn
                        '--- ** Add a column Sent_Flag in the grid,
                        '---   to keep track of the parameters sent to Stored Procuedure CheckBatchForPurchase
                        '--- ** This column is never visible to the users and hence has no bearing in the layout of the grid


                        .set_TextMatrix(.Row, 37, 1)
                        ' MRP alone goes through Val, so a non-numeric value becomes 0. The other
                        ' rates are written exactly as returned.
                        .set_TextMatrix(.Row, 19, Val(dsTemp.Tables("BatchRate").DefaultView(0).Item("MRP")))
                        .set_TextMatrix(.Row, 18, dsTemp.Tables("BatchRate").DefaultView(0).Item("NRP"))
                        .set_TextMatrix(.Row, 21, dsTemp.Tables("BatchRate").DefaultView(0).Item("TRF"))
                        .set_TextMatrix(.Row, 23, dsTemp.Tables("BatchRate").DefaultView(0).Item("RATE1"))
                        .set_TextMatrix(.Row, 24, dsTemp.Tables("BatchRate").DefaultView(0).Item("RATE2"))
                        .set_TextMatrix(.Row, 25, dsTemp.Tables("BatchRate").DefaultView(0).Item("RATE3"))
                        .set_TextMatrix(.Row, 26, dsTemp.Tables("BatchRate").DefaultView(0).Item("RATE4"))
                        .set_TextMatrix(.Row, 27, dsTemp.Tables("BatchRate").DefaultView(0).Item("RATE5"))
                        .set_TextMatrix(.Row, 28, dsTemp.Tables("BatchRate").DefaultView(0).Item("RATE6"))
                        .set_TextMatrix(.Row, 29, dsTemp.Tables("BatchRate").DefaultView(0).Item("RATE7"))
                        .set_TextMatrix(.Row, 30, dsTemp.Tables("BatchRate").DefaultView(0).Item("RATE8"))
                        .set_TextMatrix(.Row, 31, dsTemp.Tables("BatchRate").DefaultView(0).Item("RATE9"))

                        ' The product's SCHEDULED value comes from the combo's source row at
                        ' SelectedIndex. As in the creation path, only the rows filtered by state
                        ' are passed.
                        dblRate = ReturnRate(dsTemp.Tables("BatchRate").DefaultView.ToTable, cmbProduct.SourceDataTable.Rows(cmbProduct.SelectedIndex).Item("SCHEDULED"))
                        ' Order of precedence: a typed rate first, then a non-zero computed rate.
                        ' If neither applies, column 22 keeps whatever it held before.
                        If txtRate.Text <> "" Then
                            grdGrn.set_TextMatrix(grdGrn.Row, 22, txtRate.Text)
                        ElseIf dblRate <> 0 Then
                            grdGrn.set_TextMatrix(grdGrn.Row, 22, dblRate)
                        End If


                        ' Columns 6, 7 and 8 take col3, col2 and col1 of the product. The creation
                        ' path later reads the product id, code and name back from these cells.
                        grdGrn.set_TextMatrix(grdGrn.Row, 6, Mid(cmbProduct.SelectedItem.col3, 1))
                        grdGrn.set_TextMatrix(grdGrn.Row, 7, Mid(cmbProduct.SelectedItem.col2, 1))
                        grdGrn.set_TextMatrix(grdGrn.Row, 8, Mid(cmbProduct.SelectedItem.col1, 1))
                        ' Line of business is looked up by company and the product's col4 value,
                        ' the same value passed to Check_Batch and stored in column 40.
                        strLob = objMiscelleanous.GetLob(gStrCompCode, Mid(cmbProduct.SelectedItem.col4, 1))

                        grdGrn.set_TextMatrix(grdGrn.Row, 9, strLob)
                        ' The batch number is copied into column 10 only when column 32 of this
                        ' row is "Y".
                        If grdGrn.get_TextMatrix(grdGrn.Row, 32) = "Y" Then
                            grdGrn.set_TextMatrix(grdGrn.Row, 10, txtBatchId.Text)
                        End If

                        grdGrn.set_TextMatrix(grdGrn.Row, 40, Mid(cmbProduct.SelectedItem.col4, 1))
                        grdGrn.set_TextMatrix(grdGrn.Row, 37, 1)
                        ' When the batch already carries dates, they come from the Batch table and
                        ' the pickers stay hidden. Otherwise the user is asked to enter them.
                        If blnHaveExpDate = True Then
                            If dsTemp.Tables("Batch").Rows.Count > 0 Then
                                dtpExpDate.Visible = False
                                dtpMfgDate.Visible = False
                                '---  Code For Setting the Date to the grid if exists in the batch table
                                If Not IsDBNull(dsTemp.Tables("Batch").Rows(0).Item("MFG_DATE")) Then
                                    dtMngDate = CDate(dsTemp.Tables("Batch").Rows(0).Item("MFG_DATE"))
                                    dtExpDate = CDate(dsTemp.Tables("Batch").Rows(0).Item("EXP_DATE"))

                                    '-- storing manufacture and expiry dates in the flexgrid irrespective of batch_com_flag in batch_format

                                    grdGrn.set_TextMatrix(grdGrn.Row, 11, dtMngDate.Month & "/" & dtMngDate.Year)
                                    ' Month and year are joined by a slash without zero padding,
                                    ' so a single-digit month is written as one digit.
                                    grdGrn.set_TextMatrix(grdGrn.Row, 12, dtExpDate.Month & "/" & dtExpDate.Year)
                                    ' "N" marks dates taken from the batch record; the entry
                                    ' branch below sets "Y" when the user must supply them.
                                    grdGrn.set_TextMatrix(grdGrn.Row, 42, "N")


                                End If ' End Of Not IsDBNull(
                            End If ' dsTemp.Tables("Batch").Rows.Count>0
                        Else
                            '-- storing manufacture and expiry dates in the flexgrid irrespective of batch_com_flag in batch_format

                            If blnIsInEnterCell = True Then
                                ' The pickers start unchecked, so no date counts as entered until
                                ' the user picks one. Focus goes to the manufacture date first.
                                dtpExpDate.Visible = True
                                dtpMfgDate.Visible = True
                                dtpMfgDate.Checked = False
                                dtpExpDate.Checked = False
                                grdGrn.set_TextMatrix(grdGrn.Row, 42, "Y")
                                ' The pickers are placed over the expiry and manufacture cells of
                                ' the saved row intGrnRow, not over wherever the grid may have
                                ' moved.
                                SetControl(dtpExpDate, intGrnRow, 12, grdGrn)
                                SetControl(dtpMfgDate, intGrnRow, 11, grdGrn)
                                dtpMfgDate.Focus()
                                blnIsInEnterCell = True
                            End If
                        End If
                        '--- Condition For Calculating the Rates if Batch is Other than Store
                        If is_retail_loc = "Y" And mblnAddFlag = True Then

                            ' Each rate is divided by column 45 and rounded to 2 decimals. For
                            ' example, 120 with 12 in column 45 gives 10, and 100 with 3 gives
                            ' 33.33. Val is applied to the quotient, so the cell text is converted
                            ' by the division itself.
                            .set_TextMatrix(.Row, 19, Math.Round(Val((.get_TextMatrix(.Row, 19)) / .get_TextMatrix(.Row, 45)), 2)) ' MRP
                            .set_TextMatrix(.Row, 22, Math.Round(Val((.get_TextMatrix(.Row, 22)) / .get_TextMatrix(.Row, 45)), 2))  ' storing nrp_calculated
                            .set_TextMatrix(.Row, 18, Math.Round(Val((.get_TextMatrix(.Row, 18)) / .get_TextMatrix(.Row, 45)), 2)) ' NRP
                            .set_TextMatrix(.Row, 21, Math.Round(Val((.get_TextMatrix(.Row, 21)) / .get_TextMatrix(.Row, 45)), 2)) ' TRF
                            .set_TextMatrix(.Row, 23, Math.Round(Val((.get_TextMatrix(.Row, 23)) / .get_TextMatrix(.Row, 45)), 2)) ' RATE1
                            .set_TextMatrix(.Row, 24, Math.Round(Val((.get_TextMatrix(.Row, 24)) / .get_TextMatrix(.Row, 45)), 2)) ' RATE2
                            .set_TextMatrix(.Row, 25, Math.Round(Val((.get_TextMatrix(.Row, 25)) / .get_TextMatrix(.Row, 45)), 2)) ' RATE3
                            .set_TextMatrix(.Row, 26, Math.Round(Val((.get_TextMatrix(.Row, 26)) / .get_TextMatrix(.Row, 45)), 2)) ' RATE4
                            .set_TextMatrix(.Row, 27, Math.Round(Val((.get_TextMatrix(.Row, 27)) / .get_TextMatrix(.Row, 45)), 2)) ' RATE5
                            .set_TextMatrix(.Row, 28, Math.Round(Val((.get_TextMatrix(.Row, 28)) / .get_TextMatrix(.Row, 45)), 2)) ' RATE6
                            .set_TextMatrix(.Row, 29, Math.Round(Val((.get_TextMatrix(.Row, 29)) / .get_TextMatrix(.Row, 45)), 2)) ' RATE7
                            .set_TextMatrix(.Row, 30, Math.Round(Val((.get_TextMatrix(.Row, 30)) / .get_TextMatrix(.Row, 45)), 2)) ' RATE8
                            .set_TextMatrix(.Row, 31, Math.Round(Val((.get_TextMatrix(.Row, 31)) / .get_TextMatrix(.Row, 45)), 2)) ' RATE9


                        End If
                    End With
                Else
                    MsgBox("Batch Rate Not Defined", MsgBoxStyle.Information, "Message")

                    Exit Sub
                End If ' dsTemp.Tables("BatchRate").Rows.Count>0


            Else ' If objPurchase.Check_Batch
                ' A False result with a message and blnExists set is treated as a missing batch
                ' that may be created. Any other False result is reported as a missing batch
                ' format.
                If strMessage <> "" And blnExists = True Then
                    If MsgBox(strMessage, MsgBoxStyle.YesNo, "Message") = MsgBoxResult.Yes Then
                        ' The dialog receives the product fields already in columns 6 to 8, the
                        ' typed batch number and the lookup dataset, so it can propose rates.
                        objBatchCreation = New FrmNewBatchEntry
                        objBatchCreation.strLob_Id = Mid(cmbProduct.SelectedItem.col4, 1)
                        objBatchCreation.strProductID = grdGrn.get_TextMatrix(grdGrn.Row, 6)
                        objBatchCreation.strProductName = grdGrn.get_TextMatrix(grdGrn.Row, 8)
                        objBatchCreation.strProductCode = grdGrn.get_TextMatrix(grdGrn.Row, 7)
                        objBatchCreation.strBatchNo = txtBatchId.Text
                        objBatchCreation.dsBatchRate = dsTemp
                        ' Shown modally, so blnBatchInserted and the date strings below are read
                        ' only after the user closes the dialog.
                        objBatchCreation.ShowDialog()

                        ' On failure, both the grid cell and the text box are cleared, so no
                        ' unsaved batch number stays on the line.
                        If objBatchCreation.blnBatchInserted = False Then
                            ' Reset the values As batch was not inserted succesfully
                            grdGrn.set_TextMatrix(grdGrn.Row, 10, "")
                            txtBatchId.Text = ""
                            Me.Cursor = System.Windows.Forms.Cursors.Default
                        Else
                            ' The Batch is sucessfully created So populating the grid cell by Manucture and Expiry Date
                            grdGrn.set_TextMatrix(grdGrn.Row, 10, txtBatchId.Text)
                            ' The dialog's date strings are stored exactly as it formats them,
                            ' unlike the month/year text built in the lookup branch.
                            grdGrn.set_TextMatrix(grdGrn.Row, 11, objBatchCreation.strMfgDate)
                            grdGrn.set_TextMatrix(grdGrn.Row, 12, objBatchCreation.strExpDate)
                            If dsTemp.Tables("BatchRate").Rows.Count > 0 Then
                                ' The filter keeps rates for the location's state or for ALL. The
                                ' cells below read the first filtered row, and ReturnRate
                                ' receives the filtered rows, through ToTable.
                                dsTemp.Tables("BatchRate").DefaultView.RowFilter = " STATE_ID ='" & gStrLocState & "' OR STATE_ID='ALL'" ' checking batch for the state
                                If dsTemp.Tables("BatchRate").DefaultView.Count > 0 Then
                                    With grdGrn
                                        .set_TextMatrix(.Row, 19, Val(dsTemp.Tables("BatchRate").DefaultView(0).Item("MRP")))
                                        .set_TextMatrix(.Row, 18, dsTemp.Tables("BatchRate").DefaultView(0).Item("NRP"))
                                        .set_TextMatrix(.Row, 21, dsTemp.Tables("BatchRate").DefaultView(0).Item("TRF"))
                                        .set_TextMatrix(.Row, 23, dsTemp.Tables("BatchRate").DefaultView(0).Item("RATE1"))
                                        .set_TextMatrix(.Row, 24, dsTemp.Tables("BatchRate").DefaultView(0).Item("RATE2"))
                                        .set_TextMatrix(.Row, 25, dsTemp.Tables("BatchRate").DefaultView(0).Item("RATE3"))
                                        .set_TextMatrix(.Row, 26, dsTemp.Tables("BatchRate").DefaultView(0).Item("RATE4"))
                                        .set_TextMatrix(.Row, 27, dsTemp.Tables("BatchRate").DefaultView(0).Item("RATE5"))
                                        .set_TextMatrix(.Row, 28, dsTemp.Tables("BatchRate").DefaultView(0).Item("RATE6"))
                                        .set_TextMatrix(.Row, 29, dsTemp.Tables("BatchRate").DefaultView(0).Item("RATE7"))
                                        .set_TextMatrix(.Row, 30, dsTemp.Tables("BatchRate").DefaultView(0).Item("RATE8"))
                                        .set_TextMatrix(.Row, 31, dsTemp.Tables("BatchRate").DefaultView(0).Item("RATE9"))

                                        dblRate = ReturnRate(dsTemp.Tables("BatchRate").DefaultView.ToTable, cmbProduct.SourceDataTable.Rows(cmbProduct.SelectedIndex).Item("SCHEDULED"))
                                        ' The typed rate is not consulted on this path. A zero
                                        ' result leaves column 22 as it was.
                                        If dblRate <> 0 Then
                                            .set_TextMatrix(grdGrn.Row, 22, dblRate)
                                        End If
                                    End With
                                End If ' If dsTemp.Tables("BatchRate").DefaultView.Count > 0
                            End If ' dsTemp.Tables("BatchRate").Rows.Count > 0

                            ' The product key and the column 37 flag are set only when the dialog
                            ' reports that the batch was inserted.
                            grdGrn.set_TextMatrix(grdGrn.Row, 40, Mid(cmbProduct.SelectedItem.col4, 1))
                            grdGrn.set_TextMatrix(grdGrn.Row, 37, 1)

                        End If
                    Else
                        ' If the user declines creation, only the grid's batch cell is cleared;
                        ' txtBatchId keeps its text.
                        grdGrn.set_TextMatrix(grdGrn.Row, 10, "")
                        Me.Cursor = System.Windows.Forms.Cursors.Default
                    End If
                    '--- Condition For Calculating the Rates if Batch is Other than Store
                    If (is_retail_loc = "Y" And mblnAddFlag = True) AndAlso objBatchCreation IsNot Nothing AndAlso objBatchCreation.blnBatchInserted AndAlso dsTemp.Tables("BatchRate").DefaultView.Count > 0 Then


                        ' Same division by column 45, rounded to 2 decimals, as in the lookup
                        ' branch.
                        grdGrn.set_TextMatrix(grdGrn.Row, 19, Math.Round(Val((grdGrn.get_TextMatrix(grdGrn.Row, 19)) / grdGrn.get_TextMatrix(grdGrn.Row, 45)), 2)) ' MRP
                        grdGrn.set_TextMatrix(grdGrn.Row, 22, Math.Round(Val((grdGrn.get_TextMatrix(grdGrn.Row, 22)) / grdGrn.get_TextMatrix(grdGrn.Row, 45)), 2))  ' storing nrp_calculated
                        grdGrn.set_TextMatrix(grdGrn.Row, 18, Math.Round(Val((grdGrn.get_TextMatrix(grdGrn.Row, 18)) / grdGrn.get_TextMatrix(grdGrn.Row, 45)), 2)) ' NRP
                        grdGrn.set_TextMatrix(grdGrn.Row, 21, Math.Round(Val((grdGrn.get_TextMatrix(grdGrn.Row, 21)) / grdGrn.get_TextMatrix(grdGrn.Row, 45)), 2)) ' TRF
                        grdGrn.set_TextMatrix(grdGrn.Row, 23, Math.Round(Val((grdGrn.get_TextMatrix(grdGrn.Row, 23)) / grdGrn.get_TextMatrix(grdGrn.Row, 45)), 2)) ' RATE1
                        grdGrn.set_TextMatrix(grdGrn.Row, 24, Math.Round(Val((grdGrn.get_TextMatrix(grdGrn.Row, 24)) / grdGrn.get_TextMatrix(grdGrn.Row, 45)), 2)) ' RATE2
                        grdGrn.set_TextMatrix(grdGrn.Row, 25, Math.Round(Val((grdGrn.get_TextMatrix(grdGrn.Row, 25)) / grdGrn.get_TextMatrix(grdGrn.Row, 45)), 2)) ' RATE3
                        grdGrn.set_TextMatrix(grdGrn.Row, 26, Math.Round(Val((grdGrn.get_TextMatrix(grdGrn.Row, 26)) / grdGrn.get_TextMatrix(grdGrn.Row, 45)), 2)) ' RATE4
                        grdGrn.set_TextMatrix(grdGrn.Row, 27, Math.Round(Val((grdGrn.get_TextMatrix(grdGrn.Row, 27)) / grdGrn.get_TextMatrix(grdGrn.Row, 45)), 2)) ' RATE5
                        grdGrn.set_TextMatrix(grdGrn.Row, 28, Math.Round(Val((grdGrn.get_TextMatrix(grdGrn.Row, 28)) / grdGrn.get_TextMatrix(grdGrn.Row, 45)), 2)) ' RATE6
                        grdGrn.set_TextMatrix(grdGrn.Row, 29, Math.Round(Val((grdGrn.get_TextMatrix(grdGrn.Row, 29)) / grdGrn.get_TextMatrix(grdGrn.Row, 45)), 2)) ' RATE7
                        grdGrn.set_TextMatrix(grdGrn.Row, 30, Math.Round(Val((grdGrn.get_TextMatrix(grdGrn.Row, 30)) / grdGrn.get_TextMatrix(grdGrn.Row, 45)), 2)) ' RATE8
                        grdGrn.set_TextMatrix(grdGrn.Row, 31, Math.Round(Val((grdGrn.get_TextMatrix(grdGrn.Row, 31)) / grdGrn.get_TextMatrix(grdGrn.Row, 45)), 2)) ' RATE9


                    End If

                Else
                    ' No retail division happens on this path. The batch cell is cleared and the
                    ' method returns.
                    MsgBox("Batch Format Not Available", MsgBoxStyle.Information, "Message")

                    grdGrn.set_TextMatrix(grdGrn.Row, 10, "")
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    Exit Sub
                End If ' strMessage<> "" And blnExists = True
            End If ' objPurchase.Check_Batch

        Catch ex As Exception
            ' Only the message text, the form's type name and the failing method's name are
            ' carried into the new exception.
            Throw New ApplicationException(ex.Message + ControlChars.NewLine + TypeName(Me) & ":" & ex.TargetSite.Name)
        Finally
            ' Runs on the Exit Sub paths as well as after errors, releasing the service objects
            ' and the dataset references.
            objPurchase = Nothing
            dsTemp = Nothing
            objMiscelleanous = Nothing
        End Try
    End Sub
#End Region

End Class
