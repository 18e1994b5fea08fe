''' <summary>
''' Works in three modes over one grid. View fills read-only columns from GetOpBal. Add swaps in
''' product combo columns and looks up batch details as cells are edited. Edit (blnIsEdit True)
''' unlocks Op_Bal on the viewed rows. Save turns the grid into a DataSet through AddGrdTODataset
''' and sends it to InsertData, and Delete sends the current row's product and batch to deleteData.
''' The column layout depends on whether SetGridCaption or cmdAdd_Click ran last, and most handlers
''' look cells up by column name, so names must stay in step across these methods.
''' </summary>
Public Class FrmStockOpBal

    Dim mblnAddFlag As Boolean
    ''' <summary>
    ''' Rights flags handed to SetRightsAndlabels1 on load; ClearForm uses CanAdd and CanFind to
    ''' enable Add and Find. They start False, so those two buttons stay disabled after ClearForm
    ''' unless that call sets them.
    ''' </summary>
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean
    ''' <summary>
    ''' Read once in Load and handed to SetRightsAndlabels1, so it has to be assigned before the
    ''' form loads.
    ''' </summary>
    Public strMnuItem As String
    ''' <summary>
    ''' Scratch product id for the cell being edited. CellEndEdit resets it and strBatchId to empty
    ''' at the start of every call, so no value carries over between edits.
    ''' </summary>
    Public strProdId As String
    Public strBatchId As String
    ''' <summary>
    ''' UCP of the last product picked in a product cell, taken from row 0 of GetUCP's result. It is
    ''' never reset, so a later batch edit reuses the UCP of whichever product was picked most
    ''' recently.
    ''' </summary>
    Public strUCP As String
    ''' <summary>
    ''' Key of the row to delete, read from the current row's Prod_Id and Batch_Id in
    ''' cmdDelete_Click.
    ''' </summary>
    Public strProd_Id As String
    Public strBatchIdDel As String
    ''' <summary>
    ''' Location state copied from cmbloc_state when a product is picked, then passed to both batch
    ''' lookups.
    ''' </summary>
    Public strLocState As String
    ''' <summary>
    ''' Holds the last non-zero Op_Bal seen while AddGrdTODataset copies rows in edit mode.
    ''' </summary>
    Public strOpBal As String
    ''' <summary>
    ''' Mode switch. CmdEdit_Click sets it True, while cmdAdd_Click and CmdCancel_Click set it
    ''' False; saving leaves it as it was. It decides which product column CellEndEdit reads, which
    ''' branch AddGrdTODataset takes and whether Save or Update is asked. It is also passed to
    ''' CheckBatchInstockLedger and InsertData.
    ''' </summary>
    Public blnIsEdit As Boolean
    Public dsUCP As DataSet = New DataSet
    ''' <summary>
    ''' Last GetBatchesQtyRate result. CellEndEdit sets it to Nothing at its end, but its early Exit
    ''' Sub paths leave the last result in place.
    ''' </summary>
    Public objdsbatch As DataSet
    ''' <summary>
    ''' Never added to the form's controls in this code; it only carries the Loc_State text that
    ''' FillLocation reads from row 0 of the Location table.
    ''' </summary>
    Public cmbloc_state As New ComboBox
    Public cmd_acc_id As New ComboBox
    Private cmbEditingControlProdName As DataGridViewComboBoxEditingControl
    Private cmbEditingControlBatchId As DataGridViewComboBoxEditingControl

    ''' <summary>
    ''' Add-mode columns, created anew on every Add click and inserted by position. colTextBatch is
    ''' also renamed in CellEndEdit when a product's batch list comes back with rows.
    ''' </summary>
    Private colCombo As DataGridViewComboBoxColumn
    Private colCombo1 As DataGridViewComboBoxColumn
    Private colCombo2 As DataGridViewComboBoxColumn
    Private colComboUCP As DataGridViewComboBoxColumn
    Private coltext As DataGridViewTextBoxColumn
    Private coltext1 As DataGridViewTextBoxColumn
    Private colTextBatch As DataGridViewTextBoxColumn
    Private colTextQty As DataGridViewTextBoxColumn
    Private colTextUCP As DataGridViewTextBoxColumn
    Private colAvlQty As DataGridViewTextBoxColumn
    Private colTextProdId As DataGridViewTextBoxColumn
    Private colTextOpQty As DataGridViewTextBoxColumn
    Private colTextStateId As DataGridViewTextBoxColumn
    Private colTextMrp As DataGridViewTextBoxColumn
    Private colTextNrp As DataGridViewTextBoxColumn
    Private colTextUED As DataGridViewTextBoxColumn
    Private colTextTrf As DataGridViewTextBoxColumn
    Private colTextRate1 As DataGridViewTextBoxColumn
    Private colTextRate2 As DataGridViewTextBoxColumn
    Private colTextRate3 As DataGridViewTextBoxColumn
    Private colTextRate4 As DataGridViewTextBoxColumn
    Private colTextRate5 As DataGridViewTextBoxColumn
    Private colTextRate6 As DataGridViewTextBoxColumn
    Private colTextRate7 As DataGridViewTextBoxColumn
    Private colTextRate8 As DataGridViewTextBoxColumn
    Private colTextRate9 As DataGridViewTextBoxColumn
    Private chkbox As DataGridViewCheckBoxColumn

    ''' <summary>
    ''' Hands the form to EnableMenus whenever it closes, however it was closed.
    ''' </summary>
    Private Sub FrmStockOpBal_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Call EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' Order matters here. Rights are fetched before ClearForm uses them, and FillLocation fills
    ''' the combo and the state holder. SetGridCaption then builds the view layout before any click
    ''' can touch the grid. The explicit Enabled settings that follow keep Add and Find tied to the
    ''' rights flags, as ClearForm set them.
    ''' </summary>
    Private Sub FrmStockOpBal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objWsOpBal As New wsStkOpBalNew.wsStkOpBalNew
        Dim ds As New DataSet
        Dim strDate As String
        Dim strpath As String
        Dim ConnString As String
        strDate = "30/06/2010 00:00:00"

        Try
            strpath = gstrFilePath_IbisParameter & "IbisParameters.xml"
            Call SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            Call ClearForm()
            Call FillLocation()
            Call SetGridCaption()
            cmdAdd.Enabled = mblnCanAdd
            CmdSave.Enabled = False
            cmdView.Enabled = True
            CmdPrint.Enabled = False
            CmdCancel.Enabled = True
            CmdDosPrint.Enabled = False
            CmdDosPrint.Visible = False
            cmdFind.Enabled = mblnCanFind
            cmdDelete.Enabled = False

            ' Users whose global location code is HDOF start with no location and must pick one.
            ' Everyone else sees the Loc_Name from row 0 of their own Location table; an empty
            ' table raises an index error that the Catch shows in a message box.
            If gStrLocCode = "HDOF" Then
                cmbLocation.Text = ""
            Else
                ds = objWsOpBal.FillCombo(gStrLocCode, "%", gStrLOBCode)
                cmbLocation.Text = ds.Tables("Location").Rows(0)("Loc_Name")
                ConnString = CDate(strDate).ToString("MM/dd/yyyy")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the view layout: six visible read-only columns, then hidden carrier columns for ids,
    ''' quantities, prices and rates that cmdView_Click fills and AddGrdTODataset reads back. Column
    ''' names must match the OpBal table's column names. Lookups by name in the grid's column
    ''' collection ignore case, so Prod_name and prod_name refer to one column.
    ''' </summary>
    Private Sub SetGridCaption()
        With dgdetails
            .Columns.Add("PROD_CODE", "Prod_code")
            .Columns("PROD_CODE").Width = 200
            .Columns("PROD_CODE").Visible = True
            .Columns("PROD_CODE").ReadOnly = True
            .Columns("PROD_CODE").HeaderText = "Product Code"
            .Columns.Add("PROD_NAME", "Prod_name")
            .Columns("PROD_NAME").Width = 200
            .Columns("PROD_NAME").Visible = True
            .Columns("PROD_NAME").ReadOnly = True
            .Columns("PROD_NAME").HeaderText = "Product Name"
            .Columns.Add("Batch_Id", "batch_id")
            .Columns("Batch_Id").Width = 100
            .Columns("Batch_Id").Visible = True
            .Columns("Batch_Id").ReadOnly = True
            .Columns("Batch_Id").HeaderText = "BATCH ID"
            .Columns.Add("Mfg_Date", "Mfg_Date")
            .Columns("Mfg_Date").Width = 100
            .Columns("Mfg_Date").Visible = True
            .Columns("Mfg_Date").ReadOnly = True
            .Columns("Mfg_Date").HeaderText = "MFG DATE"
            .Columns.Add("Exp_Date", "Exp_Date")
            .Columns("Exp_Date").Width = 100
            .Columns("Exp_Date").Visible = True
            .Columns("Exp_Date").ReadOnly = True
            .Columns("Exp_Date").HeaderText = "EXP DATE"
            .Columns.Add("Op_Bal", "Op_Bal")
            .Columns("Op_Bal").Width = 100
            .Columns("Op_Bal").Visible = True
            .Columns("Op_Bal").ReadOnly = True
            .Columns("Op_Bal").HeaderText = "OP BAL"
            ' Hidden columns get zero width as well as Visible False, and stay writable so code
            ' can set their values.
            .Columns.Add("Prod_Id", "Prod_Id")
            .Columns("Prod_Id").Width = 5
            .Columns("Prod_Id").Visible = False
            .Columns("Prod_Id").ReadOnly = False
            .Columns.Add("DOC_ID", "DOC_ID")
            .Columns("DOC_ID").Width = 5
            .Columns("DOC_ID").Visible = False
            .Columns("DOC_ID").ReadOnly = False
            .Columns.Add("Avl_Qty", "Avl_Qty")
            .Columns("Avl_Qty").Width = 5
            .Columns("Avl_Qty").Visible = False
            .Columns("Avl_Qty").ReadOnly = False
            .Columns.Add("MRP", "MRP")
            .Columns("MRP").Width = 5
            .Columns("MRP").Visible = False
            .Columns("MRP").ReadOnly = False
            .Columns.Add("UED", "UED")
            .Columns("UED").Width = 5
            .Columns("UED").Visible = False
            .Columns("UED").ReadOnly = False
            .Columns.Add("State_id", "State_id")
            .Columns("State_id").Width = 5
            .Columns("State_id").Visible = False
            .Columns("State_id").ReadOnly = False
            .Columns.Add("NRP", "NRP")
            .Columns("NRP").Width = 5
            .Columns("NRP").Visible = False
            .Columns("NRP").ReadOnly = False
            .Columns.Add("TRF", "TRF")
            .Columns("TRF").Width = 5
            .Columns("TRF").Visible = False
            .Columns("TRF").ReadOnly = False
            .Columns.Add("Rate1", "Rate1")
            .Columns("Rate1").Width = 5
            .Columns("Rate1").Visible = False
            .Columns("Rate1").ReadOnly = False
            .Columns.Add("rate2", "rate2")
            .Columns("rate2").Width = 5
            .Columns("rate2").Visible = False
            .Columns("rate2").ReadOnly = False
            .Columns.Add("rate3", "rate3")
            .Columns("rate3").Width = 5
            .Columns("rate3").Visible = False
            .Columns("rate3").ReadOnly = False
            .Columns.Add("rate4", "rate4")
            .Columns("rate4").Width = 5
            .Columns("rate4").Visible = False
            .Columns("rate4").ReadOnly = False
            .Columns.Add("rate5", "rate5")
            .Columns("rate5").Width = 5
            .Columns("rate5").Visible = False
            .Columns("rate5").ReadOnly = False
            .Columns.Add("rate6", "rate6")
            .Columns("rate6").Width = 5
            .Columns("rate6").Visible = False
            .Columns("rate6").ReadOnly = False
            .Columns.Add("rate7", "rate7")
            .Columns("rate7").Width = 5
            .Columns("rate7").Visible = False
            .Columns("rate7").ReadOnly = False
            .Columns.Add("rate8", "rate8")
            .Columns("rate8").Width = 5
            .Columns("rate8").Visible = False
            .Columns("rate8").ReadOnly = False
            .Columns.Add("rate9", "rate9")
            .Columns("rate9").Width = 5
            .Columns("rate9").Visible = False
            .Columns("rate9").ReadOnly = False
            .Columns.Add("UCP", "UCP")
            .Columns("UCP").Width = 5
            .Columns("UCP").Visible = False
            .Columns("UCP").ReadOnly = False
        End With
    End Sub
    ''' <summary>
    ''' Loads the location list for the current location and line of business. The same FillCombo
    ''' call also returns the Product table that cmdAdd_Click binds to its combo columns;
    ''' cmdAdd_Click calls the service again for it rather than reusing this result.
    ''' </summary>
    Private Sub FillLocation()
        Dim objWs As New wsStkOpBalNew.wsStkOpBalNew
        Dim objDS As New DataSet
        Dim obj As New Utilities.Utilities
        Dim arrCol(3) As String
        objDS = objWs.FillCombo(gStrLocCode, "%", gStrLOBCode)
        ' Row 0 is read before any check, so an empty Location table throws here. There is no
        ' Catch in this method, so the error reaches the handler in Load.
        cmbloc_state.Text = objDS.Tables("Location").Rows(0)("Loc_State")
        ' Four entries to match the combo's four columns set in the designer, where only the first
        ' two have a non-zero width; the fourth is left empty.
        arrCol(0) = "Loc_Name"
        arrCol(1) = "Loc_ID"
        arrCol(2) = "Loc_Acc_Id"
        arrCol(3) = ""

        cmbLocation.Text = ""
        cmbLocation.Items.Clear()
        obj.Fill_IBISCombo(cmbLocation, objDS, arrCol)
        ' Non-HDOF users get their own code preselected. HDOF users keep an empty selection, which
        ' cmdView_Click and cmdAdd_Click check for.
        If (cmbLocation.Items.Count > 0) Then
            If gStrLocCode <> "HDOF" Then
                cmbLocation.SelectedItem = gStrLocCode
            End If
        End If
        obj = Nothing
        objDS = Nothing
        objWs = Nothing
    End Sub
    ''' <summary>
    ''' blnFlag is always True, so Add and Find end up enabled exactly when the matching rights
    ''' flags are, and Save is always disabled. Errors are rethrown with this form's type name and
    ''' the failing method's name appended.
    ''' </summary>
    Private Sub ClearForm()
        Dim blnFlag As Boolean = True 'for User role modification
        Try
            cmdAdd.Enabled = blnFlag And mblnCanAdd
            cmdFind.Enabled = blnFlag And mblnCanFind
            CmdSave.Enabled = False
            mblnAddFlag = False
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Hides the view-layout columns before cmdAdd_Click inserts its own. They stay in the grid,
    ''' hidden, and the add-mode columns are inserted at positions 0 to 23 ahead of them.
    ''' </summary>
    Private Sub AddHideColumns()
        Try
            With dgdetails
                .Columns("PROD_CODE").Width = 5
                .Columns("PROD_CODE").Visible = False
                .Columns("PROD_CODE").ReadOnly = False
                .Columns("PROD_NAME").Width = 5
                .Columns("PROD_NAME").Visible = False
                .Columns("PROD_NAME").ReadOnly = False
                .Columns("Batch_Id").Width = 5
                .Columns("Batch_Id").Visible = False
                .Columns("Batch_Id").ReadOnly = False
                .Columns("Mfg_Date").Width = 5
                .Columns("Mfg_Date").Visible = False
                .Columns("Mfg_Date").ReadOnly = True
                .Columns("Exp_Date").Width = 5
                .Columns("Exp_Date").Visible = False
                .Columns("Exp_Date").ReadOnly = True
                .Columns("Op_Bal").Width = 5
                .Columns("Op_Bal").Visible = False
                .Columns("Op_Bal").ReadOnly = False
                .Columns("Prod_Id").Width = 5
                .Columns("Prod_Id").Visible = False
                .Columns("Prod_Id").ReadOnly = False
                .Columns("DOC_ID").Width = 5
                .Columns("DOC_ID").Visible = False
                .Columns("DOC_ID").ReadOnly = False

            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the grid from GetOpBal for the chosen location. Clearing the columns and rebuilding
    ''' them through SetGridCaption throws away any add-mode combo columns, so View and Find are
    ''' also the way back from add mode.
    ''' </summary>
    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        Dim rowcount As Integer
        Dim LOCCODE As String
        Dim strLoc As String
        Dim dsRes As DataSet
        Dim ObjInwardNo As wsStkOpBalNew.wsStkOpBalNew
        ' Only HDOF users can have an empty location at this point; everyone else had theirs
        ' filled on load.
        If (gStrLocCode = "HDOF" And cmbLocation.Text = "") Then
            MsgBox("Please Select The Location", MsgBoxStyle.Information, "Message")
            Exit Sub
        End If
        Try
            txtInformation.Text = "View Records"
            dgdetails.Rows.Clear()
            If (dgdetails.ColumnCount > 0) Then
                dgdetails.Columns.Clear()
                SetGridCaption()
            End If
            ObjInwardNo = New wsStkOpBalNew.wsStkOpBalNew
            ' col2 of the selected item is used as the location code. With nothing selected,
            ' LOCCODE is passed to GetOpBal unset.
            If Not cmbLocation.SelectedItem Is Nothing Then
                If cmbLocation.SelectedItem("col1") <> "" Then
                    LOCCODE = cmbLocation.SelectedItem("col2")
                    strLoc = cmbLocation.SelectedItem("col3")
                End If
            End If

            dsRes = ObjInwardNo.GetOpBal(LOCCODE, "%", gStrLOBCode)
            If (dsRes.Tables("OpBal").Rows.Count > 0) Then
                ' After Rows.Clear only the new-row placeholder can remain, and Rows.Add inserts
                ' ahead of it, so the new row's index equals rowcount. For example, the third
                ' record gets index 2 while the placeholder moves to 3.
                For rowcount = 0 To dsRes.Tables("OpBal").Rows.Count - 1
                    dgdetails.Rows.Add()
                    dgdetails.Rows(rowcount).Cells("Prod_Code").Value = dsRes.Tables("OpBal").Rows(rowcount).Item("Prod_Code")
                    dgdetails.Rows(rowcount).Cells("Prod_Name").Value = dsRes.Tables("OpBal").Rows(rowcount).Item("Prod_Name")
                    dgdetails.Rows(rowcount).Cells("Batch_Id").Value = dsRes.Tables("OpBal").Rows(rowcount).Item("Batch_Id")
                    ' Dates are parsed with CDate in the current culture and shown as
                    ' day/month/year, so a stored 30 June 2010 shows as 30/06/2010. A null date
                    ' makes CDate throw, and that error is rethrown below.
                    dgdetails.Rows(rowcount).Cells("Mfg_Date").Value = CDate(dsRes.Tables("OpBal").Rows(rowcount).Item("Mfg_Date")).ToString("dd/MM/yyyy")
                    dgdetails.Rows(rowcount).Cells("Exp_Date").Value = CDate(dsRes.Tables("OpBal").Rows(rowcount).Item("Exp_Date")).ToString("dd/MM/yyyy")
                    dgdetails.Rows(rowcount).Cells("Op_Bal").Value = dsRes.Tables("OpBal").Rows(rowcount).Item("Op_Bal")
                    dgdetails.Rows(rowcount).Cells("Prod_Id").Value = dsRes.Tables("OpBal").Rows(rowcount).Item("Prod_Id")
                    ' DOC_ID is kept on each row, hidden, but AddGrdTODataset does not copy it
                    ' into the saved table.
                    dgdetails.Rows(rowcount).Cells("DOC_ID").Value = dsRes.Tables("OpBal").Rows(rowcount).Item("DOC_ID")
                    dgdetails.Rows(rowcount).Cells("Avl_Qty").Value = dsRes.Tables("OpBal").Rows(rowcount).Item("Avl_Qty")
                    dgdetails.Rows(rowcount).Cells("MRP").Value = dsRes.Tables("OpBal").Rows(rowcount).Item("MRP")
                    dgdetails.Rows(rowcount).Cells("UED").Value = dsRes.Tables("OpBal").Rows(rowcount).Item("UED")
                    dgdetails.Rows(rowcount).Cells("State_id").Value = dsRes.Tables("OpBal").Rows(rowcount).Item("State_id")
                    dgdetails.Rows(rowcount).Cells("NRP").Value = dsRes.Tables("OpBal").Rows(rowcount).Item("NRP")
                    dgdetails.Rows(rowcount).Cells("TRF").Value = dsRes.Tables("OpBal").Rows(rowcount).Item("TRF")
                    dgdetails.Rows(rowcount).Cells("Rate1").Value = dsRes.Tables("OpBal").Rows(rowcount).Item("Rate1")
                    dgdetails.Rows(rowcount).Cells("rate2").Value = dsRes.Tables("OpBal").Rows(rowcount).Item("rate2")
                    dgdetails.Rows(rowcount).Cells("rate3").Value = dsRes.Tables("OpBal").Rows(rowcount).Item("rate3")
                    dgdetails.Rows(rowcount).Cells("rate4").Value = dsRes.Tables("OpBal").Rows(rowcount).Item("rate4")
                    dgdetails.Rows(rowcount).Cells("rate5").Value = dsRes.Tables("OpBal").Rows(rowcount).Item("rate5")
                    dgdetails.Rows(rowcount).Cells("rate6").Value = dsRes.Tables("OpBal").Rows(rowcount).Item("rate6")
                    dgdetails.Rows(rowcount).Cells("rate7").Value = dsRes.Tables("OpBal").Rows(rowcount).Item("rate7")
                    dgdetails.Rows(rowcount).Cells("rate8").Value = dsRes.Tables("OpBal").Rows(rowcount).Item("rate8")
                    dgdetails.Rows(rowcount).Cells("rate9").Value = dsRes.Tables("OpBal").Rows(rowcount).Item("rate9")
                    dgdetails.Rows(rowcount).Cells("UCP").Value = dsRes.Tables("OpBal").Rows(rowcount).Item("UCP")
                Next
            End If
            ' These indexes follow SetGridCaption's order: 0 is Prod_code, 1 Prod_name, 4 Exp_Date
            ' and 5 Op_Bal. Reordering the columns there changes what these lines affect.
            dgdetails.Columns(0).Width = 100
            dgdetails.Columns(1).Width = 150
            dgdetails.Columns(4).Width = 100
            dgdetails.Columns("Prod_Id").Visible = False
            dgdetails.Columns("DOC_ID").Visible = False
            dgdetails.Columns("Op_Bal").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgdetails.Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Viewing enables Edit, which then works on the rows just loaded.
            cmdAdd.Enabled = mblnCanAdd
            CmdSave.Enabled = False
            cmdView.Enabled = True
            CmdPrint.Enabled = True
            CmdCancel.Enabled = True
            CmdEdit.Enabled = True
            CmdEdit.Visible = True
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Switches the grid to add mode. It sets up product combos bound to the Product table, a
    ''' free-text batch column, read-only date columns and an Op_Bal column. Hidden columns follow,
    ''' which CellEndEdit fills from the batch lookup. Nothing is sent to the server until Save.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim ds As DataSet
        Dim objWs As New wsStkOpBalNew.wsStkOpBalNew

        If cmbLocation.Text = "" Then
            MsgBox("Please Select The Location", MsgBoxStyle.Information, "Message")
            Exit Sub
        End If

        'Load ProductName columns
        txtInformation.Text = "Adding Records"
        ' Rows are cleared first so no existing values have to fit the new column types.
        dgdetails.Rows.Clear()
        cmdAdd.Enabled = False
        CmdSave.Enabled = True
        cmdView.Enabled = False
        CmdPrint.Enabled = False
        CmdCancel.Enabled = True
        CmdDosPrint.Enabled = False
        cmdFind.Enabled = False
        CmdEdit.Enabled = False

        blnIsEdit = False
        AddHideColumns()
        ' HDOF users list products for the location they chose; everyone else always gets products
        ' for their own location.
        If gStrLocCode = "HDOF" Then
            ds = (objWs.FillCombo(cmbLocation.SelectedItem("col2"), "%", gStrLOBCode))
        Else
            ds = (objWs.FillCombo(gStrLocCode, "%", gStrLOBCode))
        End If

        ' Both combos use PROD_ID as their value, so each cell's value is the product id and only
        ' the displayed text differs. CellEndEdit copies the id from one to the other to keep both
        ' on the same product.
        dgdetails.AutoGenerateColumns = False
        colCombo2 = New DataGridViewComboBoxColumn()
        colCombo2.DataSource = ds.Tables("Product")
        colCombo2.DisplayMember = "PROD_CODE"
        colCombo2.ValueMember = "PROD_ID"
        colCombo2.DataPropertyName = "PROD_ID"
        colCombo2.HeaderText = "Poduct Code"
        colCombo2.Name = "PROD_CODE"
        colCombo2.Width = 100
        ' Because name lookups ignore case, this removes the view column Prod_code on the first
        ' Add and the previous combo on later ones, so repeated Adds never stack product columns.
        dgdetails.Columns.Remove("PROD_CODE")
        dgdetails.Columns.Insert(0, colCombo2)

        colCombo = New DataGridViewComboBoxColumn()
        colCombo.DataSource = ds.Tables("Product")
        colCombo.DisplayMember = "PROD_NAME"
        colCombo.ValueMember = "PROD_ID"
        colCombo.DataPropertyName = "PROD_ID"
        colCombo.HeaderText = "Product Name"
        colCombo.Name = "PROD_NAME"
        colCombo.Width = 275

        dgdetails.Columns.Remove("PROD_NAME")
        dgdetails.Columns.Insert(1, colCombo)

        colTextBatch = New DataGridViewTextBoxColumn
        colTextBatch.Name = "Batch_id"
        colTextBatch.HeaderText = "Batch Id"
        colTextBatch.Width = 100
        ' Batch is typed freely, and CellEndEdit checks it against the batch service when the cell
        ' is left.
        dgdetails.Columns.Insert(2, colTextBatch)

        coltext = New DataGridViewTextBoxColumn
        coltext.Name = "Mfg_Date"
        coltext.HeaderText = "MFG DATE"
        coltext.Width = 100
        ' Dates are read-only because they come only from the batch lookup.
        coltext.ReadOnly = True
        dgdetails.Columns.Insert(3, coltext)

        coltext1 = New DataGridViewTextBoxColumn
        coltext1.Name = "Exp_Date"
        coltext1.HeaderText = "EXP DATE"
        coltext1.Width = 100
        coltext1.ReadOnly = True
        dgdetails.Columns.Insert(4, coltext1)

        colTextQty = New DataGridViewTextBoxColumn
        colTextQty.Name = "Op_Bal"
        colTextQty.HeaderText = "OP BAL"
        colTextQty.Width = 200
        dgdetails.Columns.Insert(5, colTextQty)

        colAvlQty = New DataGridViewTextBoxColumn
        colAvlQty.Name = "Avl_Qty"
        colAvlQty.HeaderText = "Avl_Qty"
        colAvlQty.Width = 5
        colAvlQty.Visible = False
        dgdetails.Columns.Insert(6, colAvlQty)

        ' Op_Qty exists only in the add layout. CellEndEdit writes to it, so the exact batch
        ' lookup needs this layout in place.
        colTextOpQty = New DataGridViewTextBoxColumn
        colTextOpQty.Name = "Op_Qty"
        colTextOpQty.HeaderText = "Op_Qty"
        colTextOpQty.Width = 5
        colTextOpQty.Visible = False
        dgdetails.Columns.Insert(7, colTextOpQty)

        colTextStateId = New DataGridViewTextBoxColumn
        colTextStateId.Name = "State_Id"
        colTextStateId.HeaderText = "State_Id"
        colTextStateId.Width = 5
        colTextStateId.Visible = False
        dgdetails.Columns.Insert(8, colTextStateId)

        colTextMrp = New DataGridViewTextBoxColumn
        colTextMrp.Name = "MRP"
        colTextMrp.HeaderText = "MRP"
        colTextMrp.Width = 5
        colTextMrp.Visible = False
        dgdetails.Columns.Insert(9, colTextMrp)

        colTextNrp = New DataGridViewTextBoxColumn
        colTextNrp.Name = "NRP"
        colTextNrp.HeaderText = "NRP"
        colTextNrp.Width = 5
        colTextNrp.Visible = False
        dgdetails.Columns.Insert(10, colTextNrp)

        colTextUED = New DataGridViewTextBoxColumn
        colTextUED.Name = "UED"
        colTextUED.HeaderText = "UED"
        colTextUED.Width = 5
        colTextUED.Visible = False
        dgdetails.Columns.Insert(11, colTextUED)

        colTextTrf = New DataGridViewTextBoxColumn
        colTextTrf.Name = "TRF"
        colTextTrf.HeaderText = "TRF"
        colTextTrf.Width = 5
        colTextTrf.Visible = False
        dgdetails.Columns.Insert(12, colTextTrf)

        colTextRate1 = New DataGridViewTextBoxColumn
        colTextRate1.Name = "RATE1"
        colTextRate1.HeaderText = "RATE1"
        colTextRate1.Width = 5
        colTextRate1.Visible = False
        dgdetails.Columns.Insert(13, colTextRate1)

        colTextRate2 = New DataGridViewTextBoxColumn
        colTextRate2.Name = "RATE2"
        colTextRate2.HeaderText = "RATE2"
        colTextRate2.Width = 5
        colTextRate2.Visible = False
        dgdetails.Columns.Insert(14, colTextRate2)

        colTextRate3 = New DataGridViewTextBoxColumn
        colTextRate3.Name = "RATE3"
        colTextRate3.HeaderText = "RATE3"
        colTextRate3.Width = 5
        colTextRate3.Visible = False
        dgdetails.Columns.Insert(15, colTextRate3)

        colTextRate4 = New DataGridViewTextBoxColumn
        colTextRate4.Name = "RATE4"
        colTextRate4.HeaderText = "RATE4"
        colTextRate4.Width = 5
        colTextRate4.Visible = False
        dgdetails.Columns.Insert(16, colTextRate4)

        colTextRate5 = New DataGridViewTextBoxColumn
        colTextRate5.Name = "RATE5"
        colTextRate5.HeaderText = "RATE5"
        colTextRate5.Width = 5
        colTextRate5.Visible = False
        dgdetails.Columns.Insert(17, colTextRate5)

        colTextRate6 = New DataGridViewTextBoxColumn
        colTextRate6.Name = "RATE6"
        colTextRate6.HeaderText = "RATE6"
        colTextRate6.Width = 5
        colTextRate6.Visible = False
        dgdetails.Columns.Insert(18, colTextRate6)

        colTextRate7 = New DataGridViewTextBoxColumn
        colTextRate7.Name = "RATE7"
        colTextRate7.HeaderText = "RATE7"
        colTextRate7.Width = 5
        colTextRate7.Visible = False
        dgdetails.Columns.Insert(19, colTextRate7)

        colTextRate8 = New DataGridViewTextBoxColumn
        colTextRate8.Name = "RATE8"
        colTextRate8.HeaderText = "RATE8"
        colTextRate8.Width = 5
        colTextRate8.Visible = False
        dgdetails.Columns.Insert(20, colTextRate8)

        colTextRate9 = New DataGridViewTextBoxColumn
        colTextRate9.Name = "RATE9"
        colTextRate9.HeaderText = "RATE9"
        colTextRate9.Width = 5
        colTextRate9.Visible = False
        dgdetails.Columns.Insert(21, colTextRate9)

        colTextUCP = New DataGridViewTextBoxColumn
        colTextUCP.Name = "UCP"
        colTextUCP.HeaderText = "UCP"
        colTextUCP.Width = 5
        colTextUCP.Visible = False
        dgdetails.Columns.Insert(22, colTextUCP)

        ' Hidden text copy bound to PROD_ID, placed last at index 23.
        colTextProdId = New DataGridViewTextBoxColumn
        colTextProdId.Name = "PROD_ID"
        colTextProdId.HeaderText = "PROD_ID"
        colTextProdId.DataPropertyName = "PROD_ID"
        colTextProdId.Width = 100
        colTextProdId.Visible = False
        dgdetails.Columns.Insert(23, colTextProdId)
    End Sub
    ''' <summary>
    ''' Empties the grid and leaves add or edit mode, but keeps whatever column layout is current;
    ''' only cmdView_Click rebuilds the columns. Cancel ends up enabled because the later assignment
    ''' wins.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        If gStrLocCode = "HDOF" Then
            dgdetails.Rows.Clear()
        End If

        dgdetails.Rows.Clear()
        blnIsEdit = False
        cmdAdd.Enabled = mblnCanAdd
        CmdSave.Enabled = False
        cmdView.Enabled = True
        CmdPrint.Enabled = False
        CmdCancel.Enabled = False
        CmdDosPrint.Enabled = False
        CmdEdit.Enabled = False
        cmdFind.Enabled = mblnCanFind
        CmdCancel.Enabled = True
        cmdDelete.Enabled = False
    End Sub
    ''' <summary>
    ''' Runs when a cell edit ends and drives add mode. A product pick fetches its UCP and syncs the
    ''' code and name combos. A batch entry fetches dates, quantities and rates for that product and
    ''' batch. An Op_Bal entry asks the server whether the batch is already in the stock ledger and
    ''' drops the row if so. Service errors are shown in a message box.
    ''' </summary>
    Private Sub dgdetails_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgdetails.CellEndEdit

        Dim objWsProduct As New WsBatch.WsBatch
        Dim ObjFinAcc As New wsStkOpBalNew.wsStkOpBalNew
        Dim blnExist As Boolean
        Dim LOCCODE As String
        Dim strOp_bal As String
        Try
            ' Reset on every call, so the lookups below run only for the column that was just
            ' edited.
            strProdId = ""
            strBatchId = ""
            If (e.ColumnIndex = dgdetails.Columns("PROD_NAME").Index) Or (e.ColumnIndex = dgdetails.Columns("PROD_CODE").Index) Then
                If e.ColumnIndex = dgdetails.Columns("PROD_NAME").Index Then
                    txtInformation.Text = "Product Name"
                    ' The combo cell's value is the PROD_ID, so this is an id, not a name. Writing
                    ' it into the code cell makes that combo show the matching PROD_CODE. For id
                    ' 42, both cells end up holding 42 and display that product's code and name.
                    ' Mono's grid stores a pick as the shown text, and hides it in the new row until
                    ' this event ends: the id is the editing combo's value, put into the cell.
                    strProdId = cmbEditingControlProdName.SelectedValue.ToString
                    dgdetails.CurrentRow.Cells("Prod_Name").Value = strProdId
                    dsUCP = ObjFinAcc.GetUCP(strProdId)
                    ' Only row 0 of the UCP table is used; an empty table throws and the Catch
                    ' shows the message.
                    strUCP = dsUCP.Tables("UCP").Rows(0).Item("UCP")
                    strLocState = cmbloc_state.Text
                    dgdetails.CurrentRow.Cells("Prod_Code").Value = strProdId
                End If
                If e.ColumnIndex = dgdetails.Columns("PROD_CODE").Index Then
                    txtInformation.Text = "Product Code"
                    strProdId = cmbEditingControlProdName.SelectedValue.ToString
                    dgdetails.CurrentRow.Cells("Prod_Code").Value = strProdId
                    dsUCP = ObjFinAcc.GetUCP(strProdId)
                    strUCP = dsUCP.Tables("UCP").Rows(0).Item("UCP")
                    strLocState = cmbloc_state.Text
                    dgdetails.CurrentRow.Cells("Prod_Name").Value = strProdId
                End If
            End If
            ' strBatchId is set only here, so the exact batch lookup further down runs only when
            ' the batch cell was edited. The product id comes from the name combo.
            If (e.ColumnIndex = dgdetails.Columns("Batch_Id").Index) Then
                strProdId = dgdetails.CurrentRow.Cells("Prod_Name").Value
                strBatchId = dgdetails.CurrentRow.Cells("Batch_Id").Value
                txtInformation.Text = "Batch Id"
            End If

            If Not cmbLocation.SelectedItem Is Nothing Then
                If cmbLocation.SelectedItem("col1") <> "" Then
                    LOCCODE = cmbLocation.SelectedItem("col2")
                End If
            End If
            ' Lists batches for the product, with % passed for the batch and the UCP of the last
            ' product picked. The result only resets the batch column's name and header when rows
            ' come back; the exact lookup below replaces objdsbatch.
            If strProdId <> "" Then
                If gStrLocCode = "HDOF" Then
                    objdsbatch = objWsProduct.GetBatchesQtyRate(cmbLocation.SelectedItem("col2"), gStrLOBCode, "%", strProdId, "%", strUCP, strLocState, False, False)
                    If objdsbatch.Tables("BatchRate").Rows.Count > 0 Then
                        colTextBatch.Name = "Batch_Id"
                        colTextBatch.HeaderText = "Batch Id"
                    End If
                Else
                    objdsbatch = objWsProduct.GetBatchesQtyRate(gStrLocCode, gStrLOBCode, "%", strProdId, "%", strUCP, strLocState, False, False)
                    If (objdsbatch.Tables("BatchRate").Rows.Count > 0) Then
                        colTextBatch.Name = "Batch_Id"
                        colTextBatch.HeaderText = "Batch Id"
                    End If
                End If
            End If
            ' A batch cell left empty gives Nothing, and in VB Nothing compares equal to an empty
            ' string, so this block is skipped for an empty batch.
            If strProdId <> "" And strBatchId <> "" Then
                If gStrLocCode = "HDOF" Then
                    ' Exact batch lookup with the UCP passed empty. Only row 0 of BatchRate is
                    ' used.
                    objdsbatch = objWsProduct.GetBatchesQtyRate(cmbLocation.SelectedItem("col2"), gStrLOBCode, "%", strProdId, strBatchId, "", strLocState, False, False)
                Else
                    objdsbatch = objWsProduct.GetBatchesQtyRate(gStrLocCode, gStrLOBCode, "%", strProdId, strBatchId, "", strLocState, False, False)
                End If
                ' Copies the batch's dates in day/month/year form and fills the hidden carrier
                ' columns that AddGrdTODataset later sends to InsertData.
                If objdsbatch.Tables("BatchRate").Rows.Count > 0 Then
                    dgdetails.CurrentRow.Cells("MFG_Date").Value = CDate(objdsbatch.Tables("BatchRate").Rows(0).Item("Mfg_date")).ToString("dd/MM/yyyy")
                    dgdetails.CurrentRow.Cells("EXP_Date").Value = CDate(objdsbatch.Tables("BatchRate").Rows(0).Item("EXP_date")).ToString("dd/MM/yyyy")

                    dgdetails.CurrentRow.Cells("Avl_Qty").Value = objdsbatch.Tables("BatchRate").Rows(0).Item("Avl_Qty")
                    dgdetails.CurrentRow.Cells("Op_Qty").Value = objdsbatch.Tables("BatchRate").Rows(0).Item("Op_Qty")
                    dgdetails.CurrentRow.Cells("State_Id").Value = objdsbatch.Tables("BatchRate").Rows(0).Item("State_Id")
                    dgdetails.CurrentRow.Cells("UCP").Value = objdsbatch.Tables("BatchRate").Rows(0).Item("UCP")
                    dgdetails.CurrentRow.Cells("MRP").Value = objdsbatch.Tables("BatchRate").Rows(0).Item("MRP")
                    dgdetails.CurrentRow.Cells("NRP").Value = objdsbatch.Tables("BatchRate").Rows(0).Item("NRP")
                    dgdetails.CurrentRow.Cells("UED").Value = objdsbatch.Tables("BatchRate").Rows(0).Item("UED")
                    dgdetails.CurrentRow.Cells("TRF").Value = objdsbatch.Tables("BatchRate").Rows(0).Item("TRF")
                    dgdetails.CurrentRow.Cells("RATE1").Value = objdsbatch.Tables("BatchRate").Rows(0).Item("RATE1")
                    dgdetails.CurrentRow.Cells("RATE2").Value = objdsbatch.Tables("BatchRate").Rows(0).Item("RATE2")
                    dgdetails.CurrentRow.Cells("RATE3").Value = objdsbatch.Tables("BatchRate").Rows(0).Item("RATE3")
                    dgdetails.CurrentRow.Cells("RATE4").Value = objdsbatch.Tables("BatchRate").Rows(0).Item("RATE4")
                    dgdetails.CurrentRow.Cells("RATE5").Value = objdsbatch.Tables("BatchRate").Rows(0).Item("RATE5")
                    dgdetails.CurrentRow.Cells("RATE6").Value = objdsbatch.Tables("BatchRate").Rows(0).Item("RATE6")
                    dgdetails.CurrentRow.Cells("RATE7").Value = objdsbatch.Tables("BatchRate").Rows(0).Item("RATE7")
                    dgdetails.CurrentRow.Cells("RATE8").Value = objdsbatch.Tables("BatchRate").Rows(0).Item("RATE8")
                    dgdetails.CurrentRow.Cells("RATE9").Value = objdsbatch.Tables("BatchRate").Rows(0).Item("RATE9")
                Else
                    ' With no matching batch, the typed batch and its dates are wiped and the
                    ' batch cell is made current again so the user can retype it.
                    If e.ColumnIndex = dgdetails.Columns("Batch_Id").Index Then
                        MsgBox("Batch Format not available for selected product", MsgBoxStyle.Information, "Message")
                        dgdetails.CurrentRow.Cells("MFG_Date").Value = ""
                        dgdetails.CurrentRow.Cells("EXP_Date").Value = ""
                        dgdetails.CurrentRow.Cells("Batch_Id").Value = ""
                        dgdetails.CurrentRow.Cells("Batch_Id").Selected = True
                        dgdetails.CurrentCell = dgdetails.CurrentRow.Cells("Batch_Id")
                        Exit Sub
                    End If
                End If
            End If
            ' Edit works on the view layout, where the product id sits in the hidden Prod_Id
            ' column; add mode reads it from the name combo instead.
            If blnIsEdit = True Then

                If (e.ColumnIndex = dgdetails.Columns("Op_Bal").Index) Then
                    txtInformation.Text = "Opening Balance"
                    strProdId = dgdetails.CurrentRow.Cells("Prod_Id").Value
                    strBatchId = dgdetails.CurrentRow.Cells("Batch_Id").Value
                    strOp_bal = dgdetails.CurrentRow.Cells("OP_BAL").Value

                    ' LOCCODE comes from col2 of the selected location. A True reply removes the
                    ' row from the grid only, not on the server, and the row is then left out of
                    ' the next save.
                    blnExist = ObjFinAcc.CheckBatchInstockLedger(LOCCODE, gStrCompCode, gStrLOBCode, strProdId, strBatchId, blnIsEdit)
                    If blnExist = True Then
                        dgdetails.Rows.RemoveAt(dgdetails.CurrentRow.Index)
                        MsgBox("Already Transaction done on this Batch ")
                        Exit Sub
                    End If

                End If
            Else
                ' In add mode, a True reply means this product and batch already exist in the
                ' stock ledger, and the new row is dropped.
                If (e.ColumnIndex = dgdetails.Columns("Op_Bal").Index) Then
                    txtInformation.Text = "Opening Balance"
                    strProdId = dgdetails.CurrentRow.Cells("PROD_NAME").Value
                    strBatchId = dgdetails.CurrentRow.Cells("Batch_Id").Value
                    strOp_bal = dgdetails.CurrentRow.Cells("OP_BAL").Value

                    blnExist = ObjFinAcc.CheckBatchInstockLedger(LOCCODE, gStrCompCode, gStrLOBCode, strProdId, strBatchId, blnIsEdit)
                    If blnExist = True Then
                        dgdetails.Rows.RemoveAt(dgdetails.CurrentRow.Index)
                        MsgBox("Entered Product Already Exists in stockledger ")
                        Exit Sub
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        objdsbatch = Nothing
    End Sub

    ''' <summary>
    ''' Copies the grid into a new DataSet holding one string-typed table with the 22 columns
    ''' InsertData receives. Rows.Count - 2 stops before the new-row placeholder: with three entered
    ''' rows Count is 4, so i runs from 0 to 2. Prod_Code is never filled. Prod_Name carries the
    ''' combo's PROD_ID in add mode and the product name text loaded by cmdView_Click in edit mode.
    ''' If copying throws, the message is shown and Nothing is returned.
    ''' </summary>
    Public Function AddGrdTODataset() As DataSet
        Dim dtFinalDetail As DataTable = New DataTable()

        Dim i As Integer
        Dim objDS As DataSet = New DataSet
        Try
            With dtFinalDetail.Columns
                .Add("Prod_Code", Type.GetType("System.String"))
                .Add("Prod_Name", Type.GetType("System.String"))
                .Add("Batch_Id", Type.GetType("System.String"))
                .Add("MFG_Date", Type.GetType("System.String"))
                .Add("EXP_Date", Type.GetType("System.String"))
                .Add("Op_Bal", Type.GetType("System.String"))
                .Add("Avl_Qty", Type.GetType("System.String"))
                .Add("State_Id", Type.GetType("System.String"))
                .Add("MRP", Type.GetType("System.String"))
                .Add("NRP", Type.GetType("System.String"))
                .Add("UED", Type.GetType("System.String"))
                .Add("TRF", Type.GetType("System.String"))
                .Add("RATE1", Type.GetType("System.String"))
                .Add("RATE2", Type.GetType("System.String"))
                .Add("RATE3", Type.GetType("System.String"))
                .Add("RATE4", Type.GetType("System.String"))
                .Add("RATE5", Type.GetType("System.String"))
                .Add("RATE6", Type.GetType("System.String"))
                .Add("RATE7", Type.GetType("System.String"))
                .Add("RATE8", Type.GetType("System.String"))
                .Add("RATE9", Type.GetType("System.String"))
                .Add("UCP", Type.GetType("System.String"))
            End With

            If blnIsEdit = False Then
                For i = 0 To dgdetails.Rows.Count - 2
                    Dim firstRow As DataRow

                    firstRow = dtFinalDetail.NewRow
                    firstRow("Prod_Name") = dgdetails.Rows(i).Cells("Prod_Name").Value
                    firstRow("Batch_Id") = dgdetails.Rows(i).Cells("Batch_Id").Value
                    firstRow("Mfg_Date") = dgdetails.Rows(i).Cells("Mfg_Date").Value
                    firstRow("Exp_Date") = dgdetails.Rows(i).Cells("Exp_Date").Value
                    firstRow("Op_Bal") = dgdetails.Rows(i).Cells("Op_Bal").Value
                    firstRow("Avl_Qty") = dgdetails.Rows(i).Cells("Avl_Qty").Value
                    firstRow("State_Id") = dgdetails.Rows(i).Cells("State_Id").Value
                    firstRow("MRP") = dgdetails.Rows(i).Cells("MRP").Value
                    firstRow("NRP") = dgdetails.Rows(i).Cells("NRP").Value
                    firstRow("UED") = dgdetails.Rows(i).Cells("UED").Value
                    firstRow("TRF") = dgdetails.Rows(i).Cells("TRF").Value
                    firstRow("RATE1") = dgdetails.Rows(i).Cells("RATE1").Value
                    firstRow("RATE2") = dgdetails.Rows(i).Cells("RATE2").Value
                    firstRow("RATE3") = dgdetails.Rows(i).Cells("RATE3").Value
                    firstRow("RATE4") = dgdetails.Rows(i).Cells("RATE4").Value
                    firstRow("RATE5") = dgdetails.Rows(i).Cells("RATE5").Value
                    firstRow("RATE6") = dgdetails.Rows(i).Cells("RATE6").Value
                    firstRow("RATE7") = dgdetails.Rows(i).Cells("RATE7").Value
                    firstRow("RATE8") = dgdetails.Rows(i).Cells("RATE8").Value
                    firstRow("RATE9") = dgdetails.Rows(i).Cells("RATE9").Value
                    firstRow("UCP") = dgdetails.Rows(i).Cells("UCP").Value

                    dtFinalDetail.Rows.Add(firstRow)
                    firstRow = Nothing
                Next


                objDS.Tables.Add(dtFinalDetail)
                AddGrdTODataset = objDS
            Else
                ' The edit branch copies the same fields. A zero Op_Bal shows a prompt and stops
                ' the copy, so Nothing is returned.
                For i = 0 To dgdetails.Rows.Count - 2
                    Dim firstRow As DataRow

                    firstRow = dtFinalDetail.NewRow
                    firstRow("Prod_Name") = dgdetails.Rows(i).Cells("Prod_Name").Value
                    firstRow("Batch_Id") = dgdetails.Rows(i).Cells("Batch_Id").Value
                    firstRow("Mfg_Date") = dgdetails.Rows(i).Cells("Mfg_Date").Value
                    firstRow("Exp_Date") = dgdetails.Rows(i).Cells("Exp_Date").Value
                    ' Comparing with 0 converts the cell value to a number, so both the text 0 and
                    ' the number 0 match.
                    If dgdetails.Rows(i).Cells("Op_Bal").Value = 0 Then
                        MsgBox("Please Insert Quantity")
                        Exit Function
                    Else
                        firstRow("Op_Bal") = dgdetails.Rows(i).Cells("Op_Bal").Value
                        strOpBal = dgdetails.Rows(i).Cells("Op_Bal").Value
                    End If

                    firstRow("Avl_Qty") = dgdetails.Rows(i).Cells("Avl_Qty").Value
                    firstRow("State_Id") = dgdetails.Rows(i).Cells("State_Id").Value
                    firstRow("MRP") = dgdetails.Rows(i).Cells("MRP").Value
                    firstRow("NRP") = dgdetails.Rows(i).Cells("NRP").Value
                    firstRow("UED") = dgdetails.Rows(i).Cells("UED").Value
                    firstRow("TRF") = dgdetails.Rows(i).Cells("TRF").Value
                    firstRow("RATE1") = dgdetails.Rows(i).Cells("RATE1").Value
                    firstRow("RATE2") = dgdetails.Rows(i).Cells("RATE2").Value
                    firstRow("RATE3") = dgdetails.Rows(i).Cells("RATE3").Value
                    firstRow("RATE4") = dgdetails.Rows(i).Cells("RATE4").Value
                    firstRow("RATE5") = dgdetails.Rows(i).Cells("RATE5").Value
                    firstRow("RATE6") = dgdetails.Rows(i).Cells("RATE6").Value
                    firstRow("RATE7") = dgdetails.Rows(i).Cells("RATE7").Value
                    firstRow("RATE8") = dgdetails.Rows(i).Cells("RATE8").Value
                    firstRow("RATE9") = dgdetails.Rows(i).Cells("RATE9").Value
                    firstRow("UCP") = dgdetails.Rows(i).Cells("UCP").Value

                    dtFinalDetail.Rows.Add(firstRow)
                    firstRow = Nothing
                Next


                objDS.Tables.Add(dtFinalDetail)
                AddGrdTODataset = objDS

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' Clearing the locals does not affect the caller, which already holds the returned DataSet
        ' reference.
        objDS = Nothing
        dtFinalDetail = Nothing
    End Function
    ''' <summary>
    ''' Asks for confirmation, then sends the grid to InsertData with the chosen location and the
    ''' session globals. Add mode validates after building the DataSet. Edit mode checks only that a
    ''' location is chosen, and reloads the grid with cmdView_Click after saving. No in either mode
    ''' discards the entries through ClearForm and CmdCancel_Click, and Cancel keeps them.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click

        Dim blnResult As Boolean
        Dim str As String
        Dim LOCCODE As String
        Dim locstate As String
        Dim ds As New DataSet
        Dim obj As New wsStkOpBalNew.wsStkOpBalNew

        If Not blnIsEdit = True Then

            Select Case MsgBox("Save ", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "Message")
                Case MsgBoxResult.No
                    Call ClearForm()
                    Call CmdCancel_Click(sender, e)
                Case MsgBoxResult.Cancel
                    Exit Sub
                Case MsgBoxResult.Yes
                    Try
                        ds = AddGrdTODataset()
                        ' ValidateData stops at the first row missing a batch or quantity and
                        ' selects that cell, so nothing is sent.
                        If ValidateData() = False Then
                            Me.Cursor = Cursors.Arrow
                            Exit Sub
                        End If
                        ' col2 is used as the location code and col3 is passed as locstate; with
                        ' no selection, both stay unset.
                        If Not cmbLocation.SelectedItem Is Nothing Then
                            If cmbLocation.SelectedItem("col1") <> "" Then
                                LOCCODE = cmbLocation.SelectedItem("col2")
                                locstate = cmbLocation.SelectedItem("col3")
                            End If
                        End If
                        ' Success is judged only by the reply containing the exact text
                        ' Sucessfully. Any other reply is shown and the entries stay on the
                        ' screen.
                        str = obj.InsertData(gStrCompCode, LOCCODE, gStrLOBCode, gStrLocState, gStrLOBYear, gStrLoginDate, gstrUserId, locstate, ds, gstrCurrency, gstrExchangeRate, blnIsEdit)
                        If Not str.Contains("Sucessfully") Then
                            MsgBox(str, MsgBoxStyle.Information, "Message")
                            Exit Sub
                        End If
                        If blnIsEdit = False Then
                            If str.Contains("Sucessfully") Then
                                MsgBox("Transaction saved sucessfully", MsgBoxStyle.OkOnly)
                            End If
                        Else
                            If str.Contains("Sucessfully") Then
                                MsgBox("Transaction Updated sucessfully", MsgBoxStyle.OkOnly)
                            End If
                        End If
                        If gStrLocCode = "HDOF" Then
                            dgdetails.Rows.Clear()
                        End If

                        cmdAdd.Enabled = mblnCanAdd
                        CmdSave.Enabled = False
                        cmdView.Enabled = True
                        CmdPrint.Enabled = False
                        ' After a save Cancel stays disabled until Add, View or Find enables it
                        ' again.
                        CmdCancel.Enabled = False
                        CmdDosPrint.Enabled = False
                        cmdFind.Enabled = mblnCanFind
                        dgdetails.Rows.Clear()
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try

            End Select
        Else

            ' Update path. blnIsEdit stays True afterwards, so further edits continue in edit mode
            ' until Add or Cancel is clicked.
            Select Case MsgBox("Update ", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "Message")
                Case MsgBoxResult.No
                    Call ClearForm()
                    Call CmdCancel_Click(sender, e)
                Case MsgBoxResult.Cancel
                Case MsgBoxResult.Yes
                    Try
                        If cmbLocation.Text = "" Then
                            MsgBox("Select Location ", MsgBoxStyle.Information, "Message")
                            Exit Sub
                        Else
                            ds = AddGrdTODataset()
                            If ds Is Nothing Then
                                Exit Sub
                            End If
                            If Not cmbLocation.SelectedItem Is Nothing Then
                                If cmbLocation.SelectedItem("col1") <> "" Then
                                    LOCCODE = cmbLocation.SelectedItem("col2")
                                    locstate = cmbLocation.SelectedItem("col3")
                                End If
                            End If
                            str = obj.InsertData(gStrCompCode, LOCCODE, gStrLOBCode, gStrLocState, gStrLOBYear, gStrLoginDate, gstrUserId, locstate, ds, gstrCurrency, gstrExchangeRate, blnIsEdit)
                            If Not str.Contains("Sucessfully") Then
                                MsgBox(str, MsgBoxStyle.Information, "Message")
                                Exit Sub
                            End If
                            If blnIsEdit = False Then
                                If str.Contains("Sucessfully") Then
                                    MsgBox("Transaction saved sucessfully", MsgBoxStyle.OkOnly)
                                End If
                            Else
                                If str.Contains("Sucessfully") Then
                                    MsgBox("Transaction Updated sucessfully", MsgBoxStyle.OkOnly)
                                End If
                            End If
                            If gStrLocCode = "HDOF" Then
                                dgdetails.Rows.Clear()
                            End If
                            cmdAdd.Enabled = mblnCanAdd
                            CmdSave.Enabled = False
                            cmdView.Enabled = True
                            CmdPrint.Enabled = False
                            CmdCancel.Enabled = False
                            CmdDosPrint.Enabled = False
                            cmdFind.Enabled = mblnCanFind
                            dgdetails.Rows.Clear()
                            ' Reloading puts the saved values back on screen and re-enables Edit.
                            cmdView_Click(sender, e)
                        End If
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try

            End Select
        End If
    End Sub
    ''' <summary>
    ''' Turns two parse failures from the grid into plain prompts. Matching is on the exact
    ''' exception text, so any other message, including the same error in another UI language, gets
    ''' the grid's default handling.
    ''' </summary>
    Private Sub dgdetails_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgdetails.DataError

        Try
            If e.Exception.Message = "String was not recognized as a valid DateTime." Then
                MsgBox("Please enter valid date")
                e.Cancel = True
            ElseIf e.Exception.Message = "Input string was not in a correct format." Then
                MsgBox("Please enter valid Decimal value")
                e.Cancel = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub
    ''' <summary>
    ''' The grid reuses its editing TextBox across cells, so the digit filter is always removed
    ''' first and re-added only while Op_Bal is being edited. Without the removal it would pile up
    ''' or carry over to other columns.
    ''' </summary>
    Private Sub dgdetails_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgdetails.EditingControlShowing
        Try
            Dim txtEdit As TextBox = TryCast(e.Control, TextBox)
            cmbEditingControlProdName = TryCast(e.Control, DataGridViewComboBoxEditingControl)
            If txtEdit IsNot Nothing Then
                RemoveHandler txtEdit.KeyPress, AddressOf TextBox_KeyPress
            End If

            ' Only Op_Bal gets the digit filter; Batch_Id stays free text.
            If Me.dgdetails.CurrentCell.ColumnIndex = dgdetails.Columns("Op_Bal").Index Then
                RemoveHandler txtEdit.KeyPress, AddressOf TextBox_KeyPress
                AddHandler txtEdit.KeyPress, AddressOf TextBox_KeyPress

            End If
        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub dgdetails_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles dgdetails.KeyPress
        Try

        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub cmbLocation_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLocation.MouseHover
        txtInformation.Text = "Select Location"
    End Sub

    ''' <summary>
    ''' Deletes the current row's product and batch on the server through deleteData, then removes
    ''' the row locally. Any non-empty reply counts as success. No clears the whole grid through
    ''' ClearForm and CmdCancel_Click, and Cancel does nothing.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim TR As String
        Dim objdelete As New wsStkOpBalNew.wsStkOpBalNew
        Dim LOCCODE As String

        Select Case MsgBox("Delete ", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "Message")

            Case MsgBoxResult.No
                Call ClearForm()
                Call CmdCancel_Click(sender, e)
            Case MsgBoxResult.Cancel

            Case MsgBoxResult.Yes
                Try
                    strProd_Id = dgdetails.CurrentRow.Cells("Prod_Id").Value
                    strBatchIdDel = dgdetails.CurrentRow.Cells("Batch_Id").Value
                    ' The method stops only when both values are empty, and Nothing compares equal
                    ' to an empty string here. A cell holding a null database value fails the
                    ' assignment above and lands in the Catch.
                    If strProd_Id = "" And strBatchIdDel = "" Then
                        MsgBox("Please Select The Product To be Deleted", MsgBoxStyle.Information, "Message")
                        Exit Sub
                    End If

                    If Not cmbLocation.SelectedItem Is Nothing Then
                        If cmbLocation.SelectedItem("col1") <> "" Then
                            LOCCODE = cmbLocation.SelectedItem("col2")
                        End If
                    End If
                    TR = objdelete.deleteData(LOCCODE, gStrCompCode, gStrLOBCode, strProd_Id, strBatchIdDel)

                    If TR <> "" Then
                        MsgBox("Product Details Deleted Sucessfully")
                        dgdetails.Rows.RemoveAt(dgdetails.CurrentRow.Index)
                    End If

                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
                End Try
        End Select
    End Sub

    Private Sub dgdetails_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        strProd_Id = dgdetails.CurrentRow.Cells("Prod_Id").Value
        strBatchIdDel = dgdetails.CurrentRow.Cells("Batch_Id").Value

    End Sub

    ''' <summary>
    ''' Enters edit mode on the rows loaded by View, and row 0 must exist. blnIsEdit is set before
    ''' the check, so it stays True even when the prompt stops the method.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        Dim cell_s As DataGridViewRow
        blnIsEdit = True
        If dgdetails.Rows(0).Cells("Prod_Name").Value = "" Then

            MsgBox("Please Enter details ")
            Exit Sub
        End If

        With dgdetails
            ' Every row's Op_Bal cell is unlocked, the new-row placeholder included; the other
            ' visible columns stay as SetGridCaption left them.
            For Each cell_s In dgdetails.Rows
                cell_s.Cells("OP_BAL").ReadOnly = False
            Next
            ' Mono's BeginEdit reads the column's ReadOnly, which the cells' own False does not clear.
            .Columns("Op_Bal").ReadOnly = False
        End With
        CmdEdit.Enabled = False
        CmdSave.Enabled = True
        cmdAdd.Enabled = False

    End Sub

    ''' <summary>
    ''' Find reloads exactly as View does.
    ''' </summary>
    Private Sub cmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFind.Click
        cmdView_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Lets only digits and backspace through; any other key is marked handled and never reaches
    ''' the cell. So '.', '-' and spaces cannot be typed and Op_Bal takes whole numbers only: typing
    ''' 1.5 yields 15.
    ''' </summary>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If ("0123456789").IndexOf(e.KeyChar) = -1 And Not Asc(e.KeyChar) = Keys.Back Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Walks every row, placeholder included, and for each row that has a product checks the batch
    ''' before the quantity. The placeholder's empty product makes it skipped. Returns False at the
    ''' first gap with that cell selected. An Op_Bal of zero passes here; only an empty cell fails.
    ''' </summary>
    Private Function ValidateData() As Boolean
        ValidateData = False
        Dim i As Integer
        For i = 0 To dgdetails.Rows.Count - 1
            If dgdetails.Rows(i).Cells("Prod_Name").Value <> "" And dgdetails.Rows(i).Cells("Batch_Id").Value = "" Then
                MsgBox("Please Enter Batch")
                dgdetails.Rows(i).Cells("Batch_Id").Selected = True
                Exit Function
            ElseIf dgdetails.Rows(i).Cells("Prod_Name").Value <> "" And dgdetails.Rows(i).Cells("Op_Bal").Value = "" Then
                MsgBox("Please Enter Quantity")
                dgdetails.Rows(i).Cells("Op_Bal").Selected = True
                Exit Function
            End If
        Next
        ValidateData = True
    End Function
End Class
