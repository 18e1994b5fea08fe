' Prices the grid rows in dgrdView into tax and charge elements, and runs a lookup of existing
' documents. Calculate is gated by ValidateGrid and ValidateDatatable, then runs CreateDataSet and
' AddGridToDataset, which turns each grid row into a "PklList" row. Those rows go to
' BillingElements, and the per-product element rows it returns are merged by element and rate and
' shown in dgElement with a running net value. The results are kept in the form-level dselements
' and mdtTaxDataProductWise. Find builds a filter with BuildString, calls OpenCNDN and lays out
' dgFind with GridDetailsFind.
Imports System.Data.SqlClient
Imports BusServices.bsCDMiscelleanousNew
Imports ibisCombo
Imports System.Math
Imports iFormControls

Partial Public Class FrmCRDE_InstNew
    Inherits System.Windows.Forms.Form

#Region "Button Events"
    ''' <summary>
    ''' Any failure shows the message and leaves the controls as they were. On success, Calculate
    ''' and Add Product are disabled, so a further run needs something else to re-enable them.
    ''' </summary>
    Private Sub CmdCalculate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCalculate.Click
        Dim lblEnable As Boolean = True
        Dim drtaxi As DataRow
        Dim objLSTservices As New BusServices.bsCDMiscelleanousNew
        Dim dsProductWise As DataSet
        Dim dtTaxData As DataTable
        Dim drTaxData As DataRow
        Dim intRowCnt As Integer
        Dim dblAmount As Double
        Dim dblRoundOff As Double
        Dim intRowcount As Integer
        Try
            ' If either check returns False, the click ends before the cursor, the grids or the
            ' buttons are touched.
            If ValidateGrid() = False Then
                Exit Sub
            End If
            If ValidateDatatable() = False Then
                Exit Sub
            End If
            Me.Cursor = Cursors.AppStarting
            dsProductWise = New DataSet
            CreateDataSet()
            ' AddGridToDataset has already shown its own error when it returns Nothing, so this
            ' exit keeps the service from being called with no data.
            dsProductWise = AddGridToDataset()
            If dsProductWise Is Nothing Then
                Exit Sub
            End If

            dselements = objLSTservices.BillingElements(dsProductWise, "", gStrLocCode, "", gStrLOBCode, _
                                                              gStrCompCode, gStrLOBYear, cmbCustCode.SelectedItem.col3, gstrCDReasonType)

            mdtTaxDataProductWise = New DataTable
            ' Working on a copy means the filters set below change only this table, not the table
            ' held in dselements.
            mdtTaxDataProductWise = dselements.Tables("TaxDataProductWise").Copy
            dtTaxData = New DataTable
            ' The filter "1=2" matches no row, so ToTable gives an empty table with the same
            ' columns to collect merged rows into.
            mdtTaxDataProductWise.DefaultView.RowFilter = "1=2"
            dtTaxData = mdtTaxDataProductWise.DefaultView.ToTable.Copy
            dtTaxData.TableName = "TaxData"
            For Each drTaxData In mdtTaxDataProductWise.Rows
                ' Finds an already merged row with the same ELE_ID and ELE_RATE; both values are
                ' quoted as strings in the filter expression.
                dtTaxData.DefaultView.RowFilter = "ELE_ID = '" & drTaxData("ELE_ID") & "' and ELE_RATE='" & drTaxData("ELE_RATE") & "'"
                ' For example, two products each carrying ELE_ID 5 at rate 12 with values 10 and
                ' 15 give one row of value 25, with BASED_ON summed the same way. A different rate
                ' starts its own row.
                If dtTaxData.DefaultView.Count = 0 Then
                    drtaxi = dtTaxData.NewRow()
                    drtaxi("ELE_ID") = drTaxData("ELE_ID")
                    drtaxi("ELE_NAME") = drTaxData("ELE_NAME")
                    drtaxi("ELE_POSITION") = drTaxData("ELE_POSITION")
                    drtaxi("EFFECT") = drTaxData("EFFECT")
                    drtaxi("ELE_TYPE") = drTaxData("ELE_TYPE")
                    drtaxi("ELE_RATE") = drTaxData("ELE_RATE")
                    drtaxi("BASED_ON") = drTaxData("BASED_ON")
                    drtaxi("ELE_VALUE") = drTaxData("ELE_VALUE")
                    drtaxi("FORMULA") = drTaxData("FORMULA")
                    drtaxi("ACC_ID") = drTaxData("ACC_ID")
                    dtTaxData.Rows.Add(drtaxi)
                Else
                    Dim drtD As DataRowView = dtTaxData.DefaultView(0)
                    drtD("ELE_VALUE") += drTaxData("ELE_VALUE")
                    drtD("BASED_ON") += drTaxData("BASED_ON")
                End If
            Next
            ' The column is added untyped, so it holds each running total as a String.
            dtTaxData.Columns.Add("NetValue")
            ' The sort sets the order in which the running total builds up, and clearing the
            ' filter leaves every merged row in the view.
            dtTaxData.DefaultView.Sort = "ELE_POSITION,ELE_ID"
            dtTaxData.DefaultView.RowFilter = ""
            For intRowCnt = 0 To dtTaxData.DefaultView.Count - 1
                Dim drtaxView As DataRowView = dtTaxData.DefaultView(intRowCnt)
                ' The effect code "A" becomes "(+)" and any other code becomes "(-)". The tests
                ' below compare against these display strings.
                If drtaxView("EFFECT") = "A" Then
                    drtaxView("EFFECT") = "(+)"
                Else
                    drtaxView("EFFECT") = "(-)"
                End If
                ' Element "98" rounds the running total to a whole number. For a total of 1234.56,
                ' Round(,0)-Round(,2) is 1235-1234.56 = 0.44, so the total becomes 1235. For
                ' 1234.50, Math.Round rounds the midpoint to even (1234), giving -0.5, which is
                ' replaced by 0.5, so the total becomes 1235.
                If drtaxView("ELE_ID") = "98" Then
                    dblRoundOff = Round(dblAmount, 0) - Round(dblAmount, 2)
                    If Round(dblRoundOff, 2) = -0.5 Then
                        drtaxView("ELE_VALUE") = 0.5
                    Else
                        drtaxView("ELE_VALUE") = Round(dblRoundOff, 2)
                    End If
                    drtaxView("EFFECT") = "(+)"
                    dblAmount += drtaxView("ELE_VALUE")
                ElseIf drtaxView("ELE_ID") <> "10" Then  'CSt amount not added in billgross value
                    If drtaxView("EFFECT") = "(+)" Then
                        dblAmount += drtaxView("ELE_VALUE")
                    Else
                        dblAmount -= drtaxView("ELE_VALUE")
                    End If
                End If
                ' Each row's NetValue is the cumulative total after that row, so the last row in
                ' sort order carries the final amount.
                drtaxView("NetValue") = dblAmount
            Next
            ' Binding to the DefaultView keeps the ELE_POSITION, ELE_ID ordering in the grid.
            dgElement.DataSource = dtTaxData.DefaultView
            For intRowcount = 0 To dgElement.Columns.Count - 1
                dgElement.Columns(intRowcount).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                dgElement.Columns(intRowcount).ReadOnly = True
                dgElement.Columns(intRowcount).SortMode = DataGridViewColumnSortMode.NotSortable
                With dgElement.Columns(intRowcount)
                    Select Case .Name
                        ' Names that are not present in the merged table are never matched and
                        ' have no effect.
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
            cmdCalculate.Enabled = False
            cmdAddProduct.Enabled = False
            ' lblEnable is never changed from True, so Save follows mblnCanSave alone.
            CmdSave.Enabled = lblEnable And mblnCanSave
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        Finally
            ' In VB, an Exit Sub inside the Try also passes through Finally, so the cursor is
            ' reset on the early exits too.
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region
#Region "Functions"
    ''' <summary>
    ''' Always returns True, so only ValidateDatatable can stop a calculation.
    ''' </summary>
    Private Function ValidateGrid() As Boolean
        Dim blnRetValue As Boolean = False
        blnRetValue = True
        Return blnRetValue
    End Function
    ''' <summary>
    ''' Builds the "PklList" table that BillingElements takes as input, one row per dgrdView row.
    ''' Every column is a String except IS_ZERO_TAX, which is Boolean.
    ''' </summary>
    Private Function AddGridToDataset() As DataSet
        Try
            Dim dsData As New DataSet
            Dim dtData As New DataTable
            dtData = New DataTable("PklList")
            dtData.Columns.Add("COM_ID", Type.GetType("System.String"))
            dtData.Columns.Add("LOC_ID", Type.GetType("System.String"))
            dtData.Columns.Add("LOB_ID", Type.GetType("System.String"))
            dtData.Columns.Add("ACC_ID", Type.GetType("System.String"))
            dtData.Columns.Add("DOC_ID", Type.GetType("System.String"))
            dtData.Columns.Add("PROD_ID", Type.GetType("System.String"))
            dtData.Columns.Add("BATCH_ID", Type.GetType("System.String"))
            dtData.Columns.Add("QTY", Type.GetType("System.String"))
            dtData.Columns.Add("PREV_RATE", Type.GetType("System.String"))
            dtData.Columns.Add("SP_RATE", Type.GetType("System.String"))
            dtData.Columns.Add("RATE", Type.GetType("System.String"))
            dtData.Columns.Add("DISC_RATE", Type.GetType("System.String"))
            dtData.Columns.Add("SEQ_ID", Type.GetType("System.String"))
            dtData.Columns.Add("FREE_QTY", Type.GetType("System.String"))
            dtData.Columns.Add("IS_UCP", Type.GetType("System.String"))
            dtData.Columns.Add("MRP", Type.GetType("System.String"))
            dtData.Columns.Add("STCK_MARGIN", Type.GetType("System.String"))
            dtData.Columns.Add("UED", Type.GetType("System.String"))
            dtData.Columns.Add("IS_ZERO_TAX", Type.GetType("System.Boolean"))
            dtData.Columns.Add("UED_DISC", Type.GetType("System.String"))
            dtData.Columns.Add("TaxNetDisc", Type.GetType("System.String"))

            ' Grid cells are renamed on the way in: CR_QTY becomes QTY, the grid's RATE becomes
            ' PREV_RATE, PRICE_DIFF becomes RATE and CR_FQTY becomes FREE_QTY. SEQ_ID and IS_UCP
            ' are left unset.
            dsData.Tables.Add(dtData)
            For intrVal As Integer = 0 To dgrdView.Rows.Count - 1
                Dim drData As DataRow = dsData.Tables(0).NewRow
                drData("COM_ID") = gStrCompCode
                drData("LOC_ID") = gStrLocCode
                drData("LOB_ID") = gStrLOBCode
                ' If no customer is selected, this access throws. The Catch below then shows the
                ' error and the function returns Nothing.
                drData("ACC_ID") = cmbCustCode.SelectedItem.col3
                drData("DOC_ID") = dgrdView.Rows(intrVal).Cells("DOC_ID").Value
                drData("PROD_ID") = dgrdView.Rows(intrVal).Cells("PROD_ID").Value
                drData("BATCH_ID") = dgrdView.Rows(intrVal).Cells("BATCH_ID").Value
                drData("QTY") = dgrdView.Rows(intrVal).Cells("CR_QTY").Value
                drData("PREV_RATE") = dgrdView.Rows(intrVal).Cells("RATE").Value
                drData("SP_RATE") = dgrdView.Rows(intrVal).Cells("SP_PRICE").Value
                drData("RATE") = dgrdView.Rows(intrVal).Cells("PRICE_DIFF").Value
                drData("DISC_RATE") = dgrdView.Rows(intrVal).Cells("DISCRATE").Value
                drData("FREE_QTY") = dgrdView.Rows(intrVal).Cells("CR_FQTY").Value
                drData("MRP") = dgrdView.Rows(intrVal).Cells("MRP").Value
                drData("STCK_MARGIN") = dgrdView.Rows(intrVal).Cells("STOCK_MARGIN").Value
                drData("UED") = dgrdView.Rows(intrVal).Cells("UED").Value

                ' IS_ZERO_TAX is True when the number of days from the row's DOC_DATE to
                ' gStrLoginDate is above PricediffrenceInvDateLogindateDiff. For example, a gap of
                ' 10 days against a limit of 7 gives True, while a gap of exactly 7 gives False.
                drData("IS_ZERO_TAX") = DateDiff(DateInterval.Day, CDate(dgrdView.Rows(intrVal).Cells("DOC_DATE").Value), gStrLoginDate, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > PricediffrenceInvDateLogindateDiff
                ' Both discount flags are always sent as "N".
                drData("UED_DISC") = "N"
                drData("TaxNetDisc") = "N"
                dsData.Tables(0).Rows.Add(drData)
            Next
            Return dsData
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        ' Reached only after an exception, which tells the caller that no input table could be
        ' built.
        Return Nothing
    End Function
    ''' <summary>
    ''' The two groups of inputs are mutually exclusive. The doctor and reference boxes are enabled
    ''' when the radio is checked, and the party name, number and date fields when it is cleared.
    ''' </summary>
    Private Sub rdbQuotation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbQuotation.CheckedChanged
        Try
            If rdbQuotation.Checked = True Then
                CmbDoctors.Enabled = True
                cmbRefNo.Enabled = True
                txtPartName.Enabled = False
                txtPartyNo.Enabled = False
                dtPartyDate.Enabled = False
            Else
                txtPartName.Enabled = True
                txtPartyNo.Enabled = True
                dtPartyDate.Enabled = True
                CmbDoctors.Enabled = False
                cmbRefNo.Enabled = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
#End Region
#Region "Functions"
    ''' <summary>
    ''' Returns SQL condition text that OpenCNDN receives as its last argument, or Nothing when no
    ''' criterion is set. Each clause starts with AND, so the text is appended after an existing
    ''' condition.
    ''' </summary>
    Private Function BuildString() As String
        Dim objUtilities As New Utilities.Utilities
        Dim strFindString As String = Nothing
        If txtDocNo.Text <> "" Then
            ' Single quotes in the document number are doubled so that the text stays inside its
            ' SQL string literal.
            strFindString &= " AND   [SndDocument].[USER_DOC_NO]= '" & Replace(Trim(txtDocNo.Text), "'", "''") & "'"
        End If

        If DtpDocDate.Checked = True Then
            ' The date is matched only when the picker's check box is ticked, and it is written as
            ' MM/dd/yyyy.
            strFindString = strFindString & " AND   [SndDocument].[DOC_DATE]= '" & DtpDocDate.Value.ToString("MM/dd/yyyy") & "'"
        End If

        If CmbCustName.SelectedItem IsNot Nothing Then
            strFindString = strFindString & " AND [SndCNDN].[ACC_ID]='" & CmbCustName.SelectedItem.col3 & "'"

        End If
        Return strFindString
    End Function
    Private Sub cmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFind.Click

        Dim dsFind As New DataSet
        Dim objBsCDMisc As New BusServices.bsCDMiscelleanousNew
        Me.Cursor = Cursors.AppStarting
        Try
            ' When the number box is empty, "%" is passed in place of a document number. When it
            ' is not, the number is sent both here and inside the BuildString text.
            dsFind = objBsCDMisc.OpenCNDN("C", gStrLOBCode, gStrCompCode, gStrLocCode, gstrCDReasonType, gblnCNDNRequest, IIf(txtDocNo.Text = "", "%", Trim(txtDocNo.Text)), "%", BuildString)
            ' With no rows, the grid is cleared and the current tab is left as it is. With rows,
            ' the view tab is brought forward.
            If dsFind.Tables("OpenCD").Rows.Count > 0 Then
                dgFind.DataSource = dsFind.Tables("OpenCD")
                GridDetailsFind()
                dgFind.Visible = True
                dgFind.Enabled = True
                tbCNDN.SelectedTab = tbView
            Else
                dgFind.DataSource = Nothing
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Shows only the customer, document number and date columns, in that order, and hides every
    ''' other column. Names are upper-cased first, so column names in any case are matched.
    ''' </summary>
    Private Sub GridDetailsFind()
        Try

            Dim intRowcount As Integer
            For intRowcount = 0 To dgFind.Columns.Count - 1
                With dgFind.Columns(intRowcount)
                    Select Case .Name.ToUpper
                        Case "ACC_NAME"
                            .Visible = True
                            .DisplayIndex = 1
                            .HeaderText = "Customer"
                            .Width = 150
                        Case "USER_DOC_NO"
                            .Visible = True
                            .DisplayIndex = 2
                            .HeaderText = "Doc no"
                            .Width = 70
                        Case "DOC_DATE"
                            .Visible = True
                            .DisplayIndex = 3
                            .HeaderText = "Doc Date"
                            .Width = 80
                        Case Else
                            .Visible = False
                    End Select
                End With
            Next
            dgFind.AllowUserToDeleteRows = False
            dgFind.AllowUserToAddRows = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub
    ''' <summary>
    ''' Each column named here must exist, or the first missing one throws. The Catch then shows a
    ''' message and skips the rest of the layout. PRICE_DIFF gets its header, width and position
    ''' only when gblnCNDNRequest is set.
    ''' </summary>
    Private Sub GridDetailsView()
        Try
            dgrdView.RowHeadersWidth = 20
            With dgrdView
                .Columns("INVNO").HeaderText = "Invoice"
                .Columns("INVNO").Width = 90
                .Columns("INVNO").DisplayIndex = 1
                .Columns("INVDATE").HeaderText = "Invoice Date"
                .Columns("INVDATE").Width = 70
                .Columns("INVDATE").DisplayIndex = 2
                .Columns("PARTY_NAME").HeaderText = "Party Name"
                .Columns("PARTY_NAME").Width = 150
                .Columns("PARTY_NAME").DisplayIndex = 3
                .Columns("PARTY_NO").HeaderText = "Party No"
                .Columns("PARTY_NO").Width = 70
                .Columns("PARTY_NO").DisplayIndex = 4
                .Columns("PARTY_DATE").HeaderText = "Party Date"
                .Columns("PARTY_DATE").Width = 70
                .Columns("PARTY_DATE").DisplayIndex = 5
                .Columns("PROD_NAME").HeaderText = "Product Name"
                .Columns("PROD_NAME").Width = 150
                .Columns("PROD_NAME").DisplayIndex = 6
                .Columns("BATCH_ID").HeaderText = "Batch"
                .Columns("BATCH_ID").Width = 90
                .Columns("BATCH_ID").DisplayIndex = 7
                .Columns("QTY").HeaderText = "Qty"
                .Columns("QTY").Width = 60
                .Columns("QTY").DisplayIndex = 8
                .Columns("FQTY").HeaderText = "Free Qty"
                .Columns("FQTY").Width = 60
                .Columns("FQTY").DisplayIndex = 9
                .Columns("BASE_PRICE").HeaderText = "Price"
                .Columns("BASE_PRICE").Width = 60
                .Columns("BASE_PRICE").DisplayIndex = 10
                .Columns("SP_PRICE").HeaderText = "SP Price"
                .Columns("SP_PRICE").Width = 60
                .Columns("SP_PRICE").DisplayIndex = 11
                .Columns("STCK_MARGIN").HeaderText = "Stck Margin"
                .Columns("STCK_MARGIN").Width = 60
                .Columns("STCK_MARGIN").DisplayIndex = 12
                If gblnCNDNRequest Then
                    .Columns("PRICE_DIFF").HeaderText = "Price Diff"
                    .Columns("PRICE_DIFF").Width = 60
                    .Columns("PRICE_DIFF").DisplayIndex = 13
                End If
            End With
            Dim intRowcount As Integer
            For intRowcount = 0 To dgrdView.ColumnCount - 1
                Select Case dgrdView.Columns(intRowcount).Name
                    ' The empty branches leave the listed columns visible and hide every other
                    ' one. PRICE_DIFF stays visible even when gblnCNDNRequest is not set.
                    Case "INVNO", "INVDATE", "PROD_NAME", "BATCH_ID", "QTY"
                    Case "FREEQTY", "BASE_PRICE", "QTY", "FQTY"
                    Case "PARTY_NAME", "PARTY_NO", "PARTY_DATE", "SP_PRICE", "STCK_MARGIN", "PRICE_DIFF"
                    Case Else
                        dgrdView.Columns(intRowcount).Visible = False
                End Select
                ' Every column, visible or not, is made read-only and unsortable, so the user
                ' cannot change the row order or the values that AddGridToDataset reads.
                dgrdView.Columns(intRowcount).ReadOnly = True
                dgrdView.Columns(intRowcount).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

#End Region

End Class
