Imports BusServices
Imports BusServices.WsRetGoodAdv
Imports System.Data.SqlClient
Imports System.Data.OleDb

Partial Public Class FrmRGA
    Inherits System.Windows.Forms.Form


    Private Sub CmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        Dim dblQty As Double
        Dim intRowCount As Integer
        Try

            ' Both the form-level permission flag and the button state must allow deletion;
            ' otherwise the click does nothing, not even a cursor change.
            If mblnCanDelete = False Or CmdDelete.Enabled = False Then Exit Sub


            Me.Cursor = Cursors.AppStarting
            Dim DelRow As Integer
            Dim objRGA As New bsRGA
            Dim ObjWsRGA As New BusServices.WsRetGoodAdv.WsRetGoodAdv
            Dim objBatch As New bsBatch
            ' A status of "N" skips every branch, so the click only resets the cursor.
            If Trim(TxtStatus.Text) <> "N" Then
                If CmdDelete.Enabled Then

                    If blnRGARequest = True Then
                        ' In request mode, a filled column 13 on the selected list row means an
                        ' advice already exists for the request, and deletion is refused.
                        If flxList.TextMatrix(flxList.Row, 13) <> "" Then
                            MsgBox("This RGA Request can't be Deleted as RGA is already generated against this Request", MsgBoxStyle.Information, "Message")
                            Exit Sub
                        End If
                        If MsgBox("Request No. - " & txtRgaNo.Text & "  will be reversed. " & vbCrLf & "Continue - ?", MsgBoxStyle.YesNo, "Meesage") = MsgBoxResult.Yes Then
                            'here we will delete the data from RGA_dtl and RGA_hdr
                            Dim dsdeleteTrans As New DataSet
                            Dim objConRGA As New BusServices.WsRetGoodAdv.ObjRetGoodAdv
                            objConRGA = setBsProperties()
                            ' The request is deleted by the key held in txtRgaNo.Tag, not by the
                            ' displayed number. User id, IP address and machine name go along with
                            ' the key.
                            objRGA.DeleteRGARequest(txtRgaNo.Tag, gstrUserId, gstrSystemIPAddress, gstrSystemName)
                            ' Reuses the cancel handler to reset the screen once the delete has
                            ' succeeded.
                            CmdCancel_Click(sender, e)

                        Else
                            If DelRow = 7 Then
                                txtRgaNo.Focus()
                                Exit Sub
                            End If
                        End If
                    Else

                        ' The checks below run in a fixed order and the first failure stops the
                        ' click. They test the finance status of list column 1, then column 13,
                        ' then credit adjustment, then month closure, then per-batch stock and
                        ' scrap.
                        If objRGA.IsFaImpStatus(flxList.TextMatrix(flxList.Row, 1)) = True Then
                            MsgBox("This RGA can't be reversed as Credit Note is Process for Finance", MsgBoxStyle.Information, "Message")
                            Exit Sub
                        End If

                        If UCase(gstrDeleteConvertedRGA) = "FALSE" Then
                            If flxList.TextMatrix(flxList.Row, 13) <> "" Then
                                MsgBox("This RGA can't be reversed as Credit Note is already generated against this RGA", MsgBoxStyle.Information, "Message")
                                Exit Sub
                            End If
                        End If


                        ' Uses TxtStatus.Tag as the key rather than the status text.
                        If objRGA.IsCreditAdjusted(TxtStatus.Tag) = True Then
                            MsgBox(" This RGA can't be reversed as Credit Note of " & vbCrLf & _
                                    "Customer:  " & Trim(CmbCustName.Text) & " is already adjusted.", MsgBoxStyle.Information, "Message")
                            Exit Sub
                        End If

                        'if the months is closed then we can't delete the RGA
                        If objRGA.IsPreviousMonthRGA(gStrCompCode, gStrLocCode, gStrLOBCode, txtRgaNo.Tag) = True Then
                            MsgBox(" This RGA can't be reversed because month is alreday closed ", MsgBoxStyle.Critical, "Message")
                            Exit Sub
                        End If
                        Dim dsBatches As DataSet
                        ' Both the confirmation prompt and the reversal sit inside this block.
                        ' With no detail rows past the first, the click ends with no prompt.
                        If fgDet.Rows > 1 Then
                            dsBatches = New DataSet
                            For intRowCount = 1 To fgDet.Rows - 1
                                ' Fetches available stock for the batch in column 5 of the product
                                ' in column 1, using column 11 as the first item key. Each row
                                ' replaces the previous DataSet.
                                dsBatches = objBatch.GetBatchesQtyRate(gStrLocCode, Trim(fgDet.TextMatrix(intRowCount, 11)), gStrCompCode, Trim(fgDet.TextMatrix(intRowCount, 1)), Trim(fgDet.TextMatrix(intRowCount, 5)), "N", gStrLocState, False, False)
                                ' If no batch record comes back, that row skips the stock and
                                ' scrap checks entirely.
                                If dsBatches.Tables(0).Rows.Count > 0 Then
                                    dblQty = 0
                                    ' An available quantity whose Val is zero is forced to 0. Any
                                    ' other value is taken as stored.
                                    dblQty = IIf(Val(dsBatches.Tables(0).Rows(0)("avl_qty")) = 0, 0, dsBatches.Tables(0).Rows(0)("avl_qty"))

                                    ' Only rows with a returned quantity in column 17 are checked.
                                    If Trim(fgDet.TextMatrix(intRowCount, 17)) <> "" Then

                                        If adoReasonsRs.Tables(0).Rows.Count > 0 Then
                                            ' Single quotes in the reason code are doubled so the
                                            ' RowFilter expression stays valid; for example, a
                                            ' code a'b becomes 'a''b'.
                                            adoReasonsRs.Tables(0).DefaultView.RowFilter = "source_id='R' AND REASON_ID ='" + Replace(Trim(fgDet.TextMatrix(intRowCount, 29)), "'", "''") + "'"
                                            ' Only reasons that updated stock need stock still on
                                            ' hand to undo. Rows with other reasons pass through
                                            ' unchecked.
                                            If adoReasonsRs.Tables(0).DefaultView.Count > 0 AndAlso adoReasonsRs.Tables(0).DefaultView(0).Item("update_stock") = "Y" Then
                                                ' The returned quantity must not exceed current
                                                ' stock. For example, a returned quantity of 5
                                                ' against avl_qty 5 passes, while 5 against 3 jumps
                                                ' to the stock message.
                                                If Val(Trim(fgDet.TextMatrix(intRowCount, 17))) <= dblQty Then
                                                    If Trim(fgDet.TextMatrix(intRowCount, 29)) <> "" Then
                                                        If gblnExpiredRGAPrivodor = True Then
                                                            ' With the flag set, the scrap check also covers
                                                            ' R000006. Without it, only R000001 and R000005 are
                                                            ' checked.
                                                            If Trim(fgDet.TextMatrix(intRowCount, 29)) = "R000001" Or Trim(fgDet.TextMatrix(intRowCount, 29)) = "R000005" Or Trim(fgDet.TextMatrix(intRowCount, 29)) = "R000006" Then
                                                                ' The scrap lookup is keyed by product, batch,
                                                                ' reason, the advice key in txtRgaNo.Tag, company
                                                                ' and line of business.
                                                                If objRGA.IsCheckScrap(Trim(fgDet.TextMatrix(intRowCount, 1)), Trim(fgDet.TextMatrix(intRowCount, 5)), Trim(fgDet.TextMatrix(intRowCount, 29)), txtRgaNo.Tag, gStrCompCode, gStrLOBCode) = True Then
                                                                    MsgBox("This RGA can't be reversed as " & vbCrLf & "Product:  " & Trim(fgDet.TextMatrix(intRowCount, 3)) & vbCrLf & "BatchNo : " & Trim(fgDet.TextMatrix(intRowCount, 5)) & " is already processed for Scrap.", MsgBoxStyle.Information, "Message")
                                                                    Exit Sub
                                                                End If
                                                            End If
                                                        Else
                                                            If Trim(fgDet.TextMatrix(intRowCount, 29)) = "R000001" Or Trim(fgDet.TextMatrix(intRowCount, 29)) = "R000005" Then
                                                                If objRGA.IsCheckScrap(Trim(fgDet.TextMatrix(intRowCount, 1)), Trim(fgDet.TextMatrix(intRowCount, 5)), Trim(fgDet.TextMatrix(intRowCount, 29)), txtRgaNo.Tag, gStrCompCode, gStrLOBCode) = True Then
                                                                    MsgBox("This RGA can't be reversed as " & vbCrLf & "Product:  " & Trim(fgDet.TextMatrix(intRowCount, 3)) & vbCrLf & "BatchNo : " & Trim(fgDet.TextMatrix(intRowCount, 5)) & " is already processed for Scrap.", MsgBoxStyle.Information, "Message")

                                                                    Exit Sub
                                                                End If
                                                            End If
                                                        End If
                                                    End If

                                                Else
                                                    MsgBox("This RGA can't be reversed as Stock is not available for " & vbCrLf & _
                                                    "Product:  " & Trim(fgDet.TextMatrix(intRowCount, 3)) & vbCrLf & "BatchNo : " & Trim(fgDet.TextMatrix(intRowCount, 5)) & "", MsgBoxStyle.Information, "Message")
                                                    Exit Sub
                                                End If
                                            End If
                                        End If

                                    End If

                                End If
                            Next


                            ' The user confirms only after every detail row has passed.
                            If MsgBox("RGA No. - " & txtRgaNo.Text & "  will be reversed. " & vbCrLf & "Continue - ?", MsgBoxStyle.YesNo, "Meesage") = MsgBoxResult.Yes Then
                                Dim dsdeleteTrans As New DataSet

                                Dim strMsg As String = ""

                                ' Adds the empty RGADetails table to dsdeleteTrans. This must come
                                ' before FillGrdData, which writes into Tables(0).
                                GetDataSetRGA(dsdeleteTrans)
                                strMsg = FillGrdData(dsdeleteTrans)
                                ' A non-empty message stops the reversal before any service call.
                                If strMsg <> "" Then Exit Sub

                                Dim objConRGA As New BusServices.WsRetGoodAdv.ObjRetGoodAdv
                                objConRGA = setBsProperties()
                                ' The number passed is the displayed advice number from its fifth
                                ' character on. For example, "RGA/0042" yields "0042". The
                                ' customer value is col2 of the selected code entry. An empty
                                ' return string means the reversal succeeded.
                                strMsg = objRGA.ReverseRGA(txtRgaNo.Tag, TxtStatus.Tag, Mid(txtRgaNo.Text, 5, Len(txtRgaNo.Text)), CmbCustCode.SelectedItem.col2, gStrCompCode, gStrLOBCode, gStrLocCode, dsdeleteTrans, adoReasonsRs, objConRGA, gstrCurrency, gstrExchangeRate, gstrUserId, gstrSystemIPAddress, gstrSystemName)
                                If strMsg <> "" Then
                                    MsgBox(strMsg, MsgBoxStyle.Critical, "Message")
                                    Me.Cursor = Cursors.Default
                                    Exit Sub
                                End If

                                ' Clears the form after a successful reversal.
                                CmdCancel_Click(sender, e)

                            Else
                                If DelRow = 7 Then
                                    txtRgaNo.Focus()
                                    Exit Sub
                                End If
                            End If
                        End If

                    End If

                End If
            End If

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ' Any exception, including those wrapped by the helpers below, ends up here as a
            ' message box, with the cursor restored.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = Cursors.Default
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Copies product id (column 1), batch number (column 5) and reason code (column 29) of each
    ''' detail grid row, from row 1 up, into the table that GetDataSetRGA created. Returns "" unless
    ''' an exception is raised.
    ''' </summary>
    Private Function FillGrdData(ByVal DSGrd As DataSet) As String

        Try
            FillGrdData = ""
            Dim DSRow As DataRow
            For Me.IntRows = 1 To fgDet.Rows - 1
                DSRow = DSGrd.Tables(0).NewRow
                DSRow("PRODID") = fgDet.TextMatrix(IntRows, 1)
                DSRow("BATCHNO") = fgDet.TextMatrix(IntRows, 5)
                DSRow("REASONCODE") = fgDet.TextMatrix(IntRows, 29)
                DSGrd.Tables(0).Rows.Add(DSRow)
            Next
        Catch ex As Exception
            ' Appends the form's type name and the failing method's name to the original message,
            ' so the error box in CmdDelete_Click shows where the failure happened.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Function

    ''' <summary>
    ''' Adds a three-column string table named RGADetails to the DataSet it is given, with each
    ''' column defaulting to "". Because Tables.Add rejects a duplicate name, the DataSet must not
    ''' already hold that table; CmdDelete_Click creates a fresh one each time.
    ''' </summary>
    Public Function GetDataSetRGA(ByVal gridDS As DataSet) As DataSet
        Try
            Dim sampleTab As DataTable = gridDS.Tables.Add("RGADetails")
            sampleTab.Columns.Add("PRODID", Type.GetType("System.String"))
            sampleTab.Columns("PRODID").DefaultValue = ""
            sampleTab.Columns.Add("BATCHNO", Type.GetType("System.String"))
            sampleTab.Columns("BATCHNO").DefaultValue = ""
            sampleTab.Columns.Add("REASONCODE", Type.GetType("System.String"))
            sampleTab.Columns("REASONCODE").DefaultValue = ""
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function


End Class
