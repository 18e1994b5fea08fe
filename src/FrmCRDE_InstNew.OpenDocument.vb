Option Strict Off
Option Explicit On

Imports System.Linq
Imports BusServices
Imports BusServices.WSCDMiscelleanous
Imports BusLogic.GeneralFunctions
Imports Microsoft.Office.Interop
Imports Utilities
Partial Public Class FrmCRDE_InstNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Searches documents by date range and number and binds the results to dgFind. Both dates must
    ''' be checked, or the search stops with a prompt.
    ''' </summary>
    Private Sub cmdViewData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdViewData.Click
        Dim ds As New DataSet
        Dim objBsDoc As New bsCDMiscelleanousNew
        Dim strDocDate As String
        Try
            If dtpFromdate.Checked = True Then
                ' strDocDate starts as Nothing, and VB concatenation treats that as empty. The two
                ' steps build "  AND SndDocument.DOC_DATE BETWEEN 'from' AND  'to'", with both
                ' dates in MM/dd/yyyy form, as an extra condition for OpenCNDN.
                strDocDate = strDocDate & "  AND SndDocument.DOC_DATE BETWEEN " & "'" & Format(dtpFromdate.Value, "MM/dd/yyyy") & "'"
            Else
                MsgBox("Select From Date", MsgBoxStyle.Information, "Message")
                dtpFromdate.Focus()
                Exit Sub
            End If
            If dtpToDateView.Checked = True Then
                strDocDate = strDocDate & " AND  " & "'" & Format(dtpToDateView.Value, "MM/dd/yyyy") & "'"
            Else
                MsgBox("Select To Date", MsgBoxStyle.Information, "Message")
                dtpToDateView.Focus()
                Exit Sub
            End If
            ' A blank document number becomes "%", which lets any number match. Otherwise the
            ' trimmed text is sent.
            ds = objBsDoc.OpenCNDN("C", gStrLOBCode, gStrCompCode, gStrLocCode, gstrCDReasonType, False, _
                               IIf(txtDocNo.Text = "", "%", Trim(txtDocNo.Text)), _
                               "%", strDocDate)
            ' Rows are bound to dgFind. An empty result clears both dgFind and dgrdView.
            If ds.Tables("OpenCD").Rows.Count > 0 Then
                dgFind.DataSource = ds
            Else
                dgFind.DataSource = Nothing
                dgrdView.DataSource = Nothing
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    
    ''' <summary>
    ''' Loads the tax rows of the document whose id FillHeader stored in txtDocNo.Tag. It folds them
    ''' into one row per element id and rate, then works out a running net value in display order.
    ''' So FillHeader must run before this for the right document to load.
    ''' </summary>
    Public Sub FillGrid()
        Dim objBsDoc As New bsCDMiscelleanousNew
        Dim ds As New DataSet
        Dim dRow, dr As DataRow
        Dim i As Integer
        Dim dblRoundOff As Double
        Dim dblVal As Double
        Try
            ds = objBsDoc.DisplayRecords(txtDocNo.Tag, gStrLocCode)
            mdtTaxDataProductWise = New DataTable
            mdtTaxDataProductWise = ds.Tables("TaxDataProductWise").Copy
            Dim dtTaxData As New DataTable
            ' The filter "1=2" matches no row, so ToTable gives an empty table with the same
            ' columns to collect the merged rows.
            mdtTaxDataProductWise.DefaultView.RowFilter = "1=2"
            dtTaxData = mdtTaxDataProductWise.DefaultView.ToTable.Copy
            dtTaxData.TableName = "TaxData"
            ' The loop walks Rows, not the view, so the filter just set does not hide any rows
            ' here.
            For Each dr In mdtTaxDataProductWise.Rows
                ' Rows with the same element id and rate are merged. For example, two products
                ' each with the same element at 5%, valued 10 and 15, give one row valued 25, and
                ' their BASED_ON amounts are added as well.
                dtTaxData.DefaultView.RowFilter = "ELE_ID = '" & dr.Item("ELE_ID") & "' and ELE_RATE='" & dr.Item("ELE_RATE") & "'"
                If dtTaxData.DefaultView.Count = 0 Then
                    dRow = dtTaxData.NewRow
                    dRow.Item("ELE_ID") = dr.Item("ELE_ID")
                    dRow.Item("ELE_NAME") = dr.Item("ELE_NAME")
                    dRow.Item("ELE_POSITION") = dr.Item("ELE_POSITION")
                    dRow.Item("EFFECT") = dr.Item("EFFECT")
                    dRow.Item("ELE_TYPE") = dr.Item("ELE_TYPE")
                    dRow.Item("ELE_RATE") = dr.Item("ELE_RATE")
                    dRow.Item("BASED_ON") = dr.Item("BASED_ON")
                    dRow.Item("ELE_VALUE") = dr.Item("ELE_VALUE")
                    dRow.Item("ACC_ID") = dr.Item("ACC_ID")
                    dtTaxData.Rows.Add(dRow)
                Else
                    With dtTaxData.DefaultView(0)
                        .Item("ELE_VALUE") += dr.Item("ELE_VALUE")
                        .Item("BASED_ON") += dr.Item("BASED_ON")
                    End With
                End If
            Next
            ' The new column has no type given, so it is created as a string column that holds the
            ' running total.
            dtTaxData.Columns.Add("NetValue")
            ' The running total depends on this order. Each row's NetValue is the sum of the
            ' signed values of the rows sorted before it plus its own.
            dtTaxData.DefaultView.Sort = "ELE_POSITION,ELE_ID"
            dtTaxData.DefaultView.RowFilter = ""
            For i = 0 To dtTaxData.DefaultView.Count - 1
                With dtTaxData.DefaultView.Item(i)
                    ' An EFFECT of "A" adds to the total. Any other value, including an empty one,
                    ' subtracts.
                    If .Item("EFFECT") = "A" Then
                        .Item("EFFECT") = "(+)"
                    Else
                        .Item("EFFECT") = "(-)"
                    End If
                    ' Element 98 takes no stored value. It becomes the amount that rounds the
                    ' total so far to a whole number. With a total of 1234.56 it is 1235 − 1234.56
                    ' = 0.44, which makes the net 1235.
                    If .Item("ELE_ID") = "98" Then
                        dblRoundOff = Math.Round(dblVal, 0) - Math.Round(dblVal, 2)
                        ' Math.Round uses banker's rounding, so 10.5 rounds to 10 and gives −0.5.
                        ' That case is set to +0.5, which makes the net 11 instead of 10.
                        If Math.Round(dblRoundOff, 2) = -0.5 Then
                            .Item("ELE_VALUE") = 0.5
                        Else
                            .Item("ELE_VALUE") = Math.Round(dblRoundOff, 2)
                        End If
                        ' The sign shown is always "(+)". A negative round-off is still added as
                        ' its negative value: 1234.4 gives −0.4 and a net of 1234.
                        .Item("EFFECT") = "(+)"
                        dblVal += .Item("ELE_VALUE")
                    Else
                        ' Element 10 keeps its row and value but never changes the running total.
                        If .Item("ELE_ID") <> "10" Then
                            If .Item("EFFECT") = "(+)" Then
                                dblVal += .Item("ELE_VALUE")
                            Else
                                dblVal -= .Item("ELE_VALUE")
                            End If
                        End If
                    End If
                    .Item("NetValue") = dblVal
                End With
            Next
            ' Binding the sorted view makes the grid show rows in the same order the total was
            ' worked out.
            dgElement.DataSource = dtTaxData.DefaultView
            For i = 0 To dgElement.Columns.Count - 1
                dgElement.Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                dgElement.Columns(i).ReadOnly = True
                dgElement.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
                With dgElement.Columns(i)
                    Select Case .Name

                        ' Id, position, base and account columns stay bound but hidden, so they
                        ' are still there in the data behind the grid.
                        Case "PROD_ID", "SEQ_ID", "BATCH_ID", "ELE_ID", "BASED_ON", "ELE_POSITION", "ELE_TYPE", "FORMULA", "ACC_ID"
                            .Visible = False
                        Case "ELE_NAME"
                            .HeaderText = "Element"
                        Case "ELE_RATE"
                            .HeaderText = "%"
                            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        Case "ELE_VALUE"
                            .HeaderText = "Value"
                            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        Case "EFFECT"
                            .HeaderText = ""
                        Case "NetValue"
                            .HeaderText = "Net Value"
                            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    End Select

                End With
            Next
            dgElement.Visible = True
            ' Disabled once the breakdown is shown.
            cmdCalculate.Enabled = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Copies every grid row into a new table named "Invoices". It has one column per grid column,
    ''' named after the grid column, so callers can filter the rows with a RowFilter.
    ''' </summary>
    Private Function dgridViewTodstGrid(ByVal dgv As DataGridView) As DataSet
        Try
            Dim ds As New DataSet
            Dim dc As DataColumn
            ds.Tables.Add("Invoices")
            Dim dgvCol As DataGridViewColumn
            For Each dgvCol In dgv.Columns
                dc = New DataColumn(dgvCol.Name)
                ds.Tables("Invoices").Columns.Add(dc)
            Next
            Dim intColumnCount As Integer
            Dim intRow As Integer
            Dim k As DataGridViewColumn
            Dim dr As DataRow

            intColumnCount = dgv.Columns.Count - 1
            For intRow = 0 To dgv.Rows.Count - 1
                dr = ds.Tables("Invoices").Rows.Add
                For Each k In dgv.Columns
                    ' Cells are copied by column index. This works because the table's columns
                    ' were added in the same order as the grid's columns.
                    dr(k.Index) = dgv.Rows(intRow).Cells(k.Index).Value
                Next
            Next
            dgridViewTodstGrid = ds
        Catch ex As Exception
            MsgBox("CRITICAL ERROR : Exception caught while converting dataGridView to DataSet (dgvtods).. " & vbLf & ex.Message)
            ' On any error it shows a message and returns Nothing.
            dgridViewTodstGrid = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Fills the read-only header from the first row of the given view, with editing turned off. It
    ''' also stores doc_id in txtDocNo.Tag for FillGrid.
    ''' </summary>
    Public Sub FillHeader(ByVal dftView As DataView)
        Try
            Dim rowView As DataRowView
            rowView = dftView.Item(0)
            txtDocNo.Text = rowView.Item("USER_DOC_NO")
            txtDocNo.Enabled = False
            txtDocNo.Tag = rowView("doc_id")
            DtpDocDate.Value = rowView.Item("doc_date")
            DtpDocDate.Enabled = False
            DtpDocDate.Checked = True
            CmbCustName.Text = rowView.Item("Acc_Name")
            cmbCustCode.Enabled = False
          
            cmbCustCode.Enabled = False
            cmbCustCode.Text = rowView.Item("ACC_CODE")
            txtRefNo.Enabled = False
            txtRemark.Enabled = False
            DtpRefDate.Enabled = False

            txtRefNo.Text = IIf(IsDBNull(rowView.Item("ref_no")) = True, "", rowView.Item("ref_no"))
            ' A missing reference date still needs a value for the picker, so the login date is
            ' used, and the picker is then left unchecked.
            DtpRefDate.Value = IIf(IsDBNull(rowView.Item("ref_date")) = True, gStrLoginDate, rowView.Item("ref_date"))
            If IsDBNull(rowView.Item("ref_date")) = False Then
                DtpRefDate.Checked = True
            Else
                DtpRefDate.Checked = True
                DtpRefDate.Checked = False
            End If
            ' Remarks are filled for every reason type except D000004.
            If gstrCDReasonType <> "D000004" Then
                txtRemark.Text = IIf(IsDBNull(rowView.Item("remarks")) = True, "", rowView.Item("remarks"))
            End If
            rowView = Nothing
        Catch ex As Exception
            ' Errors are thrown again with the form's type name and the failing method added, so
            ' the caller shows where they came from.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Binds the first table of the lines to dgrdView, but only when it has rows.
    ''' </summary>
    Public Sub AssignGridValues(ByVal dstRgaData As DataSet)
        Try
            If dstRgaData.Tables(0).Rows.Count > 0 Then
                dgrdView.DataSource = dstRgaData.Tables(0)
                GridDetailsView()
                dgrdView.Visible = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Opens the document on the current dgFind row. It clears the detail grid, then loads the
    ''' header, lines, tax breakdown and approval status.
    ''' </summary>
    Private Sub dgFind_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgFind.DoubleClick
        dgrdView.DataSource = Nothing
        dgrdView.Columns.Clear()
        dgrdView.Refresh()
        Dim dftView As DataView
        Dim ds As New DataSet
        ds = dgridViewTodstGrid(dgFind)
        Dim dsRgaData As New DataSet
        Dim objBsDoc As New bsCDMiscelleanousNew

        Try
            If ds.Tables("Invoices").Rows.Count > 0 Then
                ' The copied columns hold the grid values, so the row's DOC_ID is matched as
                ' quoted text.
                ds.Tables("Invoices").DefaultView.RowFilter = "DOC_ID = '" & dgFind.CurrentRow.Cells("DOC_ID").Value.ToString & "'"
                dftView = ds.Tables("Invoices").DefaultView
                If dftView.Count > 0 Then
                    ' The header, lines and tax breakdown are filled only when DocSource returns
                    ' rows, so FillGrid uses the txtDocNo.Tag that FillHeader just set.
                    dsRgaData = objBsDoc.DocSource(dgFind.CurrentRow.Cells("DOC_ID").Value.ToString, gstrCDReasonType, gblnCNDNRequest)
                    If dsRgaData.Tables(0).Rows.Count > 0 Then
                        FillHeader(dftView)
                        AssignGridValues(dsRgaData)
                        tbCNDN.SelectedTab = tbDetails
                        FillGrid()
                    End If
                    If gblnCNDNRequest = True Then
                        txtInformation.ForeColor = Color.Red
                        ' "Y" shows approval received and "R" shows rejected. Any other value,
                        ' including empty, shows that the document was sent for approval.
                        If dftView(0).Item("APPROVAL_STATUS") = "Y" Then
                            txtInformation.Text = "Received Approval from HO"
                        ElseIf dftView(0).Item("APPROVAL_STATUS") = "R" Then
                            txtInformation.Text = "Rejected!!!"
                        Else
                            txtInformation.Text = "Sent For HO Approval!!!"
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
  
    ''' <summary>
    ''' When the reference loses focus and both a doctor and a reference are chosen, the special
    ''' price for the customer, doctor, product and reference is fetched from the web service.
    ''' </summary>
    Private Sub cmbRefNo_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRefNo.Validated
        Try
            Dim dblPrice As Double
            Dim wsMisc As New BusServices.WSCDMiscelleanous.WSCDMiscelleanous
            If CmbDoctors.Text <> "" And cmbRefNo.Text <> "" Then

                ' col3 of the selected customer item is passed as the first argument. The other
                ' three arguments are the selected values of their combos.
                dblPrice = wsMisc.getSpPrice(CmbCustName.SelectedItem.col3, CmbDoctors.SelectedValue, CmbProdCode.SelectedValue, cmbRefNo.SelectedValue)
                txtSPPrice.Text = dblPrice
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' Runs after the Try block, so the cursor goes back to the default whether or not the
        ' lookup failed.
        Me.Cursor = Cursors.Default
    End Sub
End Class
