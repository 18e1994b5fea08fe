Option Strict Off
Option Explicit On

Imports BusServices

Partial Public Class frmBatchMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends one row built from the form's controls to dsfdata.Tables(0), which must already have
    ''' every column named below. A row is added and the set returned only when both product and
    ''' location have a selection; otherwise nothing is added and the function returns Nothing.
    ''' </summary>
    Public Function AddfData(ByVal dsfdata As DataSet) As DataSet
        Try
            If Not IsNothing(icmbprod_name.SelectedItem) And Not IsNothing(IbisLocation.SelectedItem) Then
                Dim uti As Utilities.Utilities = New Utilities.Utilities
                Dim drow As DataRow
                drow = dsfdata.Tables(0).NewRow
                ' IIf evaluates both branches, so SelectedItem is read even when Text is empty;
                ' the Nothing check above is what keeps this from failing.
                drow("PROD_ID") = IIf(icmbprod_name.Text = "", "", icmbprod_name.SelectedItem.col2)
                drow("PROD_NAME") = IIf(icmbprod_name.Text = "", "", icmbprod_name.Text)
                drow("LOC_ID") = IIf(IbisLocation.Text = "", "", IbisLocation.SelectedItem.col2)
                drow("COM_ID") = gStrCompCode
                drow("LOB_ID") = gStrLOBCode
                drow("BATCH_ID") = IIf(txtbatch_id.Text = "", "", txtbatch_id.Text)
                drow("BATCH_HOLD") = "N"
                If chkTaxPaid.Checked = True Then
                    drow("TAX_PAID") = "Y"
                Else
                    drow("TAX_PAID") = "N"
                End If
                ' When col4 is not "Y", MFG_DATE and EXP_DATE are never assigned and keep the new
                ' row's default value.
                If icmbprod_name.SelectedItem.col4 = "Y" Then ' Date details present or not 

                    drow("MFG_DATE") = Format(medmfg_date.Value, "dd/MM/yyyy")
                    Dim dstrExpd As String
                    ' Only the month and year of the expiry picker are used; the day comes from
                    ' MthLDate for that month and year. For example, a picker in month 3 gives a
                    ' string of the form d/3/yyyy, where d is MthLDate's result.
                    dstrExpd = uti.MthLDate(DateAndTime.Month(medexp_date.Value), _
                    DateAndTime.Year(medexp_date.Value)) & "/" & _
                    DateAndTime.Month(medexp_date.Value) & _
                    "/" & DateAndTime.Year(medexp_date.Value)
                    ' CDate parses the day-first string by the current culture, so the day and
                    ' month land correctly only where the culture reads day before month.
                    drow("EXP_DATE") = Format(CDate(dstrExpd), "dd/MM/yyyy")
                End If
                If Not icmbmanuf_name.SelectedItem Is Nothing Then
                    drow("MFG_NAME") = IIf(icmbmanuf_name.Text = "", "", icmbmanuf_name.SelectedItem.col2)
                Else
                    drow("MFG_NAME") = ""
                End If
                If Not icmbmanuf_type.SelectedItem Is Nothing Then
                    drow("MFG_TYPE") = IIf(icmbmanuf_type.Text = "", "", icmbmanuf_type.SelectedItem.col2)
                Else
                    drow("MFG_TYPE") = ""
                End If
                ' Empty price boxes are stored as "0"; any other text is stored as typed, with no
                ' numeric check here.
                drow("MRP") = IIf(txtmrp.Text = "", "0", txtmrp.Text)
                drow("UED") = IIf(txtued.Text = "", "0", txtued.Text)
                drow("NRP") = IIf(txtnrp.Text = "", "0", txtnrp.Text)
                drow("TRF") = IIf(txttrf.Text = "", "0", txttrf.Text)
                drow("RATE1") = IIf(txtrate.Text = "", "0", txtrate.Text)
                drow("RATE2") = IIf(txtrate1.Text = "", "0", txtrate1.Text)
                drow("RATE3") = IIf(txtrate2.Text = "", "0", txtrate2.Text)
                drow("RATE4") = IIf(txtrate3.Text = "", "0", txtrate3.Text)

                ' RATE5 to RATE9 are written only if at least one of the last five rate boxes has
                ' text. When all five are empty those columns stay unassigned instead of being set
                ' to "0" as RATE1 to RATE4 are.
                If txtrate4.Text <> "" Or txtrate5.Text <> "" Or txtrate6.Text <> "" Or txtrate7.Text <> "" Or txtrate8.Text <> "" Then
                    drow("RATE5") = IIf(txtrate4.Text = "", "0", txtrate4.Text)
                    drow("RATE6") = IIf(txtrate5.Text = "", "0", txtrate5.Text)
                    drow("RATE7") = IIf(txtrate6.Text = "", "0", txtrate6.Text)
                    drow("RATE8") = IIf(txtrate7.Text = "", "0", txtrate7.Text)
                    drow("RATE9") = IIf(txtrate8.Text = "", "0", txtrate8.Text)
                End If
                If ChkProdUCP.Checked = True Then
                    drow("ISUCP") = "Y"
                Else
                    drow("ISUCP") = "N"
                End If
                ' An empty reference number is stored as "0", while REF_DATE below is always taken
                ' from the picker.
                drow("REF_NO") = IIf(TxtRefNo.Text = "", "0", TxtRefNo.Text)
                drow("REF_DATE") = Format(DtpRefDate.Value, "dd/MM/yyyy")

                dsfdata.Tables(0).Rows.Add(drow)

                Return dsfdata

            End If


        Catch ex As Exception
            ' Rethrows with the message, the form's type name and the failing method name; the
            ' original exception object is not passed on.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Adds a new "Location" table to DsLoc and copies the checked items of lvwLocation into it.
    ''' Rows go to Tables(0), so DsLoc must be empty on entry for that index to be the new table. A
    ''' second call on the same set fails because the table name is already taken.
    ''' </summary>
    Public Function Addlocation(ByVal DsLoc As DataSet) As DataSet
        Try

            Dim DtLoc As New DataTable
            With DtLoc.Columns
                .Add("LOC_ID", Type.GetType("System.String"))
                .Add("LOC_NAME", Type.GetType("System.String"))
            End With
            DtLoc.TableName = "Location"
            DsLoc.Tables.Add(DtLoc)

            Dim m As Integer = 0
            Dim RowLCount As Integer

            For row As Integer = 0 To lvwLocation.Items.Count - 1
                Dim Rowloc As DataRow
                ' A row is created for every item but added only when the item is checked, so
                ' unchecked locations leave nothing in the table.
                Rowloc = DsLoc.Tables(0).NewRow()
                If lvwLocation.Items(row).Checked = True Then
                    m = m + 1
                    RowLCount = RowLCount + 1
                    ' SubItems(1) is the LOC_ID placed there when the list was filled.
                    Rowloc("LOC_ID") = lvwLocation.Items(row).SubItems(1).Text
                    Rowloc("LOC_NAME") = lvwLocation.Items(row).Text
                    DsLoc.Tables(0).Rows.Add(Rowloc)
                End If
            Next
            Return DsLoc
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Works like Addlocation for the checked states, creating a "STATE" table with STATE_ID and
    ''' STATE_NAME. DsState must be empty so that Tables(0) is the table just added.
    ''' </summary>
    Public Function AddState(ByVal DsState As DataSet) As DataSet
        Dim bsLoc As New BusServices.bsBatchMaster
        Dim DsLoc As New DataSet
        Try
            Dim DtState As New DataTable
            With DtState.Columns
                .Add("STATE_ID", Type.GetType("System.String"))
                .Add("STATE_NAME", Type.GetType("System.String"))
            End With
            DtState.TableName = "STATE"
            DsState.Tables.Add(DtState)

            Dim m As Integer = 0
            Dim RowLCount As Integer

            For row As Integer = 0 To lstState.Items.Count - 1
                Dim Rowloc As DataRow
                Rowloc = DsState.Tables(0).NewRow()
                If lstState.Items(row).Checked = True Then
                    m = m + 1
                    RowLCount = RowLCount + 1
                    ' The id in SubItems(1) is the same value ChkProdUCP_CheckedChanged matches
                    ' against gStrLocState.
                    Rowloc("STATE_ID") = lstState.Items(row).SubItems(1).Text
                    Rowloc("STATE_NAME") = lstState.Items(row).Text
                    DsState.Tables(0).Rows.Add(Rowloc)
                End If
            Next
            Return DsState

        Catch ex As Exception
            bsLoc = Nothing
            DsLoc = Nothing
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)

        Finally

        End Try
    End Function
    ''' <summary>
    ''' Asks the WsBatch service for the selected product's batches and binds the "Batch" table to
    ''' dgvBatch. The columns set up below must all exist in that table. Errors are shown in a
    ''' message box and not rethrown, so the caller goes on either way.
    ''' </summary>
    Private Sub getBatchesfromMFG()
        Try
            Dim objWs As WsBatch.WsBatch = New WsBatch.WsBatch
            Dim DsBatch As New DataSet

            ' The cast to Object makes col2 a late-bound call, which Option Strict Off allows.
            DsBatch = objWs.GetBatchfromMFG(CType(icmbprod_name.SelectedItem, Object).col2)

            ' Tables("Batch") gives Nothing if the service returns no table of that name; the
            ' resulting error ends up in the message box below.
            If DsBatch.Tables("Batch").Rows.Count > 0 Then
                dgvBatch.DataSource = DsBatch.Tables("Batch")
                dgvBatch.Columns("Chk").Width = 70
                dgvBatch.Columns("Chk").HeaderText = "Select Batch"
                dgvBatch.Columns("SND_PROD_ID").Visible = False
                dgvBatch.Columns("BatchNo").Width = 75
                dgvBatch.Columns("BatchNo").ReadOnly = True
                dgvBatch.Columns("MfgDate").Width = 70
                dgvBatch.Columns("MfgDate").ReadOnly = True
                dgvBatch.Columns("ExpiryDate").Width = 70
                dgvBatch.Columns("ExpiryDate").ReadOnly = True
                dgvBatch.Columns("LandedRate").Width = 70
                dgvBatch.Columns("LandedRate").ReadOnly = True
                dgvBatch.Columns("sysdate").Visible = False
            Else
                ' An empty result unbinds the grid so no earlier batches stay visible.
                dgvBatch.DataSource = Nothing
            End If
            ' No blank new row is offered, so the grid shows only the batches the service
            ' returned.
            dgvBatch.AllowUserToAddRows = False
        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Enter loads batches only once a product is chosen. The grid is cleared and grpBatch shown
    ''' before the call, so a failed load leaves an empty grid instead of another product's batches.
    ''' </summary>
    Private Sub txtbatch_id_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtbatch_id.KeyDown
        Try
            If e.KeyValue = Windows.Forms.Keys.Enter Then
                If icmbprod_name.Text <> "" Then
                    dgvBatch.DataSource = Nothing
                    grpBatch.Visible = True
                    Call getBatchesfromMFG()
                Else
                    MsgBox("Select Product Name", MsgBoxStyle.Information, "Message")
                    icmbprod_name.Focus()
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    Private Sub txtbatch_id_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtbatch_id.TextChanged
        TextToUpperCase(txtbatch_id)
    End Sub

    ''' <summary>
    ''' Unchecking ChkProdUCP checks every state and locks the list and the select-all button.
    ''' Checking it clears every state except the one whose id equals the trimmed gStrLocState, then
    ''' unlocks both. For example, if gStrLocState is " S1 ", only the item whose SubItems(1) is
    ''' "S1" stays checked.
    ''' </summary>
    Private Sub ChkProdUCP_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkProdUCP.CheckedChanged
        Dim i As Integer
        Dim savestate As String
        Try
            savestate = gStrLocState
            If ChkProdUCP.Checked = False Then
                For i = 0 To lstState.Items.Count - 1
                    lstState.Items(i).Checked = False
                    ' Each item is set false and then true, so after the loop every state is
                    ' checked.
                    lstState.Items(i).Checked = True
                Next i
            Else
                For i = 0 To lstState.Items.Count - 1
                    lstState.Items(i).Checked = False
                    If Trim(savestate) = lstState.Items(i).SubItems(1).Text Then
                        lstState.Items(i).Checked = True
                    End If
                Next i
            End If

            If ChkProdUCP.Checked = False Then
                lstState.Enabled = False
                cmdSelectAll.Enabled = False
            Else
                lstState.Enabled = True
                cmdSelectAll.Enabled = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' The button's caption holds the toggle state. It must match "Deselect All &amp;States"
    ''' exactly, ampersand included, or every click selects all.
    ''' </summary>
    Private Sub cmdSelectAll_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelectAll.Click
        Dim loc_state As Boolean
        Dim count As Integer
        Dim savestate As String
        savestate = gStrLocState

        Try
            With Me

                If .cmdSelectAll.Text = "Deselect All &States" Then
                    For count = 0 To .lstState.Items.Count - 1
                        .lstState.Items(count).Checked = False
                    Next
                    .cmdSelectAll.Text = "Select All &States"
                Else
                    For count = 0 To .lstState.Items.Count - 1
                        .lstState.Items(count).Checked = True
                    Next
                    .cmdSelectAll.Text = "Deselect All &States"
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' After a product is chosen, loads its locations through ListLocations using the login
    ''' location code and the product id. Tables(1) fills lvwLocation with every location checked,
    ''' and the LocationPrice table fills IbisLocation. A Nothing result shows "Connection Failed."
    ''' and stops. When the product text is empty, nothing is cleared or loaded.
    ''' </summary>
    Private Sub icmbprod_name_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles icmbprod_name.Validated
        Dim dsLoc As New DataSet
        Dim itmX As ListViewItem
        Dim ds As New DataSet
        Dim bsLoc As New bsProductMapping
        Dim bsBatch As New BusServices.bsBatchMaster
        Dim bsProd As New bsBatchMaster
        Dim intLoc As Integer
        Dim objclsBrComb As Utilities.Utilities
        Dim strfiledval() As String
        Dim utfcombo As New Utilities.Utilities
        Try
            With Me
                ' Resets fgrBatch to two rows each time a product is validated.
                .fgrBatch.Rows = 2
                If .icmbprod_name.Text <> "" Then
                    dsLoc = bsBatch.ListLocations(gStrLocCode, CType(icmbprod_name.SelectedItem, Object).col2)
                    lvwLocation.Items.Clear()
                    If IsNothing(dsLoc) Then
                        MsgBox("Connection Failed.", MsgBoxStyle.Critical, "Message")
                        Exit Sub
                    End If
                    ' Tables(1) is read by position while LocationPrice is read by name, so
                    ' ListLocations must return both in that form.
                    If dsLoc.Tables(1).Rows.Count > 0 Then
                        For intLoc = 0 To dsLoc.Tables(1).Rows.Count - 1
                            itmX = New ListViewItem(CType(dsLoc.Tables(1).Rows(intLoc).Item("LOC_NAME"), String))
                            itmX.SubItems.Add(dsLoc.Tables(1).Rows(intLoc).Item("LOC_ID"))
                            lvwLocation.Items.Add(itmX)
                            itmX.Checked = True
                        Next
                        .cmdLocations.Text = "Deselect All &Locations"

                        ' Logins other than "HDOF" get their own location name put in
                        ' IbisLocation.
                        If gStrLocCode <> "HDOF" Then
                            .IbisLocation.Text = gstrLocationName
                        End If

                    End If

                    If dsLoc.Tables("LocationPrice").Rows.Count > 0 Then
                        objclsBrComb = utfcombo
                        ' LOC_NAME is the shown text and LOC_ID fills the next two fields, one of
                        ' which becomes the col2 that AddfData reads.
                        ReDim strfiledval(2)
                        strfiledval(0) = "LOC_NAME"
                        strfiledval(1) = "LOC_ID"
                        strfiledval(2) = "LOC_ID"
                        objclsBrComb.Fill_IBISCombo((.IbisLocation), dsLoc.Tables("LocationPrice"), strfiledval)
                        objclsBrComb = Nothing
                    End If
                    ' Repeated after Fill_IBISCombo, so the location text is set once more after
                    ' the combo has been refilled.
                    If gStrLocCode <> "HDOF" Then
                        .IbisLocation.Text = gstrLocationName
                    End If
                End If
            End With

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

        ' These lines run after an error too, but not after the Exit Sub on a Nothing result,
        ' which leaves the method at once.
        dsLoc = Nothing
        ds = Nothing
        itmX = Nothing
        bsLoc = Nothing
        bsBatch = Nothing
        utfcombo = Nothing
        bsProd = Nothing

    End Sub

    Private Sub txtmrp_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtmrp.TextChanged
    End Sub

    ''' <summary>
    ''' Ctrl+A (code 1) runs Add, Ctrl+S (19) runs Save and Ctrl+R (18) runs Cancel, each only while
    ''' its button is visible. Codes 5, 6 and 4 are caught but do nothing. Keys pressed in child
    ''' controls reach this handler only when the form's KeyPreview is on.
    ''' </summary>
    Private Sub frmBatchMaster_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If Asc(e.KeyChar) = 1 Then
            If CmdAdd.Visible = True Then CmdAdd_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 19 Then
            If CmdSave.Visible = True Then CmdSave_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 5 Then
        ElseIf Asc(e.KeyChar) = 6 Then
        ElseIf Asc(e.KeyChar) = 4 Then
        ElseIf Asc(e.KeyChar) = 18 Then
            If CmdCancel.Visible = True Then CmdCancel_Click(sender, e)
        End If

    End Sub

    Private Sub Label9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblNRP.Click

    End Sub

    Private Sub txtSearchBatch_No_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSearchBatch_No.TextChanged
        TextToUpperCase(txtSearchBatch_No)
    End Sub

    ''' <summary>
    ''' cmbProdCode's DataSource must be a DataView, because SelectedIndex is used as a row position
    ''' in it. The Prod_Name of that row is copied into icmbprod_name's text.
    ''' </summary>
    Private Sub cmbProdCode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbProdCode.SelectedIndexChanged
        If Not cmbProdCode.SelectedItem Is Nothing Then
            Dim DvProdName As DataView = cmbProdCode.DataSource
            icmbprod_name.Text = DvProdName(cmbProdCode.SelectedIndex).Item("Prod_Name")
        End If
    End Sub

End Class
