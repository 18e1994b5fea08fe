Imports System.Windows.Forms

Imports Microsoft.Office.Interop

Imports System.Data.SqlClient
Imports Microsoft.VisualBasic


Partial Public Class FrmCRDE_InstNew
    Inherits System.Windows.Forms.Form

#Region "UserAction"
    Private Sub cmdAddProduct_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddProduct.Click
        'To add selected product to the grid if all validation are passed
        Try
            Dim UtilityProp As New Utilities.Utilities
            Dim objBSBoardMeeting As New BusServices.bsCDMiscelleanousNew
            Dim objWSMis As New BusServices.WSCDMiscelleanous.WSCDMiscelleanous
            Dim strMessage() As String
            Dim intResult, i As Integer
            Dim tempRate As Double
            Dim tempsprate As String

            Dim dblMargin, DiffPrice As Double

            ' Each early "Exit Try" jumps past End Try to the final cursor reset, so the busy
            ' cursor never stays on after a failed check.
            Me.Cursor = System.Windows.Forms.Cursors.AppStarting
            intResult = 0
            If CmbProdName.SelectedItem Is Nothing Then
                MsgBox("Please select product")
                Exit Try
            End If

            If CmbBatch.SelectedItem Is Nothing Then
                MsgBox("Please select batch")
                Exit Try
            End If

            If CmbInvoice.SelectedItem Is Nothing Then
                MsgBox("Please select Invoice")
                Exit Try
            End If

            ' Any non-empty text passes this check; Val later reads only a leading number, so
            ' "12x" gives 12 and "x" gives 0.
            If txtSPPrice.Text = "" Then
                MsgBox("Please enter SP Price")
                Exit Try
            End If

            'Validtaion to check if the same product and batch are already added in the grid
            For i = 0 To dgrdView.RowCount - 1
                ' One pass over the grid does two jobs: it rejects an exact repeat, and it totals
                ' the CR quantities already entered for this invoice, product and batch into
                ' intResult.
                With dgrdView.Rows(i)
                    ' A row counts as a repeat only when all five keys match: product, batch,
                    ' invoice, doctor and reference number. The same batch under a different party
                    ' is therefore allowed.
                    If .Cells("PROD_ID").Value = CmbProdName.SelectedValue And .Cells("BATCH_ID").Value = CmbBatch.SelectedValue And .Cells("DOC_ID").Value = CmbInvoice.SelectedValue And .Cells("INST_ID").Value = CmbDoctors.SelectedValue And .Cells("PARTY_NO").Value = cmbRefNo.SelectedValue Then
                        MsgBox("The selected product and Batch is already added to the list")
                        Exit Try
                    End If
                    ' This match ignores the party keys, so credit quantities for the same invoice
                    ' line are summed across every party.
                    If .Cells("DOC_ID").Value = CmbInvoice.SelectedValue And .Cells("PROD_ID").Value = CmbProdName.SelectedValue And .Cells("batch_id").Value = CmbBatch.SelectedValue Then
                        intResult = intResult + Val(.Cells("CR_QTY").Value)
                    End If
                End With
            Next
            ''Validtaion to check if the Qty is greater than balance qty
            If Val(intResult) + Val(txtBalanceQty.Text) > Val(txtBalanceQty.Text) Then
                MsgBox("CR Qty is greater than Balance Qty for : " & vbCrLf & "Invoice : " & CmbInvoice.Text & " Product " & CmbProdName.Text & ".", MsgBoxStyle.Information, "Message")
                Exit Try
            End If
            Me.Cursor = System.Windows.Forms.Cursors.Default
            ' If the invoice table is empty, nothing is added and the form fields are not cleared;
            ' no message is shown.
            If dstInvHdr.Tables("Invoice").Rows.Count > 0 Then
                dgrdView.Rows.Add()
                With dgrdView.Rows(dgrdView.RowCount - 1)
                    .Cells("DOC_ID").Value = CmbInvoice.SelectedValue
                    .Cells("USER_DOC_NO").Value = CmbInvoice.Text
                    ' The invoice date comes from the table's first row, while the other invoice
                    ' values below read the DefaultView's first row. The view's order follows any
                    ' Sort or RowFilter set on it.
                    .Cells("DOC_DATE").Value = dstInvHdr.Tables("Invoice").Rows(0).Item("DOCDATE")
                    .Cells("PROD_ID").Value = CmbProdName.SelectedValue
                    .Cells("PROD_CODE").Value = CmbProdCode.Text
                    .Cells("PROD_NAME").Value = CmbProdName.Text
                    ' The batch text is stored here, while the repeat check above compares this
                    ' cell with CmbBatch.SelectedValue.
                    .Cells("BATCH_ID").Value = CmbBatch.Text
                    .Cells("INST_ID").Value = CmbDoctors.SelectedValue
                    ' PARTY_DATE always comes from dtPartyDate; only the name and number sources
                    ' depend on the radio button.
                    If rdbQuotation.Checked = True Then
                        .Cells("PARTY_NAME").Value = CmbDoctors.Text
                        .Cells("PARTY_NO").Value = cmbRefNo.Text
                        .Cells("PARTY_DATE").Value = dtPartyDate.Value
                    Else
                        .Cells("PARTY_NAME").Value = txtPartName.Text
                        .Cells("PARTY_NO").Value = txtPartyNo.Text
                        .Cells("PARTY_DATE").Value = dtPartyDate.Value
                    End If

                    .Cells("QTY").Value = dstInvHdr.Tables("Invoice").DefaultView(0).Item("QTY")
                    .Cells("FREEQTY").Value = dstInvHdr.Tables("Invoice").DefaultView(0).Item("FREEQTY")
                    ' The whole balance quantity is credited; the user may then edit CR_QTY in the
                    ' grid, which flxSettingLoad leaves writable.
                    .Cells("CR_QTY").Value = Val(txtBalanceQty.Text)

                    ' Free quantity credited is balance × dblFQty ÷ QTY, rounded to 2 places. For
                    ' example, QTY 100, dblFQty 10 and balance 50 give 5.
                    .Cells("CR_FQTY").Value = System.Math.Round((Val(txtBalanceQty.Text) * dblFQty) / dstInvHdr.Tables("Invoice").DefaultView(0).Item("QTY"), 2)
                    .Cells("Rate").Value = dstInvHdr.Tables("Invoice").DefaultView(0).Item("PRICE")
                    .Cells("MRP").Value = dstInvHdr.Tables("Invoice").DefaultView(0).Item("MRP")
                    .Cells("UED").Value = dstInvHdr.Tables("Invoice").DefaultView(0).Item("UED")
                    .Cells("Octroi").Value = dstInvHdr.Tables("Invoice").DefaultView(0).Item("OCTROI")
                    .Cells("DiscRate").Value = dstInvHdr.Tables("Invoice").DefaultView(0).Item("DISCRate")
                    .Cells("SP_PRICE").Value = Val(txtSPPrice.Text)
                    tempsprate = Val(txtSPPrice.Text)
                    ' Price difference starts as invoice price minus the special price, for
                    ' example 100 − 80 = 20.
                    DiffPrice = dstInvHdr.Tables("Invoice").DefaultView(0).Item("PRICE") - Val(txtSPPrice.Text)
                    dblMargin = Val(dstInvHdr.Tables("Invoice").DefaultView(0).Item("STCK_MARGIN"))


                    ' STCK_MARGIN is held as a percentage, so 10 becomes 0.10.
                    dblMargin = dblMargin / 100

                    ' The margin is applied to the special price less UED. For example, 0.10 × (80
                    ' − 5) = 7.5, which is added to the difference: 20 + 7.5 = 27.5 goes to
                    ' PRICE_DIFF, and 7.5 goes to STOCK_MARGIN.
                    dblMargin = (dblMargin * (Val(txtSPPrice.Text) - Val(dstInvHdr.Tables("Invoice").DefaultView(0).Item("UED"))))
                    DiffPrice = DiffPrice + dblMargin
                    .Cells("PRICE_DIFF").Value = System.Math.Round(DiffPrice, 2)
                    .Cells("STOCK_MARGIN").Value = System.Math.Round(dblMargin, 2)
                    .Cells("TAX_RATE").Value = dstInvHdr.Tables("Invoice").DefaultView(0).Item("STAX")

                End With


                ' The selection fields are cleared after a successful add, so the next line must
                ' be picked afresh. CmbInvoice and CmbDoctors are emptied as well.
                CmbProdCode.Enabled = True
                CmbProdName.Enabled = True
                CmbProdName.Text = ""
                CmbProdCode.Text = ""
                CmbBatch.Text = ""
                CmbInvoice.Text = ""
                CmbDoctors.Text = ""
                cmbRefNo.Text = ""
                txtBalanceQty.Text = ""
                txtSPPrice.Text = ""

                txtInvFQty.Text = ""
                txtInvQty.Text = ""
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
#End Region


#Region "Procedure"
    ''' <summary>
    ''' Builds the grid's columns; cmdAddProduct_Click and CreateDataSet read cells by these exact
    ''' names, so renaming a column here breaks both. Only the columns listed in the first loop are
    ''' shown, and only CR_QTY, CR_FQTY and SP_PRICE stay editable.
    ''' </summary>
    Public Sub flxSettingLoad()
        'Procedure to set the grid column names and column size 
        Dim i As Integer
        Try
            Me.dgrdView.RowHeadersWidth = 20
            ' Columns left without a header are hidden keys (INST_ID, PROD_ID, COMBI_MAIN_ID and
            ' TAX_RATE) that carry values into CreateDataSet.
            With dgrdView.Columns

                .Add("DOC_ID", "DOC_ID")
                .Item("DOC_ID").Width = 50

                .Add("USER_DOC_NO", "Invoice No")
                .Item("USER_DOC_NO").Width = 50
                .Add("DOC_DATE", "Invoice Date")
                .Item("DOC_DATE").Width = 70
                .Add("INST_ID", "")
                .Add("PARTY_NAME", "Party Name")
                .Item("PARTY_NAME").Width = 150
                .Add("PARTY_NO", "Party No")
                .Item("PARTY_NO").Width = 70
                .Add("PARTY_DATE", "Party Date")
                .Item("PARTY_DATE").Width = 70

                .Add("PROD_CODE", "Product Code")
                .Item("PROD_CODE").Width = 100
                .Add("PROD_NAME", "Product Name")
                .Item("PROD_NAME").Width = 200
                .Add("BATCH_ID", "Batch")
                .Item("BATCH_ID").Width = 90
                .Add("RATE", "Price")
                .Item("RATE").Width = 50
                .Add("QTY", "Qty")
                .Item("QTY").Width = 40
                .Add("FREEQTY", "Free Qty")
                .Item("FREEQTY").Width = 40
                .Add("CR_QTY", "Cr Qty")
                .Item("CR_QTY").Width = 40
                .Add("CR_FQTY", "Cr FreeQty")
                .Item("CR_FQTY").Width = 40
                .Add("Octroi", "Octroi")

                .Add("DiscRate", "DiscRate")

                .Add("MRP", "MRP")
                .Item("MRP").Width = 40
                .Add("SP_PRICE", "Sp Price")
                .Item("SP_PRICE").Width = 40

                .Add("LR_DT", "Lr Date")
                .Item("LR_DT").Width = 100
                .Add("UED", "UED")
                .Item("UED").Width = 40
                .Add("Lobid", "Lobid")

                .Add("PROD_ID", "")
                .Add("COMBI_MAIN_ID", "")
                .Add("STOCK_MARGIN", "Stock Margin")
                .Item("STOCK_MARGIN").Width = 40
                .Add("PRICE_DIFF", "Price Diff")
                .Item("PRICE_DIFF").Width = 50
                .Add("TAX_RATE", "")

            End With

            For i = 0 To dgrdView.ColumnCount - 1
                Select Case dgrdView.Columns(i).Name
                    ' The empty cases leave these columns visible; every name not listed is
                    ' hidden.
                    Case "USER_DOC_NO", "DOC_DATE"

                    Case "PROD_NAME", "BATCH_ID", "QTY", "FREEQTY", "RATE", "CR_QTY", "CR_FQTY", "UED", "PARTY_NAME", "PARTY_NO", "PARTY_DATE", "SP_PRICE", "STOCK_MARGIN", "PRICE_DIFF"


                    Case Else
                        dgrdView.Columns(i).Visible = False
                End Select
            Next
            For i = 0 To dgrdView.ColumnCount - 1
                Select Case dgrdView.Columns(i).Name
                    ' These three columns keep the grid's default editable state; every other
                    ' column is made read-only.
                    Case "CR_QTY", "CR_FQTY", "SP_PRICE"

                    Case Else
                        dgrdView.Columns(i).ReadOnly = True
                End Select
            Next

        Catch ex As Exception
            ' The error is shown in txtInformation and then rethrown with the form type and
            ' failing method name; cmdAdd_Click catches it and displays the message.
            txtInformation.Text = "ERROR : " & ex.Message
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Copies every grid row into a new "InvDetails" table inside dstform, one row per grid line.
    ''' It adds columns and adds the table to the dataset, so it can run only once for a fresh
    ''' dtInvDetails that belongs to no dataset; a second call fails on the duplicate column names.
    ''' </summary>
    Private Sub CreateDataSet()
        'Procedure to add data to the dataset 
        Dim temp As Integer
        Dim a As DataRow
        dtInvDetails.TableName = "InvDetails"
        ' Most numeric values are stored as strings. Only INV_DATE and PARTY_DATE are typed as
        ' dates, and IS_ZERO_TAX as a Boolean.
        dtInvDetails.Columns.Add("COM_ID", Type.GetType("System.String"))
        dtInvDetails.Columns.Add("LOC_ID", Type.GetType("System.String"))
        dtInvDetails.Columns.Add("LOB_ID", Type.GetType("System.String"))
        dtInvDetails.Columns.Add("ACC_ID", Type.GetType("System.String"))
        dtInvDetails.Columns.Add("INV_ID", Type.GetType("System.String"))
        dtInvDetails.Columns.Add("INV_DATE", Type.GetType("System.DateTime"))
        dtInvDetails.Columns.Add("PROD_ID", Type.GetType("System.String"))
        dtInvDetails.Columns.Add("BATCH_ID", Type.GetType("System.String"))
        dtInvDetails.Columns.Add("QTY", Type.GetType("System.String"))
        dtInvDetails.Columns.Add("PREV_RATE", Type.GetType("System.String"))
        dtInvDetails.Columns.Add("SP_RATE", Type.GetType("System.String"))
        dtInvDetails.Columns.Add("TAX_RATE", Type.GetType("System.String"))
        dtInvDetails.Columns.Add("RATE", Type.GetType("System.String"))
        dtInvDetails.Columns.Add("DISC_RATE", Type.GetType("System.String"))
        dtInvDetails.Columns.Add("SEQ_ID", Type.GetType("System.String"))
        dtInvDetails.Columns.Add("FREE_QTY", Type.GetType("System.String"))
        dtInvDetails.Columns.Add("IS_UCP", Type.GetType("System.String"))
        dtInvDetails.Columns.Add("MRP", Type.GetType("System.String"))
        dtInvDetails.Columns.Add("STCK_MARGIN", Type.GetType("System.String"))
        dtInvDetails.Columns.Add("UED", Type.GetType("System.String"))
        dtInvDetails.Columns.Add("IS_ZERO_TAX", Type.GetType("System.Boolean"))
        dtInvDetails.Columns.Add("UED_DISC", Type.GetType("System.String"))
        dtInvDetails.Columns.Add("USER_DOC_NO", Type.GetType("System.String"))
        dtInvDetails.Columns.Add("TaxNetDisc", Type.GetType("System.String"))
        dtInvDetails.Columns.Add("PARTY_NO", Type.GetType("System.String"))
        dtInvDetails.Columns.Add("PARTY_NAME", Type.GetType("System.String"))
        dtInvDetails.Columns.Add("PARTY_DATE", Type.GetType("System.DateTime"))
        dstform.Tables.Add(dtInvDetails)
        ' An empty grid yields an empty table.
        For temp = 0 To dgrdView.Rows.Count - 1
            a = dstform.Tables("InvDetails").NewRow
            ' Company, location and line-of-business codes come from the global session values, so
            ' every row carries the same three.
            a.Item("COM_ID") = gStrCompCode
            a.Item("LOC_ID") = gStrLocCode
            a.Item("LOB_ID") = gStrLOBCode
            ' Needs a customer selected in cmbCustCode; the late-bound col3 read fails when
            ' SelectedItem is Nothing.
            a.Item("ACC_ID") = cmbCustCode.SelectedItem.col3
            a.Item("INV_ID") = dgrdView.Rows(temp).Cells("DOC_ID").Value
            a.Item("INV_DATE") = dgrdView.Rows(temp).Cells("DOC_DATE").Value
            a.Item("PROD_ID") = dgrdView.Rows(temp).Cells("PROD_ID").Value
            a.Item("BATCH_ID") = dgrdView.Rows(temp).Cells("BATCH_ID").Value
            ' The table's QTY holds the credit quantity from CR_QTY, not the invoiced quantity.
            a.Item("QTY") = dgrdView.Rows(temp).Cells("CR_QTY").Value
            a.Item("RATE") = dgrdView.Rows(temp).Cells("RATE").Value
            a.Item("SP_RATE") = dgrdView.Rows(temp).Cells("SP_PRICE").Value
            ' The row's RATE finally holds the grid's PRICE_DIFF, because this assignment replaces
            ' the one from the RATE cell above. PREV_RATE, SEQ_ID and IS_UCP are never assigned
            ' and stay DBNull.
            a.Item("RATE") = dgrdView.Rows(temp).Cells("PRICE_DIFF").Value

            a.Item("DISC_RATE") = dgrdView.Rows(temp).Cells("DISCRATE").Value
            a.Item("FREE_QTY") = dgrdView.Rows(temp).Cells("CR_FQTY").Value
            a.Item("MRP") = dgrdView.Rows(temp).Cells("MRP").Value
            a.Item("STCK_MARGIN") = dgrdView.Rows(temp).Cells("STOCK_MARGIN").Value
            a.Item("UED") = dgrdView.Rows(temp).Cells("UED").Value
            ' DateDiff counts the days from the invoice date to the login date. An invoice 40 days
            ' before login with a threshold of 30 gives 40 > 30, so the value is True; an invoice
            ' 10 days old gives False.
            a.Item("IS_ZERO_TAX") = DateDiff(DateInterval.Day, dgrdView.Rows(temp).Cells("DOC_DATE").Value, gStrLoginDate) > PricediffrenceInvDateLogindateDiff ' True = PriceDifferenceApplicable,False =PriceDifferenceNotApplicable
            ' UED_DISC and TaxNetDisc are always written as "N" for these lines.
            a.Item("UED_DISC") = "N"
            a.Item("TaxNetDisc") = "N"
            a.Item("USER_DOC_NO") = dgrdView.Rows(temp).Cells("USER_DOC_NO").Value
            a.Item("PARTY_NO") = dgrdView.Rows(temp).Cells("PARTY_NO").Value
            a.Item("PARTY_NAME") = dgrdView.Rows(temp).Cells("PARTY_NAME").Value
            a.Item("PARTY_DATE") = dgrdView.Rows(temp).Cells("PARTY_DATE").Value
            a.Item("TAX_RATE") = dgrdView.Rows(temp).Cells("TAX_RATE").Value
            dstform.Tables("InvDetails").Rows.Add(a)
        Next

    End Sub
#End Region


#Region "Unused Events"
    Private Sub dgrdView_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub
    Private Sub dgrdView_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub
#End Region

    ''' <summary>
    ''' Runs when the grid cannot accept an edited value. For CR_QTY or CR_FQTY it shows a message
    ''' and returns focus to the bad cell; errors in any other column are ignored here.
    ''' </summary>
    Private Sub dgrdView_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgrdView.DataError
        'Event to check the data validation before passing to the db
        If e.ColumnIndex = dgrdView.Columns.Item("CR_QTY").Index Then
            If IsNumeric(dgrdView.Rows(e.RowIndex).Cells("CR_QTY").Value) = False Then
                MsgBox("Enter Proper CR Qty", MsgBoxStyle.Information, "Message")
                dgrdView.CurrentCell = dgrdView.Item("CR_QTY", e.RowIndex)
            End If
        ElseIf e.ColumnIndex = dgrdView.Columns.Item("CR_FQTY").Index Then
            If IsNumeric(dgrdView.Rows(e.RowIndex).Cells("CR_FQTY").Value) = False Then
                MsgBox("Enter Proper CR Free Qty", MsgBoxStyle.Information, "Message")
                dgrdView.CurrentCell = dgrdView.Item("CR_FQTY", e.RowIndex)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts a new document: it refuses to run at head office or when the document date check
    ''' returns a message, and otherwise clears the form and rebuilds the grid columns.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        'Event to initialize the controls for a new record
        Dim intTemp As Boolean = True
        Dim CheckInstDocDate As Date
        Dim strData As String
        ' Guards both the permission flag and the button state, so a disabled button cannot start
        ' a second new document.
        If (Not mblnCanAdd) Or (Not cmdAdd.Enabled) Then Exit Sub

        Dim UtilityProp As New Utilities.Utilities

        ' Location code "HDOF" is refused before any service call is made.
        If gStrLocCode = "HDOF" Then
            MsgBox("Transaction entries are not allowed at Head Office ....", MsgBoxStyle.Information, "Message")
            Exit Sub
        End If
        Dim objBSDocSeq As New BusServices.bsMiscelleanous
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' An empty string means the login date passed the check; any other text is the reason
            ' for refusal.
            strData = objBSDocSeq.CheckDocDate(gStrCompCode, gStrLocCode, gStrLoginDate, CheckInstDocDate, gStrLOBCode)
            If Not strData = "" Then
                ' The cursor is reset before Exit Sub, because the reset at the end of the method
                ' is skipped on this path.
                Me.Cursor = System.Windows.Forms.Cursors.Arrow
                ' The refusal text is followed by CheckInstDocDate formatted for display.
                MsgBox("" & strData & "" & UtilityProp.DateInUIFormat(CheckInstDocDate), MsgBoxStyle.Information, "Error Message")
                Exit Sub
            End If

            ' The grid columns are rebuilt only after the form is cleared; a failure in
            ' flxSettingLoad lands in the Catch below and leaves the form in its cleared state.
            ClearForm()
            flxSettingLoad()

            mblnAddFlag = True
            txtDocNo.Text = "New"
            txtDocNo.ReadOnly = True
            DtpDocDate.Value = gStrLoginDate
            DtpRefDate.Value = gStrLoginDate
            DtpDocDate.Checked = True
            ' intTemp is always True here, so Save is enabled exactly when mblnCanSave allows it.
            CmdSave.Enabled = intTemp And mblnCanSave
            cmdAddProduct.Enabled = True
            ' Find and Add stay disabled while the new document is open, which also makes the
            ' guard at the top of this method reject repeat clicks.
            cmdFind.Enabled = False
            cmdAdd.Enabled = False
            txtRefNo.Focus()
        Catch Ex As Exception
            txtInformation.Text = Ex.Message
            MsgBox(Ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = System.Windows.Forms.Cursors.Arrow
    End Sub

End Class
