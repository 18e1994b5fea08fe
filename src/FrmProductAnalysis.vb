''' <summary>
''' Maintains the values of one product attribute type through a browse mode and an add or edit
''' mode, with a business-layer object doing all reads and writes. On load it fetches access rights
''' into the mblnCan* flags, fills the attribute-type combo and shows browse state; the view button
''' then loads the chosen type's values into the grid. Clicking a grid row copies it into the text
''' boxes, Add or Edit switch to action state by setting mblnAddFlag or mblnEditFlag, and Save
''' validates, checks the name is unique within the type, and sends a one-row DataSet to InsertData
''' or UpdateData. Helper routines rethrow errors as ApplicationException tagged with the form and
''' method name, while event handlers catch them and show a message box.
''' </summary>
Public Class FrmProductAnalysis
    Private objCommon As New Utilities.Utilities

    ''' <summary>
    ''' Set by Add and Edit, cleared by BrowseState and after Save; Save, IsUnique and the grid
    ''' click all branch on which one is set.
    ''' </summary>
    Dim mblnAddFlag As Boolean
    Dim mblnEditFlag As Boolean
    ''' <summary>
    ''' Rights flags filled by SetRightsAndlabels1 on load; every button enable and every handler
    ''' guard ANDs with them.
    ''' </summary>
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean
    ''' <summary>
    ''' Menu key handed to SetRightsAndlabels1 to look up rights, so it must be set before the form
    ''' loads.
    ''' </summary>
    Public strMnuItem As String

#Region "Enum constants to main grid"
    ''' <summary>
    ''' Grid column indexes; column 0 is the narrow fixed column and is never written with data.
    ''' </summary>
    Private Enum fgrProdAnalConst
        prod_anal_name = 1
        prod_anal_id = 2
        prod_anal_convert = 3
        key_column = 4
    End Enum
#End Region

    ''' <summary>
    ''' Calls EnableMenus with this form once it has closed.
    ''' </summary>
    Private Sub FrmProductAnalysis_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EnableMenus(Me)
    End Sub

    Private Sub FrmProductAnalysis_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' Rights are read first because BrowseState, called below, uses mblnCanAdd to enable
            ' the Add button.
            Call Main.SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            LoadClass()

            Call Mandatory()
            FillCombo()
            With fgrProdAnal
                If .Rows > 0 Then
                    .Row = 1
                End If
            End With
            fgrProdAnal.BackColor = Color.White

            ' BrowseState runs ClearForm, which empties the combo text and cuts the grid back to
            ' its header row.
            Call BrowseState()
            ' Headers are written last, after the grid has been cleared.
            Call fgrSettingLoad()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Sets five columns and their headers; widths are in twips, and ID, Conversion and Key Column
    ''' get width 0 so only the name column shows. Alignment 1 is FlexGrid's left-centre and 7 its
    ''' right-centre.
    ''' </summary>
    Private Sub fgrSettingLoad()
        Try
            With fgrProdAnal
                .Cols = 5
                .set_ColWidth(0, 250)
                ' Header follows the combo text in proper case, so a combo text of "COLOUR" gives
                ' "Colour ID"; an empty combo gives just " ID".
                .set_TextMatrix(0, fgrProdAnalConst.prod_anal_id, StrConv(icmbprod_attb_id.Text, VbStrConv.ProperCase) + " ID")
                .set_ColWidth(fgrProdAnalConst.prod_anal_id, 0)
                .set_FixedAlignment(fgrProdAnalConst.prod_anal_id, 1)
                .set_ColAlignment(fgrProdAnalConst.prod_anal_id, 1)

                .set_TextMatrix(0, fgrProdAnalConst.prod_anal_name, StrConv(icmbprod_attb_id.Text, VbStrConv.ProperCase) + " Name")
                .set_ColWidth(fgrProdAnalConst.prod_anal_name, 7000)
                .set_FixedAlignment(fgrProdAnalConst.prod_anal_name, 1)
                .set_ColAlignment(fgrProdAnalConst.prod_anal_name, 1)

                .set_TextMatrix(0, fgrProdAnalConst.prod_anal_convert, "Conversion")
                .set_ColWidth(fgrProdAnalConst.prod_anal_convert, 0)
                .set_FixedAlignment(fgrProdAnalConst.prod_anal_convert, 7)
                .set_ColAlignment(fgrProdAnalConst.prod_anal_convert, 7)


                .set_TextMatrix(0, fgrProdAnalConst.key_column, "Key Column")
                .set_ColWidth(fgrProdAnalConst.key_column, 0)
                .set_FixedAlignment(fgrProdAnalConst.key_column, 1)
                .set_ColAlignment(fgrProdAnalConst.key_column, 1)

            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + Me.GetType.Name + ":" + ex.TargetSite.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Browse mode: Add follows rights, Edit waits for a grid row click, Save stays off, and both
    ''' flags are cleared before the form is emptied.
    ''' </summary>
    Private Sub BrowseState()
        Dim bEnable As Boolean = True
        Try
            With Me
                .CmdAdd.Enabled = bEnable And mblnCanAdd
                .CmdEdit.Enabled = False
                .CmdSave.Enabled = False
                mblnAddFlag = False
                mblnEditFlag = False
                .icmbprod_attb_id.Enabled = True
                .txtprod_anal_name.Enabled = True
                .txtprod_anal_convert.Enabled = True
                Call ClearForm()
                If Not .txtprod_anal_name.Enabled And .txtprod_anal_name.Enabled Then .txtprod_anal_name.Focus()
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + Me.GetType.Name + ":" + ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Empties every input, including the combo text, and drops all grid rows except row 0, the
    ''' header.
    ''' </summary>
    Private Sub ClearForm()
        Try
            With Me
                .txtprod_anal_id.Text = ""
                .txtprod_anal_name.Text = ""
                .txtprod_anal_convert.Text = ""
                .txtInformation.Text = ""
                .icmbprod_attb_id.Text = ""
                .fgrProdAnal.Rows = 1
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + Me.GetType.Name + ":" + ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the attribute-type combo for gStrLOBCode from OpenProdAttribute; when the first
    ''' table has no rows the combo is left empty.
    ''' </summary>
    Function FillCombo()
        Try
            Dim objProductAnalysis As New BusServices.bsProductAnalysis
            Dim objDataSet As New DataSet
            Dim strField() As String
            icmbprod_attb_id.Text = ""
            icmbprod_attb_id.Items.Clear()
            objDataSet = objProductAnalysis.OpenProdAttribute(gStrLOBCode)
            If objDataSet.Tables(0).DefaultView.Count > 0 Then
                ' Field order given to Fill_IBISCombo; elsewhere col1 is tested for a selection
                ' and col2 is sent as PROD_ATTB_ID.
                strField = New String() {"PROD_ATTB_NAME", "PROD_ATTB_ID", "PROD_ATTB_CONV"}
                objCommon.Fill_IBISCombo(icmbprod_attb_id, objDataSet, strField)
            End If
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + Me.GetType.Name + ":" + ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Disables Find on load, since no handler for it exists here, then calls LoadPrimarySet.
    ''' </summary>
    Public Sub LoadClass()
        Try
            CmdFind.Enabled = False
            LoadPrimarySet()
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + Me.GetType.Name + ":" + ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Calls the business object's LoadPrimarySet and keeps the result in a local.
    ''' </summary>
    Function LoadPrimarySet() As System.Data.DataSet
        Try
            Dim ObjclsBO As New DataSet
            Dim objBs As New BusServices.bsProductAnalysis
            ObjclsBO = objBs.LoadPrimarySet()
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + Me.GetType.Name + ":" + ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Gives the required inputs, attribute type and value name, the Bisque colour.
    ''' </summary>
    Public Sub Mandatory()
        ''Colours the mandatory controls of the screen
        icmbprod_attb_id.BackColor = Color.Bisque
        txtprod_anal_name.BackColor = Color.Bisque
    End Sub
    ''' <summary>
    ''' In browse mode a click copies the selected row into the text boxes; in add or edit mode the
    ''' typed values are kept. Edit is then offered if rights allow, unless an edit is already
    ''' running.
    ''' </summary>
    Private Sub fgrProdAnal_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fgrProdAnal.ClickEvent
        Dim bDisable As Boolean = True
        Try
            If Not (mblnAddFlag Or mblnEditFlag) Then
                Call SetData()
            End If
            If Not mblnEditFlag Then
                CmdEdit.Enabled = bDisable And mblnCanEdit
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Row 0 is the header, so a row index of 0 or less clears the id and name instead of copying
    ''' header text into them.
    ''' </summary>
    Function SetData()
        Try
            With Me
                If .fgrProdAnal.Row > 0 Then
                    .txtprod_anal_id.Text = .fgrProdAnal.get_TextMatrix(.fgrProdAnal.Row, fgrProdAnalConst.prod_anal_id)
                    .txtprod_anal_name.Text = .fgrProdAnal.get_TextMatrix(.fgrProdAnal.Row, fgrProdAnalConst.prod_anal_name)
                Else
                    .txtprod_anal_id.Text = ""
                    .txtprod_anal_name.Text = ""
                End If
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + Me.GetType.Name + ":" + ex.TargetSite.Name)
        End Try
    End Function

    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        ' The button state is checked as well as rights because the Ctrl+A key handler calls this
        ' directly even while the button is disabled.
        If Not mblnCanAdd Or Not CmdAdd.Enabled Then Exit Sub
        Try
            ' A type must be chosen first, because Save reads PROD_ATTB_ID from the combo's
            ' selected item.
            If icmbprod_attb_id.Text = "" Then
                MsgBox("Select an Attribute Type", MsgBoxStyle.Information, "Message")
                icmbprod_attb_id.Focus()
                Exit Sub
            End If

            mblnAddFlag = True
            ' True keeps the form's values, so the selected attribute type survives into add mode;
            ' False would run ClearForm and empty the combo.
            Call ActionState(True)
            txtprod_anal_name.Text = ""
            txtInformation.Text = "Adding"
            With Me
                ' Clearing the id makes the new row go out with an empty PROD_ANAL_ID.
                .txtprod_anal_id.Text = ""
                .txtprod_anal_name.Focus()
                If Not .txtprod_anal_name.Enabled And .txtprod_anal_name.Enabled Then .txtprod_anal_name.Focus()
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Action mode: only Save, subject to rights, stays enabled; the name and type can be changed
    ''' but the conversion box is locked. Pass False to also wipe the form.
    ''' </summary>
    Private Sub ActionState(Optional ByVal bEdit As Boolean = False)
        Dim bEnable As Boolean = True
        Try
            With Me
                .CmdAdd.Enabled = False
                .CmdEdit.Enabled = False
                .CmdSave.Enabled = bEnable And mblnCanSave
                .icmbprod_attb_id.Enabled = True
                .txtprod_anal_name.Enabled = True
                .txtprod_anal_convert.Enabled = False
            End With
            If bEdit = False Then
                Call ClearForm()
            End If
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + Me.GetType.Name + ":" + ex.TargetSite.Name)
        End Try
    End Sub

#Region "CreateDataSet  "
    ''' <summary>
    ''' Packs the current inputs into a one-row table "Product" of four trimmed string columns for
    ''' InsertData. It differs from UpdateDataSet only in the table name.
    ''' </summary>
    Private Function CreateDataSet() As DataSet
        Dim objDataSet As New DataSet
        Dim objDataTable As New DataTable
        Dim objDataRow As DataRow
        Try
            With objDataTable.Columns
                .Add("PROD_ANAL_ID", System.Type.GetType("System.String"))
                .Add("PROD_ANAL_NAME", System.Type.GetType("System.String"))
                .Add("PROD_ANAL_CONVERT", System.Type.GetType("System.String"))
                .Add("PROD_ATTB_ID", System.Type.GetType("System.String"))
            End With
            objDataTable.TableName = "Product"
            objDataSet.Tables.Add(objDataTable)

            objDataRow = objDataSet.Tables("Product").NewRow
            objDataRow("PROD_ANAL_ID") = Trim(txtprod_anal_id.Text)
            objDataRow("PROD_ANAL_NAME") = Trim(txtprod_anal_name.Text)
            objDataRow("PROD_ANAL_CONVERT") = Trim(txtprod_anal_convert.Text)
            ' SelectedItem must not be Nothing here; Validate1 makes sure of that before this is
            ' called from Save.
            objDataRow("PROD_ATTB_ID") = Trim(icmbprod_attb_id.SelectedItem.col2)
            objDataSet.Tables("Product").Rows.Add(objDataRow)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + Me.GetType.Name + ":" + ex.TargetSite.Name)
        End Try
        Return objDataSet
    End Function
#End Region

#Region "UpdateDataSet  "
    ''' <summary>
    ''' Same one-row layout as CreateDataSet, but named "ProductUpdate", for UpdateData;
    ''' PROD_ANAL_ID carries the id copied from the clicked grid row.
    ''' </summary>
    Private Function UpdateDataSet() As DataSet
        Dim objDataSet As New DataSet
        Dim objDataTable As New DataTable
        Dim objDataRow As DataRow
        Try
            With objDataTable.Columns
                .Add("PROD_ANAL_ID", System.Type.GetType("System.String"))
                .Add("PROD_ANAL_NAME", System.Type.GetType("System.String"))
                .Add("PROD_ANAL_CONVERT", System.Type.GetType("System.String"))
                .Add("PROD_ATTB_ID", System.Type.GetType("System.String"))
            End With
            objDataTable.TableName = "ProductUpdate"
            objDataSet.Tables.Add(objDataTable)

            objDataRow = objDataSet.Tables("ProductUpdate").NewRow
            objDataRow("PROD_ANAL_ID") = Trim(txtprod_anal_id.Text)
            objDataRow("PROD_ANAL_NAME") = Trim(txtprod_anal_name.Text)
            objDataRow("PROD_ANAL_CONVERT") = Trim(txtprod_anal_convert.Text)
            objDataRow("PROD_ATTB_ID") = Trim(icmbprod_attb_id.SelectedItem.col2)
            objDataSet.Tables("ProductUpdate").Rows.Add(objDataRow)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + Me.GetType.Name + ":" + ex.TargetSite.Name)
        End Try
        Return objDataSet
    End Function
#End Region

    ''' <summary>
    ''' State after a successful save: Add and Edit follow rights, Save is off and Cancel is on.
    ''' </summary>
    Private Sub SetButtons()
        Dim bEnable As Boolean = True
        CmdAdd.Enabled = bEnable And mblnCanAdd
        CmdEdit.Enabled = bEnable And mblnCanEdit
        CmdSave.Enabled = False
        CmdCancel.Enabled = True
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        ' Checked for the same reason as in CmdAdd_Click: Ctrl+S calls this handler directly.
        If Not mblnCanSave Or Not CmdSave.Enabled Then Exit Sub
        Dim objProductAnalysis As BusServices.bsProductAnalysis
        Dim strMessage As String

        Try
            ' No reloads the text boxes from the selected grid row, discarding typed changes, and
            ' still leaves add or edit mode below. Cancel returns at once and keeps the mode and
            ' flags as they were.
            Select Case (MsgBox("Save ?", MsgBoxStyle.YesNoCancel, "Message"))
                Case MsgBoxResult.No
                    Call SetData()
                    Call SetButtons()
                Case MsgBoxResult.Cancel
                    Exit Sub
                Case MsgBoxResult.Yes
                    ' Validation shows its own message, so a failure simply returns and stays in
                    ' the current mode.
                    If Not Validate1() Then
                        Exit Sub
                    End If
                    objProductAnalysis = New BusServices.bsProductAnalysis
                    If mblnAddFlag = True Then
                        Dim NewDataSet As New DataSet
                        NewDataSet = CreateDataSet()
                        strMessage = objProductAnalysis.InsertData(NewDataSet, gStrLocCode, gstrUserId, gStrLoginDate, gstrSystemIPAddress)
                        MsgBox(strMessage, MsgBoxStyle.Information, "Message")
                        With Me
                            ' Reuses the last grid row when its ID cell is empty, otherwise
                            ' appends one. With only the header (Rows = 1) the header's ID cell
                            ' holds "... ID" text, so a row is added, Rows becomes 2, and the data
                            ' goes into row 1.
                            If Not .fgrProdAnal.get_TextMatrix(.fgrProdAnal.Rows - 1, fgrProdAnalConst.prod_anal_id) = "" Then
                                .fgrProdAnal.Rows = .fgrProdAnal.Rows + 1
                            End If
                            .fgrProdAnal.Row = .fgrProdAnal.Rows - 1
                            .fgrProdAnal.set_TextMatrix(.fgrProdAnal.Row, fgrProdAnalConst.prod_anal_id, NewDataSet.Tables(0).DefaultView.Item(0).Item("PROD_ANAL_ID"))
                            .fgrProdAnal.set_TextMatrix(.fgrProdAnal.Row, fgrProdAnalConst.prod_anal_name, .txtprod_anal_name.Text)
                            .fgrProdAnal.set_TextMatrix(.fgrProdAnal.Row, fgrProdAnalConst.prod_anal_convert, .txtprod_anal_convert.Text)
                            .fgrProdAnal.set_TextMatrix(.fgrProdAnal.Row, fgrProdAnalConst.key_column, NewDataSet.Tables(0).DefaultView.Item(0).Item("PROD_ANAL_ID"))
                        End With
                    Else
                        Dim UpdationDataSet As New DataSet
                        UpdationDataSet = UpdateDataSet()
                        strMessage = objProductAnalysis.UpdateData(UpdationDataSet, gStrLocCode, gstrUserId, gStrLoginDate, gstrSystemIPAddress)
                        MsgBox(strMessage, MsgBoxStyle.Information, "Message")
                        With Me
                            ' The edited value goes back into its own row, found by its id; only a
                            ' row no longer listed is added at the end.
                            Dim intRow As Integer
                            For intRow = .fgrProdAnal.Rows - 1 To 1 Step -1
                                If .fgrProdAnal.get_TextMatrix(intRow, fgrProdAnalConst.key_column) = Trim(.txtprod_anal_id.Text) Then Exit For
                            Next
                            If intRow = 0 Then
                                If Not .fgrProdAnal.get_TextMatrix(.fgrProdAnal.Rows - 1, fgrProdAnalConst.prod_anal_id) = "" Then
                                    .fgrProdAnal.Rows = .fgrProdAnal.Rows + 1
                                End If
                                intRow = .fgrProdAnal.Rows - 1
                            End If
                            .fgrProdAnal.Row = intRow
                            .fgrProdAnal.set_TextMatrix(.fgrProdAnal.Row, fgrProdAnalConst.prod_anal_id, UpdationDataSet.Tables(0).DefaultView.Item(0).Item("PROD_ANAL_ID"))
                            .fgrProdAnal.set_TextMatrix(.fgrProdAnal.Row, fgrProdAnalConst.prod_anal_name, .txtprod_anal_name.Text)
                            .fgrProdAnal.set_TextMatrix(.fgrProdAnal.Row, fgrProdAnalConst.prod_anal_convert, .txtprod_anal_convert.Text)
                            .fgrProdAnal.set_TextMatrix(.fgrProdAnal.Row, fgrProdAnalConst.key_column, UpdationDataSet.Tables(0).DefaultView.Item(0).Item("PROD_ANAL_ID"))
                        End With
                    End If
                    txtprod_anal_id.Text = ""
                    txtprod_anal_name.Text = ""
                    txtprod_anal_convert.Text = ""
                    txtInformation.Text = ""
                    Call SetButtons()
            End Select
            ' Reached after No or a completed Yes: both modes end and Edit waits for a new row
            ' click.
            mblnAddFlag = False
            mblnEditFlag = False
            CmdEdit.Enabled = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        ' Runs after a save or after a caught error, but not after Cancel or a failed validation,
        ' since those return early.
        icmbprod_attb_id.Enabled = True
    End Sub

#Region "Validating input data  "
    ''' <summary>
    ''' Checks in order: an item is selected, the combo text is not blank, a name is entered, and
    ''' the name is unique for the type. Each failure shows a message, focuses the field where there
    ''' is one, and returns False.
    ''' </summary>
    Function Validate1() As Boolean
        Try
            Validate1 = False
            With Me

                If .icmbprod_attb_id.SelectedItem Is Nothing Then
                    MsgBox("Select Attribute Type for the analysis", MsgBoxStyle.Information, "Message")
                    .icmbprod_attb_id.Focus()
                    Exit Function
                End If
                If Trim(.icmbprod_attb_id.Text) = "" Then
                    MsgBox("Enter Attribute Type for the analysis", MsgBoxStyle.Information, "Message")
                    .icmbprod_attb_id.Focus()
                    Exit Function
                End If

                If Trim(.txtprod_anal_name.Text) = "" Then
                    MsgBox("Enter the " + StrConv(icmbprod_attb_id.Text, VbStrConv.ProperCase) + " Name ", MsgBoxStyle.Information, "Message")
                    .txtprod_anal_name.Focus()
                    Exit Function
                End If

                'Check whether the attribute name already exists for this attribute type
                With Me
                    ' Single quotes in the name are doubled so the filter string stays valid; the
                    ' type id comes from col2 of the selected item.
                    If Not IsUnique(" Prod_Anal_Name = '" + Replace(Trim(.txtprod_anal_name.Text), "'", "''") + "' and Prod_Attb_ID ='" + Trim(icmbprod_attb_id.SelectedItem.col2) + "'") Then
                        MsgBox("Entered Attribute Name for this Attribute Type already exists.", MsgBoxStyle.Information, "Message")
                        Exit Function
                    End If

                End With

            End With

            Validate1 = True

        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + Me.GetType.Name + ":" + ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Returns True when OpenProdAnalysis finds no row for the filter. In add mode any match makes
    ''' it False; in edit mode only a first match whose Prod_Anal_ID differs from the record being
    ''' edited does, so saving a record under its own name passes.
    ''' </summary>
    Private Function IsUnique(ByVal strFilter As String) As Boolean
        Dim objProductAnalysis As New BusServices.bsProductAnalysis
        Dim objDataSet As New DataSet
        Try
            IsUnique = True
            With Me
                objDataSet = objProductAnalysis.OpenProdAnalysis(strFilter)
                If objDataSet.Tables(0).DefaultView.Count > 0 Then
                    If mblnAddFlag = True Then
                        IsUnique = False
                    End If
                    If mblnEditFlag = True Then
                        If objDataSet.Tables(0).DefaultView.Item(0).Item("Prod_Anal_ID") <> Trim(.txtprod_anal_id.Text) Then
                            IsUnique = False
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + Me.GetType.Name + ":" + ex.TargetSite.Name)
        End Try
    End Function


#End Region

    ''' <summary>
    ''' Full reset: browse state, no type selected, and the grid emptied back to its header row.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Try
            icmbprod_attb_id.Text = ""
            icmbprod_attb_id.SelectedIndex = -1
            ClearForm()
            BrowseState()
            icmbprod_attb_id.Focus()
            ' Clear wipes the header text as well, so fgrSettingLoad rewrites the headers below,
            ' taking the combo text, which is now empty.
            fgrProdAnal.Clear()
            fgrProdAnal.Rows = 1
            fgrSettingLoad()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the values of the selected type from FillGrid into the grid, one row each after the
    ''' header. The grid is cut back to its header first, so a type with no values leaves it
    ''' empty.
    ''' </summary>
    Private Sub cmdTeamDataView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTeamDataView.Click
        Try
            Dim objData As New DataSet
            Dim objProductAnalysis As BusServices.bsProductAnalysis
            Dim intCntr As Integer

            objProductAnalysis = New BusServices.bsProductAnalysis

            If Not IsNothing(icmbprod_attb_id.SelectedItem) Then
                ' A selected item whose col1 is empty is treated as no selection.
                If Not (icmbprod_attb_id.SelectedItem.col1 = "") Then
                    objData = objProductAnalysis.FillGrid(icmbprod_attb_id.SelectedItem.col2)
                    fgrProdAnal.Rows = 1
                    If objData.Tables(0).Rows.Count > 0 Then
                        For intCntr = 0 To objData.Tables(0).DefaultView.Count - 1
                            fgrProdAnal.Rows = fgrProdAnal.Rows + 1
                            fgrProdAnal.Row = fgrProdAnal.Rows - 1
                            fgrProdAnal.set_TextMatrix(fgrProdAnal.Row, fgrProdAnalConst.prod_anal_name, objData.Tables(0).DefaultView(intCntr).Item("PROD_ANAL_NAME"))
                            fgrProdAnal.set_TextMatrix(fgrProdAnal.Row, fgrProdAnalConst.prod_anal_id, objData.Tables(0).DefaultView(intCntr).Item("PROD_ANAL_ID"))
                            ' A null conversion is skipped, leaving that cell blank in the new
                            ' row.
                            If Not IsDBNull(objData.Tables(0).DefaultView(intCntr).Item("PROD_ANAL_CONVERT")) Then
                                fgrProdAnal.set_TextMatrix(fgrProdAnal.Row, fgrProdAnalConst.prod_anal_convert, objData.Tables(0).DefaultView(intCntr).Item("PROD_ANAL_CONVERT"))
                            End If
                            ' The key column repeats the id for each row.
                            fgrProdAnal.set_TextMatrix(fgrProdAnal.Row, fgrProdAnalConst.key_column, objData.Tables(0).DefaultView(intCntr).Item("PROD_ANAL_ID"))
                        Next intCntr
                        objData = Nothing
                    End If
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Ctrl+letter arrives as control characters: 1 is Ctrl+A (Add), 19 is Ctrl+S (Save), 5 is
    ''' Ctrl+E (Edit) and 18 is Ctrl+R (Cancel). Each handler checks its own rights and enabled
    ''' state, and Cancel runs with no visibility check.
    ''' </summary>
    Private Sub FrmProductAnalysis_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If Asc(e.KeyChar) = 1 Then
            If CmdAdd.Visible Then Call CmdAdd_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 19 Then
            If CmdSave.Visible Then Call CmdSave_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 5 Then
            If CmdEdit.Visible Then Call CmdEdit_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 18 Then
            Call CmdCancel_Click(sender, e)
        End If
    End Sub
    ''' <summary>
    ''' Edit needs a name already loaded by a grid row click; otherwise it prompts and stays in
    ''' browse mode. ActionState(True) keeps the loaded values for editing.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        If Not mblnCanEdit Or Not CmdEdit.Enabled Then Exit Sub
        Try
            With Me
                If .icmbprod_attb_id.Text = "" Then
                    MsgBox("Select an Attribute Type", MsgBoxStyle.Information, "Message")
                    .icmbprod_attb_id.Focus()
                    Exit Sub
                End If
                If Not .txtprod_anal_name.Text = "" Then
                    mblnEditFlag = True
                    .txtInformation.Text = "Editing"
                    Call ActionState(True)
                    .icmbprod_attb_id.Focus()
                Else
                    MsgBox("Please select a " + .icmbprod_attb_id.Text + " Name to edit.", MsgBoxStyle.Information, "Message")
                End If
                ' Focus ends on the name box when it is enabled, even though the combo was focused
                ' just before.
                If .txtprod_anal_name.Enabled Then
                    .txtprod_anal_name.Focus()
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub icmbprod_attb_id_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles icmbprod_attb_id.SelectedIndexChanged

    End Sub
End Class
