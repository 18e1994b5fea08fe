Imports BusServices
Public Class frmQuickInvoiceCombi

    ''' <summary>
    ''' Set by the caller before View is used: the state ID goes to the web service with each pack
    ''' request.
    ''' </summary>
    Public mstrStateID As String
    ''' <summary>
    ''' Passed through Val and sent in the RATE column of the request, so a non-numeric value is
    ''' sent as 0.
    ''' </summary>
    Public mstrCustTypeID As String
    ''' <summary>
    ''' Stays False while the combo boxes are being bound, so the SelectedIndexChanged handlers
    ''' ignore the events that binding raises.
    ''' </summary>
    Public mblnFormLoaded As Boolean
    ''' <summary>
    ''' Set only by OK, so if it is still False after the dialog closes, the user cancelled or
    ''' closed the form.
    ''' </summary>
    Public mblOkClicked As Boolean
    ''' <summary>
    ''' The caller's lists of billed and free lines; View filters them to reject packs whose
    ''' components are already on the invoice, and fails if they are Nothing.
    ''' </summary>
    Public mdtBilled As DataTable
    Public mdtFree As DataTable

    Private Sub frmQuickInvoiceCombi_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dsTemp As DataSet

        Dim objwsQuickInvoice As New wsQuickInvoice.wsQuickInvoice
        dsTemp = New DataSet
        Try
            ' OK stays disabled until a View pass finds every component in stock with a rate.
            cmdOk.Enabled = False
            mblnFormLoaded = False
            dsTemp = objwsQuickInvoice.GetCombiProduct
            ' Each combo gets its own sorted copy from ToTable, so re-sorting the view for names
            ' does not reorder the code list.
            dsTemp.Tables("CombiProduct").DefaultView.Sort = "PROD_CODE"
            cmbPackCode.DataSource = dsTemp.Tables("CombiProduct").DefaultView.ToTable

            cmbPackCode.DisplayMember = "PROD_CODE"
            cmbPackCode.ValueMember = "PROD_ID"

            dsTemp.Tables("CombiProduct").DefaultView.Sort = "PROD_NAME"
            cmbPackName.DataSource = dsTemp.Tables("CombiProduct").DefaultView.ToTable
            cmbPackName.DisplayMember = "PROD_NAME"
            cmbPackName.ValueMember = "PROD_ID"

            mblnFormLoaded = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        objwsQuickInvoice = Nothing
        dsTemp = Nothing
    End Sub

    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        Dim objwsQuickInvoice As New wsQuickInvoice.wsQuickInvoice
        Dim dsTemp As DataSet
        Dim dsTemp1 As DataSet
        Dim dtTemp As DataTable
        Dim drTemp As DataRow
        Dim strError As String
        Dim strRateError As String
        Dim i As Integer
        dsTemp = New DataSet
        dsTemp1 = New DataSet
        dtTemp = New DataTable
        Try
            txtQty.Text = txtQty.Text.Trim
            ' Only nonzero whole numbers pass: "2.5" gives Val 2.5 but CInt 2, so it is rejected;
            ' "abc" gives 0 and is rejected; "-2" passes.
            If Val(txtQty.Text) = 0.0 Or Not Val(txtQty.Text) = CInt(Val(txtQty.Text)) Then
                MsgBox("Enter valid quantity")
                Exit Sub
            End If
            ' OK stays disabled unless this pass completes with no message.
            cmdOk.Enabled = False
            ' The service takes a one-row table named "prod" inside a DataSet; every column is a
            ' string, so the numbers below are stored as text.
            dtTemp.Columns.Add("LOC_ID", Type.GetType("System.String"))
            dtTemp.Columns.Add("PROD_ID", Type.GetType("System.String"))
            dtTemp.Columns.Add("STATE_ID", Type.GetType("System.String"))
            dtTemp.Columns.Add("QTY", Type.GetType("System.String"))
            dtTemp.Columns.Add("RATE", Type.GetType("System.String"))
            dtTemp.TableName = "prod"
            drTemp = dtTemp.NewRow
            drTemp.Item("LOC_ID") = gStrLocCode
            drTemp.Item("PROD_ID") = cmbPackCode.SelectedValue
            drTemp.Item("STATE_ID") = mstrStateID
            drTemp.Item("QTY") = Val(txtQty.Text)
            drTemp.Item("RATE") = Val(mstrCustTypeID)
            dtTemp.Rows.Add(drTemp)
            dsTemp1.Tables.Add(dtTemp)
            dsTemp = objwsQuickInvoice.GetCombiOrder(dsTemp1)

            ' Headers and widths are set by name, so a missing column in the service result throws
            ' and ends up in the message box below.
            dgrdPack.DataSource = dsTemp.Tables(0).DefaultView
            dgrdPack.Columns("PROD_CODE").HeaderText = "PRODUCT CODE"
            dgrdPack.Columns("PROD_CODE").Width = 100
            dgrdPack.Columns("PROD_NAME").HeaderText = "PRODUCT NAME"
            dgrdPack.Columns("PROD_NAME").Width = 200
            dgrdPack.Columns("BATCH_ID").HeaderText = "BATCH"
            dgrdPack.Columns("BATCH_ID").Width = 50
            dgrdPack.Columns("MFG_DATE").HeaderText = "MFG DATE"
            dgrdPack.Columns("MFG_DATE").Width = 75
            dgrdPack.Columns("EXP_DATE").HeaderText = "EXP DATE"
            dgrdPack.Columns("EXP_DATE").Width = 75
            dgrdPack.Columns("ORD_QTY").HeaderText = "ORD QTY"
            dgrdPack.Columns("ORD_QTY").Width = 75
            dgrdPack.Columns("ORD_FREE_QTY").HeaderText = "ORD F. QTY"
            dgrdPack.Columns("ORD_FREE_QTY").Width = 75
            dgrdPack.Columns("AVL_QTY").HeaderText = "AVL QTY"
            dgrdPack.Columns("AVL_QTY").Width = 75
            dgrdPack.Columns("ALLOC_QTY").HeaderText = "ALLOC QTY"
            dgrdPack.Columns("ALLOC_QTY").Width = 75
            dgrdPack.Columns("FREE_QTY").HeaderText = "ALLOC FREE QTY"
            dgrdPack.Columns("FREE_QTY").Width = 75
            dgrdPack.Columns("MRP").HeaderText = "MRP"
            dgrdPack.Columns("MRP").Width = 75
            dgrdPack.Columns("RATE").HeaderText = "RATE"
            dgrdPack.Columns("RATE").Width = 75

            ' Internal IDs and the extra rate columns are hidden; every shown column except RATE
            ' is read-only.
            For i = 0 To dgrdPack.ColumnCount - 1
                Select Case dgrdPack.Columns(i).Name
                    Case "PROD_ID", "LOB_ID", "LOB_NAME", "ISUCP", "UED", "NRP", "TRF", _
                    "RATE1", "RATE2", "RATE3", "RATE4", "RATE5", "RATE6", "RATE7", "RATE8", "RATE9", _
                    "STATE_ID", "LOC_ID"
                        dgrdPack.Columns(i).Visible = False
                    Case "PROD_CODE", "PROD_NAME", "BATCH_ID", "MFG_DATE", "EXP_DATE", _
                    "ORD_QTY", "ORD_FREE_QTY", "AVL_QTY", "ALLOC_QTY", "FREE_QTY", "MRP"
                        dgrdPack.Columns(i).ReadOnly = True
                End Select
            Next
            For i = 0 To dgrdPack.RowCount - 1
                With dgrdPack.Rows(i)
                    ' A batch with no stock figure, or with less stock than ordered, is listed and
                    ' keeps its allocation; otherwise it gets the full ordered and free
                    ' quantities.
                    If IsDBNull(.Cells("AVL_QTY").Value) Then
                        strError = strError & vbCrLf & " PRODUCT:  " & .Cells("PROD_NAME").Value & "(" & .Cells("BATCH_ID").Value & ")"
                    ElseIf .Cells("AVL_QTY").Value < .Cells("ORD_QTY").Value Then
                        strError = strError & vbCrLf & " PRODUCT:  " & .Cells("PROD_NAME").Value & "(" & .Cells("BATCH_ID").Value & ")"
                    Else
                        .Cells("ALLOC_QTY").Value = .Cells("ORD_QTY").Value
                        .Cells("FREE_QTY").Value = .Cells("ORD_FREE_QTY").Value
                    End If
                    ' Rate problems are collected apart from stock problems so that both can be
                    ' reported in one message.
                    If IsDBNull(.Cells("RATE").Value) Then
                        strRateError = strRateError & vbCrLf & " PRODUCT:  " & .Cells("PROD_NAME").Value & "(" & .Cells("BATCH_ID").Value & ")"
                    End If
                End With
            Next
            If strError <> "" Then
                strError = "INsufficeint stock for " & strError
            End If
            If strRateError <> "" Then
                strError = strError & vbCrLf & vbCrLf & "Rate No Available for " & strRateError
            End If
            ' The first component already billed, or already in the free list as its own free
            ' item, stops View at once with a message.
            For i = 0 To dgrdPack.RowCount - 1
                With dgrdPack.Rows(i)
                    ' These row filters stay on the caller's tables after this method returns.
                    mdtBilled.DefaultView.RowFilter = "PROD_ID= '" & .Cells("PROD_ID").Value & "'"
                    If mdtBilled.DefaultView.Count > 0 Then
                        MsgBox("Cannot add as product " & dgrdPack.Rows(i).Cells("PROD_NAME").Value & " already added in the billed list")
                        Exit Sub
                    End If
                    mdtFree.DefaultView.RowFilter = "MAIN_PROD_ID= '" & .Cells("PROD_ID").Value & "' and FREE_PROD_ID= '" & .Cells("PROD_ID").Value & "'"
                    If mdtFree.DefaultView.Count > 0 Then
                        MsgBox("Cannot add as product " & dgrdPack.Rows(i).Cells("PROD_NAME").Value & " already added in the free list")
                        Exit Sub
                    End If
                End With
            Next
            ' Reached only when no component is already billed or free, and OK is enabled only if
            ' no stock or rate message was built.
            If strError <> "" Then
                MsgBox(strError)
                cmdOk.Enabled = False
            Else
                cmdOk.Enabled = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        objwsQuickInvoice = Nothing
        dsTemp = Nothing
    End Sub

    Private Sub cmbPackCode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPackCode.SelectedIndexChanged
        If mblnFormLoaded = False Then Exit Sub
        ' The grid holds the pack last viewed, so OK waits for View of the pack now chosen.
        cmdOk.Enabled = False
        ' Text typed in the code box that matches no item leaves SelectedValue as Nothing, so the
        ' name box falls back to its first entry.
        If cmbPackCode.SelectedValue Is Nothing Then
            cmbPackName.SelectedIndex = 0
            Exit Sub
        End If
        ' Each DataSource is the DataTable from ToTable, so the selected index is also the row
        ' index; setting the name text selects that item, and its handler then sets this box's
        ' text back to the same code.
        cmbPackName.Text = CType(cmbPackCode.DataSource, DataTable).Rows(cmbPackCode.SelectedIndex).Item("prod_NAME")
    End Sub

    Private Sub cmbPackName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPackName.SelectedIndexChanged
        If mblnFormLoaded = False Then Exit Sub
        cmdOk.Enabled = False
        If cmbPackName.SelectedValue Is Nothing Then
            cmbPackCode.SelectedIndex = 0
            Exit Sub
        End If
        ' Mirrors the code handler: the selected name's row gives the pack code to show.
        cmbPackCode.Text = CType(cmbPackName.DataSource, DataTable).Rows(cmbPackName.SelectedIndex).Item("prod_code")
    End Sub

    Private Sub txtQty_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtQty.TextChanged
        ' The grid holds the quantity last viewed, so OK waits for View of the quantity now entered.
        cmdOk.Enabled = False
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' An empty grid means View has not loaded a pack, so there is nothing to confirm.
        If dgrdPack.RowCount = 0 Then
            MsgBox("Please select proper pack")
            Exit Sub
        End If
        mblOkClicked = True
        Me.Close()
    End Sub

End Class
