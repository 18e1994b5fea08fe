Imports System.Data
Imports System.Data.SqlClient
Imports System.Math
Imports BusServices
Partial Public Class frmBonusMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts a new scheme; it does nothing unless the user holds the add right and the Add button
    ''' is enabled.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        If mblnCanAdd = False Or CmdAdd.Enabled = False Then Exit Sub
        Try
            ' Set before ActionState so that ClearForm, reached through ActionState(False),
            ' already sees add mode and skips blanking the scheme number.
            mblnAddFlag = True
            ' False means a fresh entry: the Add, Find, Edit and Delete buttons are disabled,
            ' inputs are enabled, the deactivation date is hidden and the whole form is cleared.
            ActionState(False)
            With Me
                .tabBonus.SelectedIndex = 0
                .txtInformation.Text = "Adding"
                ' The placeholder "NEW" stands in for a number not yet assigned, and the box is
                ' disabled again because ActionState has just enabled it.
                .txtscheme_no.Text = "NEW"
                .txtscheme_no.Enabled = False
                ' Dropping to one row discards every existing slab line; going back to two leaves
                ' one empty data row under the header, and that row becomes current.
                .fgrslab.Rows = 1
                .fgrslab.Rows = 2
                .fgrslab.Row = 1
                .cmbscheme_type.Focus()
                ''****Set the default values for form fields ...(specific to the form)
                fgSettingAddEdit()
                ' The first scheme type becomes the default selection for a new entry.
                .cmbscheme_type.SelectedIndex = 0
                cmbloc_id.Text = ""
                ' Both validity dates start at the login date, matching what ClearForm sets.
                medfrom_dt.Value = gStrLoginDate
                medupto_dt.Value = gStrLoginDate
                .CmbIsActive.Text = "Active"
                ' Besides the controls ActionState already enabled, this also enables CmbIsActive,
                ' CmbDoctor, chkIsExclusive and chkOrderBased, which ActionState does not touch.
                CmbIsActive.Enabled = True
                cmbTaxBase.Enabled = True
                cmbacc_Name.Enabled = True
                cmbcust_type_id.Enabled = True
                CmbDoctor.Enabled = True
                cmbloc_id.Enabled = True
                cmbprod_short_name.Enabled = True
                cmbscheme_type.Enabled = True
                chkIsExclusive.Enabled = True
                chkOrderBased.Enabled = True
            End With
        Catch ex As Exception
            ' As an event handler this is the top of the call chain, so the ApplicationException
            ' raised by ActionState or ClearForm ends up in a message box here.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Moves the form from browsing into editing. bShow is always True, so Save is enabled exactly
    ''' when mblnCanSave is set; when bEdit is True the current values and the deactivation date
    ''' stay in place.
    ''' </summary>
    Private Sub ActionState(Optional ByVal bEdit As Boolean = False)
        Dim bShow As Boolean
        bShow = True
        Try
            With Me
                .CmdAdd.Enabled = False
                .CmdFind.Enabled = False
                .CmdEdit.Enabled = False
                .CmdDelete.Enabled = False
                .CmdSave.Enabled = bShow And mblnCanSave
                .txtscheme_no.Enabled = True
                .cmbscheme_type.Enabled = True
                .txtscheme_desc.Enabled = True
                .medfrom_dt.Enabled = True
                .medupto_dt.Enabled = True
                .cmbprod_short_name.Enabled = True
                .cmbloc_id.Enabled = True
                .cmbcust_type_id.Enabled = True
                .cmbTaxBase.Enabled = True
                .cmbacc_Name.Enabled = True
                txtGrace_period.Enabled = True
                .mskDeactivated.Enabled = True
                ' Scheme description input is capped at 180 characters.
                .txtscheme_desc.MaxLength = 180
                If bEdit = False Then
                    .lblDeactivate.Visible = False
                    .mskDeactivated.Visible = False
                    ClearForm()
                End If
            End With
        Catch ex As Exception
            ' The message, the form's type name and the name of the failing method are joined so
            ' that the caller's message box shows where the error arose.
            Throw New ApplicationException(ex.Message + ControlChars.NewLine + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Blanks every input. Text is cleared first and SelectedIndex is then set to -1 so that a
    ''' combo keeps neither typed text nor a selected item.
    ''' </summary>
    Private Sub ClearForm()

        Dim ua As Integer
        Try
            ' In add mode the scheme number is kept; CmdAdd_Click writes "NEW" into it afterwards
            ' in any case.
            If mblnAddFlag = False Then
                Me.txtscheme_no.Text = ""
            End If
            Me.cmbscheme_type.Text = ""
            Me.txtscheme_desc.Text = ""
            Me.chkprod_id.Checked = False
            Me.cmbprod_short_name.Text = ""
            Me.cmbloc_id.Text = ""
            Me.cmbloc_id.SelectedIndex = -1
            Me.cmbcust_type_id.Text = ""
            Me.cmbcust_type_id.SelectedIndex = -1

            Me.cmbTaxBase.Text = ""
            Me.cmbTaxBase.SelectedIndex = -1
            Me.chkacc_id.Checked = False
            Me.cmbacc_Name.Text = ""
            Me.txtGrace_period.Text = ""
            Me.cmbacc_Name.SelectedIndex = -1
            Me.cmbprod_short_name.SelectedIndex = -1
            Me.cmbacc_Name.Text = ""
            Me.cmbacc_Name.SelectedIndex = -1
            Me.cmbFreeProdName.Text = ""
            Me.cmbFreeProdName.SelectedIndex = -1
            ' Despatch date becomes the default basis, and the order-date option is unchecked to
            ' match.
            Me.optDespatchDate.Checked = True
            Me.txtGrace_period.Text = ""
            Me.optOrderDate.Checked = False
            Me.lblSearchCriteria.Visible = False
            Me.lblSearch.Visible = False
            Me.lblSearchCriteria.Text = ""
            ' Setting Rows to 2 keeps the header row plus one data row; assigning Text then clears
            ' only the grid's current cell.
            Me.fgrslab.Rows = 2
            Me.fgrslab.Text = ""
            Me.flxList.Rows = 2
            Me.flxList.Text = ""
            Me.CmbDoctor.Text = ""
            Me.mskDeactivated.Text = ""
            Me.CmbLobCode.Text = ""
            ' Dates go back to the login date and not to an empty value, because the pickers
            ' always hold a date.
            Me.medupto_dt.Value = gStrLoginDate
            Me.medfrom_dt.Value = gStrLoginDate
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + ControlChars.NewLine + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Calls EnableMenus with this form when it closes.
    ''' </summary>
    Private Sub frmBonusMaster_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' The order matters: rights are read first so the flags are set before the buttons are shown
    ''' at the end, and FillCombo runs before FillProducts because FillProducts filters by the line
    ''' of business that FillCombo has just left unselected.
    ''' </summary>
    Private Sub frmBonusMaster_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Lets the form receive key events before the focused control does.
        Me.KeyPreview = True
        Dim bsBonusMaster As New bsBonusMaster
        Try
            SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            With Me
                Call SetFlxList()
                ' This runs before FillCombo, so the scheme type combo has no selection yet and
                ' only the fixed slab headings are set.
                Call fgrSettingLoad()
                ' Status choices are fixed in code, and Clear stops a second load from adding them
                ' twice.
                .CmbIsActive.Items.Clear()
                .CmbIsActive.Items.Add("Active")
                .CmbIsActive.Items.Add("InActive")
                .CmbIsActive.Items.Add("All")
            End With
            Call FillCombo()
            Call FillProducts()
            ' Locations are loaded for the login location and company, using the default "%"
            ' pattern.
            Call FillLocations(gStrLocCode, gStrCompCode)
            Call BrowseState()
            Call SetMandetoryFields()
            ' Checking and then unchecking each picker leaves both the from and upto dates
            ' unchecked when the form opens.
            Me.medfrom_dt.Checked = True
            Me.medfrom_dt.Checked = False
            Me.medupto_dt.Checked = True
            Me.medupto_dt.Checked = False
            ' Buttons the user has no right to are hidden rather than just disabled.
            Me.CmdAdd.Visible = mblnCanAdd
            Me.CmdEdit.Visible = mblnCanEdit
            Me.CmdSave.Visible = mblnCanSave
            Me.CmdDelete.Visible = mblnCanDelete
            Me.CmdFind.Visible = mblnCanFind
            bsBonusMaster = Nothing

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub
    ''' <summary>
    ''' Lays out the list grid as a header row over ten columns. Column 0 is a narrow selector, and
    ''' ProductID in column 2 has width 0, so it can hold a value without showing it.
    ''' </summary>
    Public Sub SetFlxList()
        Try
            With Me.flxList
                .Cols = 10
                .Rows = 1
                .ColWidth(0) = 255
                .ColWidth(1) = 1500
                .ColWidth(2) = 0
                .ColWidth(3) = 1600
                .ColWidth(4) = 3000
                .ColWidth(5) = 1200
                .ColWidth(6) = 1200
                .ColWidth(7) = 1200
                .ColWidth(8) = 1200
                .ColWidth(9) = 2000
                .TextMatrix(0, 1) = "Scheme No."
                .TextMatrix(0, 2) = "ProductID"
                .TextMatrix(0, 3) = "Product Code"
                .TextMatrix(0, 4) = "Product"
                .TextMatrix(0, 5) = "From Date"
                .TextMatrix(0, 6) = "To Date"
                .TextMatrix(0, 7) = "Status"
                .TextMatrix(0, 8) = "Exclusive"
                .TextMatrix(0, 9) = "Scheme Description"
                .ColAlignment(1) = MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter
                .ColAlignment(3) = MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter
                .ColAlignment(4) = MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter
                .ColAlignment(5) = MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter
                .ColAlignment(6) = MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter
                .ColAlignment(7) = MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter
                .ColAlignment(8) = MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter
                .ColAlignment(9) = MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter
                Dim intcnt As Int32
                ' MSFlexGrid sets cell fonts only on the current cell, so the loop moves to each
                ' header cell in turn to clear the bold style.
                For intcnt = 0 To .Cols - 1

                    .Row = 0
                    .Col = intcnt
                    .CellFontBold = False

                Next
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + ControlChars.NewLine + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Lays out the eight-column slab grid. From and Upto sit in columns 1 and 2, and the heading
    ''' of column 3 follows col2 of the selected scheme type. For example, col2 "S000006" gives the
    ''' heading "[ % ]", and in add mode it also gives column 4 a width of 0 and hides txtFreeValue.
    ''' </summary>
    Private Sub fgrSettingLoad()
        Try
            With Me.fgrslab
                .Cols = 8
                .ColWidth(0) = 250
                .TextMatrix(0, 1) = "From"
                .ColWidth(1) = 1250
                .ColAlignment(1) = MSFlexGridLib.AlignmentSettings.flexAlignRightCenter
                .TextMatrix(0, 2) = "Upto"
                .ColWidth(2) = 1250
                .ColAlignment(2) = MSFlexGridLib.AlignmentSettings.flexAlignRightCenter
                If Not IsNothing(cmbscheme_type.SelectedItem) Then
                    If Not cmbscheme_type.SelectedItem Is Nothing Then
                        If cmbscheme_type.SelectedItem.col2 = "S000003" Then
                            .TextMatrix(0, 3) = "Grace Period"
                        ElseIf cmbscheme_type.SelectedItem.col2 = "S000004" Or cmbscheme_type.SelectedItem.col2 = "S000009" Or cmbscheme_type.SelectedItem.col2 = "S000010" Then
                            .TextMatrix(0, 3) = "Rate"
                        ElseIf cmbscheme_type.SelectedItem.col2 = "S000005" Or cmbscheme_type.SelectedItem.col2 = "S000006" Or cmbscheme_type.SelectedItem.col2 = "S000007" Or cmbscheme_type.SelectedItem.col2 = "S000011" Then
                            .TextMatrix(0, 3) = "[ % ]"
                        Else
                            ' Any scheme type code not listed above gets the heading Base Value.
                            .TextMatrix(0, 3) = "Base Value"
                        End If
                        .ColWidth(3) = 1250
                        .ColAlignment(3) = MSFlexGridLib.AlignmentSettings.flexAlignRightCenter
                        If mblnAddFlag = True Then
                            ' The codes listed here have no free quantity, so in add mode the Free
                            ' Value column is hidden. Any other code shows it at width 1250 and
                            ' makes txtFreeValue visible.
                            If cmbscheme_type.SelectedItem.col2 = "S000003" Or cmbscheme_type.SelectedItem.col2 = "S000004" Or cmbscheme_type.SelectedItem.col2 = "S000005" Or cmbscheme_type.SelectedItem.col2 = "S000006" Or cmbscheme_type.SelectedItem.col2 = "S000007" Or cmbscheme_type.SelectedItem.col2 = "S000009" Or cmbscheme_type.SelectedItem.col2 = "S000010" Or cmbscheme_type.SelectedItem.col2 = "S000011" Then
                                .ColWidth(4) = 0
                                txtFreeValue.Visible = False

                            Else
                                .ColWidth(4) = 1250
                                If txtFreeValue.Visible = False Then
                                    txtFreeValue.Visible = True
                                End If
                            End If
                        End If
                    Else
                        .ColWidth(4) = 0
                        .ColWidth(3) = 1250
                    End If
                End If
                ' The heading is always written, even while a width of 0 hides the column.
                .TextMatrix(0, 4) = "Free Value"
                .ColAlignment(4) = MSFlexGridLib.AlignmentSettings.flexAlignRightCenter
                .TextMatrix(0, 6) = "Disc Rate"
                ' Columns 5, 6 and 7 are given width 0 and so never show. Column 6 is headed
                ' twice, and the later heading, Rate Base, is the one that remains.
                .ColWidth(5) = 0
                .ColAlignment(6) = MSFlexGridLib.AlignmentSettings.flexAlignRightCenter
                .TextMatrix(0, 7) = "Disc Price"
                .ColWidth(7) = 0
                .ColAlignment(7) = MSFlexGridLib.AlignmentSettings.flexAlignRightCenter
                .TextMatrix(0, 6) = "Rate Base"
                .ColWidth(6) = 0
                ' This writes to row 1, so the grid must already have at least two rows when the
                ' method runs.
                .TextMatrix(1, 1) = ""
            End With

        Catch ex As Exception
            Throw New ApplicationException(ex.Message + ControlChars.NewLine + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the scheme type combo from OpenState, showing REASON_NAME and passing REASON_ID as the
    ''' second column. It then binds the line-of-business combo to the LOB table and leaves it with
    ''' no selection.
    ''' </summary>
    Private Sub FillCombo()
        Dim dsData As New DataSet
        Dim dsData1 As New DataSet
        Dim bsBonusMaster As New bsBonusMaster
        Dim ObjWSBonusMaster As New BusServices.WsBonusMaster.WsBonusMaster
        Dim ObjUtilities As New Utilities.Utilities
        Dim strCols(3) As String
        Try
            '-------------------------------------combo init------------------------------------------------
            cmbscheme_type.Text = ""
            ' The old items are cleared so that a repeat call does not list each scheme type
            ' twice.
            cmbscheme_type.Items.Clear()
            '-------------------------------------------------------------------------------------------
            dsData = bsBonusMaster.OpenState
            strCols(0) = "REASON_NAME" : strCols(1) = "REASON_ID" : strCols(2) = "" : strCols(3) = ""
            ObjUtilities.Fill_IBISCombo(cmbscheme_type, dsData, strCols)
            dsData = Nothing
            bsBonusMaster = Nothing
            ObjUtilities = Nothing
            dsData1 = ObjWSBonusMaster.OpenLob

            ' The combo is bound through DataSource, showing LOB_NAME and using LOB_ID as
            ' SelectedValue, which FillProducts passes to OpenProduct.
            CmbLobCode.DataSource = dsData1.Tables("LOB")
            CmbLobCode.DisplayMember = "LOB_NAME"
            CmbLobCode.ValueMember = "LOB_ID"
            CmbLobCode.SelectedIndex = -1
        Catch ex As Exception
            ' The error is shown in the information box and then raised again, so the Load handler
            ' also reports it in a message box.
            txtInformation.Text = "ERROR Occured : " & ex.Message
            dsData = Nothing
            bsBonusMaster = Nothing
            ObjUtilities = Nothing
            Throw New ApplicationException(ex.Message + ControlChars.NewLine + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try

    End Sub
    ''' <summary>
    ''' Reloads both product combos from one OpenProduct call, filtered by the selected line of
    ''' business. Each combo gets product name, code and id as its columns, so the free-product list
    ''' always matches the main product list.
    ''' </summary>
    Sub FillProducts(Optional ByVal strBatchItem As String = "%")
        Dim dsData As New DataSet
        Dim bsBonusMaster As New bsBonusMaster
        Dim ObjUtilities As New Utilities.Utilities
        Dim ua As String
        Dim strCols(3), StrCol1(3) As String
        Try
            '-------------------------------------combo init------------------------------------------------
            dsData = bsBonusMaster.OpenProduct(CStr(Me.CmbLobCode.SelectedValue), "%")

            ' Both combos are cleared before they are filled, so repeat calls replace the lists
            ' rather than add to them.
            cmbprod_short_name.Text = ""
            cmbprod_short_name.Items.Clear()
            cmbFreeProdName.Items.Clear()
            '-------------------------------------------------------------------------------------------
            StrCol1(0) = "PROD_NAME" : StrCol1(1) = "PROD_CODE" : StrCol1(2) = "PROD_ID" : StrCol1(3) = ""

            strCols(0) = "PROD_NAME" : strCols(1) = "PROD_CODE" : strCols(2) = "PROD_ID" : strCols(3) = ""
            With ObjUtilities
                .Fill_IBISCombo(cmbprod_short_name, dsData, strCols)
                .Fill_IBISCombo(cmbFreeProdName, dsData, StrCol1)
            End With

            dsData = Nothing
            bsBonusMaster = Nothing
            ObjUtilities = Nothing
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            dsData = Nothing
            bsBonusMaster = Nothing
            ObjUtilities = Nothing
            Throw New ApplicationException(ex.Message + ControlChars.NewLine + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the location combo for the given location and company; strLoc is passed through as a
    ''' pattern and defaults to "%".
    ''' </summary>
    Sub FillLocations(ByVal strLocID As String, ByVal strCompanyID As String, Optional ByVal strLoc As String = "%")

        Dim dsData As New DataSet
        Dim bsBonusMaster As New bsBonusMaster
        Dim ObjUtilities As New Utilities.Utilities
        Dim ua As String
        Dim strCol1(1) As String
        Try
            '-------------------------------------combo init------------------------------------------------
            dsData = bsBonusMaster.FillLocations(strLocID, strCompanyID, strLoc)

            cmbloc_id.Text = ""
            ' The old entries are cleared so that a reload replaces the list rather than adding to
            ' it.
            cmbloc_id.Items.Clear()
            '-------------------------------------------------------------------------------------------
            strCol1(0) = "LOC_NAME" : strCol1(1) = "LOC_ID"
            With ObjUtilities
                .Fill_IBISCombo(cmbloc_id, dsData, strCol1)
            End With

            dsData = Nothing
            bsBonusMaster = Nothing
            ObjUtilities = Nothing
        Catch ex As Exception
            ' As in FillCombo, the error is written to the information box and then wrapped for
            ' the caller.
            txtInformation.Text = "ERROR Occured : " & ex.Message
            dsData = Nothing
            bsBonusMaster = Nothing
            ObjUtilities = Nothing
            Throw New ApplicationException(ex.Message + ControlChars.NewLine + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try

    End Sub
End Class
