#Region " Imports "
Imports System.Data.SqlClient
Imports Utilities
Imports System.Data.OleDb
#End Region

Partial Public Class FrmCustomer
    Inherits System.Windows.Forms.Form

#Region "Enueration"
    ''' <summary>
    ''' Values run left, center, right, each with top, center and bottom, so value = horizontal
    ''' position * 3 + vertical position; for example flexAlignCenterCenter is 1 * 3 + 1 = 4.
    ''' </summary>
    Private Enum AlignmentSettings
        flexAlignLeftTop = 0
        flexAlignLeftCenter = 1
        flexAlignLeftBottom = 2
        flexAlignCenterTop = 3
        flexAlignCenterCenter = 4
        flexAlignCenterBottom = 5
        flexAlignRightTop = 6
        flexAlignRightCenter = 7
        flexAlignRightBottom = 8
    End Enum

    ''' <summary>
    ''' Each value is set explicitly and mlngCustomerId is 5 even though it is declared first, so
    ''' rely on the value, not on the declaration order.
    ''' </summary>
    Private Enum EnumCustomerList
        mlngCustomerId = 5
        mlngCustomerCode = 1
        mlngCustomerName = 2
        mlngCustomerType = 3
        mlngCustomerTaxBase = 4
    End Enum

    Private Enum EnumGridColumns
        BankName = 1
        BankDetailsId = 2
        CashBankID = 3
        BranchName = 4
        AccountNo = 5
    End Enum

    Private Enum fgrSmanPoolConst
        SMAN_id = 1
        SMAN_NAME = 2
        ratio = 3
        key_column = 4
    End Enum
#End Region
#Region "Grid Catption"
    ''' <summary>
    ''' Columns are found by name, so this must run after dgrdDetails is bound to a table holding
    ''' every named column. Both address columns get the same "Address" header. The two id columns
    ''' are hidden.
    ''' </summary>
    Private Sub SetGrid()
        With dgrdDetails
            .RowHeadersWidth = 20
            .Columns("Partner_Name").HeaderText = "Customer Name"
            .Columns("Partner_Name").Width = 200
            .Columns("Partner_Type").HeaderText = "Customer Type"
            .Columns("Partner_Type").Width = 100
            .Columns("Add1").HeaderText = "Address"
            .Columns("Add1").Width = 200
            .Columns("Add2").HeaderText = "Address"
            .Columns("Add2").Width = 200
            .Columns("Tel_No1").HeaderText = "Tel No 1"
            .Columns("Tel_No1").Width = 100
            .Columns("Tel_No2").HeaderText = "Tel No 2"
            .Columns("Tel_No2").Width = 100
            .Columns("Email_Id").HeaderText = "Email Id"
            .Columns("Email_Id").Width = 100
            .Columns("Partner_ID").Visible = False
            .Columns("Partner_TypeId").Visible = False
        End With
    End Sub

    ''' <summary>
    ''' Builds one Details row from the entry controls, appends it, then clears the entry controls
    ''' for the next contact.
    ''' </summary>
    Private Sub cmdLegalAddtolist_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLegalAddtolist.Click
        Try

            Dim drowDetail As DataRow

            ' NewRow takes its columns from the table, so dstdetails must already hold a Details
            ' table with these columns. A missing column throws, and the Catch below reports it.
            drowDetail = dstdetails.Tables("Details").NewRow
            drowDetail("Partner_Name") = TXTCUTOMERNAME.Text
            ' The type id comes from SelectedValue and the visible name from Text, so the row
            ' keeps both, and the grid hides the id.
            drowDetail("Partner_TypeId") = CMBCUSTOMERTYPE.SelectedValue
            drowDetail("Partner_Type") = CMBCUSTOMERTYPE.Text
            drowDetail("Add1") = TXTADDRESS1.Text
            drowDetail("Add2") = TXTADDRESS2.Text
            drowDetail("Tel_No1") = TXTTEL_NO1.Text
            drowDetail("Tel_No2") = TXTTEL_NO2.Text
            drowDetail("Email_ID") = TXTEMAILID.Text

            dstdetails.Tables("Details").Rows.Add(drowDetail)
            ' ClearForm runs only after the row is added, because the values have already been
            ' copied into the row.
            ClearForm()
            ' The grid becomes read-only with deletion allowed, so added contacts can be removed
            ' but not edited in place.
            dgrdDetails.AllowUserToDeleteRows = True
            dgrdDetails.AllowUserToAddRows = False
            dgrdDetails.ReadOnly = True
            dgrdDetails.Refresh()
            ' AcceptChanges marks the new row as Unchanged, so later change tracking on Details
            ' will not report it as added.
            dstdetails.Tables("Details").AcceptChanges()
            dgrdDetails.Columns("Partner_TypeId").Visible = False
        Catch ex As Exception
            ' The error is shown both in txtInformation and in a dialog. The cursor reset below
            ' runs on both the success path and the error path.
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Resets only the contact entry controls. A SelectedIndex of -1 leaves no customer type
    ''' chosen.
    ''' </summary>
    Public Sub ClearForm()

        TXTCUTOMERNAME.Text = ""
        TXTADDRESS1.Text = ""
        TXTADDRESS2.Text = ""
        TXTEMAILID.Text = ""
        CMBCUSTOMERTYPE.SelectedIndex = -1
        TXTTEL_NO1.Text = ""
        TXTTEL_NO2.Text = ""

    End Sub

#End Region
#Region "Private functions"

#End Region


#Region "Engine calls"

    ''' <summary>
    ''' GetHierarchy prepares thisDataSet, and then each grid row is copied into its first table.
    ''' For example, three grid rows give three added rows. With zero grid rows the loop from 0 to
    ''' -1 adds nothing.
    ''' </summary>
    Private Function GetCustHierarchy() As DataSet

        Try

            Dim thisDataSet As DataSet
            Dim drowDetail As DataRow

            thisDataSet = New DataSet
            GetHierarchy(thisDataSet)

            For IntRows = 0 To dgrvCustHierarchy.RowCount - 1
                drowDetail = thisDataSet.Tables(0).NewRow
                drowDetail("PROD_ANAL_ID") = dgrvCustHierarchy.Rows(IntRows).Cells("PROD_ANAL_ID").Value
                drowDetail("MKTH_ANAL_NAME") = dgrvCustHierarchy.Rows(IntRows).Cells("MKTH_ANAL_NAME").Value
                thisDataSet.Tables(0).Rows.Add(drowDetail)
            Next

            Return thisDataSet


        Catch ex As Exception
            ' Any failure is rethrown as an ApplicationException whose text is the original
            ' message plus the form's type name and the failing method's name.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)

        End Try

    End Function


#End Region

#Region "Variable declaration"


#End Region

#Region "GST"
    Private Sub txtbGSTNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtbGSTNo.TextChanged
        txtdGSTNo.Text = txtbGSTNo.Text
    End Sub

    ''' <summary>
    ''' Only a non-empty selection is copied. Clearing CmbbGSTType leaves CmbdGSTType unchanged.
    ''' </summary>
    Private Sub CmbbGSTType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbbGSTType.SelectedIndexChanged
        If CmbbGSTType.Text <> "" Then
            CmbdGSTType.Text = CmbbGSTType.Text
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Both margin boxes send each keypress through Numeric_n_Decimals with the same arguments
    ''' (100, 2, False), so their input rules stay identical.
    ''' </summary>
    Private Sub txtMTMargin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMTMargin.KeyPress
        Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtMTMargin.Text, 100, 2, False)
    End Sub

    Private Sub txtStckMargin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStckMargin.KeyPress
        Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtStckMargin.Text, 100, 2, False)
    End Sub

#Region "InitialiseControls"

#End Region

    ''' <summary>
    ''' Margins become editable only when col2 of the selected item is "6" and gstrMTPrice is "true"
    ''' in any case. For example, col2 "6" with gstrMTPrice "" resets both boxes to 0 and locks
    ''' them. With nothing selected, the boxes keep their current state.
    ''' </summary>
    Private Sub icmb3cust_type_id_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles icmb3cust_type_id.SelectedIndexChanged
        If icmb3cust_type_id.SelectedItem IsNot Nothing Then
            If ((icmb3cust_type_id.SelectedItem.col2 = "6") And (UCase(gstrMTPrice) = "TRUE")) Then
                txtStckMargin.ReadOnly = False
                txtMTMargin.ReadOnly = False
            Else
                txtStckMargin.Text = 0
                txtMTMargin.Text = 0
                txtStckMargin.ReadOnly = True
                txtMTMargin.ReadOnly = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Raised when a cell value cannot be committed. For a non-numeric MT_MARGIN it warns and moves
    ''' the current cell to the QTY column of the same row. For other columns it returns without any
    ''' action.
    ''' </summary>
    Private Sub dgrdMTMargin_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgrdMTMargin.DataError
        Try
            If dgrdMTMargin.CurrentCell.ColumnIndex = dgrdMTMargin.Columns("MT_MARGIN").Index Then
                If Not IsNumeric(dgrdMTMargin.CurrentCell.EditedFormattedValue) Then
                    MsgBox("Enter Proper MT Margin")
                    dgrdMTMargin.CurrentCell = dgrdMTMargin("QTY", e.RowIndex)
                End If
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error!!!")
        End Try
    End Sub

    ''' <summary>
    ''' The first call, while the grid is empty, fetches margin details from the web service. Later
    ''' calls rebind the cached dstMTdetails table instead of fetching again.
    ''' </summary>
    Private Sub FillMTMarginGrid(ByVal blnAddEditMode As Boolean)
        Try
            Dim objBLL As New BusServices.WsCustomer.WsCustomer
            Dim dstNewDetails As New DataSet
            Dim gstrMargin As String
            dgrdMTMargin.ReadOnly = False

            ' Without a selected location, an empty string is sent as the margin key.
            If Not icmbloc_id.SelectedItem Is Nothing Then
                gstrMargin = icmbloc_id.SelectedItem.col2
            Else
                gstrMargin = ""
            End If

            ' An empty grid is the only trigger to fetch. If the service returns no rows, the grid
            ' stays empty, so the next call fetches again.
            If dgrdMTMargin.Rows.Count = 0 Then
                dstMTdetails = objBLL.GetMTMarginDetails(gStrCompCode, gstrMargin, gStrLOBCode)
                dgrdMTMargin.DataSource = Nothing
                dgrdMTMargin.Columns.Clear()
                dgrdMTMargin.DataSource = dstMTdetails.Tables("MTMargin")
                dgrdMTMargin.AllowUserToAddRows = False
                SetMTGrid()

            Else
                dgrdMTMargin.DataSource = dstMTdetails.Tables("MTMargin")
                ' AcceptChanges commits the values edited in the grid as the table's new baseline,
                ' so they no longer appear as pending changes.
                dstMTdetails.Tables("MTMargin").AcceptChanges()
                dgrdMTMargin.AllowUserToAddRows = False
                SetMTGrid()
                dgrdMTMargin.ReadOnly = False
            End If
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Each change overwrites TxtdDistance, in the same way as the tax number copy.
    ''' </summary>
    Private Sub TxtbDistance_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtbDistance.TextChanged
        TxtdDistance.Text = TxtbDistance.Text
    End Sub

End Class
