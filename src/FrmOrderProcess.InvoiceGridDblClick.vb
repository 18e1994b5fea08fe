Imports BusServices

Partial Public Class FrmOrderProcess
    Inherits System.Windows.Forms.Form

#Region "Gride_Work"

    ''' <summary>
    ''' Toggles the print tick in column 34 of the clicked row between "Y" and empty. When an INV
    ''' row is being ticked and unadjusted printing is disallowed, it passes the value in column 0
    ''' to bsOrderProcess.IsAdjusted and clears the tick again if that returns False. Errors are
    ''' shown in a message box rather than raised.
    ''' </summary>
    Private Sub FgrInvoice_DblClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FgrInvoice.DblClick

        Try

            If Not mblnIsLoaded Then Exit Sub
            ' Row 0 is the header row, so double-clicks on the header are ignored.
            If FgrInvoice.Row < 1 Then Exit Sub

            If FgrInvoice.Row <> 0 Then
                ' Any value other than empty or "Y" is left unchanged.
                If FgrInvoice.TextMatrix(FgrInvoice.Row, 34) = "" Then
                    FgrInvoice.TextMatrix(FgrInvoice.Row, 34) = "Y"
                ElseIf FgrInvoice.TextMatrix(FgrInvoice.Row, 34) = "Y" Then
                    FgrInvoice.TextMatrix(FgrInvoice.Row, 34) = ""
                End If

                If TranType = "INV" Then
                    ' Tested after the toggle, so unticking never triggers the payment check.
                    If UCase(gstrPrintUnadjustedInvoices) = "FALSE" And FgrInvoice.TextMatrix(FgrInvoice.Row, 34) = "Y" Then
                        ' Only rows whose column 38 holds "D" are checked for payment; other
                        ' ticked rows keep their tick.
                        If FgrInvoice.TextMatrix(FgrInvoice.Row, 38) = "D" Then
                            Dim objOrdPro As New bsOrderProcess
                            Dim ParOrdProc As New WsOrdProcess.OrdProcPar
                            If objOrdPro.IsAdjusted(FgrInvoice.TextMatrix(FgrInvoice.Row, 0), "INV", ParOrdProc, "") = False Then
                                MsgBox("Payment is not Received,So Can't Print Invoice", MsgBoxStyle.Information, "Message")
                                ' Clearing the tick after the message leaves the row as it was
                                ' before the double-click.
                                FgrInvoice.TextMatrix(FgrInvoice.Row, 34) = ""
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Sets only Top and Height to match the current cell, then loads the control from the column
    ''' whose index is in its Tag. Left and Width are never changed.
    ''' </summary>
    Private Sub HorizontallyAlignControlOnGrid(ByVal Control As Object, flx As AxMSFlexGridLib.AxMSFlexGrid)
        Try
            'Aligns a control on cell location in prop
            'This function is used for dealing with grids in which you want to create edit boxes in a cell location as user clicks on it. With the help of this function, you can see the user type in the cell directly, even in a multi-column grid.
            'Control is the TextBox, ComboBox or DateTimePicker that you are going to align on specific location of a cell of a grid.
            'flx is the grid you are working on.
            Control.Top = flx.Top + (flx.CellTop / 15)
            Control.Height = flx.CellHeight / 15
            If TypeOf Control Is TextBox Then
                Control.Text = flx.TextMatrix(flx.Row, Control.tag)
            ElseIf TypeOf Control Is ComboBox Then
                If flx.TextMatrix(flx.Row, Control.tag) = "" Then
                    ' An empty cell clears the selection instead of setting Text to empty.
                    Control.SelectedIndex = -1
                Else
                    Control.Text = flx.TextMatrix(flx.Row, Control.tag)
                End If
            ElseIf TypeOf Control Is DateTimePicker Then
                If flx.TextMatrix(flx.Row, Control.tag) <> "" Then
                    Control.value = flx.TextMatrix(flx.Row, Control.tag)
                Else
                    Try
                        ' An empty cell is shown by unchecking the picker; any error here is
                        ' ignored so the method still completes.
                        Control.Checked = False 'No Date
                    Catch ex As Exception
                    End Try
                End If
            End If

        Catch ex As Exception
            ' Rethrows with the message, the form's type name and the failing method's name added.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    Private Sub FgrInvoice_MouseUpEvent(ByVal sender As System.Object, _
            ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_MouseUpEvent) Handles FgrInvoice.MouseUpEvent

    End Sub

#End Region


End Class
