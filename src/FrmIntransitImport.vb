Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Public Class FrmIntransitImport

    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean
    Dim mblnCanSubmit As Boolean
    Dim mblnCanAprove As Boolean
    Dim mblnCanVoucher As Boolean
    Dim mblnCanReverse As Boolean
    Dim mblnCanReject As Boolean
    Dim mblnCanEmail As Boolean


    Public strMnuItem As String

    Dim Excel03ConString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source={0};Extended Properties='Excel 8.0;HDR={1}'"
    Dim Excel07ConString As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source={0};Extended Properties='Excel 8.0;HDR={1}'"

    Dim blnRowEnter As Boolean

    Dim dtDetails As New DataTable
    Dim dtHeader As New DataTable

    Dim dsIntransitData As New DataSet

    ''' <summary>
    ''' Fills txtFileName from the dialog; it reads nothing from the file. The "All files" filter
    ''' (index 2) is preselected, so .xlsx files show without changing the filter. cmdView is
    ''' re-enabled even when the dialog is cancelled, so View can run again on whatever path is
    ''' already in the text box.
    ''' </summary>
    Private Sub cmdSelect_Click(sender As Object, e As EventArgs) Handles cmdSelect.Click
        Dim sFilePath As String
        Try
            sFilePath = Nothing

            OpenFileDlg.InitialDirectory = "D:\"
            OpenFileDlg.Filter = "Excel files (*.xls)|*.xls|All files (*.*)|*.*"
            OpenFileDlg.FilterIndex = 2
            OpenFileDlg.RestoreDirectory = True
            If OpenFileDlg.ShowDialog() = DialogResult.OK Then
                Try
                    'File Open dialog Box
                    sFilePath = OpenFileDlg.FileName
                    If sFilePath IsNot Nothing Then
                        txtFileName.Text = sFilePath
                    End If
                Catch ex As Exception
                    MessageBox.Show("Cannot read file from disk. Original error: " & ex.Message)
                Finally
                End Try
            End If

            cmdView.Enabled = True
        Catch exp As Exception
            MsgBox("ERROR Occured : " & exp.Message() & ".", MsgBoxStyle.Critical, "Error Message")
        End Try
    End Sub
    ''' <summary>
    ''' Loads both sheets into the grids as DataSets bound through DataMember. This must run before
    ''' cmdValidate_Click, which reads each grid's DataSource back as a DataSet and passes it to the
    ''' service. A bad path, or an empty text box, throws inside the Try and ends in the error
    ''' message box.
    ''' </summary>
    Private Sub cmdView_Click(sender As Object, e As EventArgs) Handles cmdView.Click

        Dim Tabname As String
        Dim Tabname2 As String
        Dim strTab As String
        Dim Cnn As OleDbConnection = Nothing
        Dim cmd As OleDbCommand

        Try

            Dim file As New System.IO.FileInfo(txtFileName.Text)
            Dim Path As String = txtFileName.Text
            Dim Ext As String = System.IO.Path.GetExtension(Path)
            Dim FullName As String = System.IO.Path.GetFullPath(file.FullName)

            Tabname = ""
            Tabname2 = ""
            strTab = ""
            ' Clears the row-enter validation mode left by an earlier failed validation, so
            ' browsing freshly loaded sheets shows no error label.
            blnRowEnter = False

            ' The Excel stand-in's sheets are tab-separated text files, one a sheet (README, Spreadsheet imports):
            ' the chosen file is the Header sheet, the Details sheet the file beside it named with Details for Header.
            Dim dsHeaderSheet As DataSet = Nothing
            Dim strDetailsFile As String = IO.Path.Combine(file.DirectoryName, file.Name.Replace("Header", "Details"))
            If TabSheet.IsTabText(FullName) Then
                Tabname2 = If(file.Name.Contains("Header"), "Header$", "")
                strTab = If(IO.File.Exists(strDetailsFile) And Tabname2 <> "", "Details$", "")
                dsHeaderSheet = TabSheet.ReadSheet(FullName, "Header")
            Else
            ' The match is exact and case-sensitive. Any other extension, ".XLS" included, leaves
            ' Cnn as Nothing, so Cnn.Open throws and the catch reports it. No HDR setting is
            ' given, so the provider's default applies and the first sheet row supplies the column
            ' names (REF_NO, CGST and so on) that the rest of the form looks up by name.
            Select Case Ext

                Case ".xls"
                    'Excel 97-03
                    Cnn = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & file.FullName & ";Extended Properties='Excel 8.0;'")
                Case ".xlsx"
                    'Excel 07
                    Cnn = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & file.FullName & ";Extended Properties=Excel 12.0;")
            End Select

            FullName = file.FullName

            cmd = New OleDbCommand
            cmd.Connection = Cnn
            Cnn.Open()
            Dim OleDtTable As DataTable = Cnn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, Nothing)

            ' Sheets are found by their position in the schema table, not by searching for a name.
            ' The row at index 1 must be "Header$" and the row at index 0 must be "Details$". A
            ' workbook with only one sheet makes Rows(1) throw, and the catch reports it.
            Tabname2 = OleDtTable.Rows(1)("TABLE_NAME").ToString

            strTab = OleDtTable.Rows(0)("TABLE_NAME").ToString


            ' The connection is closed before the sheets are read. The data adapter opens a closed
            ' connection for Fill and closes it again afterwards, so the reads below still work.
            Cnn.Close()
            End If

            If Tabname2 <> "Header$" Then
                MsgBox("First Excel Sheet Name Should be 'Header' ", MsgBoxStyle.Critical, "Message")
                Return
            End If


            If strTab <> "Details$" Then
                MsgBox("Second Excel Sheet Name Should be 'Details' ", MsgBoxStyle.Critical, "Message")
                Return
            End If


            'The adapter fill all rows in a sheet.
            Dim adp As System.Data.OleDb.OleDbDataAdapter = Nothing
            Dim dt As New DataSet

            If dsHeaderSheet IsNot Nothing Then dt = dsHeaderSheet Else adp = New System.Data.OleDb.OleDbDataAdapter("Select * From [Header$]", Cnn) : adp.Fill(dt, "Header")


            cmdImport.Enabled = False
            Me.dgrdHeader.DataSource = dt
            Me.dgrdHeader.DataMember = "Header"

            ' Sorting is turned off so the grid rows stay in sheet order. Later code walks rows by
            ' index and reads dgrdDtls.Rows(0) as a sample row.
            For Each column As DataGridViewColumn In dgrdHeader.Columns
                column.SortMode = DataGridViewColumnSortMode.NotSortable
            Next


            adp = Nothing
            dt = New DataSet

            If dsHeaderSheet IsNot Nothing Then dt = TabSheet.ReadSheet(strDetailsFile, "Details") Else adp = New System.Data.OleDb.OleDbDataAdapter("Select * From [Details$]", Cnn) : adp.Fill(dt, "Details")

            Me.dgrdDtls.DataSource = dt
            Me.dgrdDtls.DataMember = "Details"

            For Each col As DataGridViewColumn In dgrdDtls.Columns
                col.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            If Cnn IsNot Nothing Then Cnn.Close()


            ' Only Validate is offered next. Validation replaces the grid sources with the
            ' service's tables, which carry the extra lookup columns it needs.
            cmdView.Enabled = False
            cmdValidate.Enabled = True

        Catch exp As Exception
            MsgBox("ERROR Occured : " & exp.Message() & ".", MsgBoxStyle.Critical, "Error Message")
        Finally
            If Cnn IsNot Nothing Then Cnn.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Sends both sheets to the business service. The service returns "Header" and "Details" tables
    ''' with added lookup columns (DOC_ID, Count1 and the Mstr_ columns). The form rebinds the grids
    ''' to those tables and then checks every row locally. Import is enabled only if all rows pass
    ''' and the user has save rights. The grids end up bound directly to DataTables, which is the
    ''' form CreateDataset expects.
    ''' </summary>
    Private Sub cmdValidate_Click(sender As Object, e As EventArgs) Handles cmdValidate.Click
        Try
            Dim blnTrue As Boolean = True

            Dim objProdGIN As New BusServices.WsIntransitImport.WsIntransitImport
            Dim ds, dsHead, dsDtls As New DataSet
            Dim blnFalse As Boolean = False

            Dim TotDetValue As Double

            ' The casts rely on the grids still holding the DataSets set up by cmdView_Click.
            ' After one validation the sources are DataTables, so this button is disabled until
            ' View reloads the file.
            dsHead = dgrdHeader.DataSource
            dsDtls = dgrdDtls.DataSource

            ds = objProdGIN.cmdValidate_Click(dsHead, dsDtls)

            ' The grids are unbound first so that binding to the new tables rebuilds their columns
            ' from the service's schema.
            dgrdHeader.DataSource = Nothing
            dgrdDtls.DataSource = Nothing
            dgrdHeader.DataMember = "" : dgrdDtls.DataMember = "" ' Mono keeps the sheets' DataMember and fails to bind it on the tables below; .NET drops it

            dgrdHeader.DataSource = ds.Tables("Header")

            ' These service columns are hidden but kept, because ValidateRow reads them to decide
            ' which visible cell to flag.
            dgrdHeader.Columns("DOC_ID").Visible = False
            dgrdHeader.Columns("Count1").Visible = False
            dgrdHeader.Columns("Mstr_COM_ID").Visible = False
            dgrdHeader.Columns("Mstr_From_LOC_ID").Visible = False
            dgrdHeader.Columns("Mstr_TO_LOC_ID").Visible = False
            dgrdHeader.Columns("FROM_LOC_ACC_ID").Visible = False


            For Each column As DataGridViewColumn In dgrdHeader.Columns
                column.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            dgrdDtls.DataSource = ds.Tables("Details")
            ' The field copies are the data ValidateRow and ValidateDetailsRow filter and sum.
            ' dtDetails must be set before the row loops below. Otherwise ValidateRow sees the
            ' empty initial table and flags every header with "Details are not Available."
            dtDetails = ds.Tables("Details").Copy
            dtHeader = ds.Tables("Header").Copy

            dgrdDtls.Columns("MSTR_BATCH_ID").Visible = False
            dgrdDtls.Columns("MSTR_LOB_NAME").Visible = False
            dgrdDtls.Columns("PROD_ID").Visible = False
            dgrdDtls.Columns("LOB_ID").Visible = False
            dgrdDtls.Columns("MFG_DATE").Visible = False
            dgrdDtls.Columns("EXP_DATE").Visible = False

            blnTrue = True

            For intMainRow As Integer = 0 To dgrdHeader.RowCount - 1
                ' Passing False keeps lblMsg hidden during the bulk pass. Each row's cells are
                ' still colored. The overall result is the AND of every row.
                blnFalse = ValidateRow(dgrdHeader.Rows(intMainRow), False)
                blnTrue = blnTrue And blnFalse

                TotDetValue = 0

                If IsDBNull(dgrdHeader.Rows(intMainRow).Cells("REF_NO").Value) = False AndAlso dgrdHeader.Rows(intMainRow).Cells("REF_NO").Value <> "" Then

                    If dtDetails.Rows.Count > 0 AndAlso IsDBNull(dgrdHeader.Rows(intMainRow).Cells("REF_NO").Value) = False Then
                        dtDetails.DefaultView.RowFilter = "REF_NO='" & dgrdHeader.Rows(intMainRow).Cells("REF_NO").Value & "'"

                        If dtDetails.DefaultView.Count > 0 Then
                            If (dgrdDtls.Rows(0).Cells("CGST").Value = 0 Or dgrdDtls.Rows(0).Cells("IGST").Value = 0) Then
                                TotDetValue = dtDetails.Compute("Sum(VALUE)", "[REF_NO]='" & dgrdHeader.Rows(intMainRow).Cells("REF_NO").Value & "'")
                            End If
                        End If
                    End If
                End If

                ' The service sets Count1 above 1 for duplicate header rows. Thistle matches the
                ' "Duplicate Record" legend beside the Import button, and any duplicate blocks
                ' import.
                If dgrdHeader.Rows(intMainRow).Cells("Count1").Value > 1 Then
                    dgrdHeader.Rows(intMainRow).DefaultCellStyle.BackColor = Color.Thistle
                    blnTrue = False
                End If
            Next


            For intDetRow As Integer = 0 To dgrdDtls.RowCount - 1

                blnFalse = ValidateDetailsRow(dgrdDtls.Rows(intDetRow), True)
                blnTrue = blnTrue And blnFalse

            Next


            ' On success, Import depends on mblnCanSave as well. On failure, blnRowEnter makes
            ' each row show its own message in lblMsg when the user moves onto it.
            If blnTrue = True Then
                cmdImport.Enabled = blnTrue And mblnCanSave
            Else
                cmdImport.Enabled = False
                blnRowEnter = True

            End If

            cmdValidate.Enabled = False
            cmdView.Enabled = True
        Catch exp As Exception
            MsgBox("ERROR Occured : " & exp.Message() & ".", MsgBoxStyle.Critical, "Error Message")
        End Try
    End Sub

    ''' <summary>
    ''' Checks one validated header row. A failing check colors the offending cell Wheat and usually
    ''' the whole row LightSkyBlue. Each failing check overwrites strErrMsg, so only the message of
    ''' the last failing check is kept. For example, a blank Ref_No together with a missing carrier
    ''' shows only "Please Enter Carrier". The row is valid only if no check fired. If an exception
    ''' occurs, the message box appears and the function returns its default value, False.
    ''' </summary>
    Private Function ValidateRow(ByVal dRow As DataGridViewRow, ByVal blnDisplayMsg As Boolean) As Boolean
        Try
            Dim strErrMsg As String = ""
            Dim dblTotDetVal, dblSGST, dblCGST, dblIGST As Double

            ' The literal text "NULL" is treated the same as an empty cell. Excel exports often
            ' contain that text in place of a real blank.
            If (IsDBNull(dRow.Cells("Ref_No").Value) OrElse dRow.Cells("Ref_No").Value = "" OrElse dRow.Cells("Ref_No").Value = "NULL") Then
                dRow.Cells("Ref_No").Style.BackColor = Color.Wheat
                dRow.DefaultCellStyle.BackColor = Color.LightSkyBlue
                strErrMsg = "Reference Number Can't be Blank Or Null"
            End If
            If IsDBNull(dRow.Cells("Ref_Date").Value) = True Then
                dRow.Cells("Ref_Date").Style.BackColor = Color.Wheat
                dRow.DefaultCellStyle.BackColor = Color.LightSkyBlue
                strErrMsg = "Reference Date Can't be Blank Or Null"
            End If
            If IsDBNull(dRow.Cells("Ref_Date").Value) = False Then
                If IsDate(dRow.Cells("Ref_Date").Value) = False Then
                    dRow.Cells("Ref_Date").Style.BackColor = Color.Wheat
                    dRow.DefaultCellStyle.BackColor = Color.LightSkyBlue
                    strErrMsg = "Reference Date is not in Correct Format"
                End If
            End If

            ' A DOC_ID that IsDate rejects is taken to mean the Ref No / Date pair is already in
            ' Intransit. Both reference cells are flagged, and the row is colored Thistle, the
            ' duplicate color, instead of LightSkyBlue.
            If IsDBNull(dRow.Cells("DOC_ID").Value) = False Then
                If IsDate(dRow.Cells("DOC_ID").Value) = False Then
                    dRow.Cells("Ref_No").Style.BackColor = Color.Wheat
                    dRow.Cells("Ref_Date").Style.BackColor = Color.Wheat
                    dRow.DefaultCellStyle.BackColor = Color.Thistle
                    strErrMsg = "Reference No / Date is already exists in Intransit"
                End If
            End If

            ' Each Mstr_ column is the service's resolved value for a sheet code. When it is
            ' empty, the visible source cell is flagged instead (COM_ID, From_LOC_ID, TO_LOC_ID),
            ' because the Mstr_ columns are hidden.
            If (IsDBNull(dRow.Cells("Mstr_COM_ID").Value) OrElse dRow.Cells("Mstr_COM_ID").Value = "") Then
                dRow.Cells("COM_ID").Style.BackColor = Color.Wheat
                dRow.DefaultCellStyle.BackColor = Color.LightSkyBlue
                strErrMsg = "Please Check Company ID."
            End If

            If (IsDBNull(dRow.Cells("Mstr_From_LOC_ID").Value) OrElse dRow.Cells("Mstr_From_LOC_ID").Value = "") Then
                dRow.Cells("From_LOC_ID").Style.BackColor = Color.Wheat
                dRow.DefaultCellStyle.BackColor = Color.LightSkyBlue
                strErrMsg = "Please Check From Location Name"
            End If
            If (IsDBNull(dRow.Cells("Mstr_TO_LOC_ID").Value) OrElse dRow.Cells("Mstr_TO_LOC_ID").Value = "") Then
                dRow.Cells("TO_LOC_ID").Style.BackColor = Color.Wheat
                dRow.DefaultCellStyle.BackColor = Color.LightSkyBlue
                strErrMsg = "Please Check To Location Name"
            End If

            If (IsDBNull(dRow.Cells("GP_NO").Value) OrElse dRow.Cells("GP_NO").Value = "" OrElse dRow.Cells("GP_NO").Value = "NULL") Then
                dRow.Cells("GP_NO").Style.BackColor = Color.Wheat
                dRow.DefaultCellStyle.BackColor = Color.LightSkyBlue
                strErrMsg = "GP Number Can't be Blank Or Null"
            End If
            If IsDBNull(dRow.Cells("GP_DATE").Value) = True Then
                dRow.Cells("GP_DATE").Style.BackColor = Color.Wheat
                dRow.DefaultCellStyle.BackColor = Color.LightSkyBlue
                strErrMsg = "GP Date Can't be Blank Or Null"
            End If
            If IsDBNull(dRow.Cells("GP_DATE").Value) = False Then
                If IsDate(dRow.Cells("GP_DATE").Value) = False Then
                    dRow.Cells("GP_DATE").Style.BackColor = Color.Wheat
                    dRow.DefaultCellStyle.BackColor = Color.LightSkyBlue
                    strErrMsg = "GP Date is not in Correct Format"
                End If
            End If

            If (IsDBNull(dRow.Cells("LR_NO").Value) OrElse dRow.Cells("LR_NO").Value = "" OrElse dRow.Cells("LR_NO").Value = "NULL") Then
                dRow.Cells("LR_NO").Style.BackColor = Color.Wheat
                dRow.DefaultCellStyle.BackColor = Color.LightSkyBlue
                strErrMsg = "LR Number Can't be Blank Or Null"
            End If
            If IsDBNull(dRow.Cells("LR_DATE").Value) = True Then
                dRow.Cells("LR_DATE").Style.BackColor = Color.Wheat
                dRow.DefaultCellStyle.BackColor = Color.LightSkyBlue
                strErrMsg = "LR Date Can't be Blank Or Null"
            End If
            If IsDBNull(dRow.Cells("LR_DATE").Value) = False Then
                If IsDate(dRow.Cells("LR_DATE").Value) = False Then
                    dRow.Cells("LR_DATE").Style.BackColor = Color.Wheat
                    dRow.DefaultCellStyle.BackColor = Color.LightSkyBlue
                    strErrMsg = "LR Date is not in Correct Format"
                End If
            End If

            If (IsDBNull(dRow.Cells("CARRIER").Value) OrElse dRow.Cells("CARRIER").Value = "" OrElse dRow.Cells("CARRIER").Value = "NULL") Then
                dRow.Cells("CARRIER").Style.BackColor = Color.Wheat
                dRow.DefaultCellStyle.BackColor = Color.LightSkyBlue
                strErrMsg = "Please Enter Carrier"
            End If

            ' Val reads the leading number and gives 0 for text that is not numeric. So "abc",
            ' blank and 0 all fail here, while "12 boxes" gives 12 and passes. Only the cell is
            ' colored here; the row color is left as it is.
            If (Val(dRow.Cells("NO_OF_SHIPPERS").Value) < 0 Or Val(dRow.Cells("NO_OF_SHIPPERS").Value) = 0) Then
                dRow.Cells("NO_OF_SHIPPERS").Style.BackColor = Color.Wheat
                strErrMsg = "Please Check No. of Shippers"
            End If

            If (Val(dRow.Cells("DOC_VALUE").Value) < 0 Or Val(dRow.Cells("DOC_VALUE").Value) = 0) Then
                dRow.Cells("DOC_VALUE").Style.BackColor = Color.Wheat
                strErrMsg = "Please Check Document Value"
            End If

            ' Adds up the details that share this row's REF_NO and compares the total with
            ' DOC_VALUE. Tax amounts are included only when the first details row with this REF_NO has
            ' a CGST or IGST rate. Example: values 100 and 200, CGST_AMT 9 and 18, SGST_AMT 9 and
            ' 18, with CGST and SGST rates set on that first row. The total is 300 + 27 + 27 =
            ' 354, which must equal DOC_VALUE rounded to two places.
            If (dtDetails IsNot Nothing) Then
                If dtDetails.Rows.Count > 0 AndAlso IsDBNull(dRow.Cells("REF_NO").Value) = False Then
                    ' The REF_NO value is placed inside quotes in the filter text. A reference
                    ' containing an apostrophe makes the expression invalid, and the error goes to
                    ' the catch.
                    dtDetails.DefaultView.RowFilter = "[REF_NO]='" & dRow.Cells("REF_NO").Value & "'"

                    If dtDetails.DefaultView.Count > 0 Then
                        If (dtDetails.DefaultView(0)("CGST") > 0 OrElse dtDetails.DefaultView(0)("IGST") > 0) Then
                            ' If every value in a summed column is empty, Compute returns DBNull.
                            ' Assigning that to a Double throws, so the row is reported through
                            ' the catch.
                            dblTotDetVal = dtDetails.Compute("Sum(Value)", "[REF_NO]='" & dRow.Cells("REF_NO").Value & "'")
                            dblCGST = dtDetails.Compute("Sum(CGST_AMT)", "[REF_NO]='" & dRow.Cells("REF_NO").Value & "'")
                            dblSGST = dtDetails.Compute("Sum(SGST_AMT)", "[REF_NO]='" & dRow.Cells("REF_NO").Value & "'")
                            dblIGST = dtDetails.Compute("Sum(IGST_AMT)", "[REF_NO]='" & dRow.Cells("REF_NO").Value & "'")
                            If (dtDetails.DefaultView(0)("CGST") > 0 And dtDetails.DefaultView(0)("SGST") > 0) Then
                                dblTotDetVal = dblTotDetVal + dblCGST + dblSGST
                            ElseIf (dtDetails.DefaultView(0)("IGST") > 0) Then
                                dblTotDetVal = dblTotDetVal + dblIGST
                            End If
                        Else
                            dblTotDetVal = dtDetails.Compute("Sum(Value)", "[REF_NO]='" & dRow.Cells("REF_NO").Value & "'")
                        End If

                        If Math.Round(dblTotDetVal, 2) <> Val(dRow.Cells("DOC_VALUE").Value) Then
                            dRow.Cells("DOC_VALUE").Style.BackColor = Color.Wheat
                            dRow.DefaultCellStyle.BackColor = Color.LightSkyBlue
                            strErrMsg = "Please Check Amount in Details."

                        End If
                    End If
                Else
                    ' This branch runs when the details table has no rows or this header's REF_NO
                    ' is DBNull. It does not run for a REF_NO that simply has no matching details;
                    ' in that case the DefaultView count is zero and the amount check is skipped.
                    strErrMsg = "Details are not Available."
                    dRow.Cells("REF_NO").Style.BackColor = Color.Wheat
                    dRow.DefaultCellStyle.BackColor = Color.LightSkyBlue
                End If

            End If

            If strErrMsg = "" Then
                ValidateRow = True
            Else
                ValidateRow = False
            End If

            ' The message text is always updated, but the label is shown only when the caller asks
            ' for it and an error exists. Moving onto a row that passes therefore hides the
            ' previous row's message.
            If blnDisplayMsg = True And strErrMsg <> "" Then
                lblMsg.Text = "" & strErrMsg & ""
                lblMsg.Visible = True
            Else
                lblMsg.Text = "" & strErrMsg & ""
                lblMsg.Visible = False
            End If

        Catch exp As Exception
            MsgBox("ERROR Occured : " & exp.Message() & ".", MsgBoxStyle.Critical, "Error Message")
        End Try
    End Function
    ''' <summary>
    ''' Checks one validated details row in the same way ValidateRow checks headers: the last
    ''' failing check's message wins, and False is returned on any failure or exception. The visible
    ''' sheet cells are flagged when the hidden resolved columns PROD_ID, MSTR_BATCH_ID or
    ''' MSTR_LOB_NAME are empty.
    ''' </summary>
    Private Function ValidateDetailsRow(ByVal dRow As DataGridViewRow, ByVal blnDisplayMsg As Boolean) As Boolean
        Try
            Dim strErrMsg As String = ""
            Dim dblTotDetVal, dblSGST, dblCGST, dblIGST As Double


            If (IsDBNull(dRow.Cells("Ref_No").Value) OrElse dRow.Cells("Ref_No").Value = "" OrElse dRow.Cells("Ref_No").Value = "NULL") Then
                dRow.Cells("Ref_No").Style.BackColor = Color.Wheat
                dRow.DefaultCellStyle.BackColor = Color.LightSkyBlue
                strErrMsg = "Reference Number Can't be Blank Or Null."
            End If

            If (IsDBNull(dRow.Cells("PROD_ID").Value) OrElse dRow.Cells("PROD_ID").Value = "") Then
                dRow.Cells("PROD_CODE").Style.BackColor = Color.Wheat
                dRow.DefaultCellStyle.BackColor = Color.LightSkyBlue
                strErrMsg = "Please Check Product Code."
            End If

            If (IsDBNull(dRow.Cells("MSTR_BATCH_ID").Value) OrElse dRow.Cells("MSTR_BATCH_ID").Value = "") Then
                dRow.Cells("BATCH_ID").Style.BackColor = Color.Wheat
                dRow.DefaultCellStyle.BackColor = Color.LightSkyBlue
                strErrMsg = "Please Check Batch No."
            End If

            If (IsDBNull(dRow.Cells("MSTR_LOB_NAME").Value) OrElse dRow.Cells("MSTR_LOB_NAME").Value = "") Then
                dRow.Cells("LOB_NAME").Style.BackColor = Color.Wheat
                dRow.DefaultCellStyle.BackColor = Color.LightSkyBlue
                strErrMsg = "Please Check Division."
            End If


            ' Only zero, blank, DBNull or text that is not numeric fails here, because Val turns
            ' such text into 0.
            If (IsDBNull(dRow.Cells("QTY").Value) OrElse Val(dRow.Cells("QTY").Value) = 0) Then
                dRow.Cells("QTY").Style.BackColor = Color.Wheat
                dRow.DefaultCellStyle.BackColor = Color.LightSkyBlue
                strErrMsg = "Please check Quantity."
            End If

            If (IsDBNull(dRow.Cells("RATE").Value) OrElse Val(dRow.Cells("RATE").Value) = 0) Then
                dRow.Cells("RATE").Style.BackColor = Color.Wheat
                dRow.DefaultCellStyle.BackColor = Color.LightSkyBlue
                strErrMsg = "Please check Rate."
            End If

            If (dRow.Cells("CGST").Value > 0 OrElse dRow.Cells("SGST").Value > 0 OrElse dRow.Cells("IGST").Value > 0) Then
                dblTotDetVal = dtDetails.Compute("Sum(Value)", "[REF_NO]='" & dRow.Cells("REF_NO").Value & "'")
                dblCGST = dtDetails.Compute("Sum(CGST_AMT)", "[REF_NO]='" & dRow.Cells("REF_NO").Value & "'")
                dblSGST = dtDetails.Compute("Sum(SGST_AMT)", "[REF_NO]='" & dRow.Cells("REF_NO").Value & "'")
                dblIGST = dtDetails.Compute("Sum(IGST_AMT)", "[REF_NO]='" & dRow.Cells("REF_NO").Value & "'")

                If (dRow.Cells("CGST").Value > 0 And dRow.Cells("SGST").Value > 0) Then
                    dblTotDetVal = dblTotDetVal + dblCGST + dblSGST
                ElseIf (dRow.Cells("IGST").Value > 0) Then
                    dblTotDetVal = dblTotDetVal + dblIGST
                End If


            End If

            ' CGST and SGST must be positive together or not at all, checked both on the rates and
            ' on the amounts. Example: CGST 9 with SGST 0 fails the next check with "Please Check
            ' SGST Tax". CGST 0 with SGST 9 fails this one. In both cases the CGST cell is the one
            ' flagged.
            If (Val(dRow.Cells("CGST").Value) <= 0 And Val(dRow.Cells("SGST").Value) > 0) OrElse (Val(dRow.Cells("CGST_AMT").Value) <= 0 And Val(dRow.Cells("SGST_AMT").Value) > 0) Then
                dRow.Cells("CGST").Style.BackColor = Color.Wheat
                strErrMsg = "Please Check CGST Tax."
            End If
            If (Val(dRow.Cells("CGST").Value) > 0 And Val(dRow.Cells("SGST").Value) <= 0) OrElse (Val(dRow.Cells("CGST_AMT").Value) > 0 And Val(dRow.Cells("SGST_AMT").Value) <= 0) Then
                dRow.Cells("CGST").Style.BackColor = Color.Wheat
                strErrMsg = "Please Check SGST Tax."
            End If

            ' Rows carrying all three taxes are rejected. IGST may appear only when CGST and SGST
            ' are not both positive.
            If Val(dRow.Cells("CGST").Value) > 0 And Val(dRow.Cells("SGST").Value) > 0 And Val(dRow.Cells("IGST").Value) > 0 Then
                dRow.Cells("IGST").Style.BackColor = Color.Wheat
                strErrMsg = "Please Check IGST Tax."
            End If


            If strErrMsg = "" Then
                ValidateDetailsRow = True
            Else
                ValidateDetailsRow = False
            End If

            If blnDisplayMsg = True And strErrMsg <> "" Then
                lblMsg.Text = "" & strErrMsg & ""
                lblMsg.Visible = True
            Else
                lblMsg.Text = "" & strErrMsg & ""
                lblMsg.Visible = False
            End If

        Catch exp As Exception
            MsgBox("ERROR Occured : " & exp.Message() & ".", MsgBoxStyle.Critical, "Error Message")
        End Try
    End Function
    Private Sub FrmIntransitImport_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Call EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' View and Validate start enabled; Import starts disabled. The rights flags are passed to SetRightsAndlabels1 for this
    ''' menu item, and mblnCanSave later decides whether a successful validation enables Import.
    ''' </summary>
    Private Sub FrmIntransitImport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            cmdView.Enabled = True
            cmdValidate.Enabled = True
            cmdImport.Enabled = False

            Call SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
        Catch exp As Exception
            MsgBox("ERROR Occured : " & exp.Message() & ".", MsgBoxStyle.Critical, "Error Message")
        End Try
    End Sub

    ''' <summary>
    ''' Sends the validated grids, with the current company, location, year, user and login date
    ''' globals, to the import service. It shows whatever message the service returns, then clears
    ''' both grids. A new file must be viewed and validated before the next import.
    ''' </summary>
    Private Sub cmdImport_Click(sender As Object, e As EventArgs) Handles cmdImport.Click
        Try
            Dim objProductGIN As New BusServices.WsIntransitImport.WsIntransitImport
            Dim strMessage As String

            dsIntransitData = CreateDataset()

            strMessage = objProductGIN.CmdImport_Click(dsIntransitData, gStrCompCode, gStrLocCode, gStrLOBYear, "", gstrUserId, gStrLoginDate)

            MsgBox(strMessage, MsgBoxStyle.Information, "Message")

            dsIntransitData = Nothing

            dgrdHeader.DataSource = Nothing
            dgrdDtls.DataSource = Nothing

            cmdImport.Enabled = False
        Catch exp As Exception
            MsgBox("ERROR Occured : " & exp.Message() & ".", MsgBoxStyle.Critical, "Error Message")
        End Try
    End Sub

    ''' <summary>
    ''' Puts copies of the two grid tables into a new DataSet named for the service. Each grid
    ''' source must already be a DataTable, which holds only after validation. The copies are needed
    ''' because those tables still belong to the service's DataSet, and a DataTable can belong to
    ''' only one DataSet at a time.
    ''' </summary>
    Private Function CreateDataset() As DataSet
        Dim myDS As New DataSet
        Dim dtHeader As New DataTable
        Dim dtDetails As New DataTable

        Dim objException As Exception
        Try
            dtHeader = dgrdHeader.DataSource
            dtHeader.TableName = "Header"

            dtDetails = dgrdDtls.DataSource
            dtDetails.TableName = "Details"

            myDS.Tables.Add(dtHeader.Copy())
            myDS.Tables.Add(dtDetails.Copy())

            CreateDataset = myDS
            myDS = Nothing
        Catch ex As Exception
            objException = ex
        End Try
        myDS = Nothing

        If Not objException Is Nothing Then
            Throw New System.ApplicationException(objException.Message & vbNewLine & TypeName(Me) & ":" & objException.TargetSite.Name)
        End If
        objException = Nothing
    End Function

    ''' <summary>
    ''' Row-by-row messages appear only after a failed validation. Moving onto a header row repeats
    ''' its checks with the label shown, so the user can read that row's last error.
    ''' </summary>
    Private Sub dgrdHeader_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgrdHeader.RowEnter
        Try
            If blnRowEnter = True Then
                ValidateRow(dgrdHeader.Rows(e.RowIndex), True)

            End If

        Catch exp As Exception
            MsgBox("ERROR Occured : " & exp.Message() & ".", MsgBoxStyle.Critical, "Error Message")
        End Try
    End Sub

    ''' <summary>
    ''' This does the same for details rows. The row is checked again against the current dtDetails,
    ''' and its message is shown in lblMsg.
    ''' </summary>
    Private Sub dgrdDtls_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgrdDtls.RowEnter
        Try
            If blnRowEnter = True Then
                ValidateDetailsRow(dgrdDtls.Rows(e.RowIndex), True)
            End If

        Catch exp As Exception
            MsgBox("ERROR Occured : " & exp.Message() & ".", MsgBoxStyle.Critical, "Error Message")
        End Try
    End Sub
End Class
