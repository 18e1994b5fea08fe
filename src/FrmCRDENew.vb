Imports System.Data.SqlClient
Imports BusServices
Imports BusServices.WsLoginData
Imports System.Data.OleDb
Imports Utilities

Public Class FrmCRDENew

    ''' <summary>
    ''' Lines whose invoice date is more than this many days before the login date are flagged in
    ''' AddGridToDataset. The value is read from IbisParameters.xml at load for the current company,
    ''' line of business and location.
    ''' </summary>
    Private xmlfilePath As String = gstrFilePath_IbisParameter + "IbisParameters.xml"
    ''' <summary>
    ''' Reason-type code for this form. It selects the approval rule checked in SetRights and the
    ''' button set-up in setFormControls, and it is passed on to the detail form, BillingElements,
    ''' both insert calls and both searches.
    ''' </summary>
    Public gstrCDReasonType As String
    ''' <summary>
    ''' Passed unchanged as the first argument of InsertCNDN and InsertCNDNRequest.
    ''' </summary>
    Public gblnCN As Boolean
    Private mblnAddFlag As Boolean
    ''' <summary>
    ''' Rights flags handed to SetRightsAndlabels1 at load. SetRights may then clear add and save.
    ''' ClearForm, setFormControls and CmdCalculate_Click combine these flags with button state, so
    ''' a button the user has no right for stays disabled.
    ''' </summary>
    Private mblnCanAdd As Boolean
    Private mblnCanEdit As Boolean
    Private mblnCanSave As Boolean
    Private mblnCanFind As Boolean
    Private mblnCanDelete As Boolean
    Private mblnCanRefresh As Boolean
    Private mblnCanPrint As Boolean
    ''' <summary>
    ''' Menu item key passed to SetRightsAndlabels1 to look up this user's rights and labels.
    ''' </summary>
    Public strMnuItem As String
    ''' <summary>
    ''' When True, a save goes through InsertCNDNRequest instead of InsertCNDN, and cmdFind passes
    ''' True to OpenCNDN. SetRights then skips its approval rule, and opening a found note shows its
    ''' head-office approval status.
    ''' </summary>
    Public gblnCNDNRequest As Boolean
    ''' <summary>
    ''' Result set of the last BillingElements call; only its TaxDataProductWise table is read.
    ''' </summary>
    Private dselements As DataSet
    ''' <summary>
    ''' Per-product element rows from the last calculation or loaded note. After a calculation only
    ''' nonzero values remain. The table is added to dstform as it stands on save.
    ''' </summary>
    Dim mdtTaxDataProductWise As New DataTable
    ''' <summary>
    ''' Invoice lines picked for the note, bound to dgView. ClearForm swaps in a table with no
    ''' columns, so CreateDataSet must run before lines can be merged into it.
    ''' </summary>
    Private dtInvDetails As New DataTable
    ''' <summary>
    ''' Data set handed to the insert call. It holds InvDetails, added by CmdCalculate_Click, and
    ''' then the product-wise tax table and the summed TaxData table, added by CmdSave_Click.
    ''' </summary>
    Private dstform As New DataSet
    Dim dstRgaData As New DataSet
    ''' <summary>
    ''' Set to FIND by cmdFind_Click and to EDIT while a line is reopened. dgFind_DoubleClick loads
    ''' saved elements only in FIND mode.
    ''' </summary>
    Private _StrMode As String
    ''' <summary>
    ''' Day threshold for IS_ZERO_TAX. It is converted to Integer on assignment, so the parameter
    ''' must hold a whole number.
    ''' </summary>
    Dim PricediffrenceInvDateLogindateDiff As Integer

    Private Sub FrmCRDENew_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EnableMenus(Me)
    End Sub
    ''' <summary>
    ''' KeyPreview is on, so these keys reach the form before the focused control. The codes are the
    ''' control characters produced by Ctrl+A, Ctrl+S, Ctrl+F and Ctrl+R. Only cmdAdd_Click
    ''' re-checks rights and the Enabled state itself. The Save and Find handlers are called on
    ''' visibility alone, and reset always runs.
    ''' </summary>
    Private Sub FrmCRDENew_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If Asc(e.KeyChar) = 1 Then 'New
            If cmdAdd.Visible Then
                cmdAdd_Click(sender, e)
            End If
        ElseIf Asc(e.KeyChar) = 19 Then 'Save
            If CmdSave.Visible Then
                Call CmdSave_Click(sender, e)
                Exit Sub
            End If
        ElseIf Asc(e.KeyChar) = 6 Then  'Find
            If cmdFind.Visible Then
                Call cmdFind_Click(sender, e)
                Exit Sub
            End If
        ElseIf Asc(e.KeyChar) = 18 Then ' Reset
            Call CmdCancel_Click(sender, e)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Set-up order matters. Rights are loaded first and then narrowed by SetRights, so its
    ''' restrictions are applied last. setFormControls then adjusts buttons for the reason type.
    ''' Finally CmdCancel_Click runs ClearForm, which sets Add and Find from the final rights. Any
    ''' failure shows one message and leaves the form as far as it got.
    ''' </summary>
    Private Sub FrmCRDENew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim cls As New bsCDMiscelleanousNew
            Dim bsCD As New bsCDMiscelleanousNew
            Dim bsMis As New BusServices.bsMiscelleanous
            Call SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            ' The parameter is looked up per company, line of business and location in
            ' IbisParameters.xml, with an empty default.
            PricediffrenceInvDateLogindateDiff = Val(bsMis.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "PricediffrenceInvDateLogindateDiff", gstrFilePath_IbisParameter + "IbisParameters.xml", ""))
            Call SetRights()
            setFormControls()
            Call CmdCancel_Click(sender, e)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Removes the add and save rights when two conditions hold. The form must be a direct
    ''' (non-request) form for reason type C000017, and the approval table must hold a rule with
    ''' DOC_TYPE 'C' and that sub-type. Any exception is swallowed, which leaves the rights as
    ''' loaded.
    ''' </summary>
    Private Sub SetRights()
        Try
            Dim dstApproval As New DataSet
            Dim bsApproval As New BusServices.WsLoginData.WsLoginData
            dstApproval = bsApproval.GetApprovalReasons(gStrCompCode, gStrLOBCode, gStrLocCode)
            ' The filter is applied only when at least one approval row exists. The count of the
            ' filtered view then decides.
            If gblnCNDNRequest = False And dstApproval.Tables("Approval").Rows.Count > 0 Then
                dstApproval.Tables("Approval").DefaultView.RowFilter = "DOC_TYPE='C' AND DOC_SUB_TYPE='C000017'"
                If gstrCDReasonType = "C000017" And dstApproval.Tables("Approval").DefaultView.Count > 0 Then
                    mblnCanAdd = False
                    mblnCanSave = False
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Builds the column schema of dtInvDetails for a new note. Rows returned by FrmCRDEDetails are
    ''' merged back by column name, so these names must match what that form fills in. Adding the
    ''' same columns twice to one table raises a duplicate-name error. That is why cmdAdd_Click runs
    ''' ClearForm, which supplies a fresh table, first.
    ''' </summary>
    Private Sub CreateDataSet()
        dtInvDetails.TableName = "InvDetails"
        dtInvDetails.Columns.Add("PROD_NAME", System.Type.GetType("System.String"))
        dtInvDetails.Columns.Add("BATCH_NAME", System.Type.GetType("System.String"))
        dtInvDetails.Columns.Add("INV_NO", System.Type.GetType("System.String"))
        dtInvDetails.Columns.Add("BAL_QTY", System.Type.GetType("System.String"))
        ' QTY, RATE and SP_RATE are numeric, and INV_DATE is a date so AddGridToDataset can take
        ' its day difference. Most other columns are plain strings.
        dtInvDetails.Columns.Add("QTY", System.Type.GetType("System.Int64"))
        dtInvDetails.Columns.Add("FREE_QTY", System.Type.GetType("System.String"))
        dtInvDetails.Columns.Add("RATE", System.Type.GetType("System.Double"))
        dtInvDetails.Columns.Add("SP_RATE", System.Type.GetType("System.Double"))
        dtInvDetails.Columns.Add("TAX_RATE", System.Type.GetType("System.String"))
        dtInvDetails.Columns.Add("INV_DATE", System.Type.GetType("System.DateTime"))
        dtInvDetails.Columns.Add("PRICE_DIFF", System.Type.GetType("System.String"))
        dtInvDetails.Columns.Add("PARTY_NO", System.Type.GetType("System.String"))
        dtInvDetails.Columns.Add("PARTY_NAME", System.Type.GetType("System.String"))
        dtInvDetails.Columns.Add("PARTY_DATE", System.Type.GetType("System.String"))
        dtInvDetails.Columns.Add("MFG_DATE", System.Type.GetType("System.String"))
        dtInvDetails.Columns.Add("EXP_DATE", System.Type.GetType("System.String"))
        dtInvDetails.Columns.Add("PROD_ID", System.Type.GetType("System.String"))
        dtInvDetails.Columns.Add("BATCH_ID", System.Type.GetType("System.String"))
        dtInvDetails.Columns.Add("INV_ID", System.Type.GetType("System.String"))
        dtInvDetails.Columns.Add("DISC_RATE", System.Type.GetType("System.String"))
        dtInvDetails.Columns.Add("SRNO", System.Type.GetType("System.String"))
        dtInvDetails.Columns.Add("USER_DOC_NO", System.Type.GetType("System.String"))
        dtInvDetails.Columns.Add("IS_UCP", System.Type.GetType("System.String"))
        dtInvDetails.Columns.Add("MRP", System.Type.GetType("System.String"))
        dtInvDetails.Columns.Add("OLD_FREE_QTY", System.Type.GetType("System.String"))
        dtInvDetails.Columns.Add("UED", System.Type.GetType("System.String"))
        dtInvDetails.Columns.Add("STCK_MARGIN", System.Type.GetType("System.String"))
    End Sub
    ''' <summary>
    ''' Starts a new note. It stops when the add right or the button state forbids it, or when the
    ''' location code is HDOF. Otherwise it resets the form, rebuilds the line table, marks the
    ''' document number as New dated on the login date, and loads customers. Add and Find stay
    ''' disabled until ClearForm runs again.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        If Not mblnCanAdd Or Not cmdAdd.Enabled Then Exit Sub
        Dim objUtils As New Utilities.Utilities
        If gStrLocCode = "HDOF" Then
            MsgBox("Transaction entries are not allowed at Head Office ....", MsgBoxStyle.Information, "Message")
            Exit Sub
        End If
        Dim bc As New bsCDMiscelleanousNew
        Try
            Me.Cursor = Cursors.AppStarting
            Dim strerrMsg As String
            Dim dtLastTransactionDate As DateTime
            If Not strerrMsg = "" Then
                MsgBox(strerrMsg + objUtils.DateInUIFormat(dtLastTransactionDate), MsgBoxStyle.Information, "Error Message")
                Exit Sub
            End If
            ' ClearForm must come before CreateDataSet, because it replaces dtInvDetails with an
            ' empty table.
            Call ClearForm()
            Call CreateDataSet()
            txtDocNo.Text = "New"
            dtpDocDate.Value = gStrLoginDate
            dtpDocDate.Checked = True
            ' Customers are loaded only here, so both combos are empty until Add has been used.
            Call FillCombo()
            ' Add To List opens here even for reason type C000017, where setFormControls disabled
            ' it at load.
            cmdView.Enabled = True
            cmdFind.Enabled = False
            cmdAdd.Enabled = False
            txtRefNo.Focus()
        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Loads the customer list once and fills both combos from it. The name combo gets rows in the
    ''' order returned, and the code combo gets a copy sorted by ACC_CODE. The column arrays are
    ''' mirrored, so each combo's col2 holds what the other combo shows, and col3 holds acc_id,
    ''' which the form uses as the customer id. Nothing is filled when the list is empty.
    ''' </summary>
    Public Sub FillCombo()
        Dim bs As New bsFrcStandAlone
        Dim ds As New DataSet
        Dim objUtils As New Utilities.Utilities
        Dim strAcType As String = "D"
        Dim index As Integer
        ds = bs.GetCustomer(gStrLocCode, gStrLOBCode, gStrCompCode, "%", strAcType, "%", False)
        If ds.Tables("SND_CUSTOMER").Rows.Count > 0 Then
            Dim ArrWhat1() As String = {"ACC_NAME", "ACC_CODE", "acc_id", "CUST_TYPE_ID"}
            Dim ArrColumn1() As String = {"ACC_CODE", "ACC_NAME", "acc_id", "CUST_TYPE_ID"}
            With objUtils
                .Fill_IBISCombo(cmbCustomer, ds, ArrWhat1)
                ' Sorting the default view and then calling ToTable gives the code combo its own
                ' code-ordered table, while the name combo keeps the original rows.
                ds.Tables(0).DefaultView.Sort = "ACC_CODE"
                .Fill_IBISCombo(cmbCustCode, ds.Tables(0).DefaultView.ToTable, ArrColumn1)
            End With

        End If
    End Sub

    ''' <summary>
    ''' Keeps the two customer combos in step. Picking a code writes that row's name (col2) into the
    ''' name combo, and clearing the code clears the name.
    ''' </summary>
    Private Sub cmbCustCode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCustCode.SelectedIndexChanged
        Try
            If cmbCustCode.SelectedItem IsNot Nothing Then
                cmbCustomer.Text = cmbCustCode.SelectedItem.col2
            Else
                cmbCustomer.Text = ""
                cmbCustomer.SelectedIndex = -1
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of the handler above: picking a name writes its code from col2 into the code combo.
    ''' </summary>
    Private Sub cmbCustomer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCustomer.SelectedIndexChanged
        Try
            If cmbCustomer.SelectedItem IsNot Nothing Then
                cmbCustCode.Text = cmbCustomer.SelectedItem.col2
            Else
                cmbCustCode.Text = ""
                cmbCustCode.SelectedIndex = -1
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Opens FrmCRDEDetails to pick invoice lines for the chosen customer and date range, then
    ''' folds its result back into dtInvDetails. Returned rows replace existing rows with the same
    ''' PROD_ID, BATCH_ID and INV_ID, so picking a line again updates it instead of duplicating it.
    ''' Once at least one line exists, customer, reference and range are locked, keeping every line
    ''' on one customer, and Calculate is enabled.
    ''' </summary>
    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        Dim FrmDetail As New FrmCRDEDetails
        ' validateField has already required a customer and both range dates, so the range pickers
        ' are ticked below.
        If Not validateField() Then Exit Sub
        Me.Cursor = Cursors.AppStarting
        Dim strcust_id As String
        Dim dtpFromDate1, dtpToDate1, dtpdate As Date
        If cmbCustomer.SelectedItem IsNot Nothing Then
            ' The customer id is the acc_id (col3) of the code combo, which the change handlers
            ' keep in step with the name combo.
            strcust_id = cmbCustCode.SelectedItem.col3
        End If
        If dtpFromDate.Checked = True Then
            dtpFromDate1 = dtpFromDate.Value
        Else
            dtpFromDate1 = "01/01/1899"
        End If
        If dtpToDate.Checked = True Then
            dtpToDate1 = dtpToDate.Value
        Else
            dtpToDate1 = "01/01/1899"
        End If
        If dtpDocDate.Checked = True Then
            dtpdate = dtpDocDate.Value
        Else
            dtpdate = "01/01/1899"
        End If
        FrmDetail.strCust_id = strcust_id
        FrmDetail.From_date = dtpFromDate1
        FrmDetail.To_date = dtpToDate1
        ' The detail form receives the login date as its document date, not the value of
        ' dtpDocDate.
        FrmDetail.Doc_date = gStrLoginDate
        FrmDetail.gStrLocCode = gStrLocCode
        FrmDetail.gStrLOBCode = gStrLOBCode
        FrmDetail.gStrCompCode = gStrCompCode
        FrmDetail.gstrCDReasonType = gstrCDReasonType
        dgView.DataSource = dtInvDetails
        Dim dtTempdetails As New DataTable
        Dim dtTempdetailsSub As New DataTable
        dtInvDetails.DefaultView.RowFilter = ""
        ' The dialog receives two copies: dtInvDetailsSub with every line already picked, and
        ' dtInvDetails holding only rows whose INV_ID is '1'. Nothing it does touches this form's
        ' table until the merge below.
        dtTempdetailsSub = dtInvDetails.DefaultView.ToTable.Copy()
        FrmDetail.dtInvDetailsSub = dtTempdetailsSub
        dtTempdetails = dtInvDetails.DefaultView.ToTable.Copy()
        dtTempdetails.DefaultView.RowFilter = "INV_ID='1'"
        FrmDetail.dtInvDetails = dtTempdetails.DefaultView.ToTable.Copy()
        ' LoadForm returning False means no product details exist for the customer and range, and
        ' the dialog is not shown.
        If FrmDetail.LoadForm() = False Then
            MsgBox("Product Details not found for Selected Customer Between the Given Date Range")
        Else
            FrmDetail.ShowDialog()
            dtInvDetails.DefaultView.RowFilter = ""
            For K As Integer = 0 To FrmDetail.dtInvDetails.Rows.Count - 1
                ' Walking backwards lets RemoveAt drop matches without skipping the row that
                ' slides into the freed index. For example, with matches at 3 and 2, index 3 goes
                ' first and 2 is still in place.
                For L As Integer = dtInvDetails.Rows.Count - 1 To 0 Step -1
                    If FrmDetail.dtInvDetails.Rows(K).Item("PROD_ID") = dtInvDetails.Rows(L).Item("PROD_ID") And _
                         FrmDetail.dtInvDetails.Rows(K).Item("BATCH_ID") = dtInvDetails.Rows(L).Item("BATCH_ID") And _
                          FrmDetail.dtInvDetails.Rows(K).Item("INV_ID") = dtInvDetails.Rows(L).Item("INV_ID") Then
                        dtInvDetails.Rows.RemoveAt(L)
                    End If
                Next
            Next
            ' dtInvDetails has no primary key, so Merge appends the returned rows rather than
            ' matching them, and the removal loop above is what prevents duplicates. AcceptChanges
            ' then marks every row unchanged.
            dgView.DataSource = Nothing
            dtInvDetails.Merge(FrmDetail.dtInvDetails.Copy)
            dtInvDetails.AcceptChanges()
            dgView.Refresh()
            dgView.AutoGenerateColumns = True
            ' Locking happens only when lines exist, so an empty return leaves the header
            ' editable.
            If dtInvDetails.Rows.Count > 0 Then
                dgView.DataSource = dtInvDetails
                Call GridDetailsVisible()
                CmdCalculate.Visible = True
                CmdCalculate.Enabled = True
                txtRefNo.Enabled = False
                dtpRefDate.Enabled = False
                cmbCustCode.Enabled = False
                cmbCustomer.Enabled = False
                dtpFromDate.Enabled = False
                dtpToDate.Enabled = False
            End If
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Builds the line table BillingElements expects, one row per dgView row. It reads the grid
    ''' cells bound to dtInvDetails, which is why GridDetailsVisible hides the id columns rather
    ''' than removing them. On an exception it shows the message and returns Nothing.
    ''' </summary>
    Private Function AddGridToDataset() As DataSet
        Dim DsGridToDs As DataSet
        Try
            Dim ds As New DataSet
            Dim dt As New DataTable
            dt = New DataTable("PklList")
            dt.Columns.Add("COM_ID", GetType(System.String))
            dt.Columns.Add("LOC_ID", GetType(System.String))
            dt.Columns.Add("LOB_ID", GetType(System.String))
            dt.Columns.Add("ACC_ID", GetType(System.String))
            dt.Columns.Add("DOC_ID", GetType(System.String))
            dt.Columns.Add("PROD_ID", GetType(System.String))
            dt.Columns.Add("BATCH_ID", GetType(System.String))
            dt.Columns.Add("QTY", GetType(System.String))
            dt.Columns.Add("PREV_RATE", GetType(System.String))
            dt.Columns.Add("SP_RATE", GetType(System.String))
            dt.Columns.Add("RATE", GetType(System.String))
            dt.Columns.Add("DISC_RATE", GetType(System.String))
            dt.Columns.Add("SEQ_ID", GetType(System.String))
            dt.Columns.Add("FREE_QTY", GetType(System.String))
            dt.Columns.Add("IS_UCP", GetType(System.String))
            dt.Columns.Add("MRP", GetType(System.String))
            dt.Columns.Add("STCK_MARGIN", GetType(System.String))
            dt.Columns.Add("UED", GetType(System.String))
            dt.Columns.Add("IS_ZERO_TAX", GetType(System.Boolean))
            dt.Columns.Add("PARTY_NO", GetType(System.String))
            ds.Tables.Add(dt)
            ' Using Rows.Count - 2 as the upper bound leaves out the grid's final row.
            For i As Int32 = 0 To dgView.Rows.Count - 2
                Dim row As DataRow
                row = ds.Tables(0).NewRow()
                row("COM_ID") = gStrCompCode
                row("LOC_ID") = gStrLocCode
                row("LOB_ID") = gStrLOBCode
                ' Every row gets the same customer id from the code combo, which cmdView_Click
                ' locks once lines exist.
                row("ACC_ID") = cmbCustCode.SelectedItem.col3
                row("DOC_ID") = dgView.Rows(i).Cells("INV_ID").Value
                row("PROD_ID") = dgView.Rows(i).Cells("PROD_ID").Value
                row("BATCH_ID") = dgView.Rows(i).Cells("BATCH_ID").Value
                row("QTY") = dgView.Rows(i).Cells("QTY").Value
                row("RATE") = dgView.Rows(i).Cells("RATE").Value
                row("SP_RATE") = dgView.Rows(i).Cells("SP_RATE").Value
                row("RATE") = dgView.Rows(i).Cells("PRICE_DIFF").Value
                row("DISC_RATE") = dgView.Rows(i).Cells("DISC_RATE").Value
                ' The line's SRNO is sent as SEQ_ID.
                row("SEQ_ID") = dgView.Rows(i).Cells("SRNO").Value
                row("FREE_QTY") = dgView.Rows(i).Cells("FREE_QTY").Value
                row("IS_UCP") = dgView.Rows(i).Cells("IS_UCP").Value
                row("MRP") = dgView.Rows(i).Cells("MRP").Value
                row("STCK_MARGIN") = dgView.Rows(i).Cells("STCK_MARGIN").Value
                row("UED") = dgView.Rows(i).Cells("UED").Value
                ' IS_ZERO_TAX is True when the invoice is older than the configured threshold.
                ' With a threshold of 30, an invoice 45 days before the login date gives DateDiff
                ' 45 > 30, so True; one exactly 30 days before gives False.
                row("IS_ZERO_TAX") = CBool(DateDiff(DateInterval.Day, CDate(dgView.Rows(i).Cells("INV_DATE").Value), gStrLoginDate) > PricediffrenceInvDateLogindateDiff)
                ds.Tables(0).Rows.Add(row)
            Next

            DsGridToDs = ds
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")

        End Try
        Return DsGridToDs
    End Function

    Private Sub dgView_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs)
        e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.Inset
        If e.RowIndex < 1 OrElse e.ColumnIndex < 0 Then
            Exit Sub
        End If
        If IsRepeatedCellValue(e.RowIndex, e.ColumnIndex) Then
            e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.Inset
        Else
            e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.Inset
        End If
    End Sub
    ''' <summary>
    ''' Reports whether a cell repeats the value of the cell directly above it, checking only the
    ''' first five columns; any other column returns False. Cells match when they hold the same
    ''' object, both are Nothing, or their ToString forms are equal. One Nothing and one value do
    ''' not match. rowIndex must be at least 1, since the row above is read.
    ''' </summary>
    Private Function IsRepeatedCellValue(ByVal rowIndex As Integer, ByVal colIndex As Integer) As Boolean
        Dim repeatedCell As DataGridViewCell = dgView.Rows(rowIndex).Cells(colIndex)
        Dim previousCell As DataGridViewCell = dgView.Rows(rowIndex - 1).Cells(colIndex)
        If colIndex < 5 Then
            If repeatedCell.Value IsNot previousCell.Value AndAlso (repeatedCell.Value Is Nothing OrElse previousCell.Value Is Nothing OrElse repeatedCell.Value.ToString() <> previousCell.Value.ToString()) Then
                Return False
            Else
                Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Blanks a cell whose value repeats the row above, so a shared value such as an invoice number
    ''' appears only on its first row. Row 0 is skipped because it has no row above.
    ''' </summary>
    Private Sub dgView_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)
        If e.RowIndex = 0 Then
            Exit Sub
        End If
        If IsRepeatedCellValue(e.RowIndex, e.ColumnIndex) Then
            e.Value = [String].Empty
            e.FormattingApplied = True
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation and checks the remark rule, then sends dstform to InsertCNDNRequest
    ''' when gblnCNDNRequest is set, otherwise to InsertCNDN. It relies on CmdCalculate_Click having
    ''' put InvDetails into dstform, filled mdtTaxDataProductWise and bound dgElement to a DataView.
    ''' Save is enabled only after that has happened.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Try
            Dim vouchernumber As String
            Dim bs As New bsCDMiscelleanousNew
            Select Case MsgBox("Save ?", MsgBoxStyle.YesNo)
                Case MsgBoxResult.No
                    Exit Sub
                Case MsgBoxResult.Yes
                    If ValidateData() = False Then
                        Me.Cursor = Cursors.Arrow
                        CmdSave.Enabled = True
                        Exit Sub
                    End If
            End Select
            ' The tax table is added with all its rows, because the '1=2' filter left on its view
            ' by CmdCalculate_Click does not remove rows. The element grid's view becomes a copy
            ' named TaxData, holding the summed rows in position order.
            dstform.Tables.Add(mdtTaxDataProductWise)
            dstform.Tables.Add(DirectCast(dgElement.DataSource, DataView).ToTable().Copy())
            If gblnCNDNRequest Then
                vouchernumber = bs.InsertCNDNRequest(gblnCN, gStrCompCode, gStrLOBCode, gStrLocCode, "CNRQ", _
                                                    "CA", "C", gStrLOBYear, gStrLoginDate, txtRemark.Text.Trim(), gstrUserId, gstrCDReasonType, "", _
                                                    "", "", IIf(txtRefNo.Text = "", "", txtRefNo.Text.Trim()), IIf(dtpRefDate.Checked, dtpRefDate.Value.ToShortDateString(), Nothing), "", "CN", gstrCurrency, gstrExchangeRate, cmbCustCode.SelectedItem.col3, dstform)
            Else
                vouchernumber = bs.InsertCNDN(gblnCN, gStrCompCode, gStrLOBCode, gStrLocCode, "CRNT", _
                                                    "CN", "C", gStrLOBYear, gStrLoginDate, txtRemark.Text.Trim(), gstrUserId, gstrCDReasonType, "", _
                                                    "", "", IIf(txtRefNo.Text = "", "", txtRefNo.Text.Trim()), IIf(dtpRefDate.Checked, dtpRefDate.Value.ToShortDateString(), Nothing), "", "CN", gstrCurrency, gstrExchangeRate, cmbCustCode.SelectedItem.col3, dstform)
            End If
            ' Success is judged only by the returned text containing "Successfully"; any other
            ' text is shown in txtInformation. The form is cleared in both cases, so after a
            ' failed save the note has to be entered again.
            If vouchernumber.Contains("Successfully") Then
                MsgBox(vouchernumber, MsgBoxStyle.Information, "Message")
                Call ClearForm()
            Else
                MsgBox("Fail to Save Records!!! Please check whether data is already saved", MsgBoxStyle.Information, "Message")
                txtInformation.Text = vouchernumber
                Call ClearForm()

            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Copies every dgView row, unlike AddGridToDataset, into a string-typed table named Data. On
    ''' failure it rethrows as an ApplicationException carrying the message, the form type name and
    ''' the name of the failing method.
    ''' </summary>
    Private Function AddDetailsgrid() As DataSet

        Try
            Dim Ds As New DataSet
            Dim dtMaster As System.Data.DataTable
            dtMaster = New DataTable
            dtMaster.TableName = "Data"
            dtMaster.Columns.Add("PROD_ID", GetType(System.String))
            dtMaster.Columns.Add("PROD_NAME", GetType(System.String))
            dtMaster.Columns.Add("BATCH_ID", GetType(System.String))
            dtMaster.Columns.Add("INV_ID", GetType(System.String))
            dtMaster.Columns.Add("INV_NO", GetType(System.String))
            dtMaster.Columns.Add("QTY", GetType(System.String))
            dtMaster.Columns.Add("FREE_QTY", GetType(System.String))
            dtMaster.Columns.Add("RATE", GetType(System.String))
            dtMaster.Columns.Add("DISC_RATE", GetType(System.String))
            dtMaster.Columns.Add("SP_RATE", GetType(System.String))
            Ds.Tables.Add(dtMaster)
            For i As Int32 = 0 To dgView.Rows.Count - 1
                Dim row As DataRow
                row = Ds.Tables(0).NewRow()
                row("PROD_ID") = dgView.Rows(i).Cells.Item("PROD_ID").Value
                row("PROD_NAME") = dgView.Rows(i).Cells.Item("PROD_NAME").Value
                row("BATCH_ID") = dgView.Rows(i).Cells.Item("BATCH_ID").Value
                row("INV_ID") = dgView.Rows(i).Cells.Item("INV_ID").Value
                row("INV_NO") = dgView.Rows(i).Cells.Item("INV_NO").Value
                row("QTY") = dgView.Rows(i).Cells.Item("QTY").Value
                row("RATE") = dgView.Rows(i).Cells.Item("RATE").Value
                row("DISC_RATE") = dgView.Rows(i).Cells.Item("DISC_RATE").Value
                row("SP_RATE") = dgView.Rows(i).Cells.Item("SP_RATE").Value
                row("FREE_QTY") = dgView.Rows(i).Cells.Item("FREE_QTY").Value
                Ds.Tables(0).Rows.Add(row)
            Next
            Return Ds
        Catch ex As Exception
            Dim strerrormsg As String() = New String(4) {}
            strerrormsg(0) = ex.Message
            strerrormsg(1) = vbCrLf
            strerrormsg(2) = TypeName(Me)
            strerrormsg(3) = ":"
            strerrormsg(4) = ex.TargetSite.Name
            Throw New System.ApplicationException(String.Concat(strerrormsg))
        End Try
    End Function
    ''' <summary>
    ''' Sends the picked lines to BillingElements, then shows the returned elements summed per
    ''' element and rate with a running net value, and enables Save. dtInvDetails enters dstform
    ''' here, so Calculate must run before Save. Running it again rebuilds the tax data from the
    ''' current lines.
    ''' </summary>
    Private Sub CmdCalculate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCalculate.Click
        Try
            Dim irowcellcount, irowcount, irowdatacount As Integer
            Dim drDataRow As DataRow
            Dim bs As New bsCDMiscelleanousNew
            Dim kount As Int32
            Dim drRowview, drRowview1 As DataRowView
            Dim strColumnName As String
            Dim BasValue As Double
            Dim chkCalculations As Boolean = True
            Dim ds As New DataSet
            If Not (ValidateGrid()) Then Exit Sub
            Me.Cursor = Cursors.AppStarting
            Dim NetValue As Double
            ds = New DataSet
            ' A table can belong to only one data set, so the same dtInvDetails object would fail
            ' to be added twice. The earlier entry is removed by name first.
            If dstform.Tables.Contains(dtInvDetails.TableName) Then
                dstform.Tables.Remove(dtInvDetails.TableName)
            End If
            dstform.Tables.Add(dtInvDetails)
            ds = AddGridToDataset()
            dselements = bs.BillingElements(ds, "", gStrLocCode, "", gStrLOBCode, gStrCompCode, gStrLOBYear, _
                                    cmbCustCode.SelectedItem.col3, gstrCDReasonType)

            mdtTaxDataProductWise = New DataTable()
            ' Zero-valued elements are dropped before anything is kept or saved. The filter is
            ' cleared afterwards, leaving dselements unfiltered.
            dselements.Tables("TaxDataProductWise").DefaultView.RowFilter = "ELE_VALUE<>0"
            ' ToTable keeps the source table name, so this copy is saved as TaxDataProductWise.
            mdtTaxDataProductWise = dselements.Tables("TaxDataProductWise").DefaultView.ToTable.Copy
            dselements.Tables("TaxDataProductWise").DefaultView.RowFilter = ""

            Dim dttempTaxData As New DataTable
            ' '1=2' matches no row, so ToTable yields an empty table with the same columns, ready
            ' to receive the summed rows.
            mdtTaxDataProductWise.DefaultView.RowFilter = "1=2"
            dttempTaxData = mdtTaxDataProductWise.DefaultView.ToTable.Copy
            dttempTaxData.TableName = "TaxData"
            ' Rows sharing ELE_ID and ELE_RATE collapse into one row, adding up their ELE_VALUE
            ' and BASED_ON. For example, two products each carrying element 5 at rate 12, valued
            ' 24 and 36, give one row valued 60. The other columns come from the first row seen
            ' for that pair.
            For Each drDataRow In mdtTaxDataProductWise.Rows
                dttempTaxData.DefaultView.RowFilter = "ELE_ID = '" & drDataRow("ELE_ID") & "' and ELE_RATE='" & drDataRow("ELE_RATE") & "'"
                If dttempTaxData.DefaultView.Count = 0 Then
                    Dim drRow As DataRow
                    drRow = dttempTaxData.NewRow
                    drRow("ELE_ID") = drDataRow("ELE_ID")
                    drRow("ELE_NAME") = drDataRow("ELE_NAME")
                    drRow("ELE_POSITION") = drDataRow("ELE_POSITION")
                    drRow("EFFECT") = drDataRow("EFFECT")
                    drRow("ELE_TYPE") = drDataRow("ELE_TYPE")
                    drRow("ELE_RATE") = drDataRow("ELE_RATE")
                    drRow("BASED_ON") = drDataRow("BASED_ON")
                    drRow("ELE_VALUE") = drDataRow("ELE_VALUE")
                    drRow("FORMULA") = drDataRow("FORMULA")
                    drRow("ACC_ID") = drDataRow("ACC_ID")
                    dttempTaxData.Rows.Add(drRow)
                Else
                    ' DefaultView(0) is the one existing row matched by the filter just set.
                    With dttempTaxData.DefaultView(0)
                        .Item("ELE_VALUE") += drDataRow("ELE_VALUE")
                        .Item("BASED_ON") += drDataRow("BASED_ON")
                    End With
                End If
            Next
            ' NetValue is added without a type, so it holds the running total as strings.
            dttempTaxData.Columns.Add("NetValue")
            ' Elements are applied in ELE_POSITION order, with ties broken by ELE_ID, and that
            ' order fixes the running total each row shows.
            dttempTaxData.DefaultView.Sort = "ELE_POSITION,ELE_ID"
            dttempTaxData.DefaultView.RowFilter = ""
            For kount = 0 To dttempTaxData.DefaultView.Count - 1
                drRowview = dttempTaxData.DefaultView(kount)
                ' EFFECT 'A' is shown as (+); every other code is shown and applied as (-).
                If drRowview("EFFECT") = "A" Then
                    drRowview("EFFECT") = "(+)"
                Else
                    drRowview("EFFECT") = "(-)"
                End If

                ' The server value for element 98 is replaced with the amount that brings the
                ' running net to a whole number, always shown as (+). A net of 1234.56 gives 0.44
                ' and a new net of 1235.00. A net of 1234.40 gives -0.40 and a new net of 1234.00.
                If drRowview("ELE_ID") = "98" Then

                    Dim dNetDiffValue As Double
                    dNetDiffValue = Math.Round(NetValue, 0) - Math.Round(NetValue, 2)
                    ' Math.Round rounds halves to even, so a net of 1234.50 rounds to 1234 and
                    ' gives -0.50. This branch turns that into +0.50, so halves always go up, to
                    ' 1235. A net of 1235.50 already gives +0.50, since it rounds to 1236.
                    If Math.Round(dNetDiffValue, 2) = -.5 Then
                        drRowview.Item("ELE_VALUE") = .5
                    Else
                        drRowview("ELE_VALUE") = Math.Round(dNetDiffValue, 2)
                    End If
                    drRowview("EFFECT") = "(+)"

                    NetValue += drRowview("ELE_VALUE")
                ElseIf drRowview("ELE_ID") <> "10" Then
                    If drRowview("EFFECT") = "(+)" Then
                        NetValue = NetValue + drRowview("ELE_VALUE")
                    Else

                        NetValue = NetValue - drRowview("ELE_VALUE")

                    End If
                End If
                drRowview("NetValue") = NetValue
            Next
            ' Binding the view rather than the table keeps the position sort. CmdSave_Click casts
            ' DataSource back to DataView.
            dgElement.DataSource = dttempTaxData.DefaultView
            Dim iCounter As Integer
            ' Internal columns are hidden and the rest get display headers. Sorting is turned off
            ' so rows stay in the position order the running net was built in.
            For iCounter = 0 To dgElement.Columns.Count - 1
                dgElement.Columns(iCounter).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                dgElement.Columns(iCounter).ReadOnly = True
                dgElement.Columns(iCounter).SortMode = DataGridViewColumnSortMode.NotSortable
                With dgElement.Columns(iCounter)
                    Select Case .Name
                        Case "PROD_ID", "SEQ_ID", "BATCH_ID", "ELE_ID", _
                            "BASED_ON", "ELE_POSITION", _
                            "ELE_TYPE", "FORMULA", "ACC_ID"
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

            ' Save is enabled only when the user holds the save right.
            CmdSave.Enabled = chkCalculations And mblnCanSave
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Checks the header before lines are picked. A customer name must be present, and both range
    ''' dates must be ticked and not after the login date, with From not after To. If the login date
    ''' is the 10th, a From of the 1st and a To of the 12th stop at the To check, while a From of
    ''' the 11th stops at the From check. The first problem is shown and False returned.
    ''' </summary>
    Function validateField() As Boolean
        validateField = False
        ' Only the name combo's text is tested here; the id used later comes from the code combo.
        If cmbCustomer.Text = "" Then
            MsgBox("Select Customer", MsgBoxStyle.Information, "Message")
            cmbCustomer.Focus()
            Exit Function
        ElseIf dtpFromDate.Checked = False Then
            MsgBox("Select From Date", MsgBoxStyle.Information, "Message")
            Exit Function
        ElseIf dtpToDate.Checked = False Then
            MsgBox("Select To Date", MsgBoxStyle.Information, "Message")
            Exit Function
        End If
        If dtpFromDate.Checked = True Then
            If dtpFromDate.Value > gStrLoginDate Then
                MsgBox(" From Date cannot be greater than Login Date. ", MsgBoxStyle.Information, "Message")
                Exit Function
            End If
        End If
        If dtpFromDate.Checked = True And dtpToDate.Checked = True Then
            If dtpFromDate.Value > dtpToDate.Value Then
                MsgBox(" From Date cannot be greater than To Date. ", MsgBoxStyle.Information, "Message")
                Exit Function
            End If
        End If
        If dtpToDate.Checked = True Then
            If dtpToDate.Value > gStrLoginDate Then
                MsgBox(" To Date cannot be greater than Login Date. ", MsgBoxStyle.Information, "Message")
                Exit Function
            End If
        End If
        validateField = True
    End Function
    ''' <summary>
    ''' Resets the form through ClearForm under a busy cursor. It is also reached from Ctrl+R and at
    ''' load.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Me.Cursor = Cursors.AppStarting
        Try
            ClearForm()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns the form to its empty state. Pickers go to the login date and are unticked, text is
    ''' cleared, working tables are replaced with new empty ones, grids are emptied and the customer
    ''' selection is cleared. Header fields are unlocked and the Details tab is shown. Add and Find
    ''' follow the rights flags, while Calculate and Save stay disabled until lines are picked and
    ''' calculated.
    ''' </summary>
    Public Sub ClearForm()
        Dim Isok As Boolean = True
        Try
            dtpDocDate.Value = gStrLoginDate
            dtpFrmdate.Value = gStrLoginDate
            dtpToDate.Value = gStrLoginDate
            dtpFromDate.Value = gStrLoginDate
            dtpDocDate.Checked = False
            dtpFromDate.Checked = False
            dtpToDate.Checked = False
            dtpRefDate.Value = gStrLoginDate
            dtpRefDate.Checked = False
            txtDocNo.Clear()
            txtRemark.Clear()
            txtRefNo.Clear()
            ' dtInvDetails is left without columns, so cmdAdd_Click must call CreateDataSet before
            ' lines can be added.
            dtInvDetails = Nothing
            dtInvDetails = New DataTable
            dstform = Nothing
            dstform = New DataSet
            dstRgaData = Nothing
            dstRgaData = New DataSet
            mdtTaxDataProductWise = Nothing
            mdtTaxDataProductWise = New DataTable
            dgView.Columns.Clear()
            dgView.Refresh()
            dgElement.DataSource = Nothing
            dgElement.Refresh()
            txtInformation.Clear()
            cmbCustCode.SelectedIndex = -1
            cmbCustomer.SelectedIndex = -1
            CmdCalculate.Enabled = False
            cmdAdd.Enabled = Isok And mblnCanAdd
            cmdFind.Enabled = Isok And mblnCanFind
            CmdSave.Enabled = False
            dgFind.Columns.Clear()
            tbCNDN.SelectedTab = tbDetails
            txtRefNo.Enabled = True
            cmbCustCode.Enabled = True
            cmbCustomer.Enabled = True
            dtpFromDate.Enabled = True
            dtpToDate.Enabled = True
            dtpRefDate.Enabled = True
            txtRemark.Enabled = True
            txtDocNo.Enabled = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Searches saved notes of this reason type and lists them on the View tab. It uses the typed
    ''' document number, or '%' when none is typed, plus the conditions from BuildString. Mode FIND
    ''' lets a later double-click also load the saved elements. With no match the grid and tab stay
    ''' as they were.
    ''' </summary>
    Private Sub cmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFind.Click
        Dim ds As New DataSet
        Dim bs As New bsCDMiscelleanousNew

        Me.Cursor = Cursors.AppStarting
        Try
            _StrMode = "FIND"
            ' gblnCNDNRequest is passed so the search follows the same request setting as saving.
            ds = bs.OpenCNDN("C", gStrLOBCode, gStrCompCode, gStrLocCode, gstrCDReasonType, gblnCNDNRequest, IIf(txtDocNo.Text = "", "%", Trim(txtDocNo.Text)), "%", BuildString)
            If ds.Tables("OpenCD").Rows.Count > 0 Then
                dgFind.DataSource = ds.Tables("OpenCD")
                GridDetailsFind()

                dgFind.Visible = True
                dgFind.Enabled = True
                tbCNDN.SelectedTab = tbView
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Assembles extra SQL conditions from the header, each starting with AND: the document number
    ''' with single quotes doubled, the document date as MM/dd/yyyy, and the customer's acc_id. The
    ''' result is Nothing when none applies, because the return variable starts as Nothing and is
    ''' only appended to.
    ''' </summary>
    Private Function BuildString() As String
        Dim objUtils As New Utilities.Utilities
        If txtDocNo.Text <> "" Then
            BuildString = BuildString & " AND   [SndDocument].[USER_DOC_NO]= '" & Replace(Trim(txtDocNo.Text), "'", "''") & "'"
        End If
        If dtpDocDate.Checked = True Then
            BuildString = BuildString & " AND   [SndDocument].[DOC_DATE]= '" & dtpDocDate.Value.ToString("MM/dd/yyyy") & "'"
        End If
        If Not cmbCustomer.SelectedItem Is Nothing Then
            BuildString = BuildString & " AND [SndCNDN].[ACC_ID]='" & (cmbCustomer.SelectedItem.col3) & "'"
        End If

    End Function
    ''' <summary>
    ''' Fills the header from the first row of the found document and locks it for viewing. doc_id
    ''' is kept in txtDocNo.Tag, where FillGrid reads it. A missing ref_date leaves the picker at
    ''' the login date and unticked. Remarks are loaded for every reason type except D000004.
    ''' </summary>
    Public Sub FillHeader(ByVal dftView As DataView)
        Try
            Dim drDataRowView As DataRowView
            drDataRowView = dftView(0)
            txtDocNo.Text = drDataRowView("USER_DOC_NO")
            txtDocNo.Enabled = False
            txtDocNo.Tag = drDataRowView("doc_id")
            dtpDocDate.Value = CDate(drDataRowView("doc_date"))
            dtpDocDate.Enabled = False
            dtpDocDate.Checked = True
            cmbCustomer.Text = drDataRowView("Acc_Name")
            cmbCustCode.Enabled = False
            cmbCustomer.Enabled = False
            cmbCustCode.Text = drDataRowView("ACC_CODE")
            txtRefNo.Enabled = False
            txtRemark.Enabled = False
            dtpRefDate.Enabled = False
            ' DBNull values become an empty string for the reference number.
            txtRefNo.Text = IIf(IsDBNull(drDataRowView("ref_no")) = True, "", drDataRowView("ref_no"))
            dtpRefDate.Value = IIf(IsDBNull(drDataRowView("ref_date")) = True, gStrLoginDate, drDataRowView("ref_date"))
            If IsDBNull(drDataRowView("ref_date")) = False Then
                dtpRefDate.Checked = True
            Else
                dtpRefDate.Checked = True
                dtpRefDate.Checked = False
            End If
            If gstrCDReasonType <> "D000004" Then
                txtRemark.Text = IIf(IsDBNull(drDataRowView("remarks")) = True, "", drDataRowView("remarks"))
            End If


        Catch ex As Exception
            Dim strerrormsg As String() = New String(4) {}
            strerrormsg(0) = ex.Message
            strerrormsg(1) = vbCrLf
            strerrormsg(2) = TypeName(Me)
            strerrormsg(3) = ":"
            strerrormsg(4) = ex.TargetSite.Name
            Throw New System.ApplicationException(String.Concat(strerrormsg))
        End Try
    End Sub

    ''' <summary>
    ''' Binds the first table of the document's source lines to dgView and applies the saved-note
    ''' column layout. With no rows the grid is left unchanged.
    ''' </summary>
    Public Sub AssignGridValues(ByVal dstRgaData As DataSet)
        Try
            If dstRgaData.Tables(0).Rows.Count > 0 Then
                dgView.DataSource = dstRgaData.Tables(0)
                GridDetailsView()

                dgView.Visible = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Lists notes dated between the two View-tab dates. The two fragments together form one
    ''' BETWEEN 'from' AND 'to' clause, so the from part must be appended first. A missing date
    ''' shows a message and stops the search. This search always passes False for the request flag.
    ''' </summary>
    Private Sub cmdViewData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdViewData.Click
        Dim ds As New DataSet
        Dim bs As New bsCDMiscelleanousNew
        Dim BuildString As String
        Try
            If dtpFrmdate.Checked = True Then
                BuildString = BuildString & "  AND SndDocument.DOC_DATE BETWEEN '" & Format(dtpFrmdate.Value, "MM/dd/yyyy") & "'"
            Else
                MsgBox("Select From Date", MsgBoxStyle.Information, "Message")
                dtpFromDate.Focus()
                Exit Sub
            End If
            If dtpToDateView.Checked = True Then
                BuildString = BuildString & " AND '" & Format(dtpToDateView.Value, "MM/dd/yyyy") & "'"
            Else
                MsgBox("Select To Date", MsgBoxStyle.Information, "Message")
                dtpToDate.Focus()
                Exit Sub
            End If
            ds = bs.OpenCNDN("C", gStrLOBCode, gStrCompCode, gStrLocCode, gstrCDReasonType, False, IIf(txtDocNo.Text = "", "%", Trim(txtDocNo.Text)), "%", BuildString)
            If ds.Tables("OpenCD").Rows.Count > 0 Then
                dgFind.DataSource = ds
            Else
                dgView.DataSource = Nothing
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub
    ''' <summary>
    ''' Adjusts buttons for the reason type at load, and only C000017 has settings. There Add
    ''' follows the add right, while Save, Calculate and Add To List start disabled.
    ''' </summary>
    Public Sub setFormControls()
        Dim isOK As Boolean = True
        Try
            Select Case gstrCDReasonType

                Case "C000017"

                    cmdAdd.Enabled = isOK And mblnCanAdd
                    CmdSave.Enabled = False
                    cmdView.Text = "Add To List"
                    CmdCalculate.Enabled = False
                    cmdView.Enabled = False
            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub


    ''' <summary>
    ''' Reopens one picked line in FrmCRDEDetails in EDIT mode. It acts only while Calculate is
    ''' enabled, which runs from picking lines for a new note until the form is cleared or a saved
    ''' note is loaded. The line is selected by INV_ID, PROD_ID and BATCH_ID. Returned rows replace
    ''' those with the same keys, as in cmdView_Click.
    ''' </summary>
    Private Sub dgView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgView.DoubleClick
        Try
            Dim FrmDetail As New FrmCRDEDetails
            Me.Cursor = Cursors.AppStarting
            If CmdCalculate.Enabled Then
                If Not dgView.CurrentRow.Cells("INV_ID").Value.ToString() = "" Then
                    _StrMode = "EDIT"
                    ' The filter is cleared right after copying, so later code sees every line.
                    dtInvDetails.DefaultView.RowFilter = "INV_ID='" & dgView.CurrentRow.Cells("INV_ID").Value.ToString() _
                        & "' AND PROD_ID ='" & dgView.CurrentRow.Cells("PROD_ID").Value.ToString() _
                        & "' AND BATCH_ID ='" & dgView.CurrentRow.Cells("BATCH_ID").Value.ToString & "'"
                    ' The dialog gets a copy, so its edits reach dtInvDetails only through the
                    ' replace-and-merge below.
                    FrmDetail.dtInvDetails = dtInvDetails.DefaultView.ToTable().Copy()
                    dtInvDetails.DefaultView.RowFilter = ""
                    FrmDetail.StrMode = _StrMode
                    FrmDetail.ShowDialog()
                    For i As Integer = 0 To FrmDetail.dtInvDetails.Rows.Count - 1
                        ' Backwards walk for the same reason as in cmdView_Click: removals do not
                        ' skip rows.
                        For j As Integer = dtInvDetails.Rows.Count - 1 To 0 Step -1
                            If FrmDetail.dtInvDetails.Rows(i).Item("PROD_ID") = dtInvDetails.Rows(j).Item("PROD_ID") And _
                                FrmDetail.dtInvDetails.Rows(i).Item("BATCH_ID") = dtInvDetails.Rows(j).Item("BATCH_ID") And _
                                FrmDetail.dtInvDetails.Rows(i).Item("INV_ID") = dtInvDetails.Rows(j).Item("INV_ID") Then
                                dtInvDetails.Rows.RemoveAt(j)
                            End If
                        Next
                    Next
                    dgView.DataSource = Nothing
                    dtInvDetails.Merge(FrmDetail.dtInvDetails.Copy)
                    dtInvDetails.AcceptChanges()
                    dgView.Refresh()
                    dgView.DataSource = dtInvDetails
                    Call GridDetailsVisible()
                End If
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Layout for new-note lines. Listed columns are shown with headers, widths and order. Every
    ''' other column, including the ids AddGridToDataset reads, stays bound but hidden. Names are
    ''' compared upper-cased.
    ''' </summary>
    Private Sub GridDetailsVisible()
        Try

            Dim iCounter As Integer
            For iCounter = 0 To dgView.Columns.Count - 1
                Dim drColumn As DataGridViewColumn
                drColumn = dgView.Columns(iCounter)
                Select Case drColumn.Name.ToUpper
                    Case "INV_NO"
                        drColumn.Visible = True
                        drColumn.DisplayIndex = 1
                        drColumn.HeaderText = "Invoice"
                        drColumn.Width = 70
                    Case "INV_DATE"
                        drColumn.Visible = True
                        drColumn.DisplayIndex = 2
                        drColumn.HeaderText = "Inv Date"
                        drColumn.Width = 80
                    Case "PROD_NAME"
                        drColumn.Visible = True
                        drColumn.DisplayIndex = 3
                        drColumn.HeaderText = "Prod Name"
                        drColumn.Width = 180
                    Case "BATCH_NAME"
                        drColumn.Visible = True
                        drColumn.DisplayIndex = 4
                        drColumn.HeaderText = "Batch"
                        drColumn.Width = 70
                    Case "BAL_QTY"
                        drColumn.Visible = True
                        drColumn.DisplayIndex = 5
                        drColumn.HeaderText = "Qty"
                        drColumn.Width = 70
                    Case "QTY"
                        drColumn.Visible = True
                        drColumn.DisplayIndex = 6
                        drColumn.HeaderText = "CR Qty"
                        drColumn.Width = 70
                    Case "FREE_QTY"
                        drColumn.Visible = True
                        drColumn.DisplayIndex = 7
                        drColumn.HeaderText = "CR Free"
                        drColumn.Width = 80
                    Case "PENDING QTY"
                        drColumn.Visible = True
                        drColumn.DisplayIndex = 8
                        drColumn.HeaderText = "Pend Qty"
                        drColumn.Width = 80
                    Case "RATE"
                        drColumn.Visible = True
                        drColumn.DisplayIndex = 9
                        drColumn.HeaderText = "Price"
                        drColumn.Width = 80
                    Case "TAX_RATE"
                        drColumn.Visible = True
                        drColumn.DisplayIndex = 10
                        drColumn.HeaderText = "Tax"
                        drColumn.Width = 80
                    Case "SP_RATE"
                        drColumn.Visible = True
                        drColumn.DisplayIndex = 11
                        drColumn.HeaderText = "Sp Price"
                        drColumn.Width = 80
                    Case "PRICE_DIFF"
                        drColumn.Visible = True
                        drColumn.DisplayIndex = 12
                        drColumn.HeaderText = "Price Diff"
                        drColumn.Width = 80
                    Case "PARTY_NO"
                        drColumn.Visible = True
                        drColumn.DisplayIndex = 12
                        drColumn.HeaderText = "Party no"
                        drColumn.Width = 80
                    Case "PARTY_NAME"
                        drColumn.Visible = True
                        drColumn.DisplayIndex = 12
                        drColumn.HeaderText = "Party Name"
                        drColumn.Width = 100
                    Case "PARTY_DATE"
                        drColumn.Visible = True
                        drColumn.DisplayIndex = 12
                        drColumn.HeaderText = "Party Date"
                        drColumn.Width = 90
                    Case Else
                        drColumn.Visible = False
                End Select
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Layout for a saved note's lines from DocSource, whose column names (INVNO, BASE_PRICE, FQTY
    ''' and others) differ from those of a new note.
    ''' </summary>
    Private Sub GridDetailsView()
        Try
            Dim iCounter As Integer
            For iCounter = 0 To dgView.Columns.Count - 1
                Dim drColumn As DataGridViewColumn
                drColumn = dgView.Columns(iCounter)
                Select Case drColumn.Name.ToUpper
                    Case "INVNO"
                        drColumn.Visible = True
                        drColumn.DisplayIndex = 1
                        drColumn.HeaderText = "Invoice"
                        drColumn.Width = 70
                    Case "INVDATE"
                        drColumn.Visible = True
                        drColumn.DisplayIndex = 2
                        drColumn.HeaderText = "Inv Date"
                        drColumn.Width = 80
                    Case "ACC_NAME"
                        drColumn.Visible = True
                        drColumn.DisplayIndex = 3
                        drColumn.HeaderText = "Customer"
                        drColumn.Width = 150
                    Case "PROD_NAME"
                        drColumn.Visible = True
                        drColumn.DisplayIndex = 4
                        drColumn.HeaderText = "Prod Name"
                        drColumn.Width = 150
                    Case "BATCH_ID"
                        drColumn.Visible = True
                        drColumn.DisplayIndex = 5
                        drColumn.HeaderText = "Batch"
                        drColumn.Width = 70
                    Case "QTY"
                        drColumn.Visible = True
                        drColumn.DisplayIndex = 6
                        drColumn.HeaderText = "Qty"
                        drColumn.Width = 50
                    Case "FQTY"
                        drColumn.Visible = True
                        drColumn.DisplayIndex = 7
                        drColumn.HeaderText = "CR Free"
                        drColumn.Width = 80
                    Case "BASE_PRICE"
                        drColumn.Visible = True
                        drColumn.DisplayIndex = 8
                        drColumn.HeaderText = "Price"
                        drColumn.Width = 50
                    Case "SP_PRICE"
                        drColumn.Visible = True
                        drColumn.DisplayIndex = 9
                        drColumn.HeaderText = "Sp Price"
                        drColumn.Width = 80
                    Case "PRICE_DIFF"
                        drColumn.Visible = True
                        drColumn.DisplayIndex = 10
                        drColumn.HeaderText = "Price Diff"
                        drColumn.Width = 80
                    Case "PROD_INV_DOC_VALUE"
                        drColumn.Visible = True
                        drColumn.DisplayIndex = 11
                        drColumn.HeaderText = "Value"
                        drColumn.Width = 80
                    Case "PARTY_NO"
                        drColumn.Visible = True
                        drColumn.DisplayIndex = 20
                        drColumn.HeaderText = "Party No"
                        drColumn.Width = 80
                    Case "PARTY_NAME"
                        drColumn.Visible = True
                        drColumn.DisplayIndex = 21
                        drColumn.HeaderText = "Party Name"
                        drColumn.Width = 100
                    Case "PARTY_DATE"
                        drColumn.Visible = True
                        drColumn.DisplayIndex = 22
                        drColumn.HeaderText = "Party Date"
                        drColumn.Width = 90
                    Case Else
                        drColumn.Visible = False
                End Select
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Shows only customer, document number and date in the search results. DOC_ID and the rest
    ''' stay hidden but are still read by dgFind_DoubleClick.
    ''' </summary>
    Private Sub GridDetailsFind()
        Try
            Dim iCounter As Integer
            For iCounter = 0 To dgFind.Columns.Count - 1
                Dim drColumn As DataGridViewColumn
                drColumn = dgFind.Columns(iCounter)
                Select Case drColumn.Name.ToUpper
                    Case "ACC_NAME"
                        drColumn.Visible = True
                        drColumn.DisplayIndex = 1
                        drColumn.HeaderText = "Customer"
                        drColumn.Width = 150
                    Case "USER_DOC_NO"
                        drColumn.Visible = True
                        drColumn.DisplayIndex = 2
                        drColumn.HeaderText = "Doc no"
                        drColumn.Width = 70
                    Case "DOC_DATE"
                        drColumn.Visible = True
                        drColumn.DisplayIndex = 3
                        drColumn.HeaderText = "Doc Date"
                        drColumn.Width = 80
                    Case Else
                        drColumn.Visible = False
                End Select
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Copies every cell of a grid, hidden columns included, into a table named Invoices. Its
    ''' untyped columns are named after the grid columns, and each value is placed by column Index.
    ''' After a message it returns Nothing if anything fails.
    ''' </summary>
    Private Function dgridViewTodstGrid(ByVal dgv As DataGridView) As DataSet
        Dim ds As New DataSet()
        Dim baseColumn As DataGridViewColumn
        Try
            ds.Tables.Add("Invoices")
            For Each baseColumn In dgv.Columns
                Dim dc = New DataColumn(baseColumn.Name)
                ds.Tables("Invoices").Columns.Add(dc)
            Next
            Dim count As Integer = dgv.Columns.Count - 1
            For iRow As Integer = 0 To dgv.Rows.Count - 1
                Dim dr = ds.Tables("Invoices").Rows.Add()
                For Each dgvColumn As DataGridViewColumn In dgv.Columns
                    dr(dgvColumn.Index) = dgv.Rows(iRow).Cells(dgvColumn.Index).Value
                Next
            Next
            Return ds
        Catch ex As Exception
            MsgBox("CRITICAL ERROR : Exception caught while converting dataGridView to DataSet (dgvtods).. " & vbLf & ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Requires at least one picked line. AcceptChanges first commits pending changes, which
    ''' removes rows marked deleted, so they are not counted.
    ''' </summary>
    Private Function ValidateGrid() As Boolean
        ValidateGrid = False
        dgView.Refresh()
        dtInvDetails.AcceptChanges()
        If dtInvDetails.Rows.Count = 0 Then
            MsgBox("No Records Exits in grid", MsgBoxStyle.Information, "Message")
            Exit Function
        End If
        ValidateGrid = True
    End Function
    ''' <summary>
    ''' Loads a saved note's elements by the doc_id in txtDocNo.Tag and builds the same summed,
    ''' running-net element grid as CmdCalculate_Click, with the element 98 rounding and element 10
    ''' exclusion. Unlike there, zero values are kept and FORMULA is not copied. Afterwards
    ''' Calculate and Add To List are disabled, leaving the note view-only.
    ''' </summary>
    Public Sub FillGrid()
        Dim bs As New bsCDMiscelleanousNew
        Dim dsDisp As New DataSet
        Dim drRow As DataRow
        Dim drDataRow As DataRow
        Dim drRowview, drRowview1 As DataRowView
        Dim BasValue As Double
        Dim NetValue As Double
        Dim kount As Int32
        Dim strColumnName As String
        Dim iCount As Integer
        Try
            dsDisp = bs.DisplayRecords(txtDocNo.Tag, gStrLocCode)
            mdtTaxDataProductWise = New DataTable
            ' The saved product-wise rows replace whatever an earlier calculation left in
            ' mdtTaxDataProductWise.
            mdtTaxDataProductWise = dsDisp.Tables("TaxDataProductWise").Copy
            Dim dttempTaxData As New DataTable
            ' Same empty-copy step as in CmdCalculate_Click: the '1=2' filter yields the columns
            ' with no rows.
            mdtTaxDataProductWise.DefaultView.RowFilter = "1=2"
            dttempTaxData = mdtTaxDataProductWise.DefaultView.ToTable.Copy
            dttempTaxData.TableName = "TaxData"
            For Each drDataRow In mdtTaxDataProductWise.Rows
                dttempTaxData.DefaultView.RowFilter = "ELE_ID = '" & drDataRow("ELE_ID") & "' and ELE_RATE='" & drDataRow("ELE_RATE") & "'"
                If dttempTaxData.DefaultView.Count = 0 Then
                    drRow = dttempTaxData.NewRow
                    drRow("ELE_ID") = drDataRow("ELE_ID")
                    drRow("ELE_NAME") = drDataRow("ELE_NAME")
                    drRow("ELE_POSITION") = drDataRow("ELE_POSITION")
                    drRow("EFFECT") = drDataRow("EFFECT")
                    drRow("ELE_TYPE") = drDataRow("ELE_TYPE")
                    drRow("ELE_RATE") = drDataRow("ELE_RATE")
                    drRow("BASED_ON") = drDataRow("BASED_ON")
                    drRow("ELE_VALUE") = drDataRow("ELE_VALUE")
                    drRow("ACC_ID") = drDataRow("ACC_ID")
                    dttempTaxData.Rows.Add(drRow)
                Else
                    With dttempTaxData.DefaultView(0)
                        .Item("ELE_VALUE") += drDataRow("ELE_VALUE")
                        .Item("BASED_ON") += drDataRow("BASED_ON")
                    End With
                End If
            Next
            dttempTaxData.Columns.Add("NetValue")
            dttempTaxData.DefaultView.Sort = "ELE_POSITION,ELE_ID"
            dttempTaxData.DefaultView.RowFilter = ""
            For kount = 0 To dttempTaxData.DefaultView.Count - 1
                drRowview = dttempTaxData.DefaultView(kount)
                If drRowview("EFFECT") = "A" Then
                    drRowview("EFFECT") = "(+)"
                Else
                    drRowview("EFFECT") = "(-)"
                End If

                ' The rounding amount is recomputed from the running net here, not read from the
                ' saved value.
                If drRowview("ELE_ID") = "98" Then

                    Dim dNetDiffValue As Double
                    dNetDiffValue = Math.Round(NetValue, 0) - Math.Round(NetValue, 2)
                    If Math.Round(dNetDiffValue, 2) = -.5 Then
                        drRowview.Item("ELE_VALUE") = .5
                    Else
                        drRowview("ELE_VALUE") = Math.Round(dNetDiffValue, 2)
                    End If
                    drRowview("EFFECT") = "(+)"


                    NetValue += drRowview("ELE_VALUE")
                ElseIf drRowview("ELE_ID") <> "10" Then
                    If drRowview("EFFECT") = "(+)" Then
                        NetValue = NetValue + drRowview("ELE_VALUE")
                    Else

                        NetValue = NetValue - drRowview("ELE_VALUE")

                    End If
                End If
                drRowview("NetValue") = NetValue
            Next
            dgElement.DataSource = dttempTaxData.DefaultView
            Dim iCounter As Integer
            For iCounter = 0 To dgElement.Columns.Count - 1
                dgElement.Columns(iCounter).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                dgElement.Columns(iCounter).ReadOnly = True
                dgElement.Columns(iCounter).SortMode = DataGridViewColumnSortMode.NotSortable
                With dgElement.Columns(iCounter)
                    Select Case .Name
                        Case "PROD_ID", "SEQ_ID", "BATCH_ID", "ELE_ID", _
                            "BASED_ON", "ELE_POSITION", _
                            "ELE_TYPE", "FORMULA", "ACC_ID"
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
            CmdCalculate.Enabled = False
            cmdView.Enabled = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Returns False after a message only when the remark-mandatory parameter reads TRUE, in any
    ''' case, and the remark is blank. An exception while reading the parameter also returns False.
    ''' </summary>
    Function ValidateData() As Boolean
        ValidateData = False
        Dim strRetVal As String
        Dim bsMis As New bsMiscelleanous
        Dim bsCD As New bsCDMiscelleanous
        Try
            If UCase(bsMis.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrRemarksMandatoryForCNDN", gstrFilePath_IbisParameter + "IbisParameters.xml", "")) = "TRUE" Then
                If txtRemark.Text.Trim() = "" Then
                    MsgBox("Enter Remark ", MsgBoxStyle.Information, "Message")
                    txtRemark.Focus()
                    Exit Function
                End If
            End If

            ValidateData = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Function

    ''' <summary>
    ''' Opens a double-clicked search result. The grid is copied to a table, filtered to the row's
    ''' DOC_ID, and the document's source lines are fetched. When lines exist, the header and grid
    ''' are filled and the Details tab is shown. Saved elements load only after a cmdFind search.
    ''' For request notes the approval status is written in red: Y means approval received, R
    ''' rejected, and anything else still pending.
    ''' </summary>
    Private Sub dgFind_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgFind.DoubleClick
        Dim dt As DataSet
        dt = New DataSet()
        dt = dgridViewTodstGrid(dgFind)
        Dim dsDisp As New DataSet
        Dim dv As DataView
        Dim bs As New bsCDMiscelleanousNew
        Try
            If dt.Tables("Invoices").Rows.Count > 0 Then
                ' Filtering the copy by DOC_ID yields the header row that FillHeader reads from
                ' the view.
                dt.Tables("Invoices").DefaultView.RowFilter = "DOC_ID = '" & dgFind.CurrentRow.Cells("DOC_ID").Value.ToString & "'"
                dv = dt.Tables("Invoices").DefaultView
                If dv.Count > 0 Then
                    dsDisp = bs.DocSource(dgFind.CurrentRow.Cells("DOC_ID").Value.ToString, gstrCDReasonType, gblnCNDNRequest)
                    If dsDisp.Tables(0).Rows.Count > 0 Then
                        Call FillHeader(dv)
                        Call AssignGridValues(dsDisp)
                        tbCNDN.SelectedTab = tbDetails
                    End If
                    ' FillGrid relies on txtDocNo.Tag, which FillHeader sets just above.
                    If _StrMode = "FIND" Then Call FillGrid()
                    If gblnCNDNRequest Then
                        txtInformation.ForeColor = Color.Red
                        ' APPROVAL_STATUS is read from the copied search row, so the search
                        ' results must carry that column.
                        If dv(0).Item("APPROVAL_STATUS") = "Y" Then
                            txtInformation.Text = "Received Approval from HO"
                        ElseIf dv(0).Item("APPROVAL_STATUS") = "R" Then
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

End Class
