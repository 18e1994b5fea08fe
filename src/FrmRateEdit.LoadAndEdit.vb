Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Drawing.Color
Imports BusServices
Partial Public Class FrmRateEdit
    Inherits System.Windows.Forms.Form

    Private Sub FrmRateEdit_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Runs on every close of this form and passes the form itself to EnableMenus.
        EnableMenus(Me)
    End Sub

    Private Sub frmBatchMaster_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try


            Dim AdoRs As DataSet
            Dim I As Integer

            Dim objSonataSettings As BusServices.bsBatchMaster
            Dim bsMisc As BusServices.bsMiscelleanous
            Dim ParameterIBISFile As String

            ' This comes first because Mandatory and the rate-type loops below index TextBoxArray
            ' and LabelArray, which hold nothing until they are filled here.
            Call SetControlsToArray()

            AdoRs = New DataSet
            objSonataSettings = New BusServices.bsBatchMaster
            bsMisc = New BusServices.bsMiscelleanous
            ParameterIBISFile = gstrFilePath_IbisParameter & "IbisParameters.xml"

            SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)

            ' Both parameters are read before fgrSettingLoad, which uses them to set column
            ' widths. Reading them later would lay out the grid with default values.
            gblnManufacturerNameRequired = UCase(bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnManufacturerNameRequired", ParameterIBISFile, "")) = "TRUE"
            gstrHidePurPriceForLocations = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrHidePurPriceForLocations", ParameterIBISFile, "")
            Call Mandatory()

            With Me
                AdoRs = objSonataSettings.OpenRateTypes(gStrCompCode, gStrLOBCode)

                ' Rate types are numbered from 1 here but read from view rows numbered from 0. For
                ' example, with three rate types, labels 1 to 3 get "<ATTB_NAME>:" and text boxes
                ' 1 to 3 get the matching ATTB_ID as their Tag.
                For I = 1 To AdoRs.Tables(0).DefaultView.Count
                    .LabelArray(I).Text = Trim(AdoRs.Tables(0).DefaultView.Item(I - 1).Item("ATTB_NAME")) & ":"
                    .LabelArray(I).Visible = True
                    .TextBoxArray(I).Tag = Trim(AdoRs.Tables(0).DefaultView.Item(I - 1).Item("ATTB_ID"))
                Next


                ' The loop carries on from the counter the previous loop left behind, which is the
                ' rate-type count plus one. With three rate types it blanks and hides slots 4 to
                ' 9. If there are nine or more rate types, it does not run at all.
                For I = I To 9
                    .LabelArray(I).Text = ""
                    .LabelArray(I).Visible = False
                    .TextBoxArray(I).Visible = False
                    .TextBoxArray(I).Tag = ""
                Next
                ' The same rate-type DataSet is handed to the grid setup, so the grid headers and
                ' the entry labels come from one query.
                Call fgrSettingLoad(AdoRs)
                .CmdCancel.Visible = True
            End With

            Call FillCombo()
            ' The Cancel handler is called with the load's own sender and arguments. After that,
            ' BrowseState puts the form into its read-only browse layout.
            Call CmdCancel_Click(sender, e)
            Call BrowseState()

            ' Only when gStrLocCode equals "HDOF" does the location combo stay selectable. Any
            ' other location is locked to gstrLocationName.
            If gStrLocCode <> "HDOF" Then
                IbisLocation.Enabled = False
                IbisLocation.Text = gstrLocationName
                IbisLocation.BackColor = White
            Else
                IbisLocation.Enabled = True
            End If
            ' This runs after BrowseState has set the height to 4500, so the grid opens at 480.
            fgrBatch.Height = 480

            AdoRs = Nothing
            objSonataSettings = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub
    Public Sub SetControlsToArray()

        ' The order fixes which physical text box answers to which rate-type number. It must match
        ' the order in LabelArray, because slot N of each array is read together everywhere.
        TextBoxArray(1) = txtrate
        TextBoxArray(2) = txtrate1
        TextBoxArray(3) = txtrate2
        TextBoxArray(4) = txtrate3
        TextBoxArray(5) = txtrate4
        TextBoxArray(6) = txtrate5
        TextBoxArray(7) = txtrate6
        TextBoxArray(8) = txtrate7
        TextBoxArray(9) = txtrate8

        LabelArray(1) = lblRate
        LabelArray(2) = lblRate1
        LabelArray(3) = lblRate2
        LabelArray(4) = lblRate3
        LabelArray(5) = lblRate4
        LabelArray(6) = lblRate5
        LabelArray(7) = lblRate6
        LabelArray(8) = lblRate7
        LabelArray(9) = lblRate8

    End Sub
    ''' <summary>
    ''' Colours the entry fields Bisque. BrowseState later turns some of them back to White, so the
    ''' final colours depend on which of the two ran last.
    ''' </summary>
    Public Sub Mandatory()
        With Me
            .txtbatch_id.BackColor = Bisque
            'UPGRADE_WARNING: Couldn't resolve default property of object icmbprod_name.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If .icmbprod_name.Text <> "" Then
                ' The date pickers are highlighted only when a product is selected and its Col3 is
                ' anything other than "N". With no product text, the dates keep their current
                ' colour.
                If .icmbprod_name.SelectedItem.Col3 <> "N" Then
                    .medmfg_date.BackColor = Bisque
                    .medexp_date.BackColor = Bisque
                End If
            End If
            .txtprod_name.BackColor = Bisque
            .IbisLocation.BackColor = Bisque
            .icmbprod_name.BackColor = Bisque
            .cmbProdCode.BackColor = Bisque
            .txtmrp.BackColor = Bisque
            .txtnrp.BackColor = Bisque
            .txttrf.BackColor = Bisque
            ' Only rate slots 1 to 8 are coloured here. Slot 9 gets Bisque from BrowseState's loop
            ' instead.
            .TextBoxArray(1).BackColor = Bisque
            .TextBoxArray(5).BackColor = Bisque
            .TextBoxArray(2).BackColor = Bisque
            .TextBoxArray(6).BackColor = Bisque
            .TextBoxArray(3).BackColor = Bisque
            .TextBoxArray(7).BackColor = Bisque
            .TextBoxArray(4).BackColor = Bisque
            .TextBoxArray(8).BackColor = Bisque
        End With
    End Sub
    ''' <summary>
    ''' The parameter has the same name as the form field adoRateTypesRs and hides it, so this
    ''' method reads only the DataSet passed in. The layout is: 0 row number, 1 narrow, 2 State, 3
    ''' hidden state ID, 4 to 11 batch data, 12 to 20 rate types, 21 Mfg. Type, 22 key.
    ''' </summary>
    Private Sub fgrSettingLoad(ByVal adoRateTypesRs As DataSet)
        Try

            With fgrBatch
                Dim i As Integer

                .Cols = 23
                .RowHeightMin = 315
                .set_ColWidth(0, 255) 'shows the row no
                .set_ColWidth(1, 350)
                .set_TextMatrix(0, 4, "Batch ID")
                .set_ColWidth(4, 1500)
                .set_ColAlignment(4, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_FixedAlignment(4, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_TextMatrix(0, 5, "MFG Date")
                .set_ColWidth(5, 1200)
                .set_ColAlignment(5, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_FixedAlignment(5, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_TextMatrix(0, 6, "EXP Date")
                .set_ColWidth(6, 1200)
                .set_ColAlignment(6, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_FixedAlignment(6, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_TextMatrix(0, 7, "MRP")
                .set_ColWidth(7, 1000)
                .set_ColAlignment(7, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_FixedAlignment(7, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_TextMatrix(0, 8, "UED")
                .set_ColWidth(8, 1000)
                .set_ColAlignment(8, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_FixedAlignment(8, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_TextMatrix(0, 9, "NSP")
                .set_ColWidth(9, 1000)
                .set_ColAlignment(9, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_FixedAlignment(9, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_TextMatrix(0, 10, "Sup. Price")
                ' A width of 0 keeps the column and its data in the grid but makes it invisible to
                ' the user.
                If UCase(gstrHidePurPriceForLocations) = "TRUE" Then
                    .set_ColWidth(10, 0)
                Else
                    .set_ColWidth(10, 1000)
                End If
                .set_ColAlignment(10, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_FixedAlignment(10, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_TextMatrix(0, 11, "Mfg. Name")
                .set_ColWidth(11, IIf(gblnManufacturerNameRequired = True, 1200, 0))
                .set_ColAlignment(11, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_FixedAlignment(11, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)


                .set_TextMatrix(0, 21, "Mfg. Type")
                ' Both branches give width 0, so column 21 stays hidden whatever the flag says.
                .set_ColWidth(21, IIf(gblnManufacturerNameRequired = True, 0, 0))
                .set_ColAlignment(21, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_FixedAlignment(21, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)

                ' Rate type i goes to column 11 + i, so i = 1 lands in column 12 and i = 9 in
                ' column 20. A column is shown only when row i - 1 exists and its ATTB_ID equals
                ' i. For example, with ATTB_IDs 1, 2 and 4, columns 12 and 13 are shown, column 14
                ' is hidden because 4 is not 3, and column 15 is hidden because there is no fourth
                ' row.
                If adoRateTypesRs.Tables(0).Rows.Count > 0 Then
                    For i = 1 To 9
                        If adoRateTypesRs.Tables(0).Rows.Count < i Then
                            .set_TextMatrix(0, (12 + i) - 1, "")
                            .set_ColWidth((12 + i) - 1, 0)
                        ElseIf i <> adoRateTypesRs.Tables(0).Rows(i - 1).Item("ATTB_ID") Then
                            .set_TextMatrix(0, (12 + i) - 1, "")
                            .set_ColWidth((12 + i) - 1, 0)
                        Else
                            .set_TextMatrix(0, (12 + i) - 1, Trim(adoRateTypesRs.Tables(0).Rows(i - 1).Item("ATTB_NAME")))
                            .set_ColWidth((12 + i) - 1, 1000)
                        End If
                        .set_ColAlignment((12 + i) - 1, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                        .set_FixedAlignment((12 + i) - 1, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                    Next
                End If

                .set_TextMatrix(0, 2, "State")
                .set_ColWidth(2, 1500)
                .set_ColAlignment(2, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_FixedAlignment(2, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)

                .set_TextMatrix(0, 22, "Key Column")
                .set_ColWidth(22, -0)
                .set_ColAlignment(22, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_FixedAlignment(22, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)

                .set_TextMatrix(0, 3, "State ID")
                ' Column 3 has width 0 but keeps each row's state ID, so rows can be matched
                ' against entries in lstState.
                .set_ColWidth(3, 0) ''''I have Set the Column Width to Zero because this code is given so that We can get State ID to Compare with lstState.Index When we Check State to Edit.
                .set_ColAlignment(3, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_FixedAlignment(3, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
            End With

        Catch ex As Exception
            ' The error is rethrown with the form's type name and the failing method's name added.
            ' Load catches it and shows it in a message box.
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Sub
    ''' <summary>
    ''' Switches the form to browse mode: the entry frame is hidden, the fields are read-only and
    ''' white, the rate boxes are read-only, and the state list is disabled. It then refreshes the
    ''' grid headers and empties the entry fields.
    ''' </summary>
    Private Sub BrowseState()

        Dim i As Integer
        Dim State As Boolean
        State = True
        Try

            With Me

                .txtmfg_name.Visible = False
                ' State is always True here, so Edit is enabled exactly when the user holds the
                ' edit right.
                .CmdEdit.Enabled = State And mblnCanEdit
                .CmdSave.Enabled = False
                .CmdCancel.Enabled = True
                .fraEntry.Visible = False
                .cmdView.Enabled = True

                .IbisLocation.Enabled = False
                .txtprod_name.Enabled = False
                .txtbatch_id.Enabled = False

                .txtprod_name.BackColor = White
                .txtbatch_id.BackColor = White
                .txtmfg_name.ReadOnly = True
                txtmfg_name.BackColor = White
                .txtmrp.ReadOnly = True
                .txtued.ReadOnly = True
                .txtnrp.ReadOnly = True
                .txttrf.ReadOnly = True
                .txtmrp.BackColor = White
                .txtued.BackColor = White
                .txtnrp.BackColor = White
                .txttrf.BackColor = White

                .LblSearch.Visible = False
                .Lbl1.Visible = False

                Call ClearFg()

                .chkTaxPaid.CheckState = System.Windows.Forms.CheckState.Unchecked

                For i = 1 To 9
                    .TextBoxArray(i).ReadOnly = True
                    .TextBoxArray(i).BackColor = Bisque
                Next

                ' BrowseState sets the height to 4500, but CmdEdit_Click shrinks the grid to 230
                ' to make room for the entry frame. Load sets it to 480 afterwards.
                .fgrBatch.Height = 4500

                .cmdSelectAll.Enabled = False
                .lstState.Enabled = False
            End With
            ClearForm()
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Queries the rate types again on every call and rewrites only header row 0. Data rows and
    ''' column widths are left unchanged.
    ''' </summary>
    Public Sub ClearFg()
        Dim AdoRs As DataSet
        Dim i As Integer
        Dim AdoObj As BusServices.bsBatchMaster

        AdoObj = New BusServices.bsBatchMaster
        AdoRs = New DataSet

        Try
            With fgrBatch

                .set_TextMatrix(0, 4, "Batch ID")
                .set_TextMatrix(0, 5, "MFG Date")
                .set_TextMatrix(0, 6, "EXP Date")
                .set_TextMatrix(0, 7, "MRP")
                .set_TextMatrix(0, 8, "UED")
                .set_TextMatrix(0, 9, "NSP")
                .set_TextMatrix(0, 10, "Sup. Price")
                .set_TextMatrix(0, 11, "Mfg. Name")


                AdoRs = AdoObj.OpenRateTypes(gStrCompCode, gStrLOBCode)

                ' This uses the same column-matching rule as fgrSettingLoad: rate type i is titled
                ' only when view row i - 1 has ATTB_ID equal to i. Here, though, columns 12 to 20
                ' are set right-aligned, which replaces the left alignment that fgrSettingLoad
                ' gave them.
                If AdoRs.Tables(0).DefaultView.Count > 0 Then
                    For i = 1 To 9
                        If AdoRs.Tables(0).DefaultView.Count < i Then
                            .set_TextMatrix(0, (12 + i) - 1, "")
                        ElseIf i <> AdoRs.Tables(0).DefaultView.Item(i - 1).Item("ATTB_ID") Then
                            .set_TextMatrix(0, (12 + i) - 1, "")
                        Else
                            .set_TextMatrix(0, (12 + i) - 1, Trim(AdoRs.Tables(0).Rows(i - 1).Item("ATTB_NAME")))
                        End If
                        .set_ColAlignment((12 + i) - 1, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                        .set_FixedAlignment((12 + i) - 1, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                    Next
                End If


                .set_TextMatrix(0, 2, "State")
                .set_TextMatrix(0, 22, "Key Column")
                ' Moving to row 0 makes the following CellFontBold apply to the current column's
                ' header cell.
                .Row = 0
                .CellFontBold = False
            End With
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

        AdoObj = Nothing
        AdoRs = Nothing
    End Sub

    ''' <summary>
    ''' The combos are filled in this order. Any exception in one of them stops the rest and is
    ''' rethrown with this method's name.
    ''' </summary>
    Private Sub FillCombo()
        Try
            FillProducts()
            FillLocations()
            FillManufName()
            FillManufType()
            FillState()
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

#Region "Edit Details"
    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click


        Dim i As Integer
        ' The handler returns silently unless the user has the edit right and the button is
        ' currently enabled. Because of this, a direct call does nothing when Edit is greyed out.
        If mblnCanEdit = False Or CmdEdit.Enabled = False Then Exit Sub

        Try

            'UPGRADE_WARNING: Couldn't resolve default property of object icmbprod_name.SelectedItem. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If Not icmbprod_name.SelectedItem Is Nothing Then
                'UPGRADE_WARNING: Couldn't resolve default property of object icmbprod_name.SelectedItem. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                If Trim(icmbprod_name.Text) = "" Then
                    MsgBox("Select a valid Product.", MsgBoxStyle.Information, "Message")
                    icmbprod_name.Focus()
                    Exit Sub
                End If
            Else
                MsgBox("Select a valid Product.", MsgBoxStyle.Information, "Message")
                icmbprod_name.Focus()
                Exit Sub
            End If

            'UPGRADE_WARNING: Couldn't resolve default property of object IbisLocation.SelectedItem. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If Not IbisLocation.SelectedItem Is Nothing Then
                'UPGRADE_WARNING: Couldn't resolve default property of object IbisLocation.SelectedItem. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                If Trim(IbisLocation.Text) = "" Then
                    MsgBox("Select Location .", MsgBoxStyle.Information, "Message")
                    IbisLocation.Focus()
                    Exit Sub
                End If
            Else
                MsgBox("Select Location .", MsgBoxStyle.Information, "Message")
                IbisLocation.Focus()
                Exit Sub
            End If

            ' When supplier prices are hidden, editing is refused entirely and the form stays in
            ' browse mode.
            If UCase(gstrHidePurPriceForLocations) = "TRUE" Then
                MsgBox("Can't Edit... As you don't have rights to Edit Supplier Price", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If


            Cursor = System.Windows.Forms.Cursors.AppStarting

            ' The mode is set to "ADD" even though this handler enters editing. mblnEditFlag is
            ' what records that editing is in progress.
            _StrMode = "ADD"
            Lbl1.Visible = False

            ' Mandatory runs before ActionState, and ActionState calls ClearForm because bEdit is
            ' False. The product text is therefore copied into txtprod_name only after the fields
            ' have been cleared.
            Call Mandatory()
            fgrBatch.Height = 230
            IbisLocation.Enabled = False
            mblnEditFlag = True


            Call ActionState()

            fraEntry.Visible = True


            txtprod_name.Text = icmbprod_name.Text
            'UPGRADE_WARNING: Couldn't resolve default property of object icmbprod_name.Col3. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If Trim(icmbprod_name.SelectedItem.col3) = "N" Then
                For i = 0 To lstState.Items.Count - 1
                    lstState.Items.Item(i).Checked = False
                    lstState.Items.Item(i).Checked = True
                Next
            Else
                For i = 0 To lstState.Items.Count - 1
                    lstState.Items.Item(i).Checked = False
                Next
            End If

            'UPGRADE_WARNING: Couldn't resolve default property of object icmbprod_name.Col3. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If Trim(icmbprod_name.SelectedItem.col3) = "N" Then
                ' This check must come after ActionState, which always enables lstState and
                ' cmdSelectAll. Here they are disabled again for "N" products.
                lstState.Enabled = False
                cmdSelectAll.Enabled = False
            Else
                lstState.Enabled = True
                cmdSelectAll.Enabled = True
            End If
            txtbatch_id.Enabled = False
            lstState.MultiSelect = True
            txtmrp.Focus()

            cmdView.Enabled = False
            txtInformation.Text = "Editing"
            ' On an exception the catch shows the message but does not reach this line, so the
            ' AppStarting cursor set above stays in place.
            Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub
    ''' <summary>
    ''' Opens the entry frame for input. Edit is disabled, Save follows mblnCanSave, and the batch,
    ''' price and rate boxes become writable. The product combo is locked. Unless bEdit is True, the
    ''' entry fields are also cleared.
    ''' </summary>
    Private Sub ActionState(Optional ByVal bEdit As Boolean = False)

        Dim i As Integer
        Dim State As Boolean
        State = True
        Try
            With Me


                .CmdEdit.Enabled = False
                ' State is always True here, so Save is enabled exactly when mblnCanSave is set.
                .CmdSave.Enabled = State And mblnCanSave
                .CmdCancel.Enabled = True

                .fraEntry.Visible = True

                .icmbprod_name.Enabled = False
                .txtprod_name.ReadOnly = True
                .txtbatch_id.ReadOnly = False
                .txtmrp.ReadOnly = False
                .txtued.ReadOnly = False
                .txtnrp.ReadOnly = False
                .txttrf.ReadOnly = False
                .txtmfg_name.ReadOnly = False

                For i = 1 To 9
                    .TextBoxArray(i).ReadOnly = False
                Next

                .cmdSelectAll.Enabled = True
                .lstState.Enabled = True

            End With

            ' CmdEdit_Click calls this without an argument, so bEdit defaults to False and the
            ' entry fields are always wiped before the product name is filled in.
            If Not bEdit = True Then
                Call ClearForm()
            End If


        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Sub
    ''' <summary>
    ''' Empties the batch, price and manufacturer fields and all nine rate boxes. The grid, the
    ''' state checks and the product and location combos are left as they are.
    ''' </summary>
    Private Sub ClearForm()
        Dim i As Integer
        Try
            With Me

                .txtbatch_id.Text = ""
                .txtmrp.Text = ""
                .txtued.Text = ""
                .txtnrp.Text = ""
                .txttrf.Text = ""
                .txtmfg_name.Text = ""
                'UPGRADE_WARNING: Couldn't resolve default property of object .icmbmanuf_name.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                .icmbmanuf_name.Text = ""
                'UPGRADE_WARNING: Couldn't resolve default property of object .icmbmanuf_type.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                .icmbmanuf_type.Text = ""

                For i = 1 To 9
                    .TextBoxArray(i).Text = ""
                Next

            End With

        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Sub
#End Region
End Class
