Imports BusServices
Partial Public Class FrmQuickInvoice
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the column sets of the order grid and the free-goods grid, then hides every column
    ''' not on a short list and makes all columns read-only, so the grids only display rows and are
    ''' never typed into.
    ''' </summary>
    Sub flxSettingLoad()
        Dim intCount As Integer, intCount1 As Integer
        Dim cols As DataGridViewColumnCollection

        Try
            '============================================================================
            '   Set Grid Structure
            '============================================================================
            cols = dgrdOrder.Columns
            ' Each column is added by key and header; the loops below and other code look columns
            ' up by the key, so a renamed key silently becomes a hidden column.
            cols.Add("PROD_CODE", "Product Code")
            cols("PROD_CODE").Width = 100

            cols.Add("PROD_NAME", "Product Name")
            cols("PROD_NAME").Width = 200

            cols.Add("BATCH_ID", "Batch")
            cols("BATCH_ID").Width = 150

            cols.Add("QTY", "Qty")
            cols("QTY").Width = 75

            cols.Add("ALLOC_QTY", "Alloc Qty")
            cols("ALLOC_QTY").Width = 75

            cols.Add("UCP", "UCP")
            cols.Add("Octroi", "Octroi")
            cols.Add("ORGMRP", "MRP")
            cols("ORGMRP").Width = 100

            cols.Add("MRP", "NET MRP")
            cols("MRP").Width = cols("MRP").MinimumWidth
            cols.Add("DiscRate", "Disc %")
            cols("DiscRate").Width = 100
            cols.Add("RATE", "Rate")

            cols("RATE").Width = 100
            cols.Add("MRPRATE", "MRPRATE")
            cols("MRPRATE").Visible = False

            cols.Add("UED", "UED")
            cols.Add("NRP", "NRP")
            cols.Add("TRF", "TRF")
            cols.Add("RATE1", "RATE1")
            cols.Add("RATE2", "RATE2")
            cols.Add("RATE3", "RATE3")
            cols.Add("RATE4", "RATE4")
            cols.Add("RATE5", "RATE5")
            cols.Add("RATE6", "RATE6")
            cols.Add("RATE7", "RATE7")
            cols.Add("RATE8", "RATE8")
            cols.Add("RATE9", "RATE9")
            cols.Add("TAX_RATE", "TAX_RATE")
            cols.Add("MFG_DATE", "MFG_DATE")
            cols.Add("EXP_DATE", "EXP_RATE")
            cols.Add("SCHEME_NO", "SCHEME_NO")
            cols.Add("SCHEME_TYPE", "SCHEME_TYPE")

            cols.Add("Lobid", "Lobid")
            ' PROD_ID and COMBI_MAIN_ID get empty headers because the loop below hides them; they
            ' only carry ids with each row.
            cols.Add("PROD_ID", "")
            cols.Add("COMBI_MAIN_ID", "")

            cols.Add("CGST", "CGST")
            cols.Add("SGST", "SGST")
            cols.Add("IGST", "IGST")
            cols.Add("CONV_FACTOR", "CONV_FACTOR")
            cols = Nothing

            cols = dgFreeDetails.Columns
            cols.Add("MAIN_PROD_CODE", "Product Code")
            cols("MAIN_PROD_CODE").Width = 100

            cols.Add("MAIN_PROD_NAME", "Product Name")
            cols("MAIN_PROD_NAME").Width = 200

            cols.Add("MAIN_BATCH_ID", "Batch")
            cols("MAIN_BATCH_ID").Width = 40

            cols.Add("FREE_PROD_CODE", "Free Product Code")
            cols("FREE_PROD_CODE").Width = 100

            cols.Add("FREE_PROD_NAME", "Free Product Name")
            cols("FREE_PROD_NAME").Width = 200

            cols.Add("FREE_BATCH_ID", "Free Batch")
            cols("FREE_BATCH_ID").Width = 40

            cols.Add("RATE", "Rate")
            cols("RATE").Width = 75

            cols.Add("ALLOC_QTY", "Alloc Qty")
            cols("ALLOC_QTY").Width = 75

            cols.Add("UCP", "UCP")
            cols.Add("Octroi", "Octroi")
            cols.Add("ORGMRP", "MRP")
            cols("ORGMRP").Width = 75

            cols.Add("MRP", "NET MRP")
            cols("MRP").Width = cols("MRP").MinimumWidth

            cols.Add("NRP", "NRP")
            cols.Add("UED", "UED")
            cols.Add("TRF", "TRF")
            cols.Add("RATE1", "RATE1")
            cols.Add("RATE2", "RATE2")
            cols.Add("RATE3", "RATE3")
            cols.Add("RATE4", "RATE4")
            cols.Add("RATE5", "RATE5")
            cols.Add("RATE6", "RATE6")
            cols.Add("RATE7", "RATE7")
            cols.Add("RATE8", "RATE8")
            cols.Add("RATE9", "RATE9")
            cols.Add("TAX_RATE", "TAX_RATE")
            cols.Add("SCHEME_NO", "SCHEME_NO")
            cols.Add("SCHEME_TYPE", "SCHEME_TYPE")
            cols.Add("LOB_ID", "LOB_ID Code")
            cols.Add("MAIN_PROD_ID", "Prod_Id")
            cols.Add("FREE_PROD_ID", "Free_Prod_Id")
            cols.Add("MFG_DATE", "MFG_DATE")
            cols.Add("EXP_DATE", "EXP_RATE")
            cols.Add("COMBI_MAIN_ID", "")

            cols.Add("CGST", "CGST")
            cols.Add("SGST", "SGST")
            cols.Add("IGST", "IGST")
            cols.Add("CONV_FACTOR", "CONV_FACTOR")

            cols = Nothing

            '===================================================================
            '   In orders entry we will take only certain fields so set visible
            '   property of other fields to false.. The user should be able to enter only specific fields
            '===================================================================
            With dgrdOrder
                ' Empty Case branches keep those columns visible, so the order grid shows eight
                ' columns: PROD_CODE, PROD_NAME, BATCH_ID, QTY, ALLOC_QTY, ORGMRP, DiscRate and
                ' RATE; every other column is hidden.
                For intCount = 0 To .ColumnCount - 1
                    Select Case .Columns(intCount).Name
                        Case "PROD_CODE", "PROD_NAME", "BATCH_ID"

                        Case "RATE", "ALLOC_QTY", "DiscRate", "QTY", "ORGMRP"

                        Case Else
                            .Columns(intCount).Visible = False
                    End Select
                    ' Applied to visible and hidden columns alike, so no cell in the order grid
                    ' can be edited in place.
                    .Columns(intCount).ReadOnly = True
                Next
            End With

            '===================================================================
            '   In Free  Free catalogue is of self explanatory  so set visible
            '   property of other fields to false.. The user should be able to enter only specific fields
            '===================================================================
            With dgFreeDetails
                ' Here nine columns stay visible: both product codes, both names, both batches,
                ' RATE, MRP and ALLOC_QTY; unlike the order grid, ORGMRP is hidden.
                For intCount1 = 0 To .ColumnCount - 1
                    Select Case .Columns(intCount1).Name
                        Case "MAIN_PROD_CODE", "MAIN_PROD_NAME"

                        Case "FREE_PROD_CODE", "FREE_PROD_NAME"

                        Case "FREE_BATCH_ID", "MAIN_BATCH_ID"

                        Case "RATE", "MRP"
                        Case "ALLOC_QTY"

                        Case Else
                            .Columns(intCount1).Visible = False

                    End Select
                    .Columns(intCount1).ReadOnly = True
                Next
            End With


        Catch ex As Exception
            ' The message is shown on the form, then the error is raised again with the form's
            ' type name and the failing method's name, so the caller must catch it.
            txtInformation.Text = "ERROR : " & ex.Message
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Loads customer masters through bsOrderEntry and head-office products through the
    ''' quick-invoice service, and fills each pair of name and code pickers from the same data so
    ''' the change handlers can map one to the other.
    ''' </summary>
    Private Sub FillCombos()

        Dim bs As bsOrderEntry
        Dim dst As New DataSet
        Dim dst1 As DataSet
        Dim dst2 As New DataSet
        Dim ArrCol As String()

        Dim tstrCustStr As String()
        Dim tstrCustCodeStr As String()
        dst1 = New DataSet
        bs = New bsOrderEntry
        Dim clsData As New WsOrderEntry.SndOrderEntry
        Dim gen As New Utilities.Utilities
        Dim utsService As New BusServices.wsQuickInvoice.wsQuickInvoice


        Try
            clsData.ErrorMessage = ""
            ' A service error stored in clsData.ErrorMessage is only shown; the pickers are still
            ' filled from whatever came back.
            dst = bs.GetAccMasters(gStrLOBCode, gStrLocCode, gStrCompCode, clsData)
            If clsData.ErrorMessage <> "" Then    'If Any Errror
                MsgBox(clsData.ErrorMessage, MsgBoxStyle.Information, "Message")
            End If

            clsData.ErrorMessage = ""
            If clsData.ErrorMessage <> "" Then    'If Any Errror
                MsgBox(clsData.ErrorMessage, MsgBoxStyle.Information, "Message")
            End If

            With gen
                CmbCustName.DropDownWidth = 250
                ' The column order matters: the change handlers copy COL2 across, so for this name
                ' picker COL2 is ACC_CODE, and in the code picker below COL2 is ACC_NAME_CITY.
                CmbCustName.ColumnWidth = "250;0;0;0;0"
                tstrCustStr = New String() {"ACC_NAME_CITY", "ACC_CODE", "ACC_ID", "CUST_TYPE_ID", "STATE_ID"}
                .Fill_IBISCombo(CmbCustName, dst, tstrCustStr)
                ' The sort is set after the name picker is filled, so only the code picker's table
                ' is in code order; for example, codes C03, C01, C02 become rows 0, 1, 2 as C01,
                ' C02, C03. CmbCustName_SelectedIndexChanged reads
                ' SourceDataTable.Rows(cmbCustCode.SelectedIndex), which relies on rows and items
                ' sharing this order.
                dst.Tables(0).DefaultView.Sort = "ACC_CODE"
                ' TAX_BASE and OCTROI become COL4 and COL5; the customer-name handler reads COL5
                ' as the octroi flag. ToTable copies every column, so discount and pricing columns
                ' stay on each row.
                tstrCustCodeStr = New String() {"ACC_CODE", "ACC_NAME_CITY", "ACC_ID", "TAX_BASE", "OCTROI"}
                .Fill_IBISCombo(cmbCustCode, dst.Tables(0).DefaultView.ToTable(), tstrCustCodeStr)
            End With

            mdstHoProduct = utsService.GetHoProdMasters(gStrLOBCode, gStrLocCode, gStrCompCode)
            If clsData.ErrorMessage <> "" Then    'If Any Errror
                MsgBox(clsData.ErrorMessage, MsgBoxStyle.Information, "Message")

            End If
            ' WriteXml overwrites Product.xml in the parameter folder each time the products load.
            mdstHoProduct.WriteXml(gstrFilePath_IbisParameter & "Product.xml")

            With gen
                CmbProdName.ColumnWidth = "300;0;0;0"
                ArrCol = New String() {"PROD_NAME", "PROD_CODE", "PROD_ID", "BATCH_ITEM"}
                .Fill_IBISCombo(CmbProdName, mdstHoProduct, ArrCol)

                cmbProdCode.ColumnWidth = "100;0;0;0"
                ArrCol = New String() {"PROD_CODE", "PROD_NAME", "PROD_ID", "BATCH_ITEM"}
                ' The code picker gets a copy of the product table while the name picker gets the
                ' dataset; COL2 is PROD_CODE for names and PROD_NAME for codes, which the product
                ' handlers swap into each other.
                .Fill_IBISCombo(cmbProdCode, mdstHoProduct.Tables(0).DefaultView.ToTable.Copy, ArrCol)
            End With

        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

        ' Reached only when no error was thrown, because the Catch above rethrows.
        bs = Nothing
        dst = Nothing
        dst1 = Nothing
        dst2 = Nothing
        gen = Nothing
        clsData = Nothing
    End Sub


    ''' <summary>
    ''' Maps control-key characters to actions: 1 (Ctrl+A) adds, 19 (Ctrl+S) saves and 18 (Ctrl+R)
    ''' cancels; 5, 6 and 4 are caught and do nothing.
    ''' </summary>
    Private Sub FrmOrderEntry_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        If Asc(e.KeyChar) = 1 Then
            ' The keyboard path calls the handler even when the button is disabled, which is why
            ' CmdAdd_Click checks CmdAdd.Enabled itself.
            CmdAdd_Click(sender, e) 'Add Transaction
        ElseIf Asc(e.KeyChar) = 19 Then
            CmdSave_Click(sender, e) 'Save Transaction
        ElseIf Asc(e.KeyChar) = 5 Then
        ElseIf Asc(e.KeyChar) = 6 Then
        ElseIf Asc(e.KeyChar) = 4 Then
        ElseIf Asc(e.KeyChar) = 18 Then 'Quit Transaction
            CmdCancel_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Returns the screen to its idle state: customers can be picked, products and saving are
    ''' locked, and all entry data is cleared. CmdAdd_Click also runs it first, so every new entry
    ''' starts from this same reset.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Me.Cursor = Cursors.AppStarting

        Try
            ' Add comes back only if the user holds add rights; ValidateLastTransactDate may
            ' disable it again straight after.
            CmdAdd.Enabled = mblnCanAdd
            CmdSave.Enabled = False
            CmdCancel.Enabled = True
            cmbCustCode.Enabled = True
            CmbCustName.Enabled = True

            cmbProdCode.Enabled = False
            CmbProdName.Enabled = False

            cmbBatch.SelectedIndex = -1

            cmdPack.Enabled = False

            txtOrderValue.Text = ""
            ' ClearForm rethrows its errors; the Catch below shows them, and in that case mdtCombi
            ' is not cleared and the tab is not switched.
            ClearForm()
            mdtCombi.Rows.Clear()
            tbMain.SelectedTab = tbDetails


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        ' Always reached, because the Catch does not rethrow.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Resets header fields to an empty entry: no document number, both dates back to the login
    ''' date and unchecked, no customer, flags and discounts cleared, grids emptied, and quantity
    ''' and batch locked.
    ''' </summary>
    Private Sub ClearForm()
        Try
            txtDocNo.Text = ""
            ' The document number is editable again here, while CmdAdd_Click makes it read-only
            ' with a placeholder.
            txtDocNo.ReadOnly = False
            DtpDocDate.Enabled = True
            DtpDocDate.Value = gStrLoginDate
            DtpDocDate.Checked = False
            txtRefNo.Text = ""
            txtInformation.Text = ""

            DtpRefDate.Value = gStrLoginDate
            DtpRefDate.Checked = False
            CmbCustName.Text = ""
            CmbCustName.SelectedIndex = -1

            cmbCustCode.SelectedIndex = -1
            CmbCustName.Focus()

            chkSpecialPrice.Checked = False
            chkOctroi.Checked = False
            dgrdOrder.DataSource = Nothing
            txtRemarks.Text = ""
            chkCashDisc.Checked = False
            txtTradeDisc.Text = ""
            ' Passing False turns off the Enabled state of the quantity box and batch picker; it
            ' does not hide them.
            SetControlVisible(False)
            dgFreeDetails.Rows.Clear()
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Asks the order service whether the login date may be used for a transaction. Returns True
    ''' when the service gives back an empty message; otherwise it shows the message with
    ''' dtTransDate in UI format, disables Add and returns False.
    ''' </summary>
    Private Function ValidateLastTransactDate() As Boolean
        Dim objOrderData As BusServices.WsOrderEntry.SndOrderEntry
        Dim objOrder As bsOrderEntry
        Dim gen As Utilities.Utilities
        Dim strRtnMsgAccPeriod As String
        Dim dtTransDate As Date


        Try
            gen = New Utilities.Utilities
            objOrder = New bsOrderEntry
            objOrderData = New BusServices.WsOrderEntry.SndOrderEntry
            ' Set first so that an empty reply means the date is accepted.
            ValidateLastTransactDate = True

            strRtnMsgAccPeriod = objOrder.ValidateTransactDate(gStrCompCode, gStrLocCode, gStrLoginDate, dtTransDate, gStrLOBCode)
            If strRtnMsgAccPeriod <> "" Then
                MsgBox(strRtnMsgAccPeriod & " " & gen.DateInUIFormat(dtTransDate), MsgBoxStyle.Information, "Error Message")
                ' Add stays disabled until something sets it again, such as the next
                ' CmdCancel_Click.
                CmdAdd.Enabled = False

                ValidateLastTransactDate = False
            End If

        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

        objOrder = Nothing
        gen = Nothing

    End Function

    ''' <summary>
    ''' Opens a new entry. The order is: reset the screen, check the posting date, refuse at head
    ''' office, then unlock the entry fields.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        ' Both checks are needed because the Ctrl+A shortcut reaches this handler without going
        ' through the button.
        If Not mblnCanAdd Or Not CmdAdd.Enabled Then Exit Sub

        Try
            CmdCancel_Click(sender, e)

            ' A failed check leaves the screen in the reset state from CmdCancel_Click, with Add
            ' disabled by the check.
            If Not ValidateLastTransactDate() Then Exit Sub

            ' Head office is recognised only by the exact location code "HDOF"; the screen stays
            ' reset, and Add stays enabled, so the message repeats on each try.
            If gStrLocCode = "HDOF" Then
                MsgBox("Transaction entries are not allowed at Head Office ....", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            Me.Cursor = Cursors.AppStarting


            dgrdOrder.DataSource = Nothing
            dgFreeDetails.DataSource = Nothing
            CmdAdd.Enabled = False
            CmdSave.Enabled = mblnCanSave

            ' The placeholder is locked so the user cannot type a number, and the document date is
            ' fixed to the login date.
            txtDocNo.Text = "<New>"
            txtDocNo.ReadOnly = True

            DtpRefDate.Checked = False
            DtpDocDate.Checked = True
            DtpDocDate.Enabled = False
            DtpDocDate.Value = gStrLoginDate
            SetControlVisible(True)

            tbMain.SelectedTab = tbDetails

            txtRefNo.Focus()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Copies the selected code's name (COL2) into the name picker. Any change of customer also
    ''' clears the product selection and both grids, so lines never carry over to another customer.
    ''' </summary>
    Private Sub cmbCustCode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCustCode.SelectedIndexChanged
        Try

            If cmbCustCode.SelectedItem IsNot Nothing Then
                CmbCustName.Text = cmbCustCode.SelectedItem.COL2
            Else
                CmbCustName.SelectedIndex = -1
                CmbCustName.Text = ""
            End If
            cmbProdCode.SelectedIndex = -1
            dgrdOrder.Rows.Clear()
            dgFreeDetails.Rows.Clear()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Messsage")
        End Try

    End Sub

    ''' <summary>
    ''' Clears the three discount boxes first so values from the last customer never remain. Then it
    ''' fills discounts, octroi, state and special-price settings from the matching row of the code
    ''' picker's table.
    ''' </summary>
    Private Sub CmbCustName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCustName.SelectedIndexChanged
        Try
            txtCashDisc.Text = ""
            txtTradeDisc.Text = ""
            txtSPDisc.Text = ""
            If CmbCustName.SelectedItem IsNot Nothing Then
                ' Sets the code picker from the name's COL2 (ACC_CODE); the lines below use
                ' cmbCustCode.SelectedIndex, so they expect this text to have selected the
                ' matching code item.
                cmbCustCode.Text = CmbCustName.SelectedItem.COL2
                If CmbCustName.SelectedItem.col1 <> "" Then
                    CmbCustName.Tag = cmbCustCode.SelectedIndex.ToString()
                End If

                ' COL5 of the code picker holds OCTROI; only a value equal to 1 ticks the box.
                chkOctroi.Checked = (cmbCustCode.SelectedItem.col5 = 1)
                Dim dr As DataRow = cmbCustCode.SourceDataTable.Rows(cmbCustCode.SelectedIndex)

                If UCase(mstrCashTradeDiscCustwise) = "TRUE" Then
                    ' Val turns the column text into a number, for example "2.50" gives 2.5.
                    txtCashDisc.Text = Val(dr("CASH_DISC"))
                End If
                txtTradeDisc.Text = Val(dr("TRADE_DISC"))
                ' The special discount is copied only when ISTAX_DISC is "Y" in either case;
                ' otherwise txtSPDisc stays blank from the reset above.
                If dr("ISTAX_DISC").ToString().ToUpper() = "Y" Then
                    txtSPDisc.Text = dr("SP_DISC")
                End If
                mstrState_ID = dr("STATE_ID")
                dr = Nothing

                ' Unlike ISTAX_DISC, this test is case-sensitive: only "Y" forces special pricing
                ' on and locks the box; any other value unticks it and lets the user choose.
                If cmbCustCode.SourceDataTable.Rows(cmbCustCode.SelectedIndex)("IS_SPPRICE") = "Y" Then
                    chkSpecialPrice.Checked = True
                    chkSpecialPrice.Enabled = False
                Else
                    chkSpecialPrice.Checked = False
                    chkSpecialPrice.Enabled = True
                End If
            Else
                ' Clearing the name also clears the code, so the two pickers never show different
                ' customers.
                cmbCustCode.SelectedIndex = -1
                cmbCustCode.Text = ""
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Messsage")
        End Try

    End Sub
    ''' <summary>
    ''' Turns the Enabled state of the quantity box and batch picker on or off together; ClearForm
    ''' passes False and CmdAdd_Click passes True.
    ''' </summary>
    Private Sub SetControlVisible(ByVal BlnValue As Boolean)
        TxtOrdQty.Enabled = BlnValue
        cmbBatch.Enabled = BlnValue
    End Sub

    ''' <summary>
    ''' Copies the selected product's name (COL2) into the name picker, or clears it when no code is
    ''' selected.
    ''' </summary>
    Private Sub cmbProdCode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbProdCode.SelectedIndexChanged
        Try

            If cmbProdCode.SelectedItem IsNot Nothing Then
                CmbProdName.Text = cmbProdCode.SelectedItem.col2
            Else
                CmbProdName.Text = ""
                CmbProdName.SelectedIndex = -1

            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try

    End Sub

    ''' <summary>
    ''' Keeps the code picker in step with the chosen product name. It always empties the batch list
    ''' and the price, quantity, stock, tax and octroi boxes, so figures for the last product's
    ''' batch never show against a new one.
    ''' </summary>
    Private Sub CmbProdName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbProdName.SelectedIndexChanged
        Try
            If CmbProdName.SelectedItem IsNot Nothing Then
                cmbProdCode.Text = CmbProdName.SelectedItem.col2
                cmbBatch.SelectedIndex = -1
            Else
                cmbProdCode.Text = ""
                cmbProdCode.SelectedIndex = -1
            End If
            cmbBatch.Items.Clear()

            txtPrice.Text = ""
            TxtOrdQty.Text = ""
            txtAvlQty.Text = ""
            txtTax.Text = ""
            txtOctroi.Text = ""

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try

    End Sub

End Class
