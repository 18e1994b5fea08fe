''' <summary>
''' Maintains per-product octroi settings for one location and customer, shown in an MSFlexGrid
''' where each editable value sits next to a hidden copy of the value as loaded. FillCombo fills the
''' location and product lists, cmdGetCustomers loads customers for the chosen location, and CmdView
''' fills the grid through fillFlx. Edits reach the grid through a floating text box placed over the
''' octroi cell, through double-clicks that flip Y/N flags, or through a bulk percentage applied to
''' every row. cmdApply uses GetData to keep only rows whose current values differ from the hidden
''' copies, sends them to UpdateData, and then copies the current values into the hidden copies. Any
''' change of location, customer or product empties the grid, so the grid always matches the current
''' filters.
''' </summary>
Public Class frmProductOctroi
    ''' <summary>
    ''' Rights flags filled by SetRightsAndlabels1 during Load; mblnCanAdd decides whether Apply and
    ''' Edit can be enabled, and mblnCanEdit decides whether entering or scrolling the octroi column
    ''' shows the editor.
    ''' </summary>
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean
    ''' <summary>
    ''' Menu key passed to SetRightsAndlabels1 during Load, so it must be set before the form is
    ''' shown.
    ''' </summary>
    Public strMnuItem As String
    ''' <summary>
    ''' Compared with mstrNewOctroiOnMRP in cmdApply to tell whether the On MRP checkbox counts as a
    ''' change when no grid rows changed.
    ''' </summary>
    Dim mstrOctroiOnMRP As String
    ''' <summary>
    ''' Mirrors chkOctroiOnMRP as "Y" or "N" through its CheckedChanged handler.
    ''' </summary>
    Dim mstrNewOctroiOnMRP As String
    ''' <summary>
    ''' Grid column indices. Column 0 is the narrow row-header column, and every editable column has
    ''' a hidden OLD_ partner holding the value as loaded, which GetData compares against.
    ''' LastColumn is the column count, so 12 gives columns 0 to 11.
    ''' </summary>
    Private Enum enflx
        PROD_CODE = 1
        PROD_ID = 2
        PROD_NAME = 3
        OCTROI = 4
        OLD_OCTROI = 5
        OCTROI_ONMRP = 6
        OLDOCTROI_ONMRP = 7
        INCLUDE_FREE = 8
        OLDINCLUDE_FREE = 9
        INCLUDE_TAX = 10
        OLD_INCLUDETAX = 11
        LastColumn = 12
    End Enum

    Private Sub frmProductOctroi_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Turns menus back on when the form closes.
        EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' Keyboard shortcuts by character code: 19 runs Save and 5 runs Edit, each only when that
    ''' button is both enabled and visible. 18 runs Cancel unconditionally, and codes 1, 6 and 4 are
    ''' swallowed with no action.
    ''' </summary>
    Private Sub frmProductOctroi_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        If Asc(e.KeyChar) = 1 Then
            Exit Sub
        End If
        If Asc(e.KeyChar) = 19 Then
            If Me.CmdSave.Enabled And Me.CmdSave.Visible = True Then
                Call CmdSave_Click(sender, e)
            End If
        ElseIf Asc(e.KeyChar) = 5 Then
            If Me.CmdEdit.Enabled And Me.CmdEdit.Visible = True Then
                Call CmdEdit_Click(sender, e)
            End If
        ElseIf Asc(e.KeyChar) = 6 Then
            Exit Sub
        ElseIf Asc(e.KeyChar) = 4 Then
            Exit Sub
        ElseIf Asc(e.KeyChar) = 18 Then
            Call CmdCancel_Click(sender, e)
        End If

    End Sub
    Private Sub frmProductOctroi_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objProductOctroi As New BusServices.bsProductOctroi
        Try
            ' Rights must be loaded first, because cmdApply.Enabled below reads mblnCanAdd.
            SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            Call SetGridTitle()
            ' One row leaves only the header row; every later load appends rows below it.
            Flx.Rows = 1
            Flx.RowHeightMin = 365
            Call FillCombo()
            Me.CmbLocation.Focus()
            ' txtOctroi is the floating cell editor and stays hidden until EnableDisableCOntrol
            ' places it over a cell.
            txtOctroi.Visible = False
            txtOctroi.TextAlign = HorizontalAlignment.Right
            cmdApply.Enabled = mblnCanAdd
            ' Edit and Save stay disabled until View has loaded rows and Edit has been pressed.
            CmdEdit.Enabled = False
            CmdSave.Enabled = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
        End Try
        objProductOctroi = Nothing
    End Sub
    ''' <summary>
    ''' Lays out the grid. Zero widths hide the product id and all OLD_ columns, which must stay in
    ''' the grid because GetData and cmdApply read them. Any error is rethrown with the form and
    ''' method name added.
    ''' </summary>
    Private Sub SetGridTitle()
        Try
            With Me.Flx
                ' Setting Cols to LastColumn makes LastColumn itself one past the last usable
                ' index.
                .Cols = enflx.LastColumn
                .ColAlignment(enflx.OCTROI) = 7
                .ColAlignment(enflx.OLD_OCTROI) = 7
                .ColAlignment(enflx.PROD_ID) = 1
                .ColAlignment(enflx.PROD_NAME) = 1
                .ColAlignment(enflx.PROD_CODE) = 1
                .ColAlignment(enflx.OCTROI_ONMRP) = 3
                .ColAlignment(enflx.INCLUDE_FREE) = 3
                .ColAlignment(enflx.INCLUDE_TAX) = 3
                .ColWidth(0) = 250
                .ColWidth(enflx.OCTROI) = 700
                .ColWidth(enflx.OLD_OCTROI) = 0
                .ColWidth(enflx.PROD_ID) = 0
                .ColWidth(enflx.PROD_NAME) = 3000
                .ColWidth(enflx.PROD_CODE) = 1000
                .ColWidth(enflx.OCTROI_ONMRP) = 900
                .ColWidth(enflx.INCLUDE_FREE) = 900
                .ColWidth(enflx.INCLUDE_TAX) = 900
                .ColWidth(enflx.OLDOCTROI_ONMRP) = 0
                .ColWidth(enflx.OLDINCLUDE_FREE) = 0
                .ColWidth(enflx.OLD_INCLUDETAX) = 0
                .TextMatrix(0, enflx.OLD_OCTROI) = "OLD OCTROI"
                .TextMatrix(0, enflx.OCTROI) = "Octroi"
                .TextMatrix(0, enflx.PROD_ID) = "PRODUCT ID"
                .TextMatrix(0, enflx.PROD_NAME) = "PRODUCT NAME"
                .TextMatrix(0, enflx.PROD_CODE) = "PRODUCT CODE"
                .TextMatrix(0, enflx.OCTROI_ONMRP) = "On MRP"
                .TextMatrix(0, enflx.INCLUDE_FREE) = "Inc.Free"
                .TextMatrix(0, enflx.INCLUDE_TAX) = "Inc.Tax"
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the location and product lists. The head-office location code "HDOF" asks for every
    ''' location through the "%" wildcard, and any other location asks only for itself. A non-empty
    ''' strErr shows the message and jumps to cleanup. The header order fixes the later item fields:
    ''' LOC_ID becomes col2 of a location item and PROD_ID becomes col3 of a product item.
    ''' </summary>
    Private Sub FillCombo()
        Dim dstProductOutstanding As New DataSet
        Dim objProductOutstanding As New BusServices.bsProductOctroi
        Dim objUtilities As New Utilities.Utilities
        Dim strErr As String = ""
        Dim strheaders() As String
        Dim strTotHeaders() As String
        Try
            If gStrLocCode = "HDOF" Then
                dstProductOutstanding = objProductOutstanding.GetLocationsAndProducts(gStrCompCode, "%", strErr)
            Else
                dstProductOutstanding = objProductOutstanding.GetLocationsAndProducts(gStrCompCode, gStrLocCode, strErr)
            End If
            If strErr <> "" Then
                MsgBox(strErr)
                GoTo [Mybase]
            End If
            If Not IsNothing(dstProductOutstanding) Then
                ' The result must contain tables named sndHoLocation and sndHoProduct; an empty
                ' table leaves its combo unfilled.
                If dstProductOutstanding.Tables("sndHoLocation").Rows.Count > 0 Then
                    With objUtilities
                        strheaders = New String() {"LOC_NAME", "LOC_ID"}
                        .Fill_IBISCombo(Me.CmbLocation, dstProductOutstanding.Tables("sndHoLocation"), strheaders)
                    End With
                End If
                If dstProductOutstanding.Tables("sndHoProduct").Rows.Count > 0 Then
                    With objUtilities
                        strTotHeaders = New String() {"PROD_NAME", "PROD_CODE", "PROD_ID"}
                        .Fill_IBISCombo(Me.CmbProduct, dstProductOutstanding.Tables("sndHoProduct"), strTotHeaders)
                    End With
                End If
            End If
            ' Outside head office the only location is preselected. This raises
            ' CmbLocation_SelectedIndexChanged, which clears the customer list and the grid.
            If gStrLocCode <> "HDOF" Then
                Me.CmbLocation.SelectedIndex = 0
            End If

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
[Mybase]:
        dstProductOutstanding = Nothing
        objProductOutstanding = Nothing
        objUtilities = Nothing
    End Sub

    ''' <summary>
    ''' One button with two roles chosen by its caption. "&amp;View" loads the grid, and after
    ''' CmdEdit the caption is "&amp;Apply", which writes the bulk percentage into every row.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Try
            If Me.CmdView.Text = "&View" Then
                Me.Flx.Rows = 1
                ' A customer is required, and customers exist only after a location was chosen and
                ' cmdGetCustomers was run.
                If Me.CmbCustomer.SelectedIndex = -1 Then
                    MsgBox("Please select a location and customer")
                    Exit Sub
                End If
                Me.txtOctroi.Visible = False
                Dim dstProductOctroi As New DataSet
                Dim objProductOctroi As New BusServices.bsProductOctroi
                Dim strErr As String = ""

                ' With no product selected, "%" loads all products for the location and customer;
                ' otherwise col3 of the product item, which is PROD_ID, narrows the load to one
                ' product.
                If Me.CmbProduct.SelectedIndex = -1 Then
                    dstProductOctroi = objProductOctroi.GetProductOctroi("%", CmbLocation.SelectedItem.col2, CmbCustomer.SelectedItem.col3, strErr)

                Else
                    dstProductOctroi = objProductOctroi.GetProductOctroi(CmbProduct.SelectedItem.col3, CmbLocation.SelectedItem.col2, CmbCustomer.SelectedItem.col3, strErr)
                End If
                If strErr <> "" Then
                    MsgBox(strErr)
                    GoTo [Mybase]
                End If
                ' Sorting the default view and then calling ToTable hands fillFlx the rows already
                ' in product-name order.
                dstProductOctroi.Tables(0).DefaultView.Sort = "PROD_NAME"
                Call fillFlx(dstProductOctroi.Tables(0).DefaultView.ToTable())
                dstProductOctroi = Nothing
                objProductOctroi = Nothing
                ' After a load, Edit is offered only to users with add rights.
                CmdEdit.Enabled = mblnCanAdd
            Else
                If MsgBox("Do you want to apply Octroi for All Products", MsgBoxStyle.YesNo, "Message") = MsgBoxResult.Yes Then
                    Dim i As Integer
                    ' Starts at 1 to skip the header. Only the OCTROI column changes and the OLD_
                    ' columns are left alone, so GetData later reports every row whose value
                    ' moved. Val turns "12.5" into 12.5 and an empty box into 0.
                    For i = 1 To Flx.Rows - 1
                        With Flx
                            .TextMatrix(i, enflx.OCTROI) = Val(txtOctroiPer.Text)
                        End With
                    Next i
                Else
                End If

            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
        End Try
[Mybase]:
    End Sub
    ''' <summary>
    ''' Appends one grid row per table row at index i + 1, so callers must first reset the grid to
    ''' its header row, as CmdView does. Each value is written both to its visible column and to its
    ''' hidden OLD_ partner, so a freshly loaded row never counts as changed. For example, OCTROI
    ''' "4.5" puts 4.5 in both OCTROI and OLD_OCTROI.
    ''' </summary>
    Private Sub fillFlx(ByVal dtProductOctroi As DataTable)
        Try
            Dim dr As DataRow
            Dim i As Integer
            For i = 0 To dtProductOctroi.Rows.Count - 1
                dr = dtProductOctroi.Rows(i)
                Flx.Rows = Flx.Rows + 1
                Flx.TextMatrix(i + 1, enflx.OCTROI) = Val(dr("OCTROI"))
                Flx.TextMatrix(i + 1, enflx.OLD_OCTROI) = Val(dr("OCTROI"))
                Flx.TextMatrix(i + 1, enflx.PROD_CODE) = dr("PROD_CODE")
                Flx.TextMatrix(i + 1, enflx.PROD_ID) = dr("PROD_ID")
                Flx.TextMatrix(i + 1, enflx.PROD_NAME) = dr("PROD_NAME")
                Flx.TextMatrix(i + 1, enflx.OCTROI_ONMRP) = dr("OctroiOnMRP")
                Flx.TextMatrix(i + 1, enflx.INCLUDE_FREE) = dr("IncludeFree")
                Flx.TextMatrix(i + 1, enflx.INCLUDE_TAX) = dr("IncludeTax")
                Flx.TextMatrix(i + 1, enflx.OLDOCTROI_ONMRP) = dr("OctroiOnMRP")
                Flx.TextMatrix(i + 1, enflx.OLDINCLUDE_FREE) = dr("IncludeFree")
                Flx.TextMatrix(i + 1, enflx.OLD_INCLUDETAX) = dr("IncludeTax")
                dr = Nothing
            Next i
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the customer list for the selected location and the global line-of-business code,
    ''' after clearing the grid, the list and the On MRP checkbox. It does nothing until a location
    ''' is chosen.
    ''' </summary>
    Private Sub cmdGetCustomers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGetCustomers.Click
        If Me.CmbLocation.SelectedIndex = -1 Then Exit Sub
        Me.txtOctroi.Visible = False
        Me.Flx.Rows = 1
        Dim dstCustomers As New DataSet
        Dim strheaders() As String
        Dim objCustomer As New BusServices.bsProductOctroi
        Dim objUtilities As New Utilities.Utilities
        Dim strErr As String = ""
        Try
            Me.Cursor = Cursors.AppStarting
            Me.CmbCustomer.Items.Clear()
            chkOctroiOnMRP.Checked = False
            dstCustomers = objCustomer.GetCustomers(gStrCompCode, CmbLocation.SelectedItem.col2, gStrLOBCode, strErr)
            If strErr <> "" Then
                MsgBox(strErr)
                GoTo [Mybase]
            End If
            If Not IsNothing(dstCustomers) Then
                If dstCustomers.Tables("sndaccounts").Rows.Count > 0 Then
                    ' Table lookup by name in a DataSet ignores case when only one table matches,
                    ' so "SndAccounts" and "sndaccounts" reach the same table.
                    dstCustomers.Tables("SndAccounts").DefaultView.Sort = "ACC_NAME"

                    ' This order makes ACC_ID col3 of a customer item, which CmdView and cmdApply
                    ' send as the customer key.
                    strheaders = New String() {"ACC_NAME", "ACC_CODE", "ACC_ID"}
                    With objUtilities
                        .Fill_IBISCombo(Me.CmbCustomer, dstCustomers.Tables("sndaccounts"), strheaders)
                    End With
                End If
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
        End Try
' Reached by the normal path, the strErr jump and the catch, so the cursor is always restored
' here.
[Mybase]:
        Me.Cursor = Cursors.Default
        dstCustomers = Nothing
        objCustomer = Nothing
        objUtilities = Nothing
    End Sub

    ''' <summary>
    ''' Clicking a loaded grid shows the editor only while Edit is disabled. Right after View this
    ''' holds only for users without add rights; otherwise it holds once Edit has been pressed.
    ''' </summary>
    Private Sub Flx_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles Flx.ClickEvent
        Try
            If Flx.Rows > 1 Then
                If Not CmdEdit.Enabled Then
                    EnableDisableCOntrol()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Places txtOctroi over the OCTROI cell of the current row. It returns early, leaving the box
    ''' hidden, when Apply is disabled. The box is shown only if it falls fully inside the grid's
    ''' visible area, so cells scrolled out of view or lying under the header get no editor.
    ''' </summary>
    Private Sub EnableDisableCOntrol()
        Me.txtOctroi.Visible = False
        If cmdApply.Enabled = False Then
            Exit Sub
        End If
        Dim Blnvisible As Boolean
        Blnvisible = False

        Try
            With Me.Flx
                If .Row > 0 Then
                    ' Each assignment to txtOctroi.Text raises txtOctroi_TextChanged, which writes
                    ' Val of the text back into the current row's OCTROI cell; this first
                    ' assignment and the one below both go through that path.
                    Me.txtOctroi.Text = Val(.TextMatrix(.Row, enflx.OCTROI))
                    ' Moving the current column to OCTROI makes ColPos below measure the octroi
                    ' cell wherever the user clicked.
                    If .Col <> enflx.OCTROI Then
                        .Col = enflx.OCTROI
                    End If

                    ' Grid sizes and positions are divided by 15 to turn them into form
                    ' coordinates; the +1 and +2 offsets nudge the box inside the cell border.
                    Me.txtOctroi.Width = .ColWidth(enflx.OCTROI) / 15
                    Me.txtOctroi.Top = Me.Flx.Top + .RowPos(.Row) / 15 + 1
                    Me.txtOctroi.Left = Me.Flx.Left + .ColPos(.Col) / 15 + 2
                    Me.txtOctroi.Text = .TextMatrix(.Row, enflx.OCTROI)
                    Blnvisible = True
                    If Me.txtOctroi.Left < Me.Flx.Left Or Me.txtOctroi.Left + Me.txtOctroi.Width > Me.Flx.Left + Me.Flx.Width Then
                        Blnvisible = False
                    End If
                    ' The top edge must lie below the header row (row 0 height) and leave room for
                    ' the whole box above the grid's bottom edge.
                    If Me.txtOctroi.Top < Me.Flx.Top + .RowHeight(0) / 15 Or Me.txtOctroi.Top > Me.Flx.Top + Me.Flx.Height - Me.txtOctroi.Height Then
                        Blnvisible = False
                    End If
                End If
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
        Me.txtOctroi.Visible = Blnvisible
    End Sub
    ''' <summary>
    ''' Writes through on every keystroke, so the cell always holds Val of the box: "7.5%" stores
    ''' 7.5 and "abc" stores 0.
    ''' </summary>
    Private Sub txtOctroi_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOctroi.TextChanged
        Try
            With Flx
                .TextMatrix(.Row, enflx.OCTROI) = Val(txtOctroi.Text)
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Sends changed rows to the server after a Yes answer. GetData collects rows that differ from
    ''' their OLD_ copies. If none differ and the On MRP flag matches mstrOctroiOnMRP, nothing is
    ''' sent. On success SetOldOctroiToGrid makes the current values the new baseline, so a second
    ''' Apply without edits finds no changes.
    ''' </summary>
    Private Sub cmdApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApply.Click
        Dim _dstProductOctroi As DataSet
        If Flx.Rows = 1 Then Exit Sub
        _dstProductOctroi = New DataSet
        Dim _BsProductOctroi As New BusServices.bsProductOctroi

        Try
            Select Case MsgBox("Do You Want To Apply Changes?", MsgBoxStyle.YesNo, "Message")
                Case MsgBoxResult.No
                    Exit Sub
                Case MsgBoxResult.Yes
                    ' GetData returns error text, and anything non-empty stops the update.
                    If GetData(_dstProductOctroi) <> "" Then Exit Sub
                    If _dstProductOctroi.Tables("ProductOctroi").Rows.Count = 0 And mstrNewOctroiOnMRP = mstrOctroiOnMRP Then
                        MsgBox("No Changes were detected")
                        GoTo [Mybase]
                    End If
                    ' Location id, customer id and the checkbox as "Y"/"N" go with the changed
                    ' rows; an empty return string means success.
                    Dim strerr As String = _BsProductOctroi.UpdateData(_dstProductOctroi, Me.CmbLocation.SelectedItem.col2, Me.CmbCustomer.SelectedItem.col3, IIf(chkOctroiOnMRP.Checked = True, "Y", "N"), gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, gStrLoginDate, gstrSystemIPAddress)
                    If strerr = "" Then
                        MsgBox("Octroi Updates Sucessfully", MsgBoxStyle.Information, "cmdApply_Click")
                        SetOldOctroiToGrid()
                        txtOctroi.Visible = False
                    Else
                        MsgBox(strerr, MsgBoxStyle.Information, "cmdApply_Click")
                    End If
            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
        End Try
[Mybase]:
        _BsProductOctroi = Nothing
        _dstProductOctroi = Nothing
    End Sub
    ''' <summary>
    ''' Copies every visible value into its hidden OLD_ partner, so GetData treats the grid as
    ''' unchanged from here on.
    ''' </summary>
    Private Sub SetOldOctroiToGrid()
        Dim i As Integer
        For i = 1 To Flx.Rows - 1
            Flx.TextMatrix(i, enflx.OLD_OCTROI) = Flx.TextMatrix(i, enflx.OCTROI)
            Flx.TextMatrix(i, enflx.OLDOCTROI_ONMRP) = Flx.TextMatrix(i, enflx.OCTROI_ONMRP)
            Flx.TextMatrix(i, enflx.OLDINCLUDE_FREE) = Flx.TextMatrix(i, enflx.INCLUDE_FREE)
            Flx.TextMatrix(i, enflx.OLD_INCLUDETAX) = Flx.TextMatrix(i, enflx.INCLUDE_TAX)
        Next i
    End Sub
    ''' <summary>
    ''' Builds a table named "ProductOctroi", the name cmdApply looks it up by, holding only changed
    ''' rows, and adds it to the caller's DataSet. Octroi is compared numerically while the Y/N
    ''' flags are compared as text. On an exception it shows the message, returns its text and still
    ''' adds the partly filled table.
    ''' </summary>
    Private Function GetData(ByVal dstProductOctroi As DataSet) As String
        Dim i As Integer
        Dim strErr As String = ""
        Dim dtProductOctroi As New DataTable
        dtProductOctroi.TableName = "ProductOctroi"
        Try
            With dtProductOctroi
                .Columns.Add("PROD_ID", System.Type.GetType("System.String"))
                .Columns.Add("OCTROI", System.Type.GetType("System.String"))
                .Columns.Add("OCTROIONMRP", System.Type.GetType("System.String"))
                .Columns.Add("INCLUDEFREE", System.Type.GetType("System.String"))
                .Columns.Add("INCLUDETAX", System.Type.GetType("System.String"))
            End With
            Dim dr As DataRow
            For i = 1 To Flx.Rows - 1
                ' For example, OLD_OCTROI "5" against OCTROI "5.0" counts as equal through Val,
                ' but OCTROI_ONMRP "Y" against OLDOCTROI_ONMRP "N" adds the row.
                If Val(Flx.TextMatrix(i, enflx.OLD_OCTROI)) <> Val(Flx.TextMatrix(i, enflx.OCTROI)) Or Flx.TextMatrix(i, enflx.OLDOCTROI_ONMRP) <> Flx.TextMatrix(i, enflx.OCTROI_ONMRP) Or Flx.TextMatrix(i, enflx.OLDINCLUDE_FREE) <> Flx.TextMatrix(i, enflx.INCLUDE_FREE) Or Flx.TextMatrix(i, enflx.OLD_INCLUDETAX) <> Flx.TextMatrix(i, enflx.INCLUDE_TAX) Then
                    dr = dtProductOctroi.NewRow
                    dr("PROD_ID") = Flx.TextMatrix(i, enflx.PROD_ID)
                    ' Octroi goes out as Val of the cell text, so a value like "12.50" is stored
                    ' as 12.5.
                    dr("OCTROI") = Val(Flx.TextMatrix(i, enflx.OCTROI))
                    dr("OCTROIONMRP") = Flx.TextMatrix(i, enflx.OCTROI_ONMRP)
                    dr("INCLUDEFREE") = Flx.TextMatrix(i, enflx.INCLUDE_FREE)
                    dr("INCLUDETAX") = Flx.TextMatrix(i, enflx.INCLUDE_TAX)
                    dtProductOctroi.Rows.Add(dr)
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
            strErr = ex.Message
        End Try
        dstProductOctroi.Tables.Add(dtProductOctroi)
        Return strErr
    End Function

    Private Sub CmbLocation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbLocation.Click

    End Sub

    ''' <summary>
    ''' A new location makes the customer list and grid stale, and customers come back only through
    ''' cmdGetCustomers.
    ''' </summary>
    Private Sub CmbLocation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbLocation.SelectedIndexChanged
        Try

            Me.CmbCustomer.SelectedIndex = -1
            Me.CmbCustomer.Items.Clear()
            Me.txtOctroi.Visible = False
            Me.Flx.Rows = 1
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Unticking the checkbox also sets mstrNewOctroiOnMRP to "N" through its CheckedChanged
    ''' handler when it was ticked.
    ''' </summary>
    Private Sub CmbCustomer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCustomer.SelectedIndexChanged
        Me.txtOctroi.Visible = False
        Me.Flx.Rows = 1
        chkOctroiOnMRP.Checked = False
    End Sub

    ''' <summary>
    ''' Clearing the grid forces a new View, so shown rows always match the product filter.
    ''' </summary>
    Private Sub CmbProduct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbProduct.SelectedIndexChanged
        Me.txtOctroi.Visible = False
        Me.Flx.Rows = 1
    End Sub

    ''' <summary>
    ''' With no product selected, the next View loads all products through "%".
    ''' </summary>
    Private Sub cmdClearProducts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClearProducts.Click
        Me.CmbProduct.SelectedIndex = -1
        Me.Flx.Rows = 1
        Me.txtOctroi.Visible = False
        chkOctroiOnMRP.Checked = False
    End Sub

    ''' <summary>
    ''' Flips Y/N flags in the On MRP, Inc.Free and Inc.Tax columns. On the header row the whole
    ''' column takes the opposite of the first data row's value, so if row 1 is "Y" every row
    ''' becomes "N". On a data row only that cell flips, and anything other than "Y", including
    ''' empty, becomes "Y".
    ''' </summary>
    Private Sub Flx_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Flx.DblClick
        Dim sameValue, sameValue2, sameValue3 As String
        Dim i, k, m As Integer
        Try
            If Flx.MouseRow = 0 Then
                If Flx.Col = enflx.OCTROI_ONMRP Then
                    If Flx.TextMatrix(Flx.FixedRows, enflx.OCTROI_ONMRP) = "Y" Then
                        sameValue = "N"
                    Else
                        sameValue = "Y"
                    End If
                    For i = 1 To Flx.Rows - 1
                        Flx.TextMatrix(i, enflx.OCTROI_ONMRP) = sameValue
                    Next
                End If
                If Flx.Col = enflx.INCLUDE_FREE Then
                    If Flx.TextMatrix(Flx.FixedRows, enflx.INCLUDE_FREE) = "Y" Then
                        sameValue2 = "N"
                    Else
                        sameValue2 = "Y"
                    End If
                    For k = 1 To Flx.Rows - 1
                        Flx.TextMatrix(k, enflx.INCLUDE_FREE) = sameValue2
                    Next
                End If
                If Flx.Col = enflx.INCLUDE_TAX Then
                    If Flx.TextMatrix(Flx.FixedRows, enflx.INCLUDE_TAX) = "Y" Then
                        sameValue3 = "N"
                    Else
                        sameValue3 = "Y"
                    End If
                    For m = 1 To Flx.Rows - 1
                        Flx.TextMatrix(m, enflx.INCLUDE_TAX) = sameValue3
                    Next
                End If
            Else
                If Flx.Col = enflx.OCTROI_ONMRP Then
                    If Flx.TextMatrix(Flx.Row, enflx.OCTROI_ONMRP) = "Y" Then
                        Flx.TextMatrix(Flx.Row, enflx.OCTROI_ONMRP) = "N"
                    Else
                        Flx.TextMatrix(Flx.Row, enflx.OCTROI_ONMRP) = "Y"
                    End If
                End If
                If Flx.Col = enflx.INCLUDE_FREE Then
                    If Flx.TextMatrix(Flx.Row, enflx.INCLUDE_FREE) = "Y" Then
                        Flx.TextMatrix(Flx.Row, enflx.INCLUDE_FREE) = "N"
                    Else
                        Flx.TextMatrix(Flx.Row, enflx.INCLUDE_FREE) = "Y"
                    End If
                End If
                If Flx.Col = enflx.INCLUDE_TAX Then
                    If Flx.TextMatrix(Flx.Row, enflx.INCLUDE_TAX) = "Y" Then
                        Flx.TextMatrix(Flx.Row, enflx.INCLUDE_TAX) = "N"
                    Else
                        Flx.TextMatrix(Flx.Row, enflx.INCLUDE_TAX) = "Y"
                    End If
                End If
            End If
            ' A header double-click on any column other than 0 also sorts through FlexSort, after
            ' any flag flip above.
            If Flx.Rows > 1 Then
                If Flx.MouseRow = 0 And Flx.MouseCol <> 0 Then
                    Flx.Visible = False
                    FlexSort(Flx)
                    Flx.Visible = True
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Message")
        End Try

    End Sub
    ''' <summary>
    ''' Re-places the editor when the octroi column is entered, as long as the user has edit rights.
    ''' </summary>
    Private Sub Flx_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles Flx.EnterCell
        If mblnCanEdit = True And Flx.Col = enflx.OCTROI Then
            EnableDisableCOntrol()
        End If
    End Sub

    ''' <summary>
    ''' The editor is a separate control that does not move with the grid, so scrolling must
    ''' re-place it or hide it.
    ''' </summary>
    Private Sub Flx_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles Flx.Scroll
        If mblnCanEdit = True And Flx.Col = enflx.OCTROI Then
            EnableDisableCOntrol()
        End If
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub chkOctroiOnMRP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOctroiOnMRP.CheckedChanged
        If chkOctroiOnMRP.Checked Then
            mstrNewOctroiOnMRP = "Y"
        Else
            mstrNewOctroiOnMRP = "N"
        End If

    End Sub

    ''' <summary>
    ''' Puts the form in bulk-edit mode. View becomes Apply, the percentage box appears and Save is
    ''' enabled. Disabling Edit also lets grid clicks show the cell editor.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        Me.CmdView.Text = "&Apply"
        txtOctroiPer.Visible = True
        lblOctroi.Visible = True
        Me.CmdSave.Enabled = True
        Me.CmdEdit.Enabled = False
    End Sub

    ''' <summary>
    ''' Returns the form to its starting state. CellFontBold acts on the current cell, so the loop
    ''' visits every header cell in row 0 to remove bold. Clearing the location raises its
    ''' SelectedIndexChanged, which empties the customer list. Flx.Clear wipes header text as well,
    ''' which is why SetGridTitle runs again. The product filter is kept.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Dim lngCol As Long
        For lngCol = 0 To Flx.Cols - 1
            Me.Flx.Col = lngCol
            Me.Flx.Row = 0
            Me.Flx.CellFontBold = False
        Next
        Me.CmbLocation.SelectedIndex = -1
        Me.CmbCustomer.SelectedIndex = -1
        Me.CmdView.Text = "&View"
        Me.CmdEdit.Enabled = False
        Me.Flx.Clear()
        Me.Flx.Rows = 1
        Call SetGridTitle()
        txtOctroiPer.Visible = False
        lblOctroi.Visible = False
        txtOctroiPer.Text = ""
        lblOctroi.Visible = False
        txtOctroiPer.Visible = False
        txtOctroi.Visible = False
        Me.CmdSave.Enabled = False
        lblSearchFor.Visible = False
        lblSearchCriteria.Visible = False

    End Sub

    ''' <summary>
    ''' Save runs Apply and then always resets the form, whether Apply sent data, was declined or
    ''' reported an error.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        cmdApply_Click(sender, e)
        CmdCancel_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Typing in a loaded grid builds an incremental search through FlexFind, which keeps the typed
    ''' text in lblSearchCriteria; the search label is hidden again once that text is empty.
    ''' </summary>
    Private Sub Flx_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles Flx.KeyPressEvent
        If Flx.Rows > 1 Then
            lblSearchFor.Visible = True
            lblSearchCriteria.Visible = True
            Call FlexFind(Flx, lblSearchCriteria, e.keyAscii)
            If Len(lblSearchCriteria.Text) = 0 Then lblSearchFor.Visible = False
        End If
    End Sub
End Class
