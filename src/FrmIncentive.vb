#Region "Purpose"
'****************************************************************************
'Purpose        : This interface used to Save and Modify details of the 
'               : commisssion incentive
' Created On    : 03-Aug-2009
#End Region

''' <summary>
''' Builds an agent's commission incentive from invoiced product lines, totals it with GST and TDS,
''' saves it through WSCommissionIncentive, and reopens saved incentives from the List tab. Working
''' state lives in the form-level dstdetails DataSet, whose "Header" and "Details" tables are
''' created in Load, filled by Add to List or by opening a saved record, and passed whole to the
''' save service.
''' </summary>
Public Class FrmIncentive

#Region "Variables"

    ''' <summary>
    ''' The mblnCan flags are passed to SetRightsAndlabels1 in Load and then decide which buttons
    ''' may be enabled; CmdAdd_Click, CmdSave_Click and CmdFind_Click also test their own flag, so
    ''' calling them from the key handler cannot get past it.
    ''' </summary>
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean
    ''' <summary>
    ''' Menu item key whose only reader is the SetRightsAndlabels1 call in Load, so it must be set
    ''' before the form loads.
    ''' </summary>
    Public strMnuItem As String
    Dim mdtPaymentTemplate As New DataTable
    Dim mdtInvoice As New DataTable
    Dim mdtProduct As New DataTable
    Dim mdtProductdtls As New DataTable
    Dim mdtCommission As New DataTable
    ''' <summary>
    ''' "ADD" after CmdAdd and "EDIT" after opening a saved record; CmdSave_Click uses it to choose
    ''' between creating a header row and updating row 0, and SetGrid styles the TGT columns only in
    ''' "ADD".
    ''' </summary>
    Dim _StrMode As String
    ''' <summary>
    ''' Holds the "Header" and "Details" tables built by GetHeader and GetDetails; opening a saved
    ''' record replaces this whole DataSet with the one from GetIncentiveDetails, and CmdSave_Click
    ''' swaps its "Details" table for the ticked rows only.
    ''' </summary>
    Dim dstdetails As New DataSet

#End Region

#Region "Methods"

    Private Sub FrmIncentive_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Call EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' KeyPreview is on for the form, so these keys reach it before the focused control; Ctrl+A,
    ''' Ctrl+S, Ctrl+F and Ctrl+R arrive as control characters 1, 19, 6 and 18 and go to Add, Save,
    ''' Find and Cancel only when that button is visible.
    ''' </summary>
    Private Sub FrmIncentive_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If Asc(e.KeyChar) = 1 Then
            If CmdAdd.Visible = True Then CmdAdd_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 19 Then
            If CmdSave.Visible = True Then CmdSave_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 6 Then
            If CmdFind.Visible = True Then CmdFind_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 18 Then
            If CmdCancel.Visible = True Then CmdCancel_Click(sender, e)
        End If
    End Sub

    Private Sub FrmIncentive_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' The lookup DataSet must carry "Agent", "Location" and "Division" tables, because
            ' Fillcombo binds them by name.
            Dim obj As New BusServices.WsCommissionLink.WsCommissionLink
            Dim dstdata As New DataSet
            dstdata = obj.FrmCommissionLink_Load()
            Call SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            Call Fillcombo(dstdata)
            ' GetHeader and GetDetails must run before the grid is bound, since SetGrid addresses
            ' columns by name and throws if "Details" lacks one; they run here and again in
            ' CmdAdd_Click on a new DataSet, since adding the same table name to dstdetails a
            ' second time would throw.
            Call GetHeader()
            Call GetDetails()
            dgrdIncentive.DataSource = dstdetails.Tables("Details")
            Call SetGrid()
            dgrdIncentive.AllowUserToAddRows = False
            ' Only Add and Find can start work on an empty screen; Edit, Save and Delete wait for
            ' a record or for Add.
            CmdAdd.Enabled = mblnCanAdd
            CmdEdit.Enabled = False
            CmdSave.Enabled = False
            CmdDelete.Enabled = False
            CmdFind.Enabled = True
            ' Both date pickers start on the login date, so the default range is that single day.
            dtFromDate.Value = gStrLoginDate
            dtToDate.Value = gStrLoginDate
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' This sub used to fill the combox
    ''' </summary>
    ''' <param name="dstdata"></param> as Dataset
    ''' <remarks></remarks>
    ''' <history>Created on 03-Aug-2009</history>
    Public Sub Fillcombo(ByVal dstdata As DataSet)
        ' Each combo binds to a lookup table and ends at SelectedIndex -1 so nothing is
        ' preselected; the ValueMember ids are what later service calls receive.
        cmbPartyName.DataSource = dstdata.Tables("Agent")
        cmbPartyName.DisplayMember = "ACC_NAME"
        cmbPartyName.ValueMember = "ACC_ID"
        cmbPartyName.SelectedIndex = -1

        CmbLocation.DataSource = dstdata.Tables("Location")
        CmbLocation.DisplayMember = "Loc_name"
        CmbLocation.ValueMember = "LOC_ID"
        CmbLocation.SelectedIndex = -1

        CmbDivision.DataSource = dstdata.Tables("Division")
        CmbDivision.DisplayMember = "LOB_NAME"
        CmbDivision.ValueMember = "LOB_ID"
        CmbDivision.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' This Function used to validate the details Datagrid
    ''' </summary>
    ''' <returns>True/False</returns>
    ''' <remarks></remarks>
    ''' <history>Created on 03-Aug-2009</history>
    Public Function ValidateDetails() As Boolean
        ' Compares every pair of grid rows once, row i against each later row j, and fails when
        ' two rows share both DOC_ID and PROD_ID; 4 rows mean 6 comparisons, and an empty or
        ' one-row grid passes.
        Dim inti As Integer, intj As Integer
        Try
            ValidateDetails = False
            For inti = 0 To dgrdIncentive.Rows.Count - 1
                For intj = inti + 1 To dgrdIncentive.Rows.Count - 1
                    If dgrdIncentive.Rows(inti).Cells("DOC_ID").Value = dgrdIncentive.Rows(intj).Cells("DOC_ID").Value And dgrdIncentive.Rows(inti).Cells("PROD_ID").Value = dgrdIncentive.Rows(intj).Cells("PROD_ID").Value Then
                        MsgBox("Duplicate Incvoice No and Product Name", MsgBoxStyle.Information, "Message")
                        Exit Function
                    End If
                Next
            Next
            ValidateDetails = True
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Me.Cursor = Cursors.Default
            ' Errors are rethrown as ApplicationException carrying the form type and failing
            ' method name, so the caller's Catch shows them.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    Private Sub cmdAddtolist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddtolist.Click
        Try
            Dim rsltaddrow As DataRow
            Dim rsltIncentiveAmt As Double
            Dim obj As New DataSet
            Dim newobj As New BusServices.WSCommissionIncentive.WSCommissionIncentive
            Dim Prodid As String = ""
            Dim dtrow2 As DataRow
            ' The duplicate check covers the rows already in the grid, before the new product
            ' lines are fetched.
            If ValidateDetails() = False Then Exit Sub
            ' Each checked item is a row of the bound product list, read by column name; its
            ' PROD_ID is quoted and comma-joined, so ticking P1 and P2 gives 'P1', 'P2'.
            For Each dtrowchecked As Object In ChkProductName.CheckedItems
                If Prodid = "" Then
                    Prodid = "'" & dtrowchecked("PROD_ID") & "'"
                Else
                    Prodid = Prodid & ", '" & dtrowchecked("PROD_ID") & "'"
                End If
            Next

            If Prodid = "" Then
                MsgBox("Select Product", MsgBoxStyle.Information, "Message")
                ChkProductName.Focus()
                Exit Sub
            End If
            ' Wrapped in brackets the text becomes ('P1', 'P2'), the form GetProductDetails
            ' receives together with the agent id and the date range.
            Prodid = "(" & Prodid & ")"
            obj = newobj.GetProductDetails(Prodid, cmbPartyName.SelectedValue, dtFromDate.Value, dtToDate.Value)
            For intForPCount As Integer = 0 To obj.Tables("Productdtls").Rows.Count - 1
                rsltaddrow = dstdetails.Tables("Details").NewRow
                dtrow2 = obj.Tables("Productdtls").Rows(intForPCount)
                rsltaddrow("DOC_ID") = dtrow2.Item("DOC_ID")
                rsltaddrow("chk") = dtrow2.Item("chk")
                rsltaddrow("USER_DOC_NO") = dtrow2.Item("USER_DOC_NO")
                rsltaddrow("DOC_DATE") = dtrow2.Item("DOC_DATE")
                rsltaddrow("PROD_ID") = dtrow2.Item("PROD_ID")
                rsltaddrow("PROD_CODE") = dtrow2.Item("PROD_CODE")
                rsltaddrow("PROD_NAME") = dtrow2.Item("PROD_NAME")
                rsltaddrow("QTY") = dtrow2.Item("QTY")
                rsltaddrow("RATE") = dtrow2.Item("RATE")
                rsltaddrow("SALES_AMT") = dtrow2.Item("SALES_AMT")
                rsltaddrow("TDS") = dtrow2.Item("TDS")
                rsltaddrow("GST_TAX") = dtrow2.Item("GST_TAX")
                rsltaddrow("INC_PER") = dtrow2.Item("INC_PER")
                ' Incentive is SALES_AMT times INC_PER over 100, kept to 4 places; 12500 at 2.5
                ' percent gives 312.5.
                rsltIncentiveAmt = Math.Round(dtrow2.Item("SALES_AMT") * (dtrow2.Item("INC_PER") / 100), 4)
                rsltaddrow("INC_AMT") = rsltIncentiveAmt
                rsltaddrow("TGT_QTY") = dtrow2.Item("TGT_QTY")
                rsltaddrow("TGT_VALUE") = dtrow2.Item("TGT_VALUE")
                rsltaddrow("TGT_REMARKS") = dtrow2.Item("TGT_REMARKS")
                ' Lines whose incentive percentage is zero or below are not added, so a product
                ' without a rate for this agent contributes nothing.
                If rsltaddrow("inc_per") > 0 Then dstdetails.Tables("Details").Rows.Add(rsltaddrow)
                dtrow2 = Nothing
            Next

            ' Rebinding is needed because Cancel and Add leave the grid's DataSource set to
            ' Nothing.
            dgrdIncentive.DataSource = dstdetails.Tables("Details")
            Call SetGrid()
            CMBINVOICE.Text = ""
            ' With the product list cleared and the button disabled, another batch needs Cancel or
            ' Add to re-enable the button, then leaving the To Date picker to reload products.
            ChkProductName.DataSource = Nothing
            dgrdIncentive.AllowUserToDeleteRows = True
            dgrdIncentive.AllowUserToAddRows = False
            dgrdIncentive.Refresh()
            cmdAddtolist.Enabled = False
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' This SUB used to set the columns of the header table
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>09-Apr-2008</history>
    Private Sub GetHeader()
        ' One header row is saved per incentive; for a new record COMMISSIONINCENTIVE_ID is left
        ' empty.
        Dim dttblHeader As New DataTable
        With dttblHeader.Columns
            .Add("COMMISSIONINCENTIVE_ID", Type.GetType("System.String"))
            .Add("ACC_ID", Type.GetType("System.String"))
            .Add("DOC_DATE", Type.GetType("System.DateTime"))
            .Add("TotalQty", Type.GetType("System.Double"))
            .Add("TotalSaleAmt", Type.GetType("System.Double"))
            .Add("TotalIncAmt", Type.GetType("System.Double"))
            .Add("TotalTDS", Type.GetType("System.Double"))
            .Add("TotalNetAmt", Type.GetType("System.Double"))
            .Add("TotalGSTAmt", Type.GetType("System.Double"))
        End With
        dttblHeader.TableName = "Header"
        dstdetails.Tables.Add(dttblHeader)
    End Sub

    ''' <summary>
    ''' This SUB used to set the columns of the details table
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>09-Apr-2008</history>
    Private Sub GetDetails()
        ' One row per invoice and product; chk marks which lines count in the totals and in the
        ' save, and TDS and GST_TAX carry the percentages GetTotal applies.
        Dim dtDetails As New DataTable
        With dtDetails.Columns
            .Add("COMMISSIONINCENTIVE_ID", Type.GetType("System.String"))
            .Add("chk", Type.GetType("System.Boolean"))
            .Add("DOC_ID", Type.GetType("System.String"))
            .Add("USER_DOC_NO", Type.GetType("System.String"))
            .Add("DOC_DATE", Type.GetType("System.DateTime"))
            .Add("PROD_ID", Type.GetType("System.String"))
            .Add("PROD_CODE", Type.GetType("System.String"))
            .Add("PROD_NAME", Type.GetType("System.String"))
            .Add("QTY", Type.GetType("System.Double"))
            .Add("RATE", Type.GetType("System.Double"))
            .Add("SALES_AMT", Type.GetType("System.Double"))
            .Add("TDS", Type.GetType("System.Double"))
            .Add("GST_TAX", Type.GetType("System.Double"))
            .Add("INC_PER", Type.GetType("System.Double"))
            .Add("INC_AMT", Type.GetType("System.Double"))
            .Add("TGT_QTY", Type.GetType("System.Double"))
            .Add("TGT_VALUE", Type.GetType("System.Double"))
            .Add("TGT_REMARKS", Type.GetType("System.String"))
        End With
        dtDetails.TableName = "Details"
        dstdetails.Tables.Add(dtDetails)
    End Sub

    ''' <summary>
    ''' This SUB used to set the Grid and headers
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>09-Apr-2008</history>
    Private Sub SetGrid()
        ' Every column named below must exist in the bound table, or the lookup throws.
        With dgrdIncentive
            dgrdIncentive.RowHeadersWidth = 20
            .Columns("DOC_ID").Visible = False
            .Columns("COMMISSIONINCENTIVE_ID").Visible = False
            ' chk is the only editable column; leaving a ticked cell fires CellEndEdit, which
            ' recomputes the totals.
            .Columns("chk").HeaderText = "Select Inv"
            .Columns("chk").ReadOnly = False
            .Columns("chk").Width = 50
            .Columns("USER_DOC_NO").HeaderText = "Invoice No"
            .Columns("USER_DOC_NO").ReadOnly = True
            .Columns("USER_DOC_NO").Width = 90
            .Columns("DOC_DATE").HeaderText = "Invoice Date"
            .Columns("DOC_DATE").ReadOnly = True
            .Columns("DOC_DATE").Width = 70
            .Columns("PROD_ID").Visible = False
            .Columns("PROD_CODE").HeaderText = "Product Code"
            .Columns("PROD_CODE").ReadOnly = True
            .Columns("PROD_CODE").Width = 70
            .Columns("PROD_NAME").HeaderText = "Product Name"
            .Columns("PROD_NAME").ReadOnly = True
            .Columns("PROD_NAME").Width = 170
            .Columns("QTY").HeaderText = "Qty"
            .Columns("QTY").ReadOnly = True
            .Columns("QTY").Width = 70
            .Columns("QTY").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("RATE").Visible = False
            .Columns("SALES_AMT").HeaderText = "Sale Value"
            .Columns("SALES_AMT").Width = 70
            .Columns("SALES_AMT").ReadOnly = True
            .Columns("SALES_AMT").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("TDS").Visible = False
            .Columns("GST_TAX").HeaderText = "GST_TAX"
            .Columns("GST_TAX").Width = 70
            .Columns("GST_TAX").ReadOnly = True
            .Columns("GST_TAX").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("INC_PER").HeaderText = "Incentive %"
            .Columns("INC_PER").ReadOnly = True
            .Columns("INC_PER").Width = 70
            .Columns("INC_PER").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("INC_AMT").HeaderText = "Incentive Amt"
            .Columns("INC_AMT").ReadOnly = True
            .Columns("INC_AMT").Width = 70
            .Columns("INC_AMT").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' The TGT columns get headers and widths only in ADD mode; in EDIT mode they show with
            ' their default headers.
            If _StrMode = "ADD" Then
                .Columns("TGT_QTY").HeaderText = "TGT Qty"
                .Columns("TGT_QTY").ReadOnly = True
                .Columns("TGT_QTY").Width = 70
                .Columns("TGT_QTY").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns("TGT_VALUE").HeaderText = "TGT Value"
                .Columns("TGT_VALUE").ReadOnly = True
                .Columns("TGT_VALUE").Width = 70
                .Columns("TGT_VALUE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns("TGT_REMARKS").HeaderText = "TGT Remarks"
                .Columns("TGT_REMARKS").ReadOnly = True
                .Columns("TGT_REMARKS").Width = 200
                .Columns("TGT_REMARKS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
        End With
    End Sub

    ''' <summary>
    ''' This Sub used to cancel the option and clear the screen
    ''' </summary>
    ''' <param name="sender"></param> as Object
    ''' <param name="e"></param> as EventArgs
    ''' <remarks></remarks>
    ''' <history>03-Aug-2009 </history>
    Private Sub CmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        ' Resets the screen to its idle state; CmdAdd calls it first to start from an empty form,
        ' and CmdSave calls it after a successful save.
        Try
            Me.Cursor = Cursors.AppStarting
            CmdAdd.Enabled = mblnCanAdd
            CmdEdit.Enabled = False
            CmdSave.Enabled = False
            CmdDelete.Enabled = False
            CmdFind.Enabled = True
            cmbPartyName.Enabled = True
            cmdAddtolist.Enabled = True
            cmbPartyName.Focus()
            cmbPartyName.SelectedIndex = -1
            CmbLocation.Text = ""
            CmbDivision.Text = ""
            TxtTotalQty.Text = ""
            txtGSTAmt.Text = ""
            TxtTotalSalesValue.Text = ""
            TxtTotalIncAmt.Text = ""
            TxtTDSAmt.Text = ""
            TxtNetPayableAmt.Text = ""
            dtFromDate.Value = gStrLoginDate
            dtToDate.Value = gStrLoginDate
            txtInformation.Text = "Commission Incentive"
            ' Both tables are emptied but kept in dstdetails, so Add to List and Save still find
            ' them by name.
            dstdetails.Tables("Header").Rows.Clear()
            dstdetails.Tables("Details").Rows.Clear()
            dstdetails.Tables("Details").Clear()
            ' Changes on the bound table are accepted only when the grid shows rows, then the grid
            ' is unbound.
            If dgrdIncentive.Rows.Count > 0 Then dgrdIncentive.DataSource.AcceptChanges()
            dgrdIncentive.DataSource = Nothing
            dgrdIncentive.ReadOnly = False
            dgrdIncentiveDetails.DataSource = Nothing
            ChkProductName.DataSource = Nothing
            cmdAddtolist.Enabled = True
            ' The button caption doubles as the select-all state read by cmdSelect_Click, so it is
            ' reset along with the data.
            cmdSelect.Text = "Select All Invoices"
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
            Me.Cursor = Cursors.Default
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' This Sub enable to add the details
    ''' </summary>
    ''' <param name="sender"></param> as Object
    ''' <param name="e"></param> as EventArgs
    ''' <remarks></remarks>
    ''' <history>03-Aug-2009</history>
    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Try
            ' The rights and enabled checks are repeated here because the key handler calls this
            ' method directly.
            If Not mblnCanAdd Or CmdAdd.Enabled = False Then Exit Sub
            ' Mode is set before the reset so that SetGrid, called later from Add to List, styles
            ' the TGT columns.
            _StrMode = "ADD"
            dstdetails = New DataSet
            Call GetHeader()
            Call GetDetails()
            Call CmdCancel_Click(sender, e)
            ' After the reset Save is enabled while Add and Find stay locked until Cancel or a
            ' successful save.
            CmdSave.Enabled = True
            CmdAdd.Enabled = False
            CmdFind.Enabled = False
            cmdAddtolist.Enabled = True
            cmbPartyName.Enabled = True
            txtInformation.Text = "Add Commission Incentive "
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' This function used to validate the screen details
    ''' </summary>
    ''' <returns>True/False</returns>
    ''' <remarks></remarks>
    ''' <history>03-Aug-2009 </history>
    Public Function ValidateEntry() As Boolean
        Dim blnFlag As Boolean
        Dim dgrdRwow As DataGridViewRow
        Try
            ValidateEntry = False
            ' Only the agent name text is checked, not that it matches a list entry.
            If Trim(cmbPartyName.Text) = "" Then
                MsgBox("Select Party Name ", MsgBoxStyle.Information, "Message")
                cmbPartyName.Focus()
                Exit Function
            End If
            ' The scan stops at the first ticked row; with none ticked the entry is rejected.
            For Each dgrdRwow In dgrdIncentive.Rows
                If dgrdRwow.Cells("chk").Value = "True" Then
                    blnFlag = True
                    Exit For
                End If
            Next
            If blnFlag = False Then MsgBox("Please Select atleast one Invoice for Commission Incentive.", MsgBoxStyle.Information, "Message") : Exit Function
            ValidateEntry = True
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Me.Cursor = Cursors.Default
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Sums quantity, sales value and incentive over ticked rows, then applies GST and TDS
    ''' percentages to the incentive total.
    ''' </summary>
    Private Sub GetTotal()
        Dim dtCGstamt As Double
        Dim dtTotalIncAmt, Dttotalsales, DTtotalQty, dttdsamt, dtGstamt As Double

        For Each dgDetails As DataGridViewRow In dgrdIncentive.Rows
            If dgDetails.Cells("CHK").Value = True Then
                Dttotalsales = Val(Dttotalsales) + Val(dgDetails.Cells("Sales_Amt").Value)
                DTtotalQty = Val(DTtotalQty) + Val(dgDetails.Cells("Qty").Value)
                dtTotalIncAmt = Val(dtTotalIncAmt) + Val(dgDetails.Cells("INC_AMT").Value)
                ' These two are overwritten on every ticked row, so the TDS and GST_TAX
                ' percentages of the last ticked row apply to the whole total.
                dttdsamt = Val(dgDetails.Cells("TDS").Value)
                dtGstamt = Val(dgDetails.Cells("GST_TAX").Value)
            End If
        Next

        ' With nothing ticked, every total comes out as 0.
        TxtTotalQty.Text = Val(DTtotalQty)
        TxtTotalSalesValue.Text = Math.Round(Val(Dttotalsales), 2)
        TxtTotalIncAmt.Text = Math.Round(Val(dtTotalIncAmt), 2)
        ' GST and TDS work from the incentive total already rounded to 2 places in its text box;
        ' 312.5 with GST 18 and TDS 10 gives 56.25 and 31.25.
        dtCGstamt = Math.Round((Val(TxtTotalIncAmt.Text) * (Val(dtGstamt) / 100)), 2)
        txtGSTAmt.Text = dtCGstamt
        TxtTDSAmt.Text = Math.Round((Val(TxtTotalIncAmt.Text) * (Val(dttdsamt) / 100)), 2)
        ' Net payable is incentive plus GST minus TDS, so 312.5 + 56.25 - 31.25 = 337.5.
        TxtNetPayableAmt.Text = Math.Round(Val(TxtTotalIncAmt.Text) + Val(dtCGstamt) - Val(TxtTDSAmt.Text), 2)
    End Sub

    ''' <summary>
    ''' This Sub used to Save the amendments
    ''' </summary>
    ''' <param name="sender"></param> as Object
    ''' <param name="e"></param> as EventArgs
    ''' <remarks></remarks>
    ''' <history>03-Aug-2009</history>
    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Try
            ' Same guard as Add, since the key handler reaches this method directly.
            If Not mblnCanSave Or CmdSave.Enabled = False Then Exit Sub
            Me.Cursor = Cursors.AppStarting

            Dim dtTransDetails As New DataTable
            Dim dtTransInvoice As New DataTable
            Dim objAdvanceTransaction As New BusServices.WSCommissionIncentive.WSCommissionIncentive
            Dim strRslt As String = ""
            Dim rsltHdrrow As DataRow
            ' Information (64) Or AbortRetryIgnore (2) Or OkCancel (1) gives button code 3, which
            ' is YesNoCancel, so Yes saves, No leaves the screen as it is, and Cancel clears it.
            Select Case MsgBox("Save ?", MsgBoxStyle.Information Or vbAbortRetryIgnore Or MsgBoxStyle.OkCancel, "Message")
                Case MsgBoxResult.Cancel
                    Call CmdCancel.PerformClick()
                Case MsgBoxResult.No
                    Exit Sub
                Case MsgBoxResult.Yes
                    If ValidateEntry() = False Then Exit Sub
                    txtInformation.Text = "Saving Information"
                    ' The bound table is copied and filtered to ticked rows; ToTable keeps the
                    ' name "Details", so the old table is removed first, or adding the new one
                    ' would throw on the duplicate name.
                    Me.BindingContext(dgrdIncentive.DataSource).EndCurrentEdit()
                    dtTransDetails = CType(dgrdIncentive.DataSource, DataTable).Copy
                    dtTransDetails.DefaultView.RowFilter = "CHK = TRUE"
                    dtTransInvoice = dtTransDetails.DefaultView.ToTable.Copy
                    If dstdetails.Tables.Contains("Details") = True Then dstdetails.Tables.Remove("Details")
                    dstdetails.Tables.Add(dtTransInvoice)

                    ' ADD builds a new header row with the agent id and login date; any other mode
                    ' updates row 0 of the header loaded by GetIncentiveDetails.
                    If _StrMode = "ADD" Then
                        dstdetails.Tables("Header").Rows.Clear()
                        rsltHdrrow = dstdetails.Tables("Header").NewRow
                        rsltHdrrow("ACC_ID") = cmbPartyName.SelectedValue
                        rsltHdrrow("Doc_Date") = gStrLoginDate
                        ' Header totals are read back from the text boxes, so they are the figures
                        ' GetTotal last displayed.
                        rsltHdrrow("TotalQty") = Val(TxtTotalQty.Text)
                        rsltHdrrow("TotalSaleAmt") = Val(TxtTotalSalesValue.Text)
                        rsltHdrrow("TotalIncAmt") = Val(TxtTotalIncAmt.Text)
                        rsltHdrrow("TotalTDS") = Val(TxtTDSAmt.Text)
                        rsltHdrrow("TotalNetAmt") = Val(TxtNetPayableAmt.Text)
                        rsltHdrrow("TotalGSTAmt") = Val(txtGSTAmt.Text)
                        dstdetails.Tables("Header").Rows.Add(rsltHdrrow)
                    Else
                        With dstdetails.Tables("Header").Rows(0)
                            .Item("TotalQty") = Val(TxtTotalQty.Text)
                            .Item("TotalSaleAmt") = Val(TxtTotalSalesValue.Text)
                            .Item("TotalIncAmt") = Val(TxtTotalIncAmt.Text)
                            .Item("TotalTDS") = Val(TxtTDSAmt.Text)
                            .Item("TotalNetAmt") = Val(TxtNetPayableAmt.Text)
                            .Item("TotalGSTAmt") = Val(txtGSTAmt.Text)
                        End With
                    End If
                    ' The service answers with a message string: an "ERR" prefix is shown as an
                    ' error, and only text containing "Saved Successfully." clears the screen, so
                    ' after any other answer the entered lines stay on screen.
                    strRslt = objAdvanceTransaction.CmdSave_Click(dstdetails)
                    If Mid(strRslt, 1, 3) = "ERR" Then
                        MsgBox(strRslt, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error Message")
                    Else
                        MsgBox(strRslt, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                    End If
                    If strRslt.Contains("Saved Successfully.") Then
                        Call CmdCancel_Click(sender, e)
                    End If
                    Me.Cursor = Cursors.Default
                    ' Edit follows the rights flag after any Yes answer.
                    CmdEdit.Enabled = mblnCanEdit
            End Select
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub CmdFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdFind.Click
        If Not mblnCanFind Or CmdFind.Enabled = False Then Exit Sub
        Dim objAdvanceTransaction As New BusServices.WSCommissionIncentive.WSCommissionIncentive
        ' This local DataSet hides the form-level dstdetails, so a search leaves the working
        ' tables untouched.
        Dim dstdetails As New DataSet
        Me.Cursor = Cursors.AppStarting
        Try
            ' Saved incentives are searched by the selected agent id.
            dstdetails = objAdvanceTransaction.CmdFind_Click(cmbPartyName.SelectedValue)
            ' Emptiness is judged on the first returned table, while the list binds the
            ' "Incentive" table.
            If dstdetails.Tables(0).Rows.Count > 0 Then
                dgrdIncentiveDetails.DataSource = dstdetails.Tables("Incentive")
                With dgrdIncentiveDetails
                    .Columns("ACC_ID").Visible = False
                    .Columns("ACC_NAME").HeaderText = "Party Name"
                    .Columns("ACC_NAME").ReadOnly = True
                    .Columns("ACC_NAME").Width = 250
                    .Columns("DOC_DATE").HeaderText = " Incentive Date"
                    .Columns("DOC_DATE").ReadOnly = True
                    .Columns("DOC_DATE").Width = 100
                    .Columns("CommissionIncentive_ID").Visible = False
                End With
                dgrdIncentiveDetails.AllowUserToAddRows = False
                txtInformation.Text = "Find"
                dgrdIncentiveDetails.Visible = True
                ' Results show on the List tab, where a double-click opens one.
                TabIncentive.SelectedTab = tpIncentiveList
            Else
                MsgBox("Records Not Found...", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
            Me.Cursor = Cursors.Default
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' This sub used to open selected details.
    ''' </summary>
    ''' <param name="sender"></param> as Object
    ''' <param name="e"></param> as EventArgs
    ''' <remarks></remarks>
    ''' <history>Created on 15-Jan-2020</history>
    Private Sub dgrdIncentiveDetails_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgrdIncentiveDetails.DoubleClick
        ' Opens the current row of the List grid on the Incentive tab.
        Try
            _StrMode = "EDIT"
            Dim objAdvanceTransaction As New BusServices.WSCommissionIncentive.WSCommissionIncentive
            With dgrdIncentiveDetails.CurrentRow
                ' The returned DataSet replaces the form-level dstdetails, so a later save in EDIT
                ' mode updates its header row 0.
                dstdetails = objAdvanceTransaction.GetIncentiveDetails(.Cells("ACC_ID").Value.ToString, .Cells("COMMISSIONINCENTIVE_ID").Value)
            End With
            Call ListData(dstdetails)
            ' Edit and Delete are enabled here and disabled again below, so the record opens with
            ' Save, Edit and Delete all off and only Add (per rights) and Find usable.
            CmdEdit.Enabled = mblnCanEdit
            CmdDelete.Enabled = mblnCanDelete
            CmdAdd.Enabled = mblnCanAdd
            cmbPartyName.Enabled = False
            cmdAddtolist.Enabled = False
            CmdSave.Enabled = False
            CmdFind.Enabled = True
            CmdEdit.Enabled = False
            CmdDelete.Enabled = False

            TabIncentive.SelectedTab = tpIncentive
            txtInformation.Text = "View Commission Incentive Details"
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            txtInformation.Text = ex.Message
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' This sub used to list the data in window .
    ''' </summary>
    ''' <param name="dstdetails"></param> as Dataset
    ''' <remarks></remarks>
    ''' <history>Created on 15-Jan-2020</history>
    Private Sub ListData(ByVal dstdetails As DataSet)
        ' Reads the header through the column names TOTALSALES, TotalNetPayable, TOTAlTDS,
        ' TotalInc and TotalGST from the service, which differ from those GetHeader creates; the
        ' agent is shown by text, not SelectedValue.
        Try
            With dstdetails.Tables("Header").Rows(0)
                cmbPartyName.Text = .Item("ACC_NAME")
                TxtTotalSalesValue.Text = .Item("TOTALSALES")
                TxtNetPayableAmt.Text = .Item("TotalNetPayable")
                TxtTotalQty.Text = .Item("TotalQty")
                TxtTDSAmt.Text = .Item("TOTAlTDS")
                TxtTotalIncAmt.Text = .Item("TotalInc")
                txtGSTAmt.Text = .Item("TotalGST")
            End With
            dgrdIncentive.DataSource = dstdetails.Tables("Details")
            dgrdIncentive.AllowUserToAddRows = False
            dgrdIncentive.AllowUserToDeleteRows = True
            dgrdIncentive.AllowUserToResizeRows = False
            ' The grid is read-only, so ticks cannot change and the totals shown are the saved
            ' ones, not recomputed.
            dgrdIncentive.ReadOnly = True
            ' SetGrid runs in EDIT mode here, so the "Details" table from the service must still
            ' hold every column it names.
            Call SetGrid()
            dgrdIncentive.Refresh()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Runs when focus leaves the To Date picker, so location, division, From Date and agent should
    ''' be chosen first; their ids go to frmAdvancePayment_Load with the "Incentive" flag.
    ''' </summary>
    Private Sub dtToDate_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtToDate.Validated
        Dim objGTDSDeductLink As New BusServices.WsAdvancePayment.WsAdvancePayment
        ' Local DataSet hiding the form-level dstdetails, so the working tables are not touched.
        Dim dstdetails As New DataSet
        Dim strCheck As String = "Incentive"
        dstdetails = objGTDSDeductLink.frmAdvancePayment_Load(CmbLocation.SelectedValue, CmbDivision.SelectedValue, dtFromDate.Value, dtToDate.Value, cmbPartyName.SelectedValue, strCheck)

        ' The "Invoice" table supplies the product rows whose PROD_ID values cmdAddtolist_Click
        ' quotes.
        ChkProductName.DataSource = dstdetails.Tables("Invoice")
        ChkProductName.DisplayMember = "prod_name"
        ChkProductName.ValueMember = "prod_ID"
    End Sub

    ''' <summary>
    ''' Refills the product list with the products of the selected invoice and clears the selection.
    ''' </summary>
    Private Sub CMBINVOICE_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMBINVOICE.Validated
        Dim objGTDSDeductLink As New BusServices.WsAdvancePayment.WsAdvancePayment

        Dim dstdetails As New DataSet
        dstdetails = objGTDSDeductLink.GetProduct(CMBINVOICE.SelectedValue)
        ChkProductName.DataSource = dstdetails.Tables("Products")
        ChkProductName.DisplayMember = "PROD_NAME"
        ChkProductName.ValueMember = "PROD_ID"
        ChkProductName.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Totals are refreshed whenever a cell edit ends, which covers ticking chk.
    ''' </summary>
    Private Sub dgrdIncentive_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgrdIncentive.CellEndEdit
        Call GetTotal()
    End Sub

    ''' <summary>
    ''' The caption is the toggle state: "Select All Invoices" ticks every row and switches the
    ''' caption, any other caption unticks every row and switches back.
    ''' </summary>
    Private Sub cmdSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelect.Click
        Try
            If dgrdIncentive.Rows.Count > 0 Then
                If cmdSelect.Text = "Select All Invoices" Then
                    For intForPCount As Integer = 0 To dgrdIncentive.Rows.Count - 1
                        dgrdIncentive.Rows(intForPCount).Cells("CHK").Value = True
                    Next
                    cmdSelect.Text = "De Select All Invoices"
                Else
                    For intForPCount As Integer = 0 To dgrdIncentive.Rows.Count - 1
                        dgrdIncentive.Rows(intForPCount).Cells("CHK").Value = False
                    Next
                    cmdSelect.Text = "Select All Invoices"
                End If

            End If
            ' Totals are recomputed even for an empty grid, which sets them all to 0.
            Call GetTotal()
        Catch ex As Exception
            MsgBox(ex.Message(), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub

#End Region


End Class
