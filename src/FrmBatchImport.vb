Option Explicit On

Imports System
Imports System.IO
Imports System.Data
Imports Microsoft.Office.Interop
Imports BusServices.WsBatchImport
Imports System.Data.OleDb
Imports System.Windows.Forms.DataGridView
Imports Microsoft.VisualBasic.ControlChars

''' <summary>
''' Loads the Batch sheet of an Excel workbook into dgrdHeader, sends it to the WsBatchImport web
''' service for checking, then sends the checked rows back for import. The buttons must run in
''' order. cmdView binds the grid to a DataSet, which cmdValidate casts back out. cmdValidate then
''' rebinds the grid to the service's returned Batch DataTable, which CreateDataset reads for
''' cmdImport. ValidateRow colours failing cells and rows and writes an error to lblMsg; cmdValidate
''' runs it over every row and marks rows whose COUNT exceeds one as duplicates.
''' </summary>
Public Class FrmBatchImport
    ''' <summary>
    ''' Permission flags passed to SetRightsAndlabels1 on load; of these, only mblnCanSave is read
    ''' again in this class, to gate cmdImport after a clean validation.
    ''' </summary>
    Private mblnCanAdd As Boolean = False
    Private mblnCanEdit As Boolean = False
    Private mblnCanSave As Boolean = False
    Private mblnCanFind As Boolean = False
    Private mblnCanDelete As Boolean = False
    Private mblnCanRefresh As Boolean = False
    Private mblnCanPrint As Boolean = False
    Private mblnCanSubmit As Boolean = False
    Private mblnCanAprove As Boolean = False
    Private mblnCanVoucher As Boolean = False
    Private mblnCanReverse As Boolean = False
    Private mblnCanReject As Boolean = False
    Private mblnCanEmail As Boolean = False

    ''' <summary>
    ''' Read once, in Load, where it is passed to SetRightsAndlabels1 together with this form.
    ''' </summary>
    Public strMnuItem As String

    ''' <summary>
    ''' Format templates: {0} takes the workbook path and {1} the HDR setting, which tells the
    ''' driver whether the first row holds column names.
    ''' </summary>
    Dim Excel03ConString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source={0};Extended Properties='Excel 8.0;HDR={1}'"
    Dim Excel07ConString As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source={0};Extended Properties='Excel 8.0;HDR={1}'"

    ''' <summary>
    ''' True only after a validation run found a failing or duplicate row; cmdView resets it, and
    ''' while it is True, entering a grid row re-runs ValidateRow on that row.
    ''' </summary>
    Dim blnRowEnter As Boolean

    Dim dtDetails As New DataTable
    ''' <summary>
    ''' Holds the DataSet built by CreateDataset for the import call; set to Nothing once the
    ''' service answers.
    ''' </summary>
    Dim dsBatchData As New DataSet

    Private Sub cmdSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelect.Click
        Try
            Dim fileContent As String = Nothing
            OpenFileDlg.InitialDirectory = "D:\"
            OpenFileDlg.Filter = "Excel files (*.xls)|*.xls|All files (*.*)|*.*"
            ' FilterIndex is one-based, so 2 preselects "All files (*.*)" rather than the .xls
            ' filter.
            OpenFileDlg.FilterIndex = 2
            OpenFileDlg.RestoreDirectory = True

            ' On Cancel, txtFileName keeps its old text, yet cmdView is still enabled below, so
            ' View runs on whatever path is in the box.
            If OpenFileDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                Try
                    fileContent = OpenFileDlg.FileName
                    If Not fileContent Is Nothing Then
                        txtFileName.Text = fileContent
                    End If
                Catch Ex As Exception
                    MessageBox.Show("Cannot read file from disk. Original error: " & Ex.Message)
                Finally
                End Try
            End If
            cmdView.Enabled = True

        Catch ex As Exception
            MsgBox("ERROR Occured : " & ex.Message & ".", MsgBoxStyle.Critical, "Error Message")
        End Try
    End Sub

    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        Dim oConnection As OleDb.OleDbConnection = Nothing
        Try
            ' The path is read from the text box, so a hand-typed path is used just like one
            ' picked in the dialog.
            Dim objInfo As New FileInfo(txtFileName.Text)
            Dim strFullPath As String = txtFileName.Text
            Dim strExt As String = Path.GetExtension(strFullPath)
            Dim strFilePath As String = Path.GetFullPath(objInfo.FullName) 'Excel Workbook Full Path & Filename
            Dim strQuery As String = "" 'T-SQL Query String
            Dim strTable As String = ""
            Dim strTableName As String = ""
            Dim myCommand As OleDb.OleDbCommand
            Dim myData As OleDb.OleDbDataReader

            Dim sdaAdapter As OleDbDataAdapter

            Dim dtSheet As DataTable
            Dim objDS As DataSet

            ' Cleared so the rows of a new preview are not validated on row entry until
            ' cmdValidate runs again.
            blnRowEnter = False

            If TabSheet.IsTabText(strFilePath) Then
                objDS = TabSheet.ReadSheet(strFilePath, "Batch")
            Else
            ' Only .xls (Jet 4.0) and .xlsx (ACE 12.0) get a connection; any other extension
            ' leaves oConnection Nothing, so the Open call below throws and the catch shows the
            ' error.
            Select Case strExt
                Case ".xls"
                    oConnection = New OleDbConnection( _
                    "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                    "Data Source=" & objInfo.FullName & ";" & _
                     "Extended Properties='Excel 8.0;'")
                Case ".xlsx"
                    oConnection = New OleDbConnection( _
                    "Provider=Microsoft.ACE.OLEDB.12.0;" & _
                    "Data Source=" & objInfo.FullName & ";" & _
                    "Extended Properties=Excel 12.0;")

            End Select

            strFilePath = objInfo.FullName

            myCommand = New OleDbCommand()
            myCommand.Connection = oConnection
            oConnection.Open()

            ' The Tables schema lists one row per sheet or named range, with sheet names ending in
            ' "$".
            dtSheet = oConnection.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, Nothing)

            ' Takes the entry at index 0, the first schema row; a workbook with no entry throws
            ' here and lands in the catch.
            strTable = dtSheet.Rows(0)("TABLE_NAME").ToString

            oConnection.Close()

            ' A name other than "Batch$" stops here and leaves the grid unchanged.
            If Not strTable = "Batch$" Then
                MsgBox("First Excel Sheet Name Should be 'Batch' ", MsgBoxStyle.Critical, "Message")
                Exit Sub
            End If

            ' The adapter opens the connection that was closed above, fills the table, then closes
            ' the connection again, so no explicit Open is needed.
            sdaAdapter = New OleDbDataAdapter("Select * From [Batch$]", oConnection)
            objDS = New DataSet()
            sdaAdapter.Fill(objDS, "Batch")
            End If

            ' cmdValidate depends on this DataSet-plus-DataMember binding when it casts DataSource
            ' back to a DataSet.
            dgrdHeader.DataSource = objDS
            dgrdHeader.DataMember = "Batch"

            ' With sorting off, grid rows stay in the order the adapter returned them.
            For Each column As DataGridViewColumn In dgrdHeader.Columns
                column.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            If oConnection IsNot Nothing Then oConnection.Close()

            ' View is disabled and Validate enabled, steering the user to validate this preview
            ' next.
            cmdView.Enabled = False
            cmdValidate.Enabled = True
            cmdImport.Enabled = False
        Catch ex As Exception
            If Not oConnection Is Nothing Then oConnection.Close()
            MsgBox("ERROR Occured : " & ex.Message & ".", MsgBoxStyle.Critical, "Error Message")
        End Try
    End Sub

    Private Sub FrmBatchImport_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' EnableMenus receives this form when it closes.
        Call EnableMenus(Me)
    End Sub

    Private Sub FrmBatchImport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            cmdView.Enabled = True
            cmdValidate.Enabled = True
            cmdImport.Enabled = False

            ' Receives the menu item, the form and the permission flags; cmdImport's later
            ' enabling reads mblnCanSave after this call.
            Call SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
        Catch ex As Exception
            MsgBox("ERROR Occured : " & ex.Message & ".", MsgBoxStyle.Critical, "Error Message")
        End Try
    End Sub

    Private Sub cmdImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImport.Click
        Try
            Dim proxy As New WsBatchImport
            Dim strResult As String

            ' CreateDataset reads the grid's DataSource as a DataTable, the form it takes after
            ' cmdValidate has run.
            dsBatchData = CreateDataset()
            ' A Timeout of -1 makes the proxy wait with no time limit for the import call.
            proxy.Timeout = -1

            ' Sends the rows with the global company code, user id and login date; the returned
            ' string is shown as the outcome.
            strResult = proxy.CmdImport_Click(dsBatchData, gStrCompCode, gstrUserId, gStrLoginDate)

            MsgBox(strResult, MsgBoxStyle.Information, "Message")
            dsBatchData = Nothing
            ' Unbinding the grid and disabling Import means a further import needs a fresh View
            ' and Validate.
            dgrdHeader.DataSource = Nothing
            cmdImport.Enabled = False
        Catch ex As Exception
            MsgBox("ERROR Occured : " & ex.Message & ".", MsgBoxStyle.Critical, "Error Message")
        End Try
    End Sub

    Private Function CreateDataset() As DataSet
        Dim ds As DataSet = New System.Data.DataSet

        Dim D1 As DataTable = New DataTable
        Dim D2 As DataTable = New DataTable
        Dim ErrorMessage As System.Exception
        ErrorMessage = Nothing

        Try
            ' After cmdValidate this is the Batch table returned by the service, already named
            ' "Batch".
            D1 = dgrdHeader.DataSource
            D1.TableName = "Batch"

            ' A DataTable that still belongs to another DataSet cannot be added to a second one,
            ' so a detached copy goes into the outgoing set.
            ds.Tables.Add(D1.Copy)

            CreateDataset = ds
            ds = Nothing

        Catch ex As System.Exception
            ErrorMessage = ex
        End Try

        ds = Nothing

        If Not ErrorMessage Is Nothing Then
            Throw New System.ApplicationException(ErrorMessage.Message & vbNewLine & _
            TypeName(Me) & ":" & ErrorMessage.TargetSite.Name)
        End If
    End Function

    Private Sub dgrdHeader_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgrdHeader.RowEnter
        Try
            ' Row-entry checks run only after a failed validation, so lblMsg shows the problem of
            ' the row the user moves to.
            If blnRowEnter <> False Then
                ValidateRow(dgrdHeader.Rows(e.RowIndex), True)
            End If
        Catch ex As Exception
            MsgBox("ERROR Occured : " & ex.Message & ".", MsgBoxStyle.Critical, "Error Message")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when no check fails. Each failure paints the offending cell Wheat and the row
    ''' LightSkyBlue. Because strErrMsg is overwritten, lblMsg reports only the last failing check;
    ''' a row missing both batch number and supplier code reports only the supplier code.
    ''' </summary>
    Private Function ValidateRow(ByVal dRow As DataGridViewRow, ByVal blnDisplayMsg As Boolean) As Boolean
        Try
            Dim strErrMsg As String = ""

            ' The product is judged by PROD_ID, a column added by the service, while the highlight
            ' goes on the visible PROD_CODE cell; STATE_ID and STATE below follow the same
            ' pattern.
            If IsDBNull(dRow.Cells.Item("PROD_ID").Value) OrElse dRow.Cells.Item("PROD_ID").Value = "" Then
                dRow.Cells.Item("PROD_CODE").Style.BackColor = Color.Wheat
                dRow.DefaultCellStyle.BackColor = Color.LightSkyBlue
                strErrMsg = "Please Check Product Code."
            End If

            If IsDBNull(dRow.Cells.Item("STATE_ID").Value) OrElse dRow.Cells.Item("STATE_ID").Value = "" Then
                dRow.Cells.Item("STATE").Style.BackColor = Color.Wheat
                dRow.DefaultCellStyle.BackColor = Color.LightSkyBlue
                strErrMsg = "Please Check State Name."
            End If

            If IsDBNull(dRow.Cells.Item("BATCH_NO").Value) OrElse dRow.Cells.Item("BATCH_NO").Value = "" Then
                dRow.Cells.Item("BATCH_NO").Style.BackColor = Color.Wheat
                dRow.DefaultCellStyle.BackColor = Color.LightSkyBlue
                strErrMsg = "Please Check Batch No."
            End If

            ' Price columns fail when empty or negative, and zero passes: MRP 0 is accepted, MRP
            ' -5 is flagged.
            If IsDBNull(dRow.Cells.Item("MRP").Value) OrElse dRow.Cells.Item("MRP").Value < 0 Then
                dRow.Cells.Item("MRP").Style.BackColor = Color.Wheat
                dRow.DefaultCellStyle.BackColor = Color.LightSkyBlue
                strErrMsg = "Please Check MRP."
            End If

            ' UED is checked only for a negative value; an empty cell passes.
            If Not IsDBNull(dRow.Cells.Item("UED").Value) AndAlso dRow.Cells.Item("UED").Value < 0 Then
                dRow.Cells.Item("UED").Style.BackColor = Color.Wheat
                dRow.DefaultCellStyle.BackColor = Color.LightSkyBlue
                strErrMsg = "Please Check UED."
            End If

            If IsDBNull(dRow.Cells.Item("NRP").Value) OrElse dRow.Cells.Item("NRP").Value < 0 Then
                dRow.Cells.Item("NRP").Style.BackColor = Color.Wheat
                dRow.DefaultCellStyle.BackColor = Color.LightSkyBlue
                strErrMsg = "Please Check NRP."
            End If

            If IsDBNull(dRow.Cells.Item("PTR").Value) OrElse dRow.Cells.Item("PTR").Value < 0 Then
                dRow.Cells.Item("PTR").Style.BackColor = Color.Wheat
                dRow.DefaultCellStyle.BackColor = Color.LightSkyBlue
                strErrMsg = "Please Check PTR."
            End If

            If IsDBNull(dRow.Cells.Item("PTS").Value) OrElse dRow.Cells.Item("PTS").Value < 0 Then
                dRow.Cells.Item("PTS").Style.BackColor = Color.Wheat
                dRow.DefaultCellStyle.BackColor = Color.LightSkyBlue
                strErrMsg = "Please Check PTS."
            End If

            If IsDBNull(dRow.Cells.Item("PTD").Value) OrElse dRow.Cells.Item("PTD").Value < 0 Then
                dRow.Cells.Item("PTD").Style.BackColor = Color.Wheat
                dRow.DefaultCellStyle.BackColor = Color.LightSkyBlue
                strErrMsg = "Please Check PTD."
            End If

            If IsDBNull(dRow.Cells.Item("PIN").Value) OrElse dRow.Cells.Item("PIN").Value < 0 Then
                dRow.Cells.Item("PIN").Style.BackColor = Color.Wheat
                dRow.DefaultCellStyle.BackColor = Color.LightSkyBlue
                strErrMsg = "Please Check PIN."
            End If

            If IsDBNull(dRow.Cells.Item("SUPP_CODE").Value) OrElse dRow.Cells.Item("SUPP_CODE").Value = "" Then
                dRow.Cells.Item("SUPP_CODE").Style.BackColor = Color.Wheat
                dRow.DefaultCellStyle.BackColor = Color.LightSkyBlue
                strErrMsg = "Please Check Supplier Code."
            End If

            If strErrMsg = "" Then
                ValidateRow = True
            Else
                ValidateRow = False
            End If

            ' lblMsg reflects the most recently validated row: during cmdValidate's loop that ends
            ' as the last grid row, and afterwards it is whichever row the user enters.
            If strErrMsg <> "" Then
                lblMsg.Text = strErrMsg
                lblMsg.Visible = True
            Else
                lblMsg.Text = strErrMsg
                lblMsg.Visible = False
            End If
        Catch ex As Exception
            MsgBox("ERROR Occured : " & ex.Message & ".", MsgBoxStyle.Critical, "Error Message")
        End Try
    End Function

    Private Sub cmdValidate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdValidate.Click
        Try
            Dim proxy As New WsBatchImport
            Dim dsResult As DataSet = New DataSet
            Dim dsValidated As DataSet = New DataSet
            Dim dsInputData As DataSet = New DataSet
            Dim blnRowResult As Boolean = False
            Dim blnResult As Boolean = True
            Dim i As Integer

            ' After cmdView, DataSource is the DataSet holding the Batch table, which is sent
            ' whole to the service.
            dsInputData = dgrdHeader.DataSource
            dsValidated = proxy.cmdValidate_Click(dsInputData)

            ' Clearing DataSource first drops the old DataSet and DataMember binding before the
            ' table is bound directly.
            dgrdHeader.DataSource = Nothing
            dgrdHeader.DataSource = dsValidated.Tables("Batch")

            ' to hide column PROD_ID 
            dgrdHeader.Columns("COUNT").Visible = False
            ' The hidden helper columns stay in the table because ValidateRow reads PROD_ID and
            ' STATE_ID, and the duplicate check reads COUNT.
            dgrdHeader.Columns("MSTR_PROD_CODE").Visible = False
            dgrdHeader.Columns("PROD_ID").Visible = False
            dgrdHeader.Columns("MSTR_STATE").Visible = False
            dgrdHeader.Columns("STATE_ID").Visible = False

            For Each Column As DataGridViewColumn In dgrdHeader.Columns
                Column.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            ' blnResult starts True and is ANDed with every row's result, so a single failing row
            ' keeps Import disabled.
            blnResult = True
            For i = 0 To dgrdHeader.RowCount - 1
                blnRowResult = ValidateRow(dgrdHeader.Rows(i), True)
                blnResult = blnResult And blnRowResult

                ' A COUNT above one marks a duplicate record; Thistle overrides the LightSkyBlue
                ' error colour and matches the legend swatch beside the Duplicate Record label.
                If dgrdHeader.Rows(i).Cells("COUNT").Value > 1 Then
                    dgrdHeader.Rows(i).DefaultCellStyle.BackColor = Color.Thistle
                    blnResult = False
                End If
            Next

            If blnResult = True Then
                ' Import is enabled only when every row passed and mblnCanSave is True; on
                ' failure, blnRowEnter switches on row-by-row messages instead.
                cmdImport.Enabled = True And mblnCanSave
            Else
                cmdImport.Enabled = False
                blnRowEnter = True
            End If

            ' Validate is disabled and View re-enabled, so checking again requires reloading the
            ' file first.
            cmdValidate.Enabled = False
            cmdView.Enabled = True

        Catch ex As Exception
            MsgBox("ERROR Occured : " & ex.Message & ".", MsgBoxStyle.Critical, "Error Message")
        End Try
    End Sub

End Class
