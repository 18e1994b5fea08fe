Imports BL
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Partial Public Class FrmRGA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each KeyDown handler here tests KeyValue 13, the Enter key, and moves focus to the next
    ''' field. Other keys pass through untouched.
    ''' </summary>
    Private Sub DtpRefDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpRefDate.KeyDown
        If e.KeyValue = 13 Then
            txtLRNo.Focus()
        End If
    End Sub

    Private Sub txtLRNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLRNo.TextChanged

    End Sub

    Private Sub txtLRNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLRNo.KeyDown
        If e.KeyValue = 13 Then
            DtpLRDate.Focus()
        End If

    End Sub

    Private Sub DtpLRDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpLRDate.KeyDown
        If e.KeyValue = 13 Then
            CmbCustName.Focus()
        End If
    End Sub

    ''' <summary>
    ''' In ADD mode, Enter hands control to the grid's EnterCell handler. It first raises
    ''' blnIsInEnterCell and passes this key event as the EventArgs. In other modes, Enter does
    ''' nothing here.
    ''' </summary>
    Private Sub CmbCustName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbCustName.KeyDown
        If e.KeyValue = 13 Then
            If _StrMode = "ADD" Then
                blnIsInEnterCell = True
                fgDet_EnterCell(sender, e)
            End If
        End If
        ' Delete clears both the typed text and the selection. Later checks such as ValidateHeader
        ' then see no customer selected and report it as blank.
        If e.KeyCode = Keys.Delete Then
            CmbCustName.Text = ""
            CmbCustName.SelectedIndex = -1
        End If

    End Sub

    ''' <summary>
    ''' Every error handler in this form writes text beginning "ERROR Occured". The three-character
    ''' "ERR" prefix test turns those messages red and any other text black.
    ''' </summary>
    Private Sub txtInformation_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtInformation.TextChanged

        If Mid(txtInformation.Text, 1, 3) = "ERR" Then
            txtInformation.ForeColor = Color.Red
        Else
            txtInformation.ForeColor = Color.Black

        End If


    End Sub

    ''' <summary>
    ''' Works on the row under the grid cursor. Each pass writes (column 17 − column 18) × rate,
    ''' rounded to 2 places, into TxtValue and column 25, then adds column 25 of row IntRows to the
    ''' running total. The rate is column 19 when gblnIsRGAOnMRP reads "TRUE" in any case, otherwise
    ''' column 20. Example: 10 − 2 = 8 units at 12.5 gives 100.
    ''' </summary>
    Private Sub CalcluateValue()
        Dim dblValue As Double


        Try
            dblValue = 0
            ' Row 0 is the header row, so data rows run from 1 to Rows − 1. With no data rows the
            ' loop is skipped and the total is 0.
            For IntRows = 1 To (fgDet.Rows - 1)

                If UCase(gblnIsRGAOnMRP) = "TRUE" Then
                    Me.TxtValue.Text = Math.Round((Val(fgDet.get_TextMatrix(fgDet.Row, 17)) - Val(fgDet.get_TextMatrix(fgDet.Row, 18))) * (Val(fgDet.get_TextMatrix(fgDet.Row, 19))), 2)
                Else
                    Me.TxtValue.Text = Math.Round((Val(fgDet.get_TextMatrix(fgDet.Row, 17)) - Val(fgDet.get_TextMatrix(fgDet.Row, 18))) * (Val(fgDet.get_TextMatrix(fgDet.Row, 20))), 2)
                End If
                ' Setting TxtValue has already fired TxtValue_TextChanged, which writes the same
                ' value to column 25.
                fgDet.set_TextMatrix(fgDet.Row, 25, Val(Me.TxtValue.Text))
                dblValue = dblValue + Val(fgDet.get_TextMatrix(IntRows, 25))
            Next
            Me.txtRgaValue.Text = Math.Round(dblValue, 2)
            ' Val stops reading at a comma, so removing commas keeps the total readable as one
            ' number by later Val calls.
            Me.txtRgaValue.Text = Replace(Me.txtRgaValue.Text, ",", "")

        Catch Ex As Exception
            ' On failure the message is shown in txtInformation. It is then rethrown as an
            ' ApplicationException carrying this form's type name and the failing method's name,
            ' so the caller must still handle it.
            txtInformation.Text = "ERROR Occured : " & Ex.Message
            Throw New ApplicationException(Ex.Message + vbCrLf + TypeName(Me) + ":" + Ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Each row's value is computed from that row's own columns 17, 18 and 19 or 20, and stored
    ''' unrounded in column 25. Only the document total is rounded to 2 places. Example: rows worth
    ''' 100 and 25.5 give 125.5.
    ''' </summary>
    Private Sub CalcluateDocValue()
        Dim dblDocValue As Double
        Dim dblDetValue As Double


        Try
            dblDocValue = 0
            For IntRows = 1 To (fgDet.Rows - 1)
                If UCase(gblnIsRGAOnMRP) = "TRUE" Then
                    ' Val returns 0 for blank or non-numeric cells, so an unfilled row adds
                    ' nothing rather than failing.
                    dblDetValue = (Val(fgDet.get_TextMatrix(IntRows, 17)) - Val(fgDet.get_TextMatrix(IntRows, 18))) * (Val(fgDet.get_TextMatrix(IntRows, 19)))
                Else
                    dblDetValue = (Val(fgDet.get_TextMatrix(IntRows, 17)) - Val(fgDet.get_TextMatrix(IntRows, 18))) * (Val(fgDet.get_TextMatrix(IntRows, 20)))
                End If
                fgDet.set_TextMatrix(IntRows, 25, Val(dblDetValue))
                dblDocValue = dblDocValue + Val(fgDet.get_TextMatrix(IntRows, 25))

            Next
            Me.txtRgaValue.Text = Math.Round(dblDocValue, 2)
        Catch Ex As Exception
            txtInformation.Text = "ERROR Occured : " & Ex.Message
            Throw New ApplicationException(Ex.Message + vbCrLf + TypeName(Me) + ":" + Ex.TargetSite.Name)
        End Try
    End Sub

    Private Sub CmbProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbProduct.KeyDown
        If e.KeyValue = 13 Then
            txtBatchNumber.Focus()
        End If
    End Sub
    Private Sub txtBatchNumber_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBatchNumber.KeyDown
        If e.KeyValue = 13 Then
            CmdView.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Focus skips disabled quantity boxes. From the invoice choice, Enter goes to invoice free
    ''' quantity when it is enabled, otherwise straight to return free quantity.
    ''' </summary>
    Private Sub CmbInvoice_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbInvoice.KeyDown

        If e.KeyValue = 13 Then
            If TxtInvFree.Enabled = True Then
                TxtInvFree.Focus()
            Else
                TxtRetFree.Focus()
            End If
        End If
    End Sub

    Private Sub TxtInvFree_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtInvFree.KeyDown
        If e.KeyValue = 13 Then

            If TxtInvQty.Enabled = True Then
                TxtInvQty.Focus()
            Else
                TxtRetFree.Focus()
            End If

        End If
    End Sub

    Private Sub TxtInvQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtInvQty.KeyDown
        If e.KeyValue = 13 Then
            TxtRetQty.Focus()
        End If

    End Sub

    Private Sub TxtRetFree_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRetFree.KeyDown

    End Sub

    ''' <summary>
    ''' The chain falls through MRP, price and tax, taking the first enabled box, and ends at the
    ''' reason list. A disabled field is never focused.
    ''' </summary>
    Private Sub TxtRetQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRetQty.KeyDown

        If e.KeyValue = 13 Then
            If TxtMrp.Enabled = True Then
                TxtMrp.Focus()
            ElseIf TxtPrice.Enabled = True Then
                TxtPrice.Focus()
            ElseIf TxtTax.Enabled = True Then
                TxtTax.Focus()
            Else : CmbReason.Focus()
            End If
        End If


    End Sub

    Private Sub TxtMrp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMrp.KeyDown
        If e.KeyValue = 13 Then
            If TxtPrice.Enabled = True Then
                TxtPrice.Focus()
            ElseIf TxtTax.Enabled = True Then
                TxtTax.Focus()
            Else
                CmbReason.Focus()
            End If
        End If

    End Sub

    Private Sub TxtPrice_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPrice.KeyDown
        If e.KeyValue = 13 Then
            If TxtTax.Enabled = True Then
                TxtTax.Focus()
            Else
                CmbReason.Focus()
            End If
        End If
    End Sub

    Private Sub TxtTax_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTax.KeyDown
        If e.KeyValue = 13 Then
            CmbReason.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Each TextChanged handler below copies its box into a fixed column of the grid row under the
    ''' cursor, so the grid stays current while typing. Numbers go through Val, so a non-numeric
    ''' entry is stored as 0.
    ''' </summary>
    Private Sub TxtRetQty_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRetQty.TextChanged
        fgDet.set_TextMatrix(fgDet.Row, 17, Val(TxtRetQty.Text))

    End Sub

    ''' <summary>
    ''' ModGlobal.TextToUpperCase first updates the box itself. The batch text is then stored
    ''' upper-cased and trimmed in column 5.
    ''' </summary>
    Private Sub txtBatchNumber_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBatchNumber.TextChanged
        ModGlobal.TextToUpperCase(txtBatchNumber)
        fgDet.set_TextMatrix(fgDet.Row, 5, UCase(Trim(txtBatchNumber.Text)))
    End Sub

    Private Sub TxtInvFree_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtInvFree.TextChanged
        fgDet.set_TextMatrix(fgDet.Row, 16, Val(TxtInvFree.Text))

    End Sub

    ''' <summary>
    ''' Besides storing the typed rate in column 21, this spreads it across tax columns 40, 41 and
    ''' 42 of the cursor row. The split depends on whether column 7 reads "Inv", on the customer's
    ''' col3, and on gstrAllowToEditTaxInRGA. When column 7 is not "Inv" and that flag is not
    ''' "TRUE", only column 21 changes.
    ''' </summary>
    Private Sub TxtTax_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTax.TextChanged

        fgDet.set_TextMatrix(fgDet.Row, 21, Val(TxtTax.Text))

        Dim D As DateTime
        If fgDet.get_TextMatrix(fgDet.Row, 7) = "Inv" Then
            ' When the customer's col3 is "O", the whole rate goes in column 42 and columns 40 and
            ' 41 are zeroed. The columns are rewritten only when column 42 differs from the typed
            ' rate.
            If CmbCustName.SelectedItem IsNot Nothing AndAlso CmbCustName.SelectedItem.col3 = "O" Then
                Dim IntSTPer As Decimal = 0
                IntSTPer = Val(fgDet.get_TextMatrix(fgDet.Row, 42))
                If IntSTPer <> Val(TxtTax.Text) Then
                    fgDet.set_TextMatrix(fgDet.Row, 42, Val(TxtTax.Text))
                    fgDet.set_TextMatrix(fgDet.Row, 40, 0)
                    fgDet.set_TextMatrix(fgDet.Row, 41, 0)
                End If
            Else
                ' Otherwise the rate is halved into columns 40 and 41 and column 42 is zeroed, so
                ' 18 gives 9 and 9. Nothing is rewritten when 40 plus 41 already equals the typed
                ' rate.
                Dim IntGSTPer As Decimal = 0
                IntGSTPer = Val(fgDet.get_TextMatrix(fgDet.Row, 40)) + Val(fgDet.get_TextMatrix(fgDet.Row, 41))
                If IntGSTPer <> Val(TxtTax.Text) Then
                    fgDet.set_TextMatrix(fgDet.Row, 42, 0)
                    fgDet.set_TextMatrix(fgDet.Row, 40, Val(TxtTax.Text) / 2)
                    fgDet.set_TextMatrix(fgDet.Row, 41, Val(TxtTax.Text) / 2)
                End If
            End If
        ElseIf fgDet.get_TextMatrix(fgDet.Row, 7) <> "Inv" And UCase(gstrAllowToEditTaxInRGA) = "TRUE" Then
            ' D is set from column 8 only for a data row with a non-empty date. Otherwise it keeps
            ' its default, the earliest DateTime, and the cutoff test below takes the Else branch.
            If fgDet.Row <> 0 And fgDet.get_TextMatrix(fgDet.Row, 8) <> "" Then
                D = fgDet.get_TextMatrix(fgDet.Row, 8)
            End If
            ' Rows dated after a fixed cutoff get the same split as invoice rows. Rows on or
            ' before it have all three tax columns cleared to 0.
            If D > CDate("07/01/2017").ToString("MM/dd/yyyy") Then
                If CmbCustName.SelectedItem IsNot Nothing AndAlso CmbCustName.SelectedItem.col3 = "O" Then
                    Dim IntSTPer As Decimal = 0
                    IntSTPer = Val(fgDet.get_TextMatrix(fgDet.Row, 42))
                    If IntSTPer <> Val(TxtTax.Text) Then
                        fgDet.set_TextMatrix(fgDet.Row, 42, Val(TxtTax.Text))
                        fgDet.set_TextMatrix(fgDet.Row, 40, 0)
                        fgDet.set_TextMatrix(fgDet.Row, 41, 0)
                    End If
                Else
                    Dim IntGSTPer As Decimal = 0
                    IntGSTPer = Val(fgDet.get_TextMatrix(fgDet.Row, 40)) + Val(fgDet.get_TextMatrix(fgDet.Row, 41))
                    If IntGSTPer <> Val(TxtTax.Text) Then
                        fgDet.set_TextMatrix(fgDet.Row, 42, 0)
                        fgDet.set_TextMatrix(fgDet.Row, 40, Val(TxtTax.Text) / 2)
                        fgDet.set_TextMatrix(fgDet.Row, 41, Val(TxtTax.Text) / 2)
                    End If

                End If
            Else
                fgDet.set_TextMatrix(fgDet.Row, 42, 0)
                fgDet.set_TextMatrix(fgDet.Row, 40, 0)
                fgDet.set_TextMatrix(fgDet.Row, 41, 0)
            End If
        End If

    End Sub

    Private Sub TxtPrice_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPrice.TextChanged

        fgDet.set_TextMatrix(fgDet.Row, 20, Val(TxtPrice.Text))

    End Sub

    Private Sub TxtMrp_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMrp.TextChanged
        fgDet.set_TextMatrix(fgDet.Row, 19, Val(TxtMrp.Text))
    End Sub

    Private Sub TxtRetFree_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRetFree.TextChanged
        fgDet.set_TextMatrix(fgDet.Row, 18, Val(TxtRetFree.Text))
    End Sub

    Private Sub TxtInvQty_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtInvQty.TextChanged
        fgDet.set_TextMatrix(fgDet.Row, 15, Val(TxtInvQty.Text))
    End Sub

    Private Sub TxtValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtValue.TextChanged
        fgDet.set_TextMatrix(fgDet.Row, 25, Val(TxtValue.Text))
    End Sub


    ''' <summary>
    ''' Typing in the reason box stores the reason only when an item is selected and its col1 is
    ''' non-empty. The text goes to column 28, col2 to column 29 and COL3 to column 36.
    ''' </summary>
    Private Sub CmbReason_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbReason.TextChanged
        Try
            If CmbReason.SelectedItem IsNot Nothing Then
                If CmbReason.SelectedItem.col1 <> "" Then
                    fgDet.set_TextMatrix(fgDet.Row, 28, CmbReason.Text)
                    fgDet.set_TextMatrix(fgDet.Row, 29, CmbReason.SelectedItem.col2)
                    fgDet.set_TextMatrix(fgDet.Row, 36, CmbReason.SelectedItem.COL3)
                End If
            End If

        Catch Ex As Exception
            txtInformation.Text = "ERROR Occured : " & Ex.Message
            MsgBox(Ex.Message, MsgBoxStyle.Critical, "Error")
        End Try


    End Sub

    ''' <summary>
    ''' Selecting a reason applies two rejections before storing it. A rejected choice shows a
    ''' message, clears the box and columns 28 and 29, and leaves the handler.
    ''' </summary>
    Private Sub CmbReason_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbReason.SelectedIndexChanged

        Try

            If CmbReason.SelectedItem IsNot Nothing Then
                ' First rule: when gstrAllowLegacySaleableReturn is "FALSE", a reason whose COL3
                ' is "Y" is refused if the invoice choice reads "Inv".
                If UCase(gstrAllowLegacySaleableReturn) = "FALSE" And CmbReason.SelectedItem.COL3 = "Y" Then
                    If CmbInvoice.Text = "Inv" Then
                        MsgBox("Can't take Legacy Return for Saleable Reason Type!!!", MsgBoxStyle.Information, "Message")
                        ' If clearing SelectedItem raises this handler or CmbReason_TextChanged
                        ' again, both skip their work because SelectedItem is then Nothing.
                        CmbReason.SelectedItem = Nothing
                        CmbReason.Text = ""
                        fgDet.set_TextMatrix(fgDet.Row, 28, "")
                        fgDet.set_TextMatrix(fgDet.Row, 29, "")
                        CmbReason.Text = ""
                        Exit Sub
                    End If
                End If
                ' Second rule: a "Y" reason is refused when the invoice choice is not "Inv" and
                ' the row's column 8 date is earlier than SaleableRGAInvoiceDate. A blank or
                ' unparsable column 8 makes CDate throw, which lands in the Catch below.
                If CmbReason.SelectedItem.COL3 = "Y" And CmbInvoice.Text <> "Inv" Then
                    If CDate(fgDet.get_TextMatrix(fgDet.Row, 8)) < CDate(SaleableRGAInvoiceDate) Then

                        MsgBox("Can't take Saleable Return For Invoices Before Date : " & CDate(SaleableRGAInvoiceDate), MsgBoxStyle.Information, "Message")
                        CmbReason.SelectedItem = Nothing
                        CmbReason.Text = ""

                        fgDet.set_TextMatrix(fgDet.Row, 28, "")
                        fgDet.set_TextMatrix(fgDet.Row, 29, "")
                        Exit Sub

                    End If
                End If
                If CmbReason.SelectedItem.col1 <> "" Then
                    fgDet.set_TextMatrix(fgDet.Row, 28, CmbReason.Text)
                    fgDet.set_TextMatrix(fgDet.Row, 29, CmbReason.SelectedItem.col2)
                    fgDet.set_TextMatrix(fgDet.Row, 36, CmbReason.SelectedItem.COL3)
                End If
            End If


        Catch Ex As Exception
            ' Errors in this handler are shown to the user and swallowed rather than rethrown,
            ' unlike in the calculation methods.
            txtInformation.Text = "ERROR Occured : " & Ex.Message
            MsgBox(Ex.Message, MsgBoxStyle.Critical, "Error")
        End Try


    End Sub

    ''' <summary>
    ''' Checks the header in a fixed order and stops at the first failure. A failure shows a
    ''' message, usually focuses the offending control, and returns False. True means every check
    ''' passed.
    ''' </summary>
    Private Function ValidateHeader() As Boolean

        Try
            ValidateHeader = True
            ' A missing selection and a selected item with an empty col1 are both treated as a
            ' blank customer.
            If CmbCustName.SelectedItem IsNot Nothing Then
                If CmbCustName.SelectedItem.col1 = "" Then
                    MsgBox("Customer Name Cannot be blank", MsgBoxStyle.Information, "Message")
                    ValidateHeader = False
                    Me.CmbCustName.Focus()
                    Return ValidateHeader
                End If
            Else
                MsgBox("Customer Name Cannot be blank", MsgBoxStyle.Information, "Message")
                ValidateHeader = False
                Me.CmbCustName.Focus()
                Return ValidateHeader

            End If
            If Trim(txtLRNo.Text) = "" Then
                MsgBox("LR No Cannot be blank", MsgBoxStyle.Information, "Message")
                ValidateHeader = False
                txtLRNo.Focus()
                Return ValidateHeader

            End If

            ' Ref and LR dates are compared with the RGA date only when their checkbox is ticked.
            ' Equal dates pass.
            If DtpRefDate.Checked = True Then
                If DtpRefDate.Value > DtpRGADate.Value Then
                    MsgBox("Ref Date Cannot be Greater Than The RGA Date.", MsgBoxStyle.Information, "Message")
                    ValidateHeader = False
                    DtpRefDate.Focus()
                    Return ValidateHeader
                End If
            End If

            If DtpLRDate.Checked = True Then
                If DtpLRDate.Value > DtpRGADate.Value Then
                    MsgBox("LR Date Cannot be Greater Than The RGA Date.", MsgBoxStyle.Information, "Message")
                    ValidateHeader = False
                    DtpLRDate.Focus()
                    Return ValidateHeader
                End If
            End If

            ' Carton details are mandatory for GIT entry
            If UCase(gstrCartonDetailsMandatory) = "TRUE" And UCase(gstrCartonDetailsinRGA) = "TRUE" Then

                ' The number of cartons is checked before the carton reference, so only one
                ' message appears per call.
                If txtCartonNo.Text = "" Then

                    MsgBox("Enter No. of Cartons", MsgBoxStyle.Information, "Message")
                    txtCartonNo.Focus()
                    ValidateHeader = False
                    Exit Function

                ElseIf txtCartonRefNo.Text = "" Then

                    MsgBox("Enter Carton Reference No.", MsgBoxStyle.Information, "Message")
                    txtCartonRefNo.Focus()
                    ValidateHeader = False
                    Exit Function

                End If

            End If

            ' This check uses DtpLRDate.Value whether or not its box is ticked. DateDiff counts
            ' days from the LR date to the login date. An LR date 10 days before login with a
            ' limit of 7 gives 10 > 7 and fails. An LR date after login gives a negative count and
            ' passes.
            If DateDiff("d", DtpLRDate.Value, gStrLoginDate) > Val(gintRGALRDateDifference) Then
                MsgBox(" Difference between LR Date and RGA Date should be Less than or Equal to " & Val(gintRGALRDateDifference) & ".", MsgBoxStyle.Information, "Message")
                DtpLRDate.Focus()
                ValidateHeader = False
                Exit Function
            End If

            ''---- check if received date greater than login date and less than LR Date not allowed ----''
            If DtpReceivedDate.Checked = True Then
                ' These two received-date checks fail without moving focus. An equal date passes
                ' either comparison.
                If DtpReceivedDate.Value > gStrLoginDate Then
                    MsgBox(" Received Date cannot be greater than Login Date. ", MsgBoxStyle.Information, "Message")
                    ValidateHeader = False
                    Exit Function
                ElseIf DtpReceivedDate.Value < DtpLRDate.Value Then
                    MsgBox("Received Date cannot be less than LR Date. ", MsgBoxStyle.Information, "Message")
                    ValidateHeader = False
                    Exit Function
                End If
            End If

        Catch Ex As Exception
            ' A thrown error sets False before being rethrown as an ApplicationException, so
            ' callers receive the exception rather than the return value.
            ValidateHeader = False
            txtInformation.Text = "ERROR Occured : " & Ex.Message
            Throw New ApplicationException(Ex.Message + vbCrLf + TypeName(Me) + ":" + Ex.TargetSite.Name)
        End Try

    End Function
End Class
