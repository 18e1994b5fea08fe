' Lists finished-goods documents for a chosen CNF location and status, lets the user tick rows and
' attach a COA file to pending ones, and sends the ticked rows to the wsFinishedGoodsApproval
' service as approved or rejected. ClearForm resets the filters and grid and reloads the location
' list through FillCombo. View validates the location, rebuilds the grid columns, fetches rows
' using the conditions from BuildFilterString and fills the grid. Approve and Reject read the
' ticked rows twice: once into file bytes held in objScanDoc, and once into a DOC_ID, remarks and
' email table. Both go to the service in a single InsertApprovalDtls call, and then the form is
' cleared.
Imports BusServices

Public Class FrmFinishedGoodsApproval

    ''' <summary>
    ''' Holds one byte array per ticked row. COAUpload fills it in the same row order that
    ''' GridFileName and GridDataToDataset walk the grid, and it is sent alongside the approval
    ''' table; an index whose row had no file stays Nothing.
    ''' </summary>
    Dim objScanDoc() As Object
    ''' <summary>
    ''' Result of the last View fetch; its DocDtls table feeds Fill_Grid.
    ''' </summary>
    Private dsData As DataSet
    Private _StrMode As String
    Private mblnAddFlag As Boolean
    Private mblnEditFlag As Boolean
    ''' <summary>
    ''' These flags are passed to SetRightsAndlabels1 on load and read later: CanFind gates View,
    ''' CanAdd gates Approve and CanDelete gates Reject; the remaining flags are not read in this
    ''' form.
    ''' </summary>
    Private mblnCanAdd As Boolean
    Private mblnCanEdit As Boolean
    Private mblnCanSave As Boolean
    Private mblnCanFind As Boolean
    Private mblnCanDelete As Boolean
    Private mblnCanRefresh As Boolean
    Private mblnCanPrint As Boolean

    Public strParamDoc_No As String
    Public strMnuItem As String

    Private Sub FrmFinishedGoodsApproval_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Call EnableMenus(Me)
    End Sub

    Private Sub FrmFinishedGoodsApproval_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' View follows the find right at once, while Approve and Reject stay off until a View has
        ' filled the grid.
        Call SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
        cmdView.Enabled = mblnCanFind
        cmdApproveOK.Enabled = False
        cmdReject.Enabled = False
        Call ClearForm()

    End Sub

    ''' <summary>
    ''' Builds twelve unbound columns in a fixed order. Fill_Grid adds rows by position, so its
    ''' values must match this order (DOC_ID, tick, DOC_NO, DOC_DATE, REF_NO, REF_DATE, Details
    ''' button, status), and the columns after the status start empty. The dataset parameter is not
    ''' read. Columns must be cleared before each call or the names would repeat.
    ''' </summary>
    Private Function FillGridClmn(ByVal dsData As DataSet)
        Try

            grdDetails.AutoGenerateColumns = False
            grdDetails.AllowUserToAddRows = False
            grdDetails.AllowUserToDeleteRows = False
            grdDetails.AllowUserToResizeColumns = False
            grdDetails.AllowUserToResizeRows = False
            grdDetails.RowHeadersWidth = 50


            Dim chk As New DataGridViewCheckBoxColumn
            Dim txt As New DataGridViewTextBoxColumn
            Dim ButtonColumn As DataGridViewButtonColumn


            ' Hidden key column; the details, upload and approval code all read the document id
            ' from here.
            txt.Name = "DOC_ID"
            txt.HeaderText = "DOC_ID"
            txt.Visible = False
            grdDetails.Columns.Add(txt)


            ' The tick that marks a row for approval or rejection; the CellClick handler makes it
            ' read-only for rows already approved or rejected.
            chk.Name = "Approve"
            chk.HeaderText = "Select"
            chk.Visible = True
            chk.Width = 40
            grdDetails.Columns.Add(chk)


            txt = New DataGridViewTextBoxColumn
            txt.Name = "DOC_NO"
            txt.HeaderText = "Doc No"
            txt.ReadOnly = True
            txt.Width = 50
            grdDetails.Columns.Add(txt)

            txt = New DataGridViewTextBoxColumn
            txt.Name = "DOC_DATE"
            txt.HeaderText = "Doc Date"
            txt.ReadOnly = True
            txt.Width = 70
            grdDetails.Columns.Add(txt)


            txt = New DataGridViewTextBoxColumn
            txt.Name = "REF_NO"
            txt.HeaderText = "Ref No"
            txt.ReadOnly = True
            grdDetails.Columns.Add(txt)

            txt = New DataGridViewTextBoxColumn
            txt.Name = "REF_DATE"
            txt.HeaderText = "Ref Date"
            txt.ReadOnly = True
            txt.Width = 70
            grdDetails.Columns.Add(txt)

            ButtonColumn = New DataGridViewButtonColumn
            ButtonColumn.Name = "DETAILS"
            ButtonColumn.HeaderText = "Details"
            ButtonColumn.Text = "Details"
            ' UseColumnTextForButtonValue shows Details on every row, so the empty string
            ' Fill_Grid places in this cell is never displayed.
            ButtonColumn.UseColumnTextForButtonValue = True
            grdDetails.Columns.Add(ButtonColumn)


            txt = New DataGridViewTextBoxColumn
            txt.Name = "FG_STATUS"
            txt.HeaderText = "Approval"
            txt.ReadOnly = True
            txt.Width = 70
            grdDetails.Columns.Add(txt)


            ' Remarks and Upload Email are left editable; GridDataToDataset copies whatever is
            ' typed here for each ticked row.
            txt = New DataGridViewTextBoxColumn
            txt.Name = "REMARKS"
            txt.HeaderText = "Remarks"
            txt.Width = 200
            grdDetails.Columns.Add(txt)

            txt = New DataGridViewTextBoxColumn
            txt.Name = "UPLOAD_EMAIL"
            txt.HeaderText = "Upload Email"
            txt.Width = 122
            grdDetails.Columns.Add(txt)


            ButtonColumn = New DataGridViewButtonColumn
            ButtonColumn.Name = "UPLOAD_COA"
            ButtonColumn.HeaderText = "COA Upload"
            ButtonColumn.Text = "Upload"
            ButtonColumn.UseColumnTextForButtonValue = True
            grdDetails.Columns.Add(ButtonColumn)



            ' Receives the path chosen through the COA Upload button; approval refuses any ticked
            ' row whose path is still empty.
            txt = New DataGridViewTextBoxColumn
            txt.Name = "COA_PATH"
            txt.HeaderText = "COA_PATH"
            txt.Visible = False
            grdDetails.Columns.Add(txt)


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Walks the DocDtls view sorted by DOC_NO descending and adds one grid row per record. It
    ''' turns the one-letter FG_STATUS into text: A gives Approved, N Pending, D Rejected, and any
    ''' other code an empty cell. For example, a record with FG_STATUS N appears as Pending and can
    ''' still be ticked. The row count comes from Tables(0), so DocDtls is expected to be the first
    ''' table.
    ''' </summary>
    Public Function Fill_Grid(ByVal dsTemp As DataSet)
        Dim strFg As String = ""
        Try
            strFg = ""
            dsTemp.Tables("DocDtls").DefaultView.Sort = " DOC_NO desc"
            For i As Integer = 0 To dsTemp.Tables(0).Rows.Count - 1
                With dsTemp.Tables("DocDtls").DefaultView(i)
                    If (.Item("FG_STATUS").ToString = "A") Then
                        strFg = "Approved"
                    ElseIf (.Item("FG_STATUS").ToString = "N") Then
                        strFg = "Pending"
                    ElseIf (.Item("FG_STATUS").ToString = "D") Then
                        strFg = "Rejected"
                    End If

                    ' The seventh value lands in the Details button cell and the eighth in
                    ' FG_STATUS; Remarks, Upload Email and COA_PATH get no value here.
                    Me.grdDetails.Rows.Add(New String() {.Item("DOC_ID").ToString, False, .Item("DOC_NO").ToString, .Item("DOC_DATE").ToString, .Item("REF_NO").ToString, .Item("REF_DATE").ToString, "", strFg})
                    ' Reset so that a row with an unknown code shows an empty status instead of
                    ' the previous row's text.
                    strFg = ""

                End With
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Function

    ''' <summary>
    ''' Returns the form to its start state. Both dates are set to the login date but unchecked, so
    ''' they add no filter. The grid's columns are removed so the next View can add them again, the
    ''' action buttons are disabled, and the location list is reloaded.
    ''' </summary>
    Private Sub ClearForm()

        cmbCNFName.Text = "" : cmbCNFName.SelectedIndex = -1
        cmbStatus.Text = "" : cmbStatus.SelectedIndex = -1

        dtpFrom.Value = gStrLoginDate : dtpTo.Value = gStrLoginDate

        dtpFrom.Checked = False
        dtpTo.Checked = False
        ' The list is emptied before the four statuses are added back, so repeated resets don't
        ' duplicate them; All stays first because cmbStatus_LostFocus falls back to index 0.
        cmbStatus.Items.Clear()
        cmbStatus.Text = "All"
        cmbStatus.Items.Add("All")
        cmbStatus.Items.Add("Pending")
        cmbStatus.Items.Add("Approved")
        cmbStatus.Items.Add("Rejected")
        cmbCNFName.DataSource = Nothing
        ' Mono's grid fails to clear its columns while a cell is being edited (and the form's reset
        ' stops there): the edit is ended first.
        grdDetails.CurrentCell = Nothing
        grdDetails.Columns.Clear()
        cmdApproveOK.Enabled = False
        cmdReject.Enabled = False

        Call FillCombo()
    End Sub

    ''' <summary>
    ''' Binds the CNF combo to the LocDtls table from getLOCInfo for the current company, showing
    ''' LOC_NAME and holding LOC_ID as the value. When the table has no rows the combo stays
    ''' unbound, leaving getValidation nothing to match, so it returns False.
    ''' </summary>
    Private Sub FillCombo()

        Dim DsLoc As New DataSet
        Dim WsFG As New wsFinishedGoodsApproval.wsFinishedGoodsApproval
        Try
            ' Unbinding first means a failed service call leaves the combo empty rather than
            ' showing the earlier list.
            cmbCNFName.DataSource = Nothing
            DsLoc = WsFG.getLOCInfo(gStrCompCode)

            If DsLoc.Tables("LocDtls").Rows.Count > 0 Then
                cmbCNFName.DataSource = DsLoc.Tables("LocDtls")
                cmbCNFName.ValueMember = "LOC_ID"
                cmbCNFName.DisplayMember = "LOC_NAME"
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when the CNF text is non-blank and equals some LOC_NAME in the bound
    ''' table. Every other path, including a caught exception, leaves the default False. While no
    ''' match is found, dtlRows adds up the loop indexes, and a match resets it to 0. With three
    ''' rows and no match it ends at 0+1+2 = 3, so the name is refused.
    ''' </summary>
    Private Function getValidation() As Boolean
        Try
            Dim Dt As DataTable
            Dim dtlRows As Integer
            Dim strLoc As String
            Dim Cnt As Integer
            If Trim(cmbCNFName.Text) = ("") Then
                MsgBox("Select CNF Name ", MsgBoxStyle.Information, "Message")
                cmbCNFName.Focus()
                Exit Function
            Else
                dtlRows = 0
                ' Assumes the combo is bound to a DataTable; with no binding Dt is Nothing, and
                ' the loop throws into the catch below.
                Dt = cmbCNFName.DataSource
                For Cnt = 0 To Dt.Rows.Count - 1
                    strLoc = Dt.Rows(Cnt).Item(cmbCNFName.DisplayMember).ToString
                    dtlRows = dtlRows + Cnt
                    If (strLoc = cmbCNFName.Text) Then
                        dtlRows = 0
                        Exit For
                    End If
                Next

                If dtlRows > 0 Then
                    MsgBox("Select Proper CNF Name ", MsgBoxStyle.Information, "Message")
                    cmbCNFName.Focus()
                    Exit Function
                End If
            End If
            getValidation = True

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Function

    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click

        ' Columns are dropped before validating, so a refused View leaves an empty grid and
        ' FillGridClmn can add the same names again.
        grdDetails.Columns.Clear()

        Try
            If Not getValidation() Then Exit Sub

            Dim ws As New wsFinishedGoodsApproval.wsFinishedGoodsApproval

            Call FillGridClmn(dsData)

            ' BuildFilterString supplies the location, status and date conditions sent with the
            ' company and location codes; an empty result is passed through unchanged.
            dsData = ws.getDetailsApprovalData(gStrCompCode, gStrLocCode, BuildFilterString)
            Call Fill_Grid(dsData)
            cmdApproveOK.Enabled = mblnCanAdd
            cmdReject.Enabled = mblnCanDelete

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try


    End Sub

    ''' <summary>
    ''' Produces SQL conditions that each begin with AND so they chain: location by LOC_ID, status
    ''' with LIKE, then each date bound only when its picker is ticked. All maps to %, which LIKE
    ''' matches against every status. A status text outside the four choices yields an empty string
    ''' with no conditions at all, and an exception yields Nothing. Example: Pending with no dates
    ''' ticked gives the location condition followed by FG_STATUS like 'N'.
    ''' </summary>
    Private Function BuildFilterString() As String
        Try
            Dim strFilter As String = ""
            Dim strStatus As String = ""

            If (cmbStatus.Text = "All") Then
                strStatus = "%"
            ElseIf (cmbStatus.Text = "Approved") Then
                strStatus = "A"
            ElseIf (cmbStatus.Text = "Pending") Then
                strStatus = "N"
            ElseIf (cmbStatus.Text = "Rejected") Then
                strStatus = "D"
            Else
                strStatus = ""
            End If

            If (strStatus <> "") Then
                If Not (Trim(cmbCNFName.Text) = "") Then
                    ' Single quotes in the selected LOC_ID are doubled so the value cannot end its
                    ' SQL literal early.
                    strFilter = " AND SndDocument.LOC_ID='" & Replace(Trim(cmbCNFName.SelectedValue), "'", "''") & "' "
                End If

                If Not (Trim(cmbStatus.Text) = "") Then
                    strFilter = strFilter & " AND SndFinishedGoods.FG_STATUS like '" & strStatus & "' "
                End If

                If dtpFrom.Checked Then
                    ' Both bounds go out as MM/dd/yyyy text taken from the picker values.
                    strFilter = strFilter & " AND SndDocument.DOC_DATE >= '" & dtpFrom.Value.ToString("MM/dd/yyyy") & "' "
                End If

                If dtpTo.Checked Then
                    strFilter = strFilter & " AND SndDocument.DOC_DATE <= '" & dtpTo.Value.ToString("MM/dd/yyyy") & "' "
                End If
            End If
            Return strFilter
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Function

    ''' <summary>
    ''' Handles three cases. A Details click opens the document read-only in FrmEntryFinishedGoods.
    ''' Every click locks or unlocks the current row's tick by its status. An Upload click on a
    ''' pending row records a chosen file in COA_PATH. The row acted on is CurrentRow, not
    ''' e.RowIndex; with no current row the access throws and the catch shows the message.
    ''' </summary>
    Private Sub grdDetails_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdDetails.CellClick
        Try
            Dim strID As String = ""
            Dim ds As New DataSet
            Dim dsData As New DataSet
            Dim WsFG As New wsFinishedGoodsApproval.wsFinishedGoodsApproval

            ' strID is filled only for a Details click on a data row, so it gates the block below.
            If ((e.ColumnIndex = grdDetails.Columns("DETAILS").Index And e.RowIndex >= 0)) Then

                If Not IsDBNull(grdDetails.CurrentRow.Cells("DOC_ID").Value) Then
                    strID = grdDetails.CurrentRow.Cells("DOC_ID").Value
                Else
                    strID = ""
                End If
            End If

            If Not (strID = "") Then

                If ((e.ColumnIndex = grdDetails.Columns("DETAILS").Index And e.RowIndex >= 0)) Then

                    ds = WsFG.OpenDocEFGoods(gStrCompCode, gStrLocCode)
                    dsData = WsFG.OpenDocDtls(gStrCompCode, gStrLocCode, grdDetails.CurrentRow.Cells("DOC_ID").Value)
                    ' FrmEntryFinishedGoods is used through its default instance and shown only
                    ' when OpenDocEFGoods returns a first table with rows. strParam is set to
                    ' AprvlDtls before filling, and the group boxes and tab control are disabled
                    ' so the document can only be viewed.
                    With FrmEntryFinishedGoods

                        .grdFill_DoubleClick(sender, e)
                        If Not IsNothing(ds) Then
                            If ds.Tables(0).Rows.Count > 0 Then
                                .strParam = "AprvlDtls"
                                .FillGoodsDtls(ds, grdDetails.CurrentRow.Cells("DOC_ID").Value)
                                .FillGDtls(dsData)

                                .GroupBox1.Enabled = False
                                .GroupBox2.Enabled = False
                                .GroupBox3.Enabled = False

                                .sstabMain.Enabled = False
                                .sstabMain.SelectedTab = .tabDtls
                                .ShowDialog(Me)
                            End If
                        End If
                    End With
                End If

            End If

            ' Rows already approved or rejected cannot be ticked again; the lock is applied to a
            ' row when it is clicked.
            If grdDetails.CurrentRow.Cells("FG_STATUS").Value = "Approved" Or grdDetails.CurrentRow.Cells("FG_STATUS").Value = "Rejected" Then
                grdDetails.CurrentRow.Cells("Approve").ReadOnly = True
            Else
                grdDetails.CurrentRow.Cells("Approve").ReadOnly = False
            End If

            ' Only rows whose status is neither Approved nor Rejected accept a COA file.
            If grdDetails.CurrentRow.Cells("DOC_ID").Value <> "" And grdDetails.CurrentRow.Cells("FG_STATUS").Value <> "Approved" And grdDetails.CurrentRow.Cells("FG_STATUS").Value <> "Rejected" Then

                If ((e.ColumnIndex = grdDetails.Columns("UPLOAD_COA").Index And e.RowIndex >= 0)) Then
                    OpenFileDlg.Filter = "PDF Files(*.pdf)|*.pdf|Word Documents (*.doc;*.docx)|*.doc;*.docx|Excel Files(*.xls)|*.xls"
                    OpenFileDlg.FileName = "File1"
                    ' The dialog's return value is not read; the name and existence tests below
                    ' decide whether the choice is kept, and a failed test leaves COA_PATH
                    ' unchanged.
                    OpenFileDlg.ShowDialog()


                    Dim strFName As String
                    strFName = OpenFileDlg.FileName

                    If OpenFileDlg.FileName = "" Then
                        MsgBox("Select File", MsgBoxStyle.Information, "Message")

                        Exit Sub
                    End If
                    If Not System.IO.File.Exists(strFName) Then
                        MsgBox("Select Valid File", MsgBoxStyle.Information, "Message")

                        Exit Sub
                    End If
                    grdDetails.CurrentRow.Cells("COA_PATH").Value = strFName
                End If
            End If


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Copies each ticked row that has a DOC_ID into a one-table set of DOC_ID, REMARKS and
    ''' EMAIL_ID, which is the table InsertApprovalDtls receives. It selects rows exactly as
    ''' GridFileName does, so row n here lines up with objScanDoc(n). Failures are rethrown with the
    ''' form's type name and the failing method's name appended.
    ''' </summary>
    Private Function GridDataToDataset() As DataSet
        Try
            Dim ds As DataSet
            Dim dt As DataTable
            Dim dr As DataRow

            ds = New DataSet
            dt = New DataTable

            dt.Columns.Add("DOC_ID", Type.GetType("System.String"))
            dt.Columns.Add("REMARKS", Type.GetType("System.String"))
            dt.Columns.Add("EMAIL_ID", Type.GetType("System.String"))

            ds.Tables.Add(dt)
            For intCtr As Integer = 0 To grdDetails.Rows.Count - 1
                If grdDetails.Rows(intCtr).Cells("Approve").Value = True Then
                    If Not IsDBNull(grdDetails.Rows(intCtr).Cells("DOC_ID").Value) Then
                        dr = ds.Tables(0).NewRow()
                        dr("DOC_ID") = grdDetails.Rows(intCtr).Cells("DOC_ID").Value
                        dr("REMARKS") = grdDetails.Rows(intCtr).Cells("REMARKS").Value
                        dr("EMAIL_ID") = grdDetails.Rows(intCtr).Cells("UPLOAD_EMAIL").Value
                        ds.Tables(0).Rows.Add(dr)
                    End If

                End If
            Next


            Return ds

        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try

    End Function
    ''' <summary>
    ''' Uses the same row selection as GridDataToDataset but keeps DOC_ID and COA_PATH; COAUpload
    ''' reads the files in this table's row order.
    ''' </summary>
    Public Function GridFileName() As DataSet

        Try
            Dim dr As DataRow
            Dim dt As DataTable
            Dim ds As DataSet

            dt = New DataTable
            ds = New DataSet

            dt.Columns.Add("DOC_ID", Type.GetType("System.String"))
            dt.Columns.Add("COA_PATH", Type.GetType("System.String"))

            ds.Tables.Add(dt)
            For intCtr As Integer = 0 To grdDetails.Rows.Count - 1

                If grdDetails.Rows(intCtr).Cells("Approve").Value = True Then

                    If Not IsDBNull(grdDetails.Rows(intCtr).Cells("DOC_ID").Value) Then

                        dr = ds.Tables(0).NewRow()
                        dr("DOC_ID") = grdDetails.Rows(intCtr).Cells("DOC_ID").Value
                        dr("COA_PATH") = grdDetails.Rows(intCtr).Cells("COA_PATH").Value
                        ds.Tables(0).Rows.Add(dr)
                    End If
                End If
            Next
            Return ds

        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try

    End Function
    ''' <summary>
    ''' Stops at the first ticked row with a blank DOC_ID or no COA file, naming it by 1-based
    ''' position: grid index 2 is reported as RowNo 3, and the current cell moves to its Upload
    ''' button. After confirmation, the files are read before the table is built, and all ticked
    ''' rows go to InsertApprovalDtls with status A in one call. The form is then cleared, so the
    ''' grid must be fetched again.
    ''' </summary>
    Private Sub cmdApproveOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApproveOK.Click
        Try

            If Not getValidation() Then Exit Sub
            Dim strResult As String
            For intCtr As Integer = 0 To grdDetails.Rows.Count - 1

                If grdDetails.Rows(intCtr).Cells("Approve").Value = True Then

                    If grdDetails.Rows(intCtr).Cells("DOC_ID").Value <> "" Then

                        ' A row whose file was never chosen holds no value, which VB's loose
                        ' comparison treats as equal to an empty string, so that row is stopped
                        ' here too.
                        If grdDetails.Rows(intCtr).Cells("COA_PATH").Value = "" Then
                            MsgBox("COA upload should not be balnk - On RowNo " & intCtr + 1 & " ", MsgBoxStyle.Critical, "Message")
                            grdDetails.CurrentCell = grdDetails.Rows(intCtr).Cells("UPLOAD_COA")
                            Exit Sub
                        End If

                    Else
                        MsgBox("Doc Code is blank ", MsgBoxStyle.Critical, "Message")
                        Exit Sub
                    End If
                End If
            Next
            If (MsgBox("Do You Wish To Approve Finished Goods..", MsgBoxStyle.YesNo, "Message") = MsgBoxResult.Yes) Then
                Call COAUpload()
                Dim WsFG As New wsFinishedGoodsApproval.wsFinishedGoodsApproval
                Dim dtsApproveDtls As DataSet
                Dim strStatus As String
                dtsApproveDtls = New DataSet
                ' strStatus only decides whether to go on and is not sent to the service; All just
                ' needs some non-empty code.
                If (cmbStatus.Text = "All") Then
                    strStatus = "Al"
                ElseIf (cmbStatus.Text = "Approved") Then
                    strStatus = "A"
                ElseIf (cmbStatus.Text = "Pending") Then
                    strStatus = "N"
                ElseIf (cmbStatus.Text = "Rejected") Then
                    strStatus = "D"
                Else
                    strStatus = ""
                End If

                If Not (strStatus = "") Then
                    dtsApproveDtls = GridDataToDataset()

                    ' With nothing ticked, the checks above pass and the user is asked to confirm
                    ' before this message appears.
                    If (dtsApproveDtls Is Nothing) Or (dtsApproveDtls.Tables(0).Rows.Count = 0) Then
                        MsgBox("No Data for Approval", MsgBoxStyle.Information, "Message")
                        Exit Sub
                    End If

                    For intCtr As Integer = 0 To grdDetails.Rows.Count - 1
                        If grdDetails.Rows(intCtr).Cells("Approve").Value = True Then
                            strResult = WsFG.InsertApprovalDtls(dtsApproveDtls, "A", gstrUserId, gstrSystemIPAddress, gstrSystemName, "Finished Goods Approved Successfully!!!", objScanDoc)
                            ' The call sends every ticked row at once, so it is made once.
                            Exit For
                        End If
                    Next

                    MsgBox(strResult, MsgBoxStyle.Information, "Message")
                    Call ClearForm()
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub
    ''' <summary>
    ''' Resizes objScanDoc to the number of ticked rows and loads each row's whole file into a byte
    ''' array at the same index, so the bytes line up with the rows GridDataToDataset sends. Rows
    ''' without a path leave a Nothing slot. File errors are not caught here and reach the caller's
    ''' catch; a file longer than Int32.MaxValue bytes makes Convert.ToInt32 throw.
    ''' </summary>
    Private Sub COAUpload()
        Dim dsImport As New DataSet
        dsImport = Me.GridFileName()
        If dsImport Is Nothing Then Exit Sub
        Dim mstream As System.IO.FileStream
        Dim arrImage() As Byte
        Dim intFileSize As Integer
        If dsImport.Tables(0).Rows.Count > 0 Then
            ' ReDim without Preserve drops the bytes held from any earlier run.
            ReDim objScanDoc(dsImport.Tables(0).Rows.Count() - 1)
            For intCnt As Integer = 0 To dsImport.Tables(0).Rows.Count - 1

                If dsImport.Tables(0).Rows(intCnt)("COA_PATH").ToString <> "" Then

                    mstream = New System.IO.FileStream(dsImport.Tables(0).Rows(intCnt)("COA_PATH"), IO.FileMode.Open, IO.FileAccess.Read)

                    intFileSize = Convert.ToInt32(mstream.Length)
                    ReDim arrImage(intFileSize - 1)

                    mstream.Read(arrImage, 0, intFileSize)
                    mstream.Close()

                    objScanDoc.SetValue(arrImage, intCnt)
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Works like approval but sends status D, requires no COA file and skips the status check.
    ''' COAUpload still runs, so files picked for ticked rows go with the rejection, and rows
    ''' without a file send a Nothing slot.
    ''' </summary>
    Private Sub cmdReject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReject.Click
        Try
            If Not getValidation() Then Exit Sub

            If (MsgBox("Do You Wish To Reject Finished Goods..", MsgBoxStyle.YesNo, "Message") = MsgBoxResult.Yes) Then
                Call COAUpload()
                Dim dtsApproveDtls As New DataSet
                Dim WsFG As New wsFinishedGoodsApproval.wsFinishedGoodsApproval
                Dim strResult As String
                dtsApproveDtls = GridDataToDataset()

                If (dtsApproveDtls Is Nothing) Or (dtsApproveDtls.Tables(0).Rows.Count = 0) Then
                    MsgBox("No Data for Rejection", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If

                For intCtr As Integer = 0 To grdDetails.Rows.Count - 1
                    If grdDetails.Rows(intCtr).Cells("Approve").Value = True Then
                        strResult = WsFG.InsertApprovalDtls(dtsApproveDtls, "D", gstrUserId, gstrSystemIPAddress, gstrSystemName, "Finished Goods Rejected Successfully!!!", objScanDoc)
                        ' The call sends every ticked row at once, so it is made once.
                        Exit For
                    End If
                Next

                MsgBox(strResult, MsgBoxStyle.Information, "Message")
                Call ClearForm()
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub cmdApproveCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApproveCancel.Click
        ClearForm()
    End Sub

    ''' <summary>
    ''' Typed text that is not one of the four statuses is replaced by the first item, All, so
    ''' BuildFilterString normally receives a known value.
    ''' </summary>
    Private Sub cmbStatus_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbStatus.LostFocus
        If cmbStatus.Items.Contains(Me.cmbStatus.Text) = False Then
            cmbStatus.SelectedIndex = 0
        End If
    End Sub
End Class
