Partial Public Class FrmPurchase
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' sender is late-bound, so it must expose TextMatrix and Row; every value is read from its
    ''' currently selected row.
    ''' </summary>
    Public Sub AssignGridValue(ByVal sender As System.Object)
        Try
            With Me
                If sender.TextMatrix(sender.Row, EnumProductDetails.Prod_Name) <> "" Then
                    ' The product is found by its display name, so the combo shows the first entry
                    ' that FindStringExact matches for that name.
                    Me.cmbProduct.SelectedIndex = Me.cmbProduct.FindStringExact(sender.TextMatrix(sender.Row, EnumProductDetails.Prod_Name))
                Else
                    .cmbProduct.Text = ""
                    .cmbProduct.SelectedIndex = -1
                End If
                Me.txtBatchId.Text = sender.TextMatrix(sender.Row, EnumProductDetails.Batch_No)

                ' Only one quantity set is loaded, so the boxes of the other set keep whatever a
                ' previously picked row put there.
                If UCase(gstrMasterAsPerSYTENIA) = "TRUE" Then
                    Me.txtBillQty.Text = sender.TextMatrix(sender.Row, EnumProductDetails.Bill_Qty)
                Else
                    Me.txtDcQty.Text = sender.TextMatrix(sender.Row, EnumProductDetails.DC_Qty)
                    Me.txtRecQty.Text = sender.TextMatrix(sender.Row, EnumProductDetails.Rec_Qty)
                End If

                Me.txtFreeQty.Text = sender.TextMatrix(sender.Row, EnumProductDetails.Free_Qty)
                Me.txtDiscRate.Text = sender.TextMatrix(sender.Row, EnumProductDetails.DISC_RATE)
                Me.txtCartons.Text = sender.TextMatrix(sender.Row, EnumProductDetails.Cartons)
                Me.txtLooses.Text = sender.TextMatrix(sender.Row, EnumProductDetails.Looses)

                If UCase(gstrBatchesFromPO) = "TRUE" And gstrTransferMode = "P" Then
                    Me.cmbBatch.Text = sender.TextMatrix(sender.Row, EnumProductDetails.Batch_No)
                End If

                ' Only an exact "Y" counts as a new batch; any other value, empty included,
                ' unchecks and hides both date pickers.
                If sender.TextMatrix(sender.Row, EnumProductDetails.newBatch) = "Y" Then
                    If sender.TextMatrix(sender.Row, EnumProductDetails.EXP_DATE) <> "" Then
                        ' The grid text is converted implicitly to a date; text that cannot be
                        ' read as a date throws and is reported by the handler below.
                        Me.dtpExpDate.Value = sender.TextMatrix(sender.Row, EnumProductDetails.EXP_DATE)
                        Me.dtpExpDate.Checked = True
                    Else
                        Me.dtpExpDate.Checked = False
                    End If

                    If sender.TextMatrix(sender.Row, EnumProductDetails.MFG_DATE) <> "" Then
                        ' Assigning a different Value here raises dtpMfgDate_ValueChanged, which
                        ' rewrites column 11 of grdGrn's current row.
                        Me.dtpMfgDate.Value = sender.TextMatrix(sender.Row, EnumProductDetails.MFG_DATE)
                        Me.dtpMfgDate.Checked = True
                    Else
                        Me.dtpMfgDate.Checked = False
                    End If

                    Me.dtpExpDate.Visible = True
                    Me.dtpMfgDate.Visible = True
                Else
                    Me.dtpMfgDate.Checked = False
                    Me.dtpExpDate.Checked = False

                    Me.dtpExpDate.Visible = False
                    Me.dtpMfgDate.Visible = False
                End If
            End With
        Catch Ex As Exception
            ' The message carries the original message, a newline, the form's type name and the
            ' name of the method that failed.
            Throw New ApplicationException(Ex.Message & vbNewLine & TypeName(Me) & ":" & Ex.TargetSite.Name)
        End Try
    End Sub

    Private Sub dtpMfgDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpMfgDate.ValueChanged
        ' The month is written without padding, so month 3 gives "3/" followed by the four-digit
        ' year.
        grdGrn.TextMatrix(grdGrn.Row, 11) = dtpMfgDate.Value.Month & "/" & dtpMfgDate.Value.Year
    End Sub
End Class
