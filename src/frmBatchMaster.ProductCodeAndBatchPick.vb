Imports System.Data.SqlClient
Imports BusServices
Imports Utilities
Imports System
Imports Microsoft.ReportViewer.WinForms
Partial Public Class frmBatchMaster
    Inherits System.Windows.Forms.Form

#Region "Local Variables"
#End Region

    ''' <summary>
    ''' Runs only when a product name is shown. It asks ListLocations for the current location code
    ''' and the chosen product, then lists every returned location checked in lvwLocation. The
    ''' LocationPrice table fills IbisLocation, and a login other than HDOF sees its own location
    ''' name there.
    ''' </summary>
    Private Sub cmbProdCode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProdCode.Validated
        Dim ds As New DataSet
        Dim dsUom As New DataSet
        Dim IntI As Integer
        Dim lviItem As ListViewItem
        Dim bsLocation As New BusServices.bsProductMapping
        Dim objBatch As New BusServices.bsBatchMaster
        Dim objBizUtil_Mst As New Utilities.Utilities
        Dim bsBatch As New BusServices.bsBatchMaster
        Dim FillRs() As String
        Try
            With Me
                .fgrBatch.Rows = 2

                If .icmbprod_name.Text <> "" Then
                    ' The code expects the returned DataSet to hold at least two tables, and also
                    ' one named "LocationPrice".
                    ds = objBatch.ListLocations(gStrLocCode, CStr(cmbProdCode.SelectedValue))
                    Me.lvwLocation.Items.Clear()
                    ' A Nothing result means the lookup failed, so the routine stops here with the
                    ' location list already emptied and the cleanup at the end skipped.
                    If IsNothing(ds) Then MsgBox("Connection Failed.", MsgBoxStyle.Critical, "Message") : Exit Sub

                    'Adding Items in the ListBox and Setting the Value Member in the Listbox

                    If ds.Tables(1).Rows.Count > 0 Then
                        For IntI = 0 To ds.Tables(1).Rows.Count - 1
                            ' The location name is the visible text and LOC_ID is kept as a
                            ' subitem, so code reading checked items can get the id without a
                            ' second lookup.
                            lviItem = New ListViewItem(CStr(ds.Tables(1).Rows(IntI).Item("LOC_NAME")))
                            lviItem.SubItems.Add(ds.Tables(1).Rows(IntI).Item("LOC_ID"))
                            Me.lvwLocation.Items.Add(lviItem)
                            ' Every location starts checked, so the product is pre-selected for
                            ' all locations that stock it.
                            lviItem.Checked = True
                        Next
                        ' With every item checked, the toggle button now offers the opposite
                        ' action.
                        .cmdLocations.Text = "Deselect All &Locations"

                        ' Only HDOF may pick any location; every other login is pinned to its own
                        ' location name.
                        If gStrLocCode <> "HDOF" Then
                            Me.IbisLocation.Text = gstrLocationName
                        End If
                    End If
                    'End Locations

                    If ds.Tables("LocationPrice").Rows.Count > 0 Then
                        With objBizUtil_Mst
                            FillRs = {"LOC_NAME", "LOC_ID", "LOC_ID"}
                            .Fill_IBISCombo(IbisLocation, ds.Tables("LocationPrice"), FillRs)
                        End With
                    End If
                    ' The name is set again after the combo is refilled, so a fill at 71 cannot
                    ' leave a non-HDOF login showing another location.
                    If gStrLocCode = "HDOF" Then
                    Else
                        Me.IbisLocation.Text = gstrLocationName
                    End If

                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        ' Reached after the Try block whether or not an error was shown.
        ds = Nothing
        dsUom = Nothing
        lviItem = Nothing
        bsLocation = Nothing
        objBatch = Nothing
        objBizUtil_Mst = Nothing
        bsBatch = Nothing
    End Sub

    ''' <summary>
    ''' Loads locations for gStrLocCode with "%" passed as the product code, then binds icmbState to
    ''' table 0 sorted by STATE_NAME, showing STATE_NAME and returning STATE_ID.
    ''' </summary>
    Private Sub FillState()
        Dim dstState As DataSet
        Dim objState As BusServices.bsBatchMaster
        Dim objBizUtils As Utilities.Utilities
        Dim strHide() As String
        Try
            dstState = New DataSet
            objBizUtils = New Utilities.Utilities
            objState = New BusServices.bsBatchMaster

            dstState = objState.ListLocations(gStrLocCode, "%")
            icmbState.Text = ""
            icmbState.Items.Clear()

            'LOCATION FILL
            If dstState.Tables(0).DefaultView.Count > 0 Then
                ' The sort is set before the combo fill so items come in state-name order.
                dstState.Tables(0).DefaultView.Sort = "STATE_NAME"
                With objBizUtils
                    strHide = {"STATE_NAME", "STATE_ID", "", "", ""}
                    .Fill_IBISCombo(Me.icmbState, dstState.Tables(0), strHide)
                End With
            End If
            ' The sort is set again outside the If, so the binding is sorted even when table 0 has
            ' no rows.
            dstState.Tables(0).DefaultView.Sort = "STATE_NAME"
            ' The DataSource is set first and the member names after it, so the combo rebinds to
            ' STATE_NAME and STATE_ID.
            icmbState.DataSource = dstState.Tables(0).DefaultView
            icmbState.ValueMember = "STATE_ID"
            icmbState.DisplayMember = "STATE_NAME"
            objBizUtils = Nothing
            objState = Nothing
        Catch ex As Exception
            ' Adds the form's type name and the failing method to the message and passes it up, so
            ' the caller has to handle it.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Exactly one checked batch row is accepted. Two checked rows give a warning and copy nothing.
    ''' One checked row copies its batch number, dates and landed rate into the form and hides the
    ''' batch panel. No checked row asks for a selection.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Dim BCheck As Boolean
        Dim Count As Integer
        Dim dgvRow As DataGridViewRow
        Dim IntI As Integer
        Try
            If dgvBatch.RowCount > 0 Then
                For Each dgvRow In dgvBatch.Rows
                    If dgvRow.Cells("chk").Value = "True" Then
                        Count = Count + 1
                    End If
                Next
                ' The count is checked before anything is copied, so a rejected selection leaves
                ' the form's fields unchanged.
                If Count > 1 Then
                    MsgBox("Please select only One batch.", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If

                For IntI = 0 To dgvBatch.RowCount - 1
                    If dgvBatch.Rows(IntI).Cells("Chk").Value = True Then

                        Me.txtbatch_id.Text = dgvBatch.Rows(IntI).Cells("BatchNo").Value
                        Me.medmfg_date.Value = dgvBatch.Rows(IntI).Cells("MfgDate").Value
                        Me.medexp_date.Value = dgvBatch.Rows(IntI).Cells("ExpiryDate").Value
                        Me.txttrf.Text = dgvBatch.Rows(IntI).Cells("LandedRate").Value
                        grpBatch.Visible = False
                        BCheck = True
                        ' Returns at the first checked row, so the message below only shows when
                        ' no row was checked.
                        Exit Sub
                    End If
                Next
                If BCheck = False Then Call MsgBox("Please select atleast one Batch")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Drops the grid's binding and hides the panel; batch fields already copied into the form stay
    ''' as they are.
    ''' </summary>
    Private Sub CmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClear.Click
        Try
            dgvBatch.DataSource = Nothing
            grpBatch.Visible = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    Private Sub dgvBatch_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvBatch.CellClick
        Try
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub
End Class

#Region " FlexGrid Constants"

Partial Public Class frmBatchMaster
    ''' <summary>
    ''' Column positions in fgrBatch, numbered from 1; column 0 has no name here.
    ''' </summary>
    Private Enum fgrBatchConst As Integer
        Location = 1
        state_id = 2
        batch_id = 3
        Ref_NO = 4
        Ref_Date = 5
        mfg_date = 6
        exp_date = 7
        MRP = 8
        UED = 9
        nrp = 10
        trf = 11
        MFG_NAME = 12
        rate1 = 13
        rate2 = 14
        rate3 = 15
        rate4 = 16
        RATE5 = 17
        rate6 = 18
        rate7 = 19
        rate8 = 20
        rate9 = 21
        MFG_TYPE = 22
        key_column = 23
    End Enum
End Class
#End Region
