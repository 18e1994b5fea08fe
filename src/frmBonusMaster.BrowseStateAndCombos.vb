#Region "Imports"
Imports VB = Microsoft.VisualBasic
#End Region

Partial Public Class frmBonusMaster
    Inherits System.Windows.Forms.Form

#Region " LOCAL FUNCTIONS "
    ''' <summary>
    ''' Puts the form into browse mode: every input control of the listed types is enabled, the
    ''' entry fields are reset, the slab edit boxes are hidden, both grids are cleared, and the add
    ''' and edit flags are dropped before ClearForm runs. Errors are rethrown as an
    ''' ApplicationException carrying the message, the form's type name and the failing method's
    ''' name.
    ''' </summary>
    Private Sub BrowseState()
        Try
            Dim ctrl As Object
            ' Never reassigned, so the loop below always enables the matched controls, and Add and
            ' Find depend only on the permission flags.
            Dim enabledValue As Boolean = True
            Dim cntrlName As String
            For Each ctrl In Me.Controls
                ' Matching is by the runtime type name, so a control of a type not listed here
                ' keeps its current Enabled state.
                cntrlName = TypeName(ctrl)
                Select Case cntrlName
                    Case "TextBox"
                        ctrl.Enabled = enabledValue
                    Case "IBISComboV3"
                        ctrl.Enabled = enabledValue
                    Case "IBISComboBox"
                        ctrl.Enabled = enabledValue
                    Case "IBISLookupCombo"
                        ctrl.Enabled = enabledValue
                    Case "DTPicker"
                        ctrl.Enabled = enabledValue
                    Case "MaskEdBox"
                        ctrl.Enabled = enabledValue
                    Case "OptionButton"
                        ctrl.Enabled = enabledValue
                    Case "TreeView"
                        ctrl.Enabled = enabledValue
                    Case "CheckBox"
                        ctrl.Enabled = enabledValue
                    Case "AxMSFlexGrid"
                        ctrl.Enabled = enabledValue
                End Select
            Next
            ' Add and Find need the matching permission flag; Edit, Delete and Save stay off until
            ' a record is loaded or an add begins.
            CmdAdd.Enabled = enabledValue And mblnCanAdd
            CmdFind.Enabled = enabledValue And mblnCanFind
            CmdEdit.Enabled = False
            CmdDelete.Enabled = False
            CmdSave.Enabled = False
            CmdCancel.Enabled = True
            chkIsExclusive.Checked = False
            txtInformation.Text = ""
            txtscheme_no.Enabled = True
            cmbscheme_type.Enabled = True
            txtscheme_desc.Enabled = True
            medfrom_dt.Enabled = True
            medfrom_dt.Value = gStrLoginDate
            medupto_dt.Enabled = True
            medupto_dt.Value = gStrLoginDate
            cmbprod_short_name.Enabled = True
            ' Setting Checked to True and then False always leaves both date pickers unchecked,
            ' whatever state they were in before.
            medfrom_dt.Checked = True
            medfrom_dt.Checked = False
            medupto_dt.Checked = True
            medupto_dt.Checked = False
            lblInvValue.Visible = False
            txtInvValue.Visible = False
            txtInvValue.Text = ""
            ChkUEDDisc.Visible = False
            cmbFreeProdName.Enabled = True
            txtGrace_period.Enabled = True
            mskDeactivated.Enabled = False
            mskDeactivated.Visible = False
            lblDeactivate.Visible = False
            ' The scheme base date frame stays disabled in browse mode, even though the loop above
            ' may have enabled the controls inside it.
            frascheme_base_dt.Enabled = False
            txtBaseValue.Visible = False
            txtDiscPrice.Visible = False
            txtDiscRate.Visible = False
            txtFreeValue.Visible = False
            txtFromslab.Visible = False
            txtUptoSlab.Visible = False
            CmbIsActive.SelectedIndex = -1
            CmbDoctor.Enabled = True
            cmbloc_id.Enabled = True
            cmbFreeProdName.BackColor = Color.White
            ' The slab grid and the list grid are wiped; SetFlxList then runs on the empty list
            ' grid.
            fgrslab.Clear()
            flxList.Clear()
            SetFlxList()

            ' The flags are cleared before ClearForm, so ClearForm always runs with the form out
            ' of add and edit mode.
            mblnAddFlag = False
            mblnEditFlag = False
            ClearForm()
        Catch Ex As Exception
            Throw New ApplicationException(Ex.Message + ControlChars.NewLine + TypeName(Me) + ":" + Ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Paints the required entry fields in Bisque; it only marks them and does no validation
    ''' itself.
    ''' </summary>
    Private Sub SetMandetoryFields()
        medfrom_dt.BackColor = Color.Bisque
        medupto_dt.BackColor = Color.Bisque
        txtscheme_no.BackColor = Color.Bisque
        cmbscheme_type.BackColor = Color.Bisque
        cmbprod_short_name.BackColor = Color.Bisque
        txtFromslab.BackColor = Color.Bisque
        txtUptoSlab.BackColor = Color.Bisque
        txtGrace_period.BackColor = Color.Bisque
        txtBaseValue.BackColor = Color.Bisque
        txtFreeValue.BackColor = Color.Bisque
    End Sub

    ''' <summary>
    ''' Lays edit boxes over each data column of the slab grid's current row, so the user seems to
    ''' type straight into the cells. Column 0 is skipped, and columns past 4 get no edit box.
    ''' </summary>
    Private Sub fgSettingAddEdit()
        Try
            Dim intCol As Integer
            Dim icolcount As Integer
            ' fgrow keeps the grid row being edited, for use by code outside this method.
            fgrow = fgrslab.Row
            For intCol = 1 To _
                       fgrslab.Cols - 1
                Select Case intCol
                    Case 1
                        txtFromslab.Visible = True
                        SetControl(txtFromslab, fgrow, intCol, fgrslab)
                    Case 2
                        txtUptoSlab.Visible = True
                        SetControl(txtUptoSlab, fgrow, intCol, fgrslab)
                    Case 3
                        txtBaseValue.Visible = True
                        SetControl(txtBaseValue, fgrow, intCol, fgrslab)
                    Case 4
                        ' With no scheme type selected, column 4 keeps its width and gets no edit
                        ' box.
                        If cmbscheme_type.SelectedItem Is Nothing Then
                        ElseIf cmbscheme_type.SelectedItem.col2 = "S000003" Or cmbscheme_type.SelectedItem.col2 = "S000004" Or cmbscheme_type.SelectedItem.col2 = "S000005" Or cmbscheme_type.SelectedItem.col2 = "S000006" Or cmbscheme_type.SelectedItem.col2 = "S000007" Or cmbscheme_type.SelectedItem.col2 = "S000010" Or cmbscheme_type.SelectedItem.col2 = "S000011" Then
                            ' For these scheme types, column 4 is hidden by giving it zero width,
                            ' and txtFreeValue stays hidden.
                            fgrslab.ColWidth(4) = 0
                        Else
                            ' Other scheme types bring column 4 back to width 1250, since an
                            ' earlier choice may have hidden it.
                            fgrslab.ColWidth(4) = 1250
                            txtFreeValue.Visible = True
                            SetControl(txtFreeValue, fgrow, intCol, fgrslab)
                        End If
                End Select
            Next
        Catch Ex As Exception
            Throw New ApplicationException(Ex.Message + ControlChars.NewLine + TypeName(Me) + ":" + Ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Moves and sizes Control to cover cell (iRow, iCol) of grid flx and loads it with the cell's
    ''' text. Setting Row and Col also moves the grid's current cell, so the Cell* properties read
    ''' below describe that cell.
    ''' </summary>
    Public Sub SetControl(ByVal Control As Object, ByVal iRow As Integer, ByVal iCol As Integer, ByRef flx As Object)
        Try
            ' Cleared before the grid's current cell moves below.
            blnEnter_Cell = False

            ' Set Control's Appropriate Values
            flx.Row = iRow
            flx.Col = iCol


            ' The grid's cell geometry runs 15 times larger than the control's Top and Left. For
            ' example, a CellTop of 300 on a grid at Top 40 puts the box at 40 + 20 = 60.
            Control.Top() = flx.top + (flx.CellTop / 15)
            Control.Left() = flx.left + (flx.CellLeft / 15)

            Control.Width() = flx.CellWidth / 15
            Control.Height() = flx.CellHeight / 15
            If TypeOf Control Is TextBox Then
                Control.Text = flx.Text
            ElseIf TypeOf Control Is ComboBox Then
                ' FindString gives the first item that starts with the cell's text, or -1 when
                ' none match, so an unmatched cell clears the selection.
                Control.SelectedIndex = _
                    Control.FindString(flx.Text)
            ElseIf TypeOf Control Is DateTimePicker Then
                ' An empty cell leaves the picker's value unchanged, because an empty string can't
                ' be taken as a date.
                If flx.text <> "" Then
                    Control.value = flx.Text
                End If
            End If

        Catch Ex As Exception
            txtInformation.Text = "ERROR Occured : " & Ex.Message()
            Throw New ApplicationException(Ex.Message + ControlChars.NewLine + TypeName(Me) + ":" + Ex.TargetSite.Name)
        End Try
    End Sub


    ''' <summary>
    ''' A location change resets the whole selection chain below it: customer types, doctors,
    ''' customers and tax base. It then reloads customer types for the current company and line of
    ''' business. The location itself is not passed to ListCustTypes; it only decides whether the
    ''' reload happens.
    ''' </summary>
    Private Sub cmbloc_id_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbloc_id.SelectedIndexChanged
        Dim bizBonusMaster As BusServices.bsBonusMaster
        Dim strColumns() As String
        Dim utils As Utilities.Utilities
        Dim dstemp As DataSet
        Dim strLOBCode As String
        If Trim(cmbloc_id.Text) <> "" Then
            Try
                dstemp = New DataSet
                bizBonusMaster = New BusServices.bsBonusMaster
                utils = New Utilities.Utilities
                dstemp = bizBonusMaster.ListCustTypes(gStrCompCode, gStrLOBCode)
                cmbcust_type_id.Text = ""
                cmbcust_type_id.Items.Clear()
                CmbDoctor.SelectedIndex = -1
                CmbDoctor.Items.Clear()
                cmbacc_Name.Items.Clear()
                cmbTaxBase.SelectedIndex = -1
                strColumns = New String(1) {"CUST_TYPE", "KEY_ID"}
                ' Loads the customer type combo with the CUST_TYPE and KEY_ID columns, in that
                ' order, from the returned dataset.
                utils.Fill_IBISCombo(cmbcust_type_id, dstemp, strColumns)
                dstemp = Nothing
                bizBonusMaster = Nothing
                utils = Nothing
            Catch Ex As Exception
                txtInformation.Text = "ERROR Occured : " & Ex.Message()
                MsgBox(Ex.Message, MsgBoxStyle.Critical, "Error")
            Finally
            End Try
        Else
            ' A blank location empties only the customer type list; the doctor, customer and tax
            ' base combos keep their contents.
            cmbcust_type_id.Text = ""
            cmbcust_type_id.Items.Clear()
        End If
    End Sub
    ''' <summary>
    ''' The tax base list is built only once both a location and a customer type are chosen;
    ''' clearing the customer type empties it.
    ''' </summary>
    Private Sub cmbcust_type_id_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbcust_type_id.SelectedIndexChanged
        If Trim(cmbloc_id.Text) <> "" Then
            If cmbcust_type_id.Text <> "" Then
                FillTaxBase()
            Else
                cmbTaxBase.Text = ""
                cmbTaxBase.Items.Clear()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills the tax base combo from a three-row table built in memory: Local (L, 0), With-In State
    ''' (W, 1) and Outside (O, 2). No service is called, so the choices are the same for every
    ''' customer type.
    ''' </summary>
    Private Sub FillTaxBase()
        Dim objDataSet As New DataSet
        Dim objdatatable As DataTable
        objdatatable = objDataSet.Tables.Add("TaxBase")
        Dim utils As New Utilities.Utilities
        Dim strColumns() As String
        Try
            objdatatable.Columns.Add("TAX_NAME", System.Type.GetType("System.String"))
            ' Each column defaults to an empty string, so a new row never holds DBNull before its
            ' values are set.
            objdatatable.Columns("TAX_NAME").DefaultValue = ""
            objdatatable.Columns.Add("TAX_SHORT_NAME", System.Type.GetType("System.String"))
            objdatatable.Columns("TAX_SHORT_NAME").DefaultValue = ""
            objdatatable.Columns.Add("TAX_ID", System.Type.GetType("System.String"))
            objdatatable.Columns("TAX_ID").DefaultValue = ""
            Dim dr, dr1, dr2 As DataRow
            dr = objDataSet.Tables(0).NewRow()
            dr("TAX_NAME") = "Local"
            dr("TAX_SHORT_NAME") = "L"
            dr("TAX_ID") = "0"
            objDataSet.Tables(0).Rows.Add(dr)
            dr1 = objDataSet.Tables(0).NewRow()
            dr1("TAX_NAME") = "With-In State"
            dr1("TAX_SHORT_NAME") = "W"
            dr1("TAX_ID") = "1"
            objDataSet.Tables(0).Rows.Add(dr1)
            dr2 = objDataSet.Tables(0).NewRow()
            dr2("TAX_NAME") = "Outside"
            dr2("TAX_SHORT_NAME") = "O"
            dr2("TAX_ID") = "2"
            objDataSet.Tables(0).Rows.Add(dr2)
            cmbTaxBase.Items.Clear()
            ' The column order here sets which value each combo item exposes, including the col2
            ' value that cmbTaxBase_SelectedIndexChanged passes to FillCustomers.
            strColumns = New String(2) {"TAX_NAME", "TAX_SHORT_NAME", "TAX_ID"}
            utils.Fill_IBISCombo(cmbTaxBase, objDataSet, strColumns)
            objDataSet = Nothing
            utils = Nothing
        Catch Ex As Exception
            Throw New ApplicationException(Ex.Message + ControlChars.NewLine + TypeName(Me) + ":" + Ex.TargetSite.Name)
        End Try
    End Sub
    Private Sub cmbTaxBase_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTaxBase.SelectedIndexChanged
        Dim bizBonusMaster As BusServices.bsBonusMaster
        Dim objDataSet As DataSet
        Dim utils As Utilities.Utilities
        Dim strColumns() As String
        Try
            bizBonusMaster = New BusServices.bsBonusMaster
            utils = New Utilities.Utilities
            objDataSet = New DataSet

            ' The customer list is emptied on every tax base change, so a customer picked under
            ' earlier filters never stays behind.
            cmbacc_Name.Text = ""
            cmbacc_Name.Items.Clear()
            ' The combined condition uses And rather than AndAlso, so every IsNothing test runs;
            ' that is harmless because IsNothing accepts Nothing.
            If (Not IsNothing(cmbloc_id.SelectedItem)) And (Not IsNothing(cmbcust_type_id.SelectedItem)) And (Not IsNothing(cmbTaxBase.SelectedItem)) Then
                If Trim(cmbloc_id.Text) <> "" Then
                    If cmbcust_type_id.Text <> "" Then
                        If cmbTaxBase.Text <> "" Then
                            ' Customers are filtered by line of business, company, and the col2
                            ' values of the selected location, customer type and tax base.
                            objDataSet = bizBonusMaster.FillCustomers(gStrLOBCode, gStrCompCode, cmbloc_id.SelectedItem.col2, cmbcust_type_id.SelectedItem.col2, cmbTaxBase.SelectedItem.col2)
                            strColumns = New String(3) {"ACC_NAME", "ACC_CODE", "ACC_ID", "MKTH_ANAL_NAME"}
                            utils.Fill_IBISCombo(cmbacc_Name, objDataSet, strColumns)
                        End If
                    End If
                End If
            End If
            bizBonusMaster = Nothing
            objDataSet = Nothing
            utils = Nothing
        Catch Ex As Exception
            txtInformation.Text = "ERROR Occured : " & Ex.Message()
            MsgBox(Ex.Message, MsgBoxStyle.Critical, "Error")
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Doctors are loaded only for order-based schemes that have a customer chosen. Clearing the
    ''' customer, or leaving chkOrderBased unchecked, disables the doctor combo but leaves its items
    ''' in place.
    ''' </summary>
    Private Sub cmbacc_Name_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbacc_Name.SelectedIndexChanged
        Try
            If Trim(cmbacc_Name.Text) <> "" And chkOrderBased.Checked Then
                FillDoctors()
                lblDoctor.Enabled = True
                CmbDoctor.Enabled = True
            Else
                lblDoctor.Enabled = False
                CmbDoctor.Enabled = False
            End If
        Catch Ex As Exception
            MsgBox(Ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
#End Region


End Class
