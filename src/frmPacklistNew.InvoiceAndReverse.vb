Partial Public Class frmPacklistNew
    Inherits System.Windows.Forms.Form

    Private Sub CmdInvoice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdInvoice.Click
        Dim dsPkI As New DataSet
        Dim dtPkIDBNote As DataTable
        Dim DTHdrAccm As New DataTable
        dtPkIDBNote = New DataTable
        Dim objPkI As New BusServices.WsPackListNew.WsPackListNew
        Dim R2 As DataRow
        Dim ObjOrder As BusServices.WsOrderEntry.WsOrderEntry
        Dim dblnIsExpired As Boolean
        Try


            ' Exit Try skips the Catch but still reaches the cleanup loop after End Try.
            If mblnCanAdd = False Then Exit Try
            If Me.dgrdPkl.RowCount = 0 Then Exit Try

            DTHdrAccm.TableName = "HDR"
            DTHdrAccm.Columns.Add("PklID")
            DTHdrAccm.Columns.Add("DOC_TYPE")
            DTHdrAccm.Columns.Add("DOC_SUB_TYPE")
            DTHdrAccm.Columns.Add("YEAR_ID")
            DTHdrAccm.Columns.Add("Currency")
            DTHdrAccm.Columns.Add("ExchangeRate")
            DTHdrAccm.Columns.Add("UserID")
            DTHdrAccm.Columns.Add("LoginDate", Type.GetType("System.DateTime"))
            DTHdrAccm.Columns.Add("REASON_ID", Type.GetType("System.String"))

            R2 = DTHdrAccm.NewRow
            R2("PklID") = cmbPklNo.SelectedValue
            R2("LoginDate") = ModGlobal.gStrLoginDate
            R2("DOC_TYPE") = "ININ"
            R2("DOC_SUB_TYPE") = gstrSubTranType
            R2("YEAR_ID") = ModGlobal.gStrLOBYear
            R2("Currency") = ModGlobal.gstrCurrency
            R2("ExchangeRate") = ModGlobal.gstrExchangeRate
            R2("UserID") = ModGlobal.gstrUserId
            ' The reason is read from the first grid row only, so it is assumed to be the same for
            ' every row of the packing list.
            R2("REASON_ID") = dgrdPkl.Rows(0).Cells("REASON_ID").Value

            If gblnCheckDLNoExpired = CBool("TRUE") Then
                ObjOrder = New BusServices.WsOrderEntry.WsOrderEntry
                dblnIsExpired = ObjOrder.IsDLNoExpired(CStr(Me.cmbPklAccName.SelectedValue), ModGlobal.gStrCompCode, ModGlobal.gStrLocCode, ModGlobal.gStrLoginDate)
                If dblnIsExpired = True Then
                    MsgBox("Customer " & Me.cmbPklAccName.Text & " Drug Lincence is Expired.", MsgBoxStyle.Information, "Message")
                    ' Exit Sub skips the cleanup, which is harmless here because no table has been
                    ' added to dsPkI yet.
                    Exit Sub
                End If
            End If
            DTHdrAccm.Rows.Add(R2)
            dsPkI.Tables.Add(DTHdrAccm)

            ' These two form-level tables are attached, not copied, so the loop after End Try must
            ' detach them before the next click can add them again.
            dsPkI.Tables.Add(mdtTaxDataProductWise)
            dsPkI.Tables.Add(dtTaxData)

            ' Copy keeps the grid's bound table out of the dataset; a DataSource that is not a
            ' DataTable throws here and ends in the generic message.
            dtPkIDBNote = CType(dgrdDBNote.DataSource, DataTable).Copy
            dtPkIDBNote.TableName = "DBNote"
            dsPkI.Tables.Add(dtPkIDBNote)

            If mstrDocType = "ININ" And gstrSubTranType.Contains("G") = False Then
                If MsgBox("Convert This Packlist To Invoice", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' Both branches call the same service method with the same dataset, where
                    ' DOC_TYPE is always "ININ". The returned text is shown, and the pending lists
                    ' are then reloaded.
                    MsgBox(objPkI.CmdInvoice_Click(dsPkI), MsgBoxStyle.OkOnly)
                    FillPendingPklAccounts()
                End If
            Else
                If MsgBox("Convert This Packlist To STN", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    MsgBox(objPkI.CmdInvoice_Click(dsPkI), MsgBoxStyle.OkOnly)
                    FillPendingPklAccounts()
                End If
            End If
        Catch ex As Exception
            ' The known conflict is recognised only by its message text, so a reworded server
            ' message falls through to the raw text.
            If ex.Message.Contains("Packlist already Allocated or Reversed") = True Then
                MsgBox("Packlist already Allocated or Reversed. Kindly click on refresh Button")
            Else
                MsgBox(ex.Message)
            End If
        End Try
        ' Removing from the last index down detaches every table, including the shared tax tables,
        ' even after an error.
        For i As Integer = dsPkI.Tables.Count - 1 To 0 Step -1
            dsPkI.Tables.RemoveAt(i)
        Next
        dsPkI = Nothing : DTHdrAccm = Nothing
    End Sub


    Private Sub CmdCancelPkL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancelPkL.Click
        Dim DS As New DataSet
        Dim DTHDRSave As New DataTable
        Dim ObjPkI As New BusServices.WsPackListNew.WsPackListNew
        Dim DR As DataRow
        Try

            If mblnCanAdd = False Then Exit Try
            If Me.dgrdPkl.RowCount = 0 Then Exit Try

            ' The reversal request holds only the selected packing list id and the login date, in
            ' one unnamed table.
            DTHDRSave.Columns.Add("DOC_ID")
            DTHDRSave.Columns.Add("LoginDate", Type.GetType("System.DateTime"))
            DR = DTHDRSave.NewRow
            DR("DOC_ID") = cmbPklNo.SelectedValue
            DR("LoginDate") = ModGlobal.gStrLoginDate
            DTHDRSave.Rows.Add(DR)

            DS.Tables.Add(DTHDRSave)

            If MsgBox("Do you want To Reverse this PAcklist", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                MsgBox(ObjPkI.ReversePkList(DS), MsgBoxStyle.OkOnly)
                FillPendingPklAccounts()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        DTHDRSave = Nothing : DS = Nothing : ObjPkI = Nothing

    End Sub


    Private Sub tabPackList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabPackList.SelectedIndexChanged
        ' The orders tab loads pending orders, and any other tab reloads pending packing lists, so
        ' the lists are refreshed on every tab switch.
        If tabPackList.SelectedTab.Name = tpOrdPkl.Name Then
            FillPendingOrdAccounts()
        Else

            FillPendingPklAccounts()

        End If
    End Sub

End Class
