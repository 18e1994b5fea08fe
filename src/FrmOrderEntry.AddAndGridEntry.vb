Imports BusServices
Imports BusServices.wsReports
Partial Public Class FrmOrderEntry
    Inherits System.Windows.Forms.Form

    'side tabs

    'order tab

    'buttons


    ''' <summary>
    ''' Returns True when order entry must be blocked, after telling the user. It returns False (the
    ''' default) when entry may go on, and also for any TranType other than INV.
    ''' </summary>
    Private Function IsValidate_LastDayOfMonth() As Boolean
        Dim objOrderEntry As bsOrderEntry
        Dim ODs, ODsGLBH As DataSet
        Dim wsReport As wsReports
        Dim Flag As Boolean
        Dim strQuery() As String
        Dim frm As Form

        If TranType = "INV" Then
            If UCase(gstrLastDayOfMonthCheckServerDateORLoginDate) = "TRUE" Then
                objOrderEntry = New bsOrderEntry
                ' A True result is taken to mean head office has closed entry, so the add is
                ' stopped.
                Flag = objOrderEntry.ValidateSystemDate(gStrCompCode, gStrLocCode, gStrLOBCode)
                If Flag = True Then
                    MsgBox("HO has Close the Sales Order Entry Please Contact HO", MsgBoxStyle.Information, "Message")
                    IsValidate_LastDayOfMonth = True
                    Exit Function
                Else
                End If
            Else


                ODs = New DataSet
                ODsGLBH = New DataSet
                wsReport = New wsReports

                With wsReport
                    ' Single quotes in the company, LOB and location codes are doubled so they
                    ' stay inside the SQL string literals.
                    strQuery = {"select * from SndIbisParameter where COM_ID='" & Replace(gStrCompCode, "'", "''") & "' and " & _
                        "LOB_ID='" & Replace(gStrLOBCode, "'", "''") & "' and LOC_ID='" & Replace(gStrLocCode, "'", "''") & "' and " & _
                        "PARAM_ID='gstrLastDayOfMonth'"}
                    ODs = .ExecuteQuery(String.Concat(strQuery))
                End With

                ' Only the first matching parameter row is read.
                With ODs.Tables(0)
                    If .Rows.Count > 0 Then
                        gstrLastDayofMonth = .Rows(0)("PARAM_VALUE")
                    End If
                End With
                ODs = Nothing
                frm = Me.ParentForm
                ' The block applies when the last day is on or before the login date. Example:
                ' last day 31/01 with login 31/01 is blocked, while login 30/01 is allowed.
                If CDate(gstrLastDayofMonth) <= gStrLoginDate Then
                    MsgBox("HO has Close the Sales Order Entry Please Contact HO", MsgBoxStyle.Information, "Message")
                    IsValidate_LastDayOfMonth = True
                    Exit Function
                Else

                End If
                frm = Nothing

            End If
        Else

        End If

    End Function
    ''' <summary>
    ''' Starts a new order. It resets the form through CmdCancel_Click, runs the date, location and
    ''' rights checks, then puts the form into ADD mode with the order date fixed to the login date.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Dim flgEnabled As Boolean
        flgEnabled = True
        ' Also stops a programmatic call when the user lacks add rights or the button is disabled.
        If mblnCanAdd = False Or CmdAdd.Enabled = False Then Exit Sub

        Try
            grdOrder.ColWidth(10) = 0
            CmdCancel_Click(sender, e)
            ' CmdCancel_Click sets column 10 back to 1200, so it is hidden again here.
            grdOrder.ColWidth(10) = 0

            ''checking transaction date exists or validated
            If ValidateLastTransactDate() = False Then
                Exit Sub
            End If

            ''Checking if HD does order entry.
            If gStrLocCode = "HDOF" Then
                MsgBox("Transaction entries are not allowed at Head Office ....", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            ' The month-end check is skipped for INV sub-types containing "G". gstrSubTranType
            ' must be set, since Contains is called on it.
            If TranType = "INV" And gstrSubTranType.Contains("G") = False Then
                'currentdate should not be greater than lastdayofmonth for invoice
                If IsValidate_LastDayOfMonth() Then Exit Sub
            End If

            ' For every company except GLEN, the packlist-across-LOB setting forbids STN and "G"
            ' sub-type INV entries.
            If Not gStrCompCode = "GLEN" Then
                If UCase(gstrPacklistAcrossLOB) = "TRUE" And ((TranType = "STN") Or (TranType = "INV" And gstrSubTranType.Contains("G"))) Then


                    MsgBox("Login Team Does Not Have Rights For Current Transaction", MsgBoxStyle.OkOnly)
                    Exit Sub
                End If
            End If
            Me.Cursor = Cursors.AppStarting

            ' Shrinks the grid to two rows so lines left from an earlier order are dropped.
            grdOrder.Rows = 2
            _StrMode = ""


            VerticallyAlignAllControlsonGrid()
            AddState()
            _StrMode = "ADD"
            txtInformation.Text = "Adding Order Entry"
            grdOrder.Enabled = True
            ' Turns on grdOrder_EnterCell so entering a cell loads the row editors.
            blnEnter_Cell = True
            txtOrderNo.Text = "<New>"
            txtOrderNo.ReadOnly = True
            DtpRefDate.Checked = False
            DtpOrderDate.Checked = True
            DtpOrderDate.Enabled = False
            ' The order date is locked to the login date, so ValidateGridRow's delivery date
            ' window is always measured from it.
            DtpOrderDate.Value = gStrLoginDate
            DtpDelDate.Value = gStrLoginDate
            CmbStatus.Text = "Pending"
            CmbStatus.Enabled = False
            CmdFind.Enabled = False
            ChkIsServiceSTN.Enabled = True
            ChkIsSaleSTN.Enabled = True
            sstabMain.SelectedTab = sstabDetails
            ' flgEnabled is always True here, so Save depends only on mblnCanSave.
            CmdSave.Enabled = flgEnabled And mblnCanSave
            txtRefNo.Focus()
            HorizontallyAlignAllControlsOnGrid()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns the form to its idle state. It disables the grid and editing buttons, re-enables Add
    ''' and Find according to rights, and clears entered data through ClearForm.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Dim FlgEnabled As Boolean
        FlgEnabled = True
        Me.Cursor = Cursors.AppStarting

        Try
            ' Column 10 becomes visible again outside add mode.
            grdOrder.ColWidth(10) = 1200
            grdOrder.Enabled = False
            CmdAdd.Enabled = FlgEnabled And mblnCanAdd
            CmdEdit.Enabled = False
            CmdSave.Enabled = False
            CmdFind.Enabled = FlgEnabled And mblnCanFind
            CmdCancel.Enabled = True
            CmdPrint.Enabled = False
            CmdDelete.Enabled = False
            txtOrderValue.ReadOnly = True
            CmbCustName.Enabled = True
            cmbCustCode.Enabled = True
            TxtSpPrice.ReadOnly = True
            ChkIsSaleSTN.Enabled = True
            ChkIsServiceSTN.Enabled = True
            ClearForm()
            sstabMain.SelectedTab = sstabDetails
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Copies the current grid row into the floating editors (product, code, qty, free qty, doctor,
    ''' special price). These are then laid over the cell and shown.
    ''' </summary>
    Private Sub grdOrder_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdOrder.EnterCell
        Try
            If blnEnter_Cell = True Then
                IntGrdCol = grdOrder.Col

                HorizontallyAlignAllControlsOnGrid()

                ' A non-zero quantity in column 9 marks a row already entered. A zero or blank
                ' quantity is treated as a new row, and its editors are cleared.
                If Val(grdOrder.TextMatrix(grdOrder.Row, 9)) <> 0 Then
                    CmbProduct.Text = grdOrder.TextMatrix(grdOrder.Row, 4)
                    cmbProdCode.Text = grdOrder.TextMatrix(grdOrder.Row, 3)
                    ' Setting TxtQty.Text raises TxtQty_TextChanged, which writes the same value
                    ' back to column 9 and recomputes cartons for this row.
                    TxtQty.Text = grdOrder.TextMatrix(grdOrder.Row, 9)
                    TxtFreeQty.Text = grdOrder.TextMatrix(grdOrder.Row, 8)
                    ' A stored delivery date is not loaded back into DtpDelDate. The picker is
                    ' reset to the login date only when the row has none.
                    If grdOrder.TextMatrix(grdOrder.Row, 12) = "" Then
                        DtpDelDate.Value = gStrLoginDate
                    End If
                    ' The string flag is converted to Boolean, so it must hold text such as "True"
                    ' or "False".
                    If gstrDoctorListOnOrderDetails And gstrSubTranType.Contains("G") = False Then
                        cmbDoctorList.Text = grdOrder.TextMatrix(grdOrder.Row, 22)
                    End If

                    TxtSpPrice.Text = grdOrder.TextMatrix(grdOrder.Row, 21)
                Else
                    CmbProduct.Text = ""
                    ' Clearing the quantity also fires TxtQty_TextChanged, which blanks column 9
                    ' and sets column 11 to 0 on the new row.
                    TxtQty.Text = ""
                    TxtFreeQty.Text = ""
                    DtpDelDate.Value = gStrLoginDate
                    TxtSpPrice.Text = ""

                    cmbDoctorList.Text = ""
                End If

                ' This only forces read-only when special price is off; it never makes the box
                ' editable.
                If chkSpecialPrice.Checked = False Then TxtSpPrice.ReadOnly = True
                blnEnter_Cell = True
                CmbProduct.Focus()
                ''Displaying Controls when entering cell
                SetControlVisible(True)
                DisplayNoOFProducts()

                ''To Show If more products are there below in the grid

            End If
        Catch ex As Exception
            txtInformation.Text &= "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Checks the edited row in a fixed order: product, quantity, free quantity, then delivery date
    ''' window. It stops at the first failure, shows a message, focuses the offending control and
    ''' returns False; it returns True otherwise.
    ''' </summary>
    Private Function ValidateGridRow() As Boolean
        Dim dtmv_curdate As Date
        Try
            ValidateGridRow = True
            ' SelectedItem is Nothing when the typed text matches no list entry.
            If Not CmbProduct.SelectedItem Is Nothing Then
                If CmbProduct.SelectedItem.col1 = "" Then
                    MsgBox("Product Cannot Be Blank", MsgBoxStyle.Information, "Message")
                    ValidateGridRow = False
                    CmbProduct.Focus()
                    Exit Function
                End If
            Else
                MsgBox("Product Does Not Exist in the List", MsgBoxStyle.Information, "Message")
                ValidateGridRow = False
                CmbProduct.Focus()
                Exit Function
            End If


            ' Val reads only a leading number, so blank or non-numeric text counts as zero and is
            ' rejected.
            If Val(TxtQty.Text) = 0 Then
                MsgBox("Quantity Cannot Be Zero", MsgBoxStyle.Information, "Message")
                ValidateGridRow = False
                TxtQty.Focus()
                Exit Function
            End If
            ' For STN and "G" sub-type INV, free quantity is always checked. Example: qty 10 with
            ' free 10 is rejected when the flag is "FALSE" and accepted otherwise, while free 11
            ' is always rejected.
            If TranType = "STN" Or (TranType = "INV" And gstrSubTranType.Contains("G")) Then 'For Stock Transfer when full qty is mapping to freeqty along with paid qty from cfa
                If UCase(gstrAllowhundredpercentInFreeQty) = "FALSE" Then
                    If Val(TxtFreeQty.Text) >= Val(TxtQty.Text) Then
                        MsgBox("Free Quantity Cannot Be Greater Than Order Quantity", MsgBoxStyle.Information, "Message")
                        ValidateGridRow = False
                        TxtFreeQty.Focus()
                        Exit Function
                    End If
                Else
                    If Val(TxtFreeQty.Text) > Val(TxtQty.Text) Then
                        MsgBox("Free Quantity Cannot Be Greater Than Order Quantity", MsgBoxStyle.Information, "Message")
                        ValidateGridRow = False

                        TxtFreeQty.Focus()
                        Exit Function
                    End If
                End If
            Else
                ' For other INV entries the check runs only when BlnFreeQty is false. Any other
                ' TranType skips the free quantity check.
                If TranType = "INV" And Not BlnFreeQty Then
                    If UCase(gstrAllowhundredpercentInFreeQty) = "FALSE" Then
                        If Val(TxtFreeQty.Text) >= Val(TxtQty.Text) Then
                            MsgBox("Free Quantity Cannot Be Greater Than Order Quantity", MsgBoxStyle.Information, "Message")
                            ValidateGridRow = False
                            TxtFreeQty.Focus()
                            Exit Function
                        End If
                    Else
                        If Val(TxtFreeQty.Text) > Val(TxtQty.Text) Then
                            MsgBox("Free Quantity Cannot Be Greater Than Order Quantity", MsgBoxStyle.Information, "Message")
                            ValidateGridRow = False
                            TxtFreeQty.Focus()
                            Exit Function
                        End If
                    End If
                End If
            End If

            ' A delivery date on the same day as the order is accepted.
            If DtpDelDate.Value < DtpOrderDate.Value Then
                MsgBox("Delivery Date Should Be Greater Than Doc Date", MsgBoxStyle.Information, "Message")
                ValidateGridRow = False
                DtpDelDate.Focus()
                Exit Function
            End If
            ' DateAdd clamps to month end. Example: order 15/03 allows delivery up to 15/04, and
            ' order 31/01 allows up to 28/02 or 29/02.
            dtmv_curdate = DateAdd(DateInterval.Month, 1, DtpOrderDate.Value)
            If DtpDelDate.Value > dtmv_curdate Then
                MsgBox("Allowed Date is Upto 1 Month Date", MsgBoxStyle.Information, "Message")
                ValidateGridRow = False
                DtpDelDate.Focus()
                Exit Function
            End If
        Catch ex As Exception
            ' Wraps the error with the class and failing method name, so callers receive an
            ' ApplicationException.
            Throw New ApplicationException(ex.Message + Chr(13) + Chr(10) + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Copies the special price into column 21 of the current row on every change, including
    ''' changes made by code.
    ''' </summary>
    Private Sub TxtSpPrice_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSpPrice.TextChanged
        Try

            grdOrder.TextMatrix(grdOrder.Row, 21) = TxtSpPrice.Text

        Catch ex As Exception
            txtInformation.Text &= "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    Private Sub CmbProduct_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbProduct.KeyPress
    End Sub

    ''' <summary>
    ''' When a listed product is picked, it sets the code combo, then looks the product up in
    ''' Product.xml. It fills the id, code, name, LOB, OCT rate and packs per carton, recomputes
    ''' cartons and fills a blank delivery date.
    ''' </summary>
    Private Sub CmbProduct_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbProduct.SelectedIndexChanged
        Try

            If Not CmbProduct.SelectedItem Is Nothing Then
                If Not CmbProduct.SelectedItem("col1") = "" Then
                    cmbProdCode.Text = CmbProduct.SelectedItem("col2")
                    Dim objorder As New bsOrderEntry
                    Dim ODs As New DataSet
                    ' The product file is read afresh on each selection; a read error is caught
                    ' below and shown to the user.
                    ODs.ReadXml(gstrFilePath_IbisParameter & "Product.xml")
                    If Not ODs Is Nothing Then
                        If ODs.Tables(0).Rows.Count > 0 Then
                            ' The product id comes from COL3 of the selected item. If no product
                            ' row matches, only cmbProdCode has changed.
                            ODs.Tables(0).DefaultView.RowFilter = "PROD_ID='" & CmbProduct.SelectedItem("COL3") & "'"
                            If ODs.Tables(0).DefaultView.Count > 0 Then

                                grdOrder.TextMatrix(grdOrder.Row, 2) = CmbProduct.SelectedItem("COL3")
                                grdOrder.TextMatrix(grdOrder.Row, 3) = CmbProduct.SelectedItem("COL2")
                                grdOrder.TextMatrix(grdOrder.Row, 4) = CmbProduct.Text
                                ' IIf evaluates both branches, so the field is read either way;
                                ' DBNull becomes an empty string.
                                grdOrder.TextMatrix(grdOrder.Row, 18) = IIf(IsDBNull(ODs.Tables(0).DefaultView(0)("lob_id")) = False, ODs.Tables(0).DefaultView(0)("lob_id"), "")
                                grdOrder.TextMatrix(grdOrder.Row, 5) = IIf(IsDBNull(ODs.Tables(0).DefaultView(0)("lob_name")) = False, ODs.Tables(0).DefaultView(0)("lob_name"), "")

                                ' When the file has no OCT_RATE column, column 14 is set to 0.
                                ' When the column exists but the value is null, it is set to an
                                ' empty string.
                                If ODs.Tables(0).Columns("oct_rate") Is Nothing Then
                                    grdOrder.TextMatrix(grdOrder.Row, 14) = 0

                                Else
                                    grdOrder.TextMatrix(grdOrder.Row, 14) = IIf(IsDBNull(ODs.Tables(0).DefaultView(0)("OCT_RATE")), "", ODs.Tables(0).DefaultView(0)("OCT_RATE"))
                                End If
                                ' Packs per carton must be stored in column 6 before NoOfCartons
                                ' reads it.
                                grdOrder.TextMatrix(grdOrder.Row, 6) = IIf(IsDBNull(ODs.Tables(0).DefaultView(0)("PACKS_PER_CARTON")) = False, ODs.Tables(0).DefaultView(0)("PACKS_PER_CARTON"), "")
                                NoOfCartons(grdOrder.Row)
                                Dim ObjUtil As New Utilities.Utilities
                                ' An existing delivery date on the row is kept; only a blank one
                                ' is filled from the picker.
                                If grdOrder.TextMatrix(grdOrder.Row, 12) = "" Then
                                    grdOrder.TextMatrix(grdOrder.Row, 12) = ObjUtil.DateInUIFormat(DtpDelDate.Value)
                                End If
                                ObjUtil = Nothing
                            End If


                        End If
                    End If
                    objorder = Nothing
                    ODs = Nothing
                End If
            End If

        Catch ex As Exception
            txtInformation.Text &= "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the typed quantity into column 9 and keeps the carton count in column 11 in step
    ''' with it.
    ''' </summary>
    Private Sub TxtQty_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty.TextChanged
        Try

            grdOrder.TextMatrix(grdOrder.Row, 9) = TxtQty.Text
            NoOfCartons(grdOrder.Row)

        Catch ex As Exception
            txtInformation.Text &= "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Cartons are the quantity divided by packs per carton, rounded to 2 decimals with
    ''' Math.Round's default to-even rule. Example: qty 25 with 12 packs gives 2.08, and qty 1 with
    ''' 8 packs gives 0.125, which rounds to 0.12. A zero or blank pack count stores the quantity
    ''' itself.
    ''' </summary>
    Private Sub NoOfCartons(ByVal fgrow As Integer)
        Try
            With grdOrder
                ' The quantity is read from TxtQty, not from the grid, so the result is right only
                ' for the row being edited.
                If Val(.TextMatrix(fgrow, 6)) = 0 Then
                    .TextMatrix(fgrow, 11) = Val(TxtQty.Text)
                Else
                    .TextMatrix(fgrow, 11) = Math.Round(Val(TxtQty.Text) / Val(.TextMatrix(fgrow, 6)), 2)
                End If
            End With
        Catch ex As Exception
            txtInformation.Text &= "ERROR : " & ex.Message
            ' The error is rethrown; the calling event handlers catch it and show a message.
            Throw New ApplicationException(ex.Message + Chr(13) + Chr(10) + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Shows or hides the row editors together. The doctor list is touched only when the doctor
    ''' flag is on and the sub-type has no "G"; otherwise its visibility is left as it was.
    ''' </summary>
    Private Sub SetControlVisible(ByVal BlnValue As Boolean)
        CmbProduct.Visible = BlnValue
        cmbProdCode.Visible = BlnValue
        TxtQty.Visible = BlnValue
        TxtFreeQty.Visible = BlnValue
        TxtSpPrice.Visible = BlnValue
        DtpDelDate.Visible = BlnValue
        If gstrDoctorListOnOrderDetails And gstrSubTranType.Contains("G") = False Then
            cmbDoctorList.Visible = BlnValue
        End If
    End Sub
End Class
