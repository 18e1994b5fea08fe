Option Strict Off
Option Explicit On

Partial Public Class frmOrderEntryNew
    Inherits System.Windows.Forms.Form

    Private Sub CmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFind.Click
        Dim dt_row As DataRow
        Dim ds_Data As New DataSet
        Dim dsFind As New DataSet
        Dim dtTemplate As New DataTable
        Dim objFind As New BusServices.WsOrderEntryNew.WsOrderEntryNew
        Try
            _StrMode = "FIND"

            ' The form fields go into one row of a table named HDR, which the service receives
            ' inside a DataSet.
            dtTemplate.TableName = "HDR"
            dtTemplate.Columns.Add("LOC_ID")
            dtTemplate.Columns.Add("COM_ID")
            dtTemplate.Columns.Add("DOC_TYPE")
            dtTemplate.Columns.Add("DOC_SUB_TYPE")
            dtTemplate.Columns.Add("USER_DOC_NO")
            ' Typed as DateTime so that an unchecked picker can store DBNull. ORDER_DT below is an
            ' untyped column, so a date assigned to it is stored as text.
            dtTemplate.Columns.Add("DOC_DATE", System.Type.GetType("System.DateTime"))
            dtTemplate.Columns.Add("ORDER_NO")
            dtTemplate.Columns.Add("ORDER_DT")
            dtTemplate.Columns.Add("ACC_ID")
            dtTemplate.Columns.Add("ORDER_DATE", System.Type.GetType("System.DateTime"))
            dtTemplate.Columns.Add("SO_STATUS")
            dtTemplate.Columns.Add("SO_VALUE")
            dtTemplate.Columns.Add("CustomerCitywise")
            ' The default matters for non-"SOIN" searches, where CustomerCitywise is never
            ' assigned and the row sends False.
            dtTemplate.Columns("CustomerCitywise").DefaultValue = False
            ' The column set depends on the document type. Assigning a "SOIN" field on the other
            ' path would throw, because that column does not exist.
            If mstrDocType = "SOIN" Then
                dtTemplate.Columns.Add("Tax_Form_ID")
                dtTemplate.Columns.Add("CHQ_AMT")
                dtTemplate.Columns.Add("CHQ_NO")
                dtTemplate.Columns.Add("IF_OCTROI")
                dtTemplate.Columns.Add("IF_SP_PRICE")
                dtTemplate.Columns.Add("IF_CASHDISC")
                dtTemplate.Columns.Add("CASH_DISCPER")
            Else
                dtTemplate.Columns.Add("Is_Service_STN")
            End If
            dtTemplate.Columns.Add("INST_ID")

            dt_row = dtTemplate.NewRow()
            dt_row("LOC_ID") = gStrLocCode
            dt_row("COM_ID") = gStrCompCode
            dt_row("DOC_TYPE") = mstrDocType
            dt_row("DOC_SUB_TYPE") = mstrDocSubType
            dt_row("USER_DOC_NO") = txtOrderNo.Text.Trim
            ' An unchecked date picker sends DBNull in place of its displayed value.
            dt_row("DOC_DATE") = IIf(DtpOrderDate.Checked, DtpOrderDate.Value, DBNull.Value)
            dt_row("ACC_ID") = IIf(cmbCustLocCode.SelectedItem Is Nothing, "", cmbCustLocCode.SelectedValue)
            dt_row("ORDER_NO") = txtRefNo.Text.Trim
            dt_row("ORDER_DT") = IIf(DtpRefDate.Checked, DtpRefDate.Value, DBNull.Value)

            ' "Pending" and "Partly Executed" both map to "P", so the service cannot tell them
            ' apart. Any other selected text leaves SO_STATUS as DBNull, while no selection sends
            ' "".
            If Not CmbStatus.SelectedItem Is Nothing Then
                If CmbStatus.Text = "Pending" Or CmbStatus.Text = "Partly Executed" Then
                    dt_row("SO_STATUS") = "P"
                ElseIf CmbStatus.Text = "Executed" Then
                    dt_row("SO_STATUS") = "E"
                ElseIf CmbStatus.Text = "Cancelled" Then
                    dt_row("SO_STATUS") = "C"
                End If
            Else
                dt_row("SO_STATUS") = ""
            End If
            ' Sent as typed, without trimming, unlike the other text boxes.
            dt_row("SO_VALUE") = txtOrderValue.Text
            If dt_row("DOC_TYPE") = "SOIN" Then
                dt_row("Tax_Form_ID") = IIf(cmbStnTypeTaxForm.SelectedItem = Nothing, "", cmbStnTypeTaxForm.SelectedValue)
                dt_row("CHQ_AMT") = txtchqAmt.Text.Trim
                dt_row("CHQ_NO") = TxtChqNo.Text.Trim
                dt_row("IF_OCTROI") = IIf(chkOctroi.Checked = True, "Y", "")
                dt_row("IF_SP_PRICE") = IIf(chkSpecialPrice.Checked = True, "Y", "")
                dt_row("IF_CASHDISC") = IIf(chkCashDisc.Checked = True, "Y", "")
                dt_row("CASH_DISCPER") = txtCashDisc.Text.Trim
                dt_row("CustomerCitywise") = gblnCustomerCitywise
            Else
                dt_row("Is_Service_STN") = IIf(cmbStnTypeTaxForm.SelectedItem = Nothing, "", cmbStnTypeTaxForm.SelectedValue)
            End If
            ' Sent for both document types, as "" when no institution is selected.
            dt_row("INST_ID") = IIf(cmbPfCustInst.SelectedItem = Nothing, "", cmbPfCustInst.SelectedValue)

            dtTemplate.Rows.Add(dt_row)

            dsFind.Tables.Add(dtTemplate)
            ' The result must contain a table named "Order" with a StatusID column, plus the
            ' "[Order Date]", "[Order No]", ACC_CODE, ACC_NAME and DOC_ID columns used below.
            ds_Data = objFind.CmdFind_Click(dsFind)

            ' A copy is added because a DataTable can belong to only one DataSet, and mdtStatus
            ' must survive for later searches.
            ds_Data.Tables.Add(mdtStatus.Copy)
            ' By default the relation also adds a constraint. An Order StatusID with no matching
            ' status row makes the Add fail, and the Catch below shows that message.
            Dim colRelation As New DataRelation("Status", ds_Data.Tables("Status").Columns("StatusID"), ds_Data.Tables("Order").Columns("StatusID"))
            ds_Data.Relations.Add(colRelation)
            ' The expression column takes each order's StatusName through the single parent
            ' relation. For example, StatusID "E" shows the name stored for "E" in the status
            ' table.
            ds_Data.Tables("Order").Columns.Add("Status", System.Type.GetType("System.String"), "Parent.StatusName")
            ' Places the readable Status column where StatusID stood, which shifts StatusID one
            ' position right before it is hidden.
            ds_Data.Tables("Order").Columns("Status").SetOrdinal(ds_Data.Tables("Order").Columns("StatusID").Ordinal)
            ds_Data.Tables("Order").DefaultView.Sort = "[Order Date] desc,[Order No] desc"

            ' ToTable makes a sorted snapshot: newest order date first, and for equal dates the
            ' highest order number first. The grid shows this copy rather than the service table.
            dgrdFind.DataSource = ds_Data.Tables("Order").DefaultView.ToTable

            ' Runs even for an empty result, so the StatusID column must always come back from the
            ' service.
            dgrdFind.Columns("StatusID").Visible = False
            dgrdFind.AllowUserToAddRows = False
            ' Tables(0) is the first table from the service. The status copy was appended last, so
            ' it is never counted here.
            If ds_Data.Tables(0).Rows.Count = 0 Then
                MsgBox("No data found for current search")
            Else
                sstabMain.SelectedTab = sstabList

                dgrdFind.Columns("ACC_CODE").HeaderText = IIf(mstrDocType = "SOIN", "Cust. Code", "Loc. Code")
                dgrdFind.Columns("ACC_NAME").HeaderText = IIf(mstrDocType = "SOIN", "Cust. Name", "Loc. Name")
                dgrdFind.Columns("DOC_ID").Visible = False

                dgrdFind.AllowUserToOrderColumns = True
                dgrdFind.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText

                For i As Integer = 0 To dgrdFind.ColumnCount - 1
                    dgrdFind.Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                Next

                For i As Integer = 0 To dgrdFind.ColumnCount - 1
                    dgrdFind.Columns(i).ReadOnly = True
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' Only drops the local references. Each path through the Try, including errors, reaches
        ' this cleanup.
        objFind = Nothing
        dt_row = Nothing
        dtTemplate = Nothing
        ds_Data = Nothing
        dsFind = Nothing
    End Sub

    ''' <summary>
    ''' Resets the buttons to the state before any record is loaded, then clears the fields. An
    ''' ApplicationException from clearForm ends up in this method's message box.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Try
            CmdAdd.Enabled = mblnCanAdd
            CmdEdit.Enabled = False
            CmdDelete.Enabled = False
            CmdFind.Enabled = mblnCanFind
            CmdSave.Enabled = False
            CmdGetProducts.Enabled = False
            cmbCustLocCode.Enabled = True
            cmbCustLocName.Enabled = True
            cmdStockStatus.Enabled = False
            cmdSchemeStatus.Enabled = False
            clearForm()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub clearForm()
        ' Holds any failure from the clearing steps. The failure is rethrown after the Try, with
        ' the form type and the failing method's name appended, so the caller can show where it
        ' happened.
        Dim ex1 As Exception
        Try

            txtOrderNo.ReadOnly = False
            DtpOrderDate.Enabled = True
            txtOrderNo.Tag = ""
            txtOrderNo.Text = ""
            DtpOrderDate.Enabled = True
            ' The order date is reset to the login date and left checked, so a Find right after a
            ' clear filters on that date.
            DtpOrderDate.Value = gStrLoginDate
            txtOrderNo.Enabled = True
            DtpOrderDate.Checked = True

            txtRefNo.Tag = ""
            txtRefNo.Text = ""
            DtpRefDate.Value = gStrLoginDate
            ' The reference date is left unchecked, so a later Find sends DBNull for ORDER_DT.
            DtpRefDate.Checked = False
            CmbStatus.SelectedIndex = -1
            chkCashDisc.Checked = False
            txtCashDisc.Text = ""
            chkCashDisc.Enabled = mstrDocType = "SOIN"
            ' Shown only for "SOIN" when the setting reads "true" in any letter case. Otherwise
            ' the check box stays enabled but the percentage box is hidden.
            txtCashDisc.Visible = mstrDocType = "SOIN" And UCase(gstrCashDiscAtOrderEntry) = "TRUE"
            chkSpecialPrice.Enabled = mstrDocType = "SOIN"

            chkSpecialPrice.Checked = False
            cmbCustLocCode.SelectedIndex = -1
            cmbProdCatg.SelectedIndex = -1
            CmdGetProducts.Enabled = False
            chkSpecialPrice.Checked = False

            cmbStnTypeTaxForm.SelectedIndex = -1

            cmbPfCustInst.SelectedIndex = -1
            TxtChqNo.Text = ""
            txtchqAmt.Text = ""

            chkOctroi.Checked = False
            chkOctroi.Enabled = mstrDocType = "SOIN"

            txtRemarks.Text = ""
            txtOrderValue.Text = ""

            ' mdtOrdDetTemplate must already exist here. A Nothing table raises an error, which is
            ' then rethrown as described above.
            mdtOrdDetTemplate.Rows.Clear()
            ' The data source is removed before Rows.Clear, because a DataGridView refuses to
            ' clear the rows of a bound grid.
            dgrdOrder.DataSource = Nothing
            dgrdOrder.Rows.Clear()
            dgrdOrder.Columns.Clear()
            dgrdFind.DataSource = Nothing
            CmbStatus.SelectedIndex = -1
            lblNoOfProducts.Text = ""

            ' After a clear, CmdEdit passes Nothing to FillOrderDetails until order details are
            ' loaded again.
            mdtOrdDet = Nothing

            TxtCreditDays.Text = ""

        Catch ex As Exception
            ex1 = ex
        End Try

        If Not ex1 Is Nothing Then
            Throw New ApplicationException(ex1.Message & vbNewLine & TypeName(Me) & ":" & ex1.TargetSite.Name)
        End If
        ex1 = Nothing
    End Sub

    ''' <summary>
    ''' Gives every column the LOB_ID column's back colour as a base, then marks each editable
    ''' column GreenYellow. The grid must therefore contain a LOB_ID column.
    ''' </summary>
    Private Sub SetNotReadOnlyColumnColor()
        For i As Integer = 0 To dgrdOrder.ColumnCount - 1
            dgrdOrder.Columns(i).DefaultCellStyle.BackColor = dgrdOrder.Columns("LOB_ID").DefaultCellStyle.BackColor
            If dgrdOrder.Columns(i).ReadOnly = False Then
                dgrdOrder.Columns(i).DefaultCellStyle.BackColor = Color.GreenYellow
            End If
        Next
    End Sub

    ''' <summary>
    ''' Refuses closed orders and orders that contain deactivated products. It then makes the order
    ''' lines editable by column according to the settings and switches the buttons into save mode.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        Dim strProds As String
        Try
            ' "Partly Executed" is refused here, even though Find groups it with "Pending" under
            ' status "P".
            If CmbStatus.Text = "Executed" Or CmbStatus.Text = "Cancelled" Or CmbStatus.Text = "Partly Executed" Then
                MsgBox("Cannot Edit " & CmbStatus.Text & " Orders", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            For icount As Integer = 0 To dgrdOrder.RowCount - 1
                With dgrdOrder.Rows(icount)
                    ' A line with a product but no LOB_ID counts as deactivated. Every such
                    ' product name is collected so that one message can list them all.
                    If Not IsDBNull(.Cells("PROD_ID").Value) Then
                        If IsDBNull(.Cells("LOB_ID").Value) Then
                            strProds += .Cells("PROD_NAME").Value & vbCrLf
                        End If
                    End If
                End With
            Next

            ' With no deactivated lines the string was never assigned. VB treats Nothing as equal
            ' to "", so the edit goes ahead.
            If strProds <> "" Then
                MsgBox("Cannot Edit this Order as Following Products are deactivated" & vbCrLf & strProds, MsgBoxStyle.Information, "Message")
                Exit Sub
            End If

            ' Runs before the ReadOnly flags below, which are set by column name on whatever
            ' columns dgrdOrder has at that point.
            FillOrderDetails(mdtOrdDet, True)

            dgrdOrder.Columns("PROD_CODE").ReadOnly = False
            dgrdOrder.Columns("PROD_NAME").ReadOnly = False
            dgrdOrder.Columns("QTY").ReadOnly = False
            CmdSave.Enabled = True
            ' Evaluated after CmdSave is enabled. Free quantity is therefore editable when the
            ' setting is True and the type is "SOIN".
            dgrdOrder.Columns("FREE_QTY").ReadOnly = Not (CmdSave.Enabled = True And gstrFreeQtyforInv = True And mstrDocType = "SOIN")
            dgrdOrder.Columns("DEL_DATE").ReadOnly = False
            dgrdOrder.Columns("NEAR_EXP").ReadOnly = False
            ' CmdSave is already enabled here. The rate is editable only with Special Price ticked
            ' and either "SOIN" with the exact "TRUE" setting or "SOST" with the station setting
            ' "true" in any case.
            dgrdOrder.Columns("RATE").ReadOnly = Not (CmdSave.Enabled = True And chkSpecialPrice.Checked = True And ((gstrISSpPriceEditable = "TRUE" And mstrDocType = "SOIN") Or _
                                                                                                                       (UCase(gstrSpecialPriceforStn) = "TRUE" And mstrDocType = "SOST")))
            For icount As Integer = 0 To dgrdOrder.RowCount - 1
                ' Pending quantities are blanked on every line while the order is open for
                ' editing.
                dgrdOrder.Rows(icount).Cells("Pending_qty").Value = DBNull.Value
            Next
            ' Must follow the ReadOnly changes, because the colours are derived from them.
            SetNotReadOnlyColumnColor()

            ' Lets the user append new product lines.
            dgrdOrder.AllowUserToAddRows = True

            CmdEdit.Enabled = False
            CmdAdd.Enabled = False
            CmdFind.Enabled = False

            CmdSave.Enabled = True
            CmdDelete.Enabled = False
            ' Clears the search results so that a stale row cannot be picked while editing.
            dgrdFind.DataSource = Nothing

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub EnableDisableControls(ByVal blnViewMode As Boolean)
    End Sub

End Class
