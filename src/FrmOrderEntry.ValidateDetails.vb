Imports BusServices
Imports Utilities
Partial Public Class FrmOrderEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the entry controls into the current grid row, moves to the next row (adding one at
    ''' the end) and clears the inputs. Returns False only on a free-quantity or delivery-date
    ''' problem. With no product selected, nothing is written or cleared and the result stays True.
    ''' </summary>
    Private Function FillRowDetails() As Boolean
        Dim objUtil As Utilities.Utilities
        Try
            FillRowDetails = True
            objUtil = New Utilities.Utilities
            If CmbProduct.SelectedItem IsNot Nothing Then
                ' A product with an empty first column skips the quantity, free-quantity and date
                ' checks below. It is written to the row unchecked.
                If CmbProduct.SelectedItem.col1 <> "" Then
                    ' With a quantity of zero or less, nothing is written and the row does not
                    ' move, but the inputs are still cleared after this block.
                    If CDbl(Val(TxtQty.Text)) > 0 Then
                        ' This check stops before any column is written. Quantity 5 with free 6
                        ' leaves the row untouched and the inputs kept for correction.
                        If CDbl(Val(TxtFreeQty.Text)) > CDbl(Val(TxtQty.Text)) Then
                            MsgBox("Free Quantity Cannot Be Greater Than Order Quantity", MsgBoxStyle.Information, "Message")
                            FillRowDetails = False
                            TxtFreeQty.Focus()
                            Exit Function
                        End If
                        ' Grid layout used by ValidateDetails: column 2 holds the product key used
                        ' for duplicate and tax checks, and column 4 is the name shown in
                        ' messages. Columns 8 and 9 hold free and order quantity, 12 the delivery
                        ' date as display text, and 21 the special price.
                        grdOrder.TextMatrix(grdOrder.Row, 2) = CmbProduct.SelectedItem.col3
                        grdOrder.TextMatrix(grdOrder.Row, 3) = CmbProduct.SelectedItem.Col2
                        grdOrder.TextMatrix(grdOrder.Row, 4) = CmbProduct.SelectedItem.Col1
                        grdOrder.TextMatrix(grdOrder.Row, 9) = Val(TxtQty.Text)
                        grdOrder.TextMatrix(grdOrder.Row, 8) = Val(TxtFreeQty.Text)
                        grdOrder.TextMatrix(grdOrder.Row, 12) = objUtil.DateInUIFormat(DtpDelDate.Value)
                        ' A positive day difference means the delivery date is before the login
                        ' date. The row is still filled and the cursor still advances; only the
                        ' return value reports the failure.
                        If DateDiff(DateInterval.Day, objUtil.returnAsDateType(grdOrder.TextMatrix(grdOrder.Row, 12)), gStrLoginDate) > 0 Then
                            MsgBox("Delivery Date Cannot Be Less Than Document Date.", MsgBoxStyle.Information, "Message")
                            FillRowDetails = False
                        End If
                        grdOrder.TextMatrix(grdOrder.Row, 21) = Val(TxtSpPrice.Text)

                        ' Column 20 is kept as "Y" or "N", with blank or any other value becoming
                        ' "N". This matches how ValidateDetails compares it between rows of the
                        ' same product.
                        If grdOrder.TextMatrix(grdOrder.Row, 20) = "Y" Then
                            grdOrder.TextMatrix(grdOrder.Row, 20) = "Y"
                        Else
                            grdOrder.TextMatrix(grdOrder.Row, 20) = "N"
                        End If
                        ' On the last grid row a new row is appended and selected, so the grid
                        ' always offers an empty row after the one just filled.
                        If grdOrder.Rows - 1 = grdOrder.Row Then
                            grdOrder.Rows = grdOrder.Rows + 1
                            grdOrder.Row = grdOrder.Rows - 1
                        Else
                            grdOrder.Row = grdOrder.Row + 1
                        End If
                    End If
                    CmbProduct.SelectedText = ""
                    TxtFreeQty.Text = ""
                    TxtQty.Text = ""
                    TxtSpPrice.Text = ""
                    ' Resets the delivery date picker to the login date, the same date the check
                    ' above compares against.
                    DtpDelDate.Value = gStrLoginDate
                Else
                    grdOrder.TextMatrix(grdOrder.Row, 2) = CmbProduct.SelectedItem.col3
                    grdOrder.TextMatrix(grdOrder.Row, 3) = CmbProduct.SelectedItem.Col2
                    grdOrder.TextMatrix(grdOrder.Row, 4) = CmbProduct.SelectedItem.Col1
                    grdOrder.TextMatrix(grdOrder.Row, 9) = Val(TxtQty.Text)
                    grdOrder.TextMatrix(grdOrder.Row, 8) = Val(TxtFreeQty.Text)
                    grdOrder.TextMatrix(grdOrder.Row, 12) = objUtil.DateInUIFormat(DtpDelDate.Value)
                    grdOrder.TextMatrix(grdOrder.Row, 21) = Val(TxtSpPrice.Text)
                    If grdOrder.TextMatrix(grdOrder.Row, 20) = "Y" Then
                        grdOrder.TextMatrix(grdOrder.Row, 20) = "Y"
                    Else
                        grdOrder.TextMatrix(grdOrder.Row, 20) = "N"
                    End If
                    If grdOrder.Rows - 1 = grdOrder.Row Then
                        grdOrder.Rows = grdOrder.Rows + 1
                        grdOrder.Row = grdOrder.Rows - 1
                    Else
                        grdOrder.Row = grdOrder.Row + 1
                    End If
                    CmbProduct.SelectedText = ""
                    TxtFreeQty.Text = ""
                    TxtQty.Text = ""
                    TxtSpPrice.Text = ""
                    DtpDelDate.Value = gStrLoginDate
                End If

            End If

        Catch ex As Exception
            ' The message is shown on the form before it is rethrown with the form type and
            ' failing method name.
            txtInformation.Text = "ERROR : " & ex.Message
            Throw New System.ApplicationException(ex.Message & vbCrLf & Me.GetType().Name & ":" & ex.TargetSite.Name)
        Finally
            objUtil = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Runs the save-time checks in order and shows a message at the first failure. Returns True
    ''' only if every check passes. A line counts only when it has a product in column 2 and a
    ''' quantity above zero.
    ''' </summary>
    Private Function ValidateDetails() As Boolean
        Dim objUtil As Utilities.Utilities
        Dim ctr As Integer = 0
        Dim objSv As bsOrderEntry

        Try
            ValidateDetails = False
            objUtil = New Utilities.Utilities
            ctr = 0
            objSv = New bsOrderEntry
            ' Stops at the first line with a product and a positive quantity. The counter only
            ' tells whether any such line exists.
            For i = 1 To grdOrder.Rows - 1
                If grdOrder.TextMatrix(i, 2) <> "" And Val(grdOrder.TextMatrix(i, 9)) > 0 Then
                    ctr = ctr + 1
                    Exit For
                End If
            Next
            If ctr = 0 Then
                MsgBox("No Order Entry Details Are Available.", MsgBoxStyle.Information, "Message")
                Exit Function
            End If

            For i = 1 To grdOrder.Rows - 1
                If grdOrder.TextMatrix(i, 2) <> "" And Val(grdOrder.TextMatrix(i, 9)) > 0 Then
                    Dim dDeliveryDate As Date = objUtil.returnAsDateType(grdOrder.TextMatrix(i, 12))
                    ' Compares against the order date picker, not the login date used when the row
                    ' was filled, so a row accepted then can still fail here.
                    If dDeliveryDate < DtpOrderDate.Value Then
                        MsgBox("Delivery Date Cannot Be Less Than Document Date.", MsgBoxStyle.Information, "Message")
                        Exit Function
                    End If
                    ' Applies to STN orders, and to INV orders whose sub type contains "G". For
                    ' those, the free-quantity check is not gated by BlnFreeQty.
                    If TranType = "STN" Or TranType = "INV" And gstrSubTranType.Contains("G") Then
                        If UCase(gstrAllowhundredpercentInFreeQty) = "FALSE" Then
                            If CDbl(Val(grdOrder.TextMatrix(i, 8))) >= CDbl(Val(grdOrder.TextMatrix(i, 9))) Then
                                MsgBox("Check Free Quantity : For Product " & grdOrder.TextMatrix(i, 4), MsgBoxStyle.Information, "Message")
                                Exit Function
                            End If
                        Else
                            If CDbl(Val(grdOrder.TextMatrix(i, 8))) > CDbl(Val(grdOrder.TextMatrix(i, 9))) Then
                                MsgBox("Check Free Quantity : For Product " & grdOrder.TextMatrix(i, 4), MsgBoxStyle.Information, "Message")
                                Exit Function
                            End If
                        End If
                    ElseIf TranType = "INV" AndAlso Not gstrSubTranType.Contains("G") Then
                        If BlnFreeQty Then
                            If UCase(gstrAllowhundredpercentInFreeQty) = "FALSE" Then
                                If CDbl(Val(grdOrder.TextMatrix(i, 8))) >= CDbl(Val(grdOrder.TextMatrix(i, 9))) Then
                                    MsgBox("Check Free Quantity : For Product " & grdOrder.TextMatrix(i, 4), MsgBoxStyle.Information, "Message")
                                    Exit Function
                                End If
                            Else
                                If CDbl(Val(grdOrder.TextMatrix(i, 8))) > CDbl(Val(grdOrder.TextMatrix(i, 9))) Then
                                    MsgBox("Check Free Quantity : For Product " & grdOrder.TextMatrix(i, 4), MsgBoxStyle.Information, "Message")
                                    Exit Function
                                End If
                            End If
                        End If
                    End If
                End If
            Next

            ctr = 0
            With grdOrder
                For j = 1 To .Rows - 1
                    ' Blank flags become "N" first, so a blank row and an "N" row of the same
                    ' product are not reported as differing below.
                    If .TextMatrix(j, 20) = "" Then
                        .TextMatrix(j, 20) = "N"
                    End If
                Next

                ' Each valid line is compared with every later line carrying the same product key
                ' and a positive quantity. An identical delivery-date text is a duplicate.
                ' Otherwise the column 20 flags must match, so one product may appear on several
                ' dates only with the same flag.
                For k = 1 To .Rows - 1
                    If .TextMatrix(k, 2) <> "" And Val(.TextMatrix(k, 9)) > 0 Then
                        For l = k + 1 To .Rows - 1
                            If .TextMatrix(k, 2) = .TextMatrix(l, 2) And Val(.TextMatrix(l, 9)) > 0 Then
                                If .TextMatrix(k, 12) = .TextMatrix(l, 12) Then
                                    ' Row numbers are grid row indices, with the later row named
                                    ' first.
                                    MsgBox("Duplicate Product : " & .TextMatrix(k, 4) & " With Same Delivery Date In Row No : " & l & " and " & k & ".", MsgBoxStyle.Information, "Message")
                                    Exit Function
                                ElseIf .TextMatrix(k, 20) <> .TextMatrix(l, 20) Then
                                    MsgBox("Same Product : " & .TextMatrix(k, 4) & " With different near expiry In Row No : " & l & " and " & k & ".", MsgBoxStyle.Information, "Message")
                                    Exit Function
                                End If
                            End If
                        Next
                    End If
                Next
            End With

            ' Builds a one-table DataSet named Product with one row per grid line that has a
            ' product key, holding that key and its display name. Zero-quantity lines are included
            ' too. This DataSet is what the tax and customer-eligibility services receive.
            Dim dsTax As DataSet
            Dim dtValidate As DataTable
            Dim dRow As DataRow
            dsTax = New DataSet
            dtValidate = dsTax.Tables.Add("Product")
            dtValidate.Columns.Add("PROD_ID", Type.GetType("System.String"))
            dtValidate.Columns.Item("PROD_ID").DefaultValue = ""
            dtValidate.Columns.Add("PROD_NAME", Type.GetType("System.String"))
            dtValidate.Columns.Item("PROD_NAME").DefaultValue = ""

            ' Collects distinct column 18 values as a quoted, comma-separated list for the
            ' territory check. Values are skipped when InStr already finds them, quoted, in the
            ' text built so far.
            Dim strProductIds As String = "'"
            Dim strProNames As String
            For i = 1 To grdOrder.Rows - 1
                If Trim(grdOrder.TextMatrix(i, 2)) <> "" Then
                    strProNames = Trim(grdOrder.TextMatrix(i, 18))
                    If strProNames <> "" AndAlso InStr(1, strProductIds, "'" & strProNames & "'") = 0 Then
                        strProductIds = strProductIds & strProNames & "','"
                    End If
                    dRow = dsTax.Tables(0).NewRow()
                    dRow("PROD_ID") = grdOrder.TextMatrix(i, 2)
                    dRow("PROD_NAME") = grdOrder.TextMatrix(i, 4)
                    dsTax.Tables(0).Rows.Add(dRow)
                End If
            Next

            ' Removes the trailing "'," left by the loop. For example, "'A','B','" becomes
            ' "'A','B'". An empty list of just "'" is left unchanged.
            If Len(Trim(strProductIds)) > 4 Then strProductIds = Mid(strProductIds, 1, Len(strProductIds) - 2)

            Dim strMessage As String
            ' Only INV orders whose sub type lacks "G" get the tax check, then the customer
            ' eligibility check. Both use the customer key from the third column of the customer
            ' combo and stop at the first non-empty message.
            If TranType = "INV" AndAlso Not gstrSubTranType.Contains("G") Then
                strMessage = objSv.CheckProductTaxes(dsTax, gStrLocState, gStrLocCode, cmbCustCode.SelectedItem.col3)
                If strMessage <> "" Then
                    MsgBox(strMessage, MsgBoxStyle.Information, "Message")
                    Exit Function
                Else
                    ' strProNames holds the column 18 value of the last grid line the loop above
                    ' read with a product key.
                    strMessage = objSv.ValidateCustomerActiveForInstitution(gStrCompCode, gStrLocCode, strProNames, dsTax, cmbCustCode.SelectedItem.col3)
                    If strMessage <> "" Then
                        MsgBox(strMessage, MsgBoxStyle.Information, "Message")
                        Exit Function
                    End If
                End If

            End If

            ' The territory check receives the quoted product list built above. It runs only when
            ' the territory setting is "TRUE".
            If TranType = "INV" And UCase(gstrTerritoryMandatory) = "TRUE" And Not gstrSubTranType.Contains("G") Then
                strMessage = objSv.ValidateCustomerTerritory(gStrCompCode, gStrLocCode, strProductIds, cmbCustCode.SelectedItem.col3, True)
                If strMessage <> "" Then
                    MsgBox(strMessage, MsgBoxStyle.Information, "Message")
                    Exit Function
                End If
            End If

            ' Reached only after every check above has passed; each earlier exit leaves the result
            ' False.
            ValidateDetails = True

        Catch ex As Exception
            ' Unlike FillRowDetails, nothing is written to the information box before rethrowing.
            Throw New System.ApplicationException(ex.Message & vbCrLf & Me.GetType().Name & ":" & ex.TargetSite.Name)
        Finally
            objUtil = Nothing
        End Try
    End Function

End Class
