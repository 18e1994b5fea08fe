Imports System.data.sqlclient
Imports CALDEMEX.ModuleCodes

Imports Utilities.Controls.Grd
Imports System.Xml
Imports System.Web.Services

Partial Public Class FrmCRDE
    Inherits System.Windows.Forms.Form

    '' program to handle C/dn notes

    ''' <summary>
    ''' Runs only while mblnAddFlag is set, so a change of return authorization clears the lines
    ''' only when adding; if nothing is selected the existing lines stay untouched.
    ''' </summary>
    Private Sub cmbRga_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRga.SelectionChangeCommitted
        If mblnAddFlag = True Then
            If CType(cmbRga, ComboBox).SelectedItem Is Nothing Then
                Exit Sub
            End If
            ' Cutting the grid to its header row drops every data line, and growing it back to two
            ' rows leaves one blank line for new entry.
            flxCNDN.Rows = 1
            flxCNDN.Rows = 2
        End If

    End Sub

    ''' <summary>
    ''' Computes interest for every line when the D000004 reason type's column 49 header is
    ''' double-clicked.
    ''' </summary>
    Private Sub CalculateDebitNoteInBulk()
        Dim inttCount As Integer
        Try
            ' Row 0 is the header, so the loop starts at 1; each data row is made the grid's
            ' current row before CalculateTotalInterest(False) is called for it.
            For inttCount = 1 To flxCNDN.Rows - 1 '     'To calculate Interest for the Debit note bulk

                flxCNDN.Row = inttCount
                CalculateTotalInterest(False)
            Next inttCount
        Catch oExp As Exception
            ' An exception stops the loop at the failing row; rows already processed keep their
            ' computed values.
            MsgBox(oExp.Message)
        End Try
        ' The cursor is reset here because the double-click handler exits straight after calling
        ' this method and skips its own reset.
        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Prices or un-prices the double-clicked line: a line already marked "Y" is reset to "N" with
    ''' a zero value, otherwise the path chosen by gstrCDReasonType computes its value.
    ''' </summary>
    Private Sub flxCNDN_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxCNDN.DblClick
        Dim drCNDN As DataRow
        Dim ds As DataSet
        Dim dv As DataView
        Dim objBillng As FrmBilling
        Dim strPath As String
        Dim arrSchemeDiscounts() As BusServices.WSCDMiscelleanous.CustomerDetails
        Dim arrSchemeDiscountsFree() As BusServices.WSCDMiscelleanous.CustomerDetails
        Try
            ' Nothing happens unless the selection is in column 49.
            If flxCNDN.ColSel = 49 Then
                ds = New DataSet
                Me.Cursor = Cursors.WaitCursor
                strPath = gstrFilePath_IbisParameter
                ' For D000004, a double-click on the column 49 header recalculates all lines
                ' instead of one.
                If (gstrCDReasonType = "D000004" And flxCNDN.MouseCol = 49 And flxCNDN.MouseRow = 0) Then
                    CalculateDebitNoteInBulk()
                    Exit Sub
                End If
                If ValidateGrd() = False Then
                    Me.Cursor = Cursors.Arrow
                    Exit Sub
                End If
                ' The line's source data is reread from CNDNGrd.xml under the parameter path on
                ' every double-click.
                ds.ReadXml(strPath & "CNDNGrd.xml")
                If gstrCDReasonType = "D000004" Then
                    ' For D000004 the filter uses only the document ID from column 3, so the first
                    ' row of that document is used.
                    ds.Tables(0).DefaultView.RowFilter = "DocID = '" & flxCNDN.TextMatrix(flxCNDN.RowSel, 3) & "' "

                Else

                    ' Other reason types match on document ID, product and batch, taken from
                    ' columns 3, 7 and 10 of the selected row.
                    ds.Tables(0).DefaultView.RowFilter = "DocID = '" & flxCNDN.TextMatrix(flxCNDN.RowSel, 3) & "' and prodid ='" & flxCNDN.TextMatrix(flxCNDN.RowSel, 7) & "' and batch ='" & flxCNDN.TextMatrix(flxCNDN.RowSel, 10) & "'"

                End If

                dv = ds.Tables(0).DefaultView
                ' If the filter matches nothing, Item(0) throws and the catch block reports the
                ' error.
                drCNDN = dv.Item(0).Row
                ' A "Y" line is being deselected, so its value is zeroed before totals are
                ' recalculated.
                If sender.TextMatrix(sender.Row, EnumCNDNCols.pintYesNo) = "Y" Then
                    sender.TextMatrix(sender.Row, EnumCNDNCols.pintYesNo) = "N"
                    sender.TextMatrix(sender.Row, EnumCNDNCols.pintDocVal) = 0
                    If gstrCDReasonType = "D000004" Then
                        ' Passing True recalculates interest after the deselection.
                        CalculateTotalInterest(True)
                    ElseIf gstrCDReasonType = "C000005" Then
                        objBillng = New FrmBilling
                        objBillng.drCNDN = drCNDN
                        gstrBillingElementsFor = "CN/DNForm"
                        objBillng.gstrCDReasonType = gstrCDReasonType
                        ' Scheme discounts are recalculated with "N" on a billing form that is
                        ' never shown.
                        CalculateSchemeDiscount(arrSchemeDiscounts, objBillng, "N")
                    End If

                Else
                    Select Case gstrCDReasonType
                        Case "C000002"
                            objBillng = New FrmBilling
                            objBillng.drCNDN = drCNDN
                            objBillng.gstrCDReasonType = gstrCDReasonType
                            gstrBillingElementsFor = "CN/DNForm"
                            ' Modal dialog; the line is marked "Y" and given DblNetVal only when
                            ' the dialog reports blnCalculated.
                            objBillng.ShowDialog()
                            If objBillng.blnCalculated = True Then
                                sender.TextMatrix(sender.Row, EnumCNDNCols.pintYesNo) = "Y"
                                sender.TextMatrix(sender.Row, EnumCNDNCols.pintDocVal) = objBillng.DblNetVal
                            End If
                            objBillng.Dispose()
                        Case "C000017"
                            objBillng = New FrmBilling
                            ' The grid's price difference (column 26), free quantity (14) and
                            ' quantity (13) overwrite the XML row before pricing; Val turns blank
                            ' cells into 0.
                            drCNDN.Item("PriceDiff") = flxCNDN.TextMatrix(flxCNDN.Row, 26)
                            drCNDN.Item("FreeQty") = Val(flxCNDN.TextMatrix(flxCNDN.Row, 14))
                            drCNDN.Item("Qty") = Val(flxCNDN.TextMatrix(flxCNDN.Row, 13))
                            objBillng.drCNDN = drCNDN
                            objBillng.gstrCDReasonType = gstrCDReasonType
                            gstrBillingElementsFor = "CN/DNForm"
                            objBillng.ShowDialog()
                            If objBillng.blnCalculated = True Then
                                sender.TextMatrix(sender.Row, EnumCNDNCols.pintYesNo) = "Y"
                                sender.TextMatrix(sender.Row, EnumCNDNCols.pintDocVal) = objBillng.DblNetVal
                            End If
                            objBillng.Dispose()
                        Case "C000003", "D000003"
                            objBillng = New FrmBilling
                            objBillng.drCNDN = drCNDN
                            gstrBillingElementsFor = "CN/DNForm"
                            objBillng.gstrCDReasonType = gstrCDReasonType
                            ' No dialog is shown: the load and OK handlers are called directly, so
                            ' this pass computes silently.
                            objBillng.FrmBilling_Load(objBillng, e)
                            objBillng.CmdOK_Click(sender, e)
                            If objBillng.blnCalculated = True Then

                                ' A second, fresh form repeats the calculation with ablnDiff set,
                                ' and only when both passes succeed is calculateDocValue run for
                                ' the document, product and batch.
                                objBillng = New FrmBilling
                                objBillng.drCNDN = drCNDN
                                gstrBillingElementsFor = "CN/DNForm"
                                objBillng.ablnDiff = True
                                objBillng.gstrCDReasonType = gstrCDReasonType
                                objBillng.FrmBilling_Load(objBillng, e)
                                objBillng.CmdOK_Click(sender, e)
                                If objBillng.blnCalculated = True Then
                                    calculateDocValue(drCNDN.Item("DocID"), drCNDN.Item("ProdID"), drCNDN.Item("Batch"))
                                End If

                            End If

                        Case "C000005"
                            objBillng = New FrmBilling
                            objBillng.drCNDN = drCNDN
                            gstrBillingElementsFor = "CN/DNForm"
                            objBillng.gstrCDReasonType = gstrCDReasonType
                            objBillng.ShowDialog()
                            If objBillng.blnCalculated = True Then
                                sender.TextMatrix(sender.Row, EnumCNDNCols.pintYesNo) = "Y"
                                sender.TextMatrix(sender.Row, EnumCNDNCols.pintDocVal) = objBillng.DblNetVal
                                ' After the line is priced, free-goods scheme discounts are
                                ' applied with "Y", reusing the same billing form.
                                CalculateSchemeDiscount(arrSchemeDiscountsFree, objBillng, "Y")
                            End If
                            objBillng.Dispose()

                        Case "D000002"
                            objBillng = New FrmBilling
                            objBillng.drCNDN = drCNDN
                            gstrBillingElementsFor = "CN/DNForm"
                            objBillng.gstrCDReasonType = gstrCDReasonType
                            objBillng.ShowDialog()
                            If objBillng.blnCalculated = True Then
                                sender.TextMatrix(sender.Row, EnumCNDNCols.pintYesNo) = "Y"
                                sender.TextMatrix(sender.Row, EnumCNDNCols.pintDocVal) = objBillng.DblNetVal
                            End If
                            objBillng.Dispose()

                        Case "D000004"

                            ' Passing False computes interest for the line when it is being
                            ' selected.
                            CalculateTotalInterest(False)
                    End Select

                End If
                Me.Cursor = Cursors.Arrow


            End If
        Catch oExp As Exception
            Me.Cursor = Cursors.Arrow
            ' The error is shown both in the information box and in a critical message box.
            txtInformation.Text = oExp.Message
            MsgBox(oExp.Message, MsgBoxStyle.Critical, "Error")
        End Try
        ' Also runs after a normal finish, replacing the Arrow cursor set above with the default
        ' cursor.
        Me.Cursor = Cursors.Default

    End Sub

End Class
