Option Strict Off
Option Explicit On

Imports BusServices

Partial Public Class frmBatchMaster
    Inherits System.Windows.Forms.Form

#Region "Declaration"

#End Region

#Region " Windows Form Designer generated code "


    Private Sub frmBatchMaster_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Gives the menus back to the main window once this screen closes.
        Main.EnableMenus(Me)

    End Sub

#End Region

#Region "health v 1.0 form proc done"

    ''' <summary>
    ''' Builds the screen in dependency order: rights, control arrays, mandatory colours,
    ''' parameters, rate-type captions, grid layout, combo data, then the initial cancel/browse
    ''' state. Any exception along the way is shown in a message box, and the remaining setup steps
    ''' are skipped.
    ''' </summary>
    Private Sub frmBatchMaster_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Try
            Dim rsRateTypes As New DataSet
            Dim lngCount As Integer
            Dim objBatchMaster As New bsBatchMaster
            Dim objMisc As New bsMiscelleanous
            Dim strParamFileFullPath As String = gstrFilePath_IbisParameter & "IbisParameters.xml"

            ' The rights flags passed here are read later by CmdAdd_Click and ActionState to
            ' enable the Add and Save buttons.
            Call Main.SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)

            'Set the Controls with their respective values
            Call SetControlsToArray()

            ' Mandatory indexes TextBoxArray, so SetControlsToArray must already have filled it.
            Call Mandatory()

            ' The flag is True only when its text is TRUE in any case, so a missing one gives False
            ' and the load goes on.
            gblnManufacturerNameRequired = UCase(objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnManufacturerNameRequired", strParamFileFullPath, "")) = "TRUE"
            gstrHidePurPriceForLocations = objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrHidePurPriceForLocations", strParamFileFullPath, "")

            With Me
                ' Rows are read by position, so row n-1 drives the label and text box in array
                ' slot n.
                rsRateTypes = objBatchMaster.OpenRateTypes(gStrCompCode, gStrLOBCode)

                'Show the Label and textbox for each rate type, hide the rest
                For lngCount = 1 To rsRateTypes.Tables(0).DefaultView.Count

                    ' Row 0 fills slot 1 (lblRate/txtrate), row 1 fills slot 2, and so on. The
                    ' label shows the trimmed ATTB_NAME followed by a colon.
                    .LabelArray(lngCount).Text = Trim(rsRateTypes.Tables(0).DefaultView.Item(lngCount - 1).Item("ATTB_NAME")) & ":"
                    .LabelArray(lngCount).Visible = True

                    ' The rate type's ATTB_ID is stored in the text box Tag, so the box carries
                    ' the identity of the rate it edits.
                    .TextBoxArray(lngCount).Tag = Trim(rsRateTypes.Tables(0).DefaultView.Item(lngCount - 1).Item("ATTB_ID"))

                Next lngCount
                ' The For variable keeps its exit value, count+1, so this loop carries on from the
                ' first unused slot. For example, with 3 rate types, slots 4 to 9 are blanked and
                ' hidden.
                For lngCount = lngCount To 9
                    .LabelArray(lngCount).Text = ""
                    .LabelArray(lngCount).Visible = False
                    .TextBoxArray(lngCount).Visible = False
                    .TextBoxArray(lngCount).Tag = ""
                Next lngCount
                ' Must run after the two parameters are read, because the column widths depend on
                ' them.
                Call fgrSettingLoad(rsRateTypes)
                .CmdCancel.Visible = True
            End With

            FillCombo()
            ' Reuses the Cancel handler to put the freshly loaded form into its starting state.
            Call CmdCancel_Click(eventSender, eventArgs)
            ' Only the "HDOF" location code may pick another location. Every other login is fixed
            ' to its own location name.
            If gStrLocCode = "HDOF" Then
                Me.IbisLocation.Enabled = True
            Else
                Me.IbisLocation.Enabled = False
                Me.IbisLocation.Text = gstrLocationName
            End If
            ' Collapsed grid height used in browse mode; CmdAdd_Click shrinks it further to 230
            ' while entering.
            fgrBatch.Height = 480
            cmbProdCode.Focus()
            ' Focus ends on the product name combo, since the later Focus call wins.
            Me.icmbprod_name.Focus()
            rsRateTypes = Nothing

            objBatchMaster = Nothing
            objMisc = Nothing

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")

        End Try

    End Sub

    ''' <summary>
    ''' Index 0 is left unused so that array positions match the 1-based rate-type numbering used in
    ''' Load, the grid and the ClearForm loops.
    ''' </summary>
    Public Sub SetControlsToArray()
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
    ''' Bisque marks a required field. BrowseState turns several of these back to white, so
    ''' CmdAdd_Click calls this again on entering add mode. Rate boxes 1 to 8 are coloured here,
    ''' while BrowseState colours all nine.
    ''' </summary>
    Sub Mandatory()
        With Me
            .txtbatch_id.BackColor = System.Drawing.Color.Bisque
            .txtprod_name.BackColor = System.Drawing.Color.Bisque
            .IbisLocation.BackColor = System.Drawing.Color.Bisque
            .icmbprod_name.BackColor = System.Drawing.Color.Bisque
            .cmbProdCode.BackColor = System.Drawing.Color.Bisque
            .icmbprod_name.BackColor = System.Drawing.Color.Bisque
            .txtmrp.BackColor = System.Drawing.Color.Bisque
            .txtnrp.BackColor = System.Drawing.Color.Bisque
            .txttrf.BackColor = System.Drawing.Color.Bisque
            .TextBoxArray(1).BackColor = System.Drawing.Color.Bisque
            .TextBoxArray(5).BackColor = System.Drawing.Color.Bisque
            .TextBoxArray(2).BackColor = System.Drawing.Color.Bisque
            .TextBoxArray(6).BackColor = System.Drawing.Color.Bisque
            .TextBoxArray(3).BackColor = System.Drawing.Color.Bisque
            .TextBoxArray(7).BackColor = System.Drawing.Color.Bisque
            .TextBoxArray(4).BackColor = System.Drawing.Color.Bisque
            .TextBoxArray(8).BackColor = System.Drawing.Color.Bisque
        End With
    End Sub

    ''' <summary>
    ''' Lays out all 24 grid columns (0 to 23). Columns 13 to 21 carry the rate types, column 1 the
    ''' state, and 23 a hidden key. The parameter shadows the form field of the same name, so only
    ''' the passed DataSet is read.
    ''' </summary>
    Private Sub fgrSettingLoad(ByVal adoRateTypesRs As DataSet)

        Dim lngCounter As Integer
        Try
            With Me.fgrBatch
                ' Fixes the column count at 24, so column indexes 0 to 23 below are all valid.
                .Cols = 24

                .RowHeightMin = 315

                ' Column 0 is kept narrow.
                .set_ColWidth(0, 255)

                .set_TextMatrix(0, 3, "Batch ID")
                .set_ColWidth(3, 1500)
                .set_ColAlignment(3, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_FixedAlignment(3, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)

                .set_TextMatrix(0, 4, "Ref No")
                .set_ColWidth(4, 1500)
                .set_ColAlignment(4, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_FixedAlignment(4, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)

                .set_TextMatrix(0, 5, "Ref Date")
                .set_ColWidth(5, 1200)
                .set_ColAlignment(5, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_FixedAlignment(5, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)

                .set_TextMatrix(0, 6, "MFG Date")
                .set_ColWidth(6, 1200)
                .set_ColAlignment(6, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_FixedAlignment(6, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)

                .set_TextMatrix(0, 7, "EXP Date")
                .set_ColWidth(7, 1200)
                .set_ColAlignment(7, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_FixedAlignment(7, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)

                .set_TextMatrix(0, 8, "MRP")
                .set_ColWidth(8, 1000)
                .set_ColAlignment(8, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_FixedAlignment(8, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)

                .set_TextMatrix(0, 9, "UED")
                .set_ColWidth(9, 1000)
                .set_ColAlignment(9, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_FixedAlignment(9, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)

                .set_TextMatrix(0, 10, "NSP")
                .set_ColWidth(10, 1000)
                .set_ColAlignment(10, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_FixedAlignment(10, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)

                .set_TextMatrix(0, 11, "Sup. Price")

                ' Width 0 keeps the column in the grid but makes it invisible on screen.
                If UCase(gstrHidePurPriceForLocations) = "TRUE" Then
                    .set_ColWidth(11, 0)
                Else
                    .set_ColWidth(11, 1000)

                End If
                .set_ColAlignment(11, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_FixedAlignment(11, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)

                .set_TextMatrix(0, 12, "Mfg. Name")
                .set_ColWidth(12, CInt(IIf(gblnManufacturerNameRequired, 1200, 0)))
                .set_ColAlignment(12, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_FixedAlignment(12, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)


                .set_TextMatrix(0, 22, "Mfg. Type")
                ' Both branches give 0, so "Mfg. Type" is always hidden whatever the parameter
                ' says.
                .set_ColWidth(22, CInt(IIf(gblnManufacturerNameRequired, 0, 0)))
                .set_ColAlignment(22, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_FixedAlignment(22, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)

                If adoRateTypesRs.Tables(0).Rows.Count > 0 Then
                    ' Rate k goes to column 12+k. A column is shown only if a row k-1 exists and
                    ' its ATTB_ID equals k. For example, IDs 1, 2 and 4 show columns 13 and 14,
                    ' blank column 15 because 4≠3, and hide columns 16 to 21 because there are
                    ' only three rows.
                    For lngCounter = 1 To 9
                        If adoRateTypesRs.Tables(0).Rows.Count < lngCounter Then
                            .set_TextMatrix(0, 13 + lngCounter - 1, "")
                            .set_ColWidth(13 + lngCounter - 1, 0)

                        Else
                            ' This compares the position against ATTB_ID, so a gap or a different
                            ' order in the IDs hides that column and every later mismatched one.
                            If lngCounter <> adoRateTypesRs.Tables(0).Rows(lngCounter - 1).Item("ATTB_ID") Then
                                .set_TextMatrix(0, 13 + lngCounter - 1, "")
                                .set_ColWidth(13 + lngCounter - 1, 0)

                            Else
                                .set_TextMatrix(0, 13 + lngCounter - 1, Trim(adoRateTypesRs.Tables(0).Rows(lngCounter - 1).Item("ATTB_NAME")))
                                .set_ColWidth(13 + lngCounter - 1, 1000)
                            End If
                            .set_ColAlignment(13 + lngCounter - 1, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                            .set_FixedAlignment(13 + lngCounter - 1, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                        End If
                    Next
                End If

                .set_TextMatrix(0, 1, "State")
                .set_ColWidth(1, 1800)
                .set_ColAlignment(1, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_FixedAlignment(1, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)

                ' Column 23 is the key column. The width 0 set here keeps it hidden.
                .set_TextMatrix(0, 23, "Key Column")
                .set_ColWidth(23, 0)
                .set_ColAlignment(23, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_FixedAlignment(23, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)

                .set_TextMatrix(0, 2, "State ID")
                ' Column 2 keeps each row's state ID and is hidden with width 0.
                .set_ColWidth(2, 0)
                .set_ColAlignment(2, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_FixedAlignment(2, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
            End With
        Catch ex As Exception
            ' Wraps the failure with the form's type name and the failing method's name, then
            ' rethrows. Load's message box shows the combined text.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & _
                                    ":" & ex.TargetSite.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Puts the form into read-only browse mode. The entry frame is hidden, Add is enabled only
    ''' with add rights, and Save is disabled. The grid headers are reset and all entry fields
    ''' cleared.
    ''' </summary>
    Private Sub BrowseState()

        Dim lngIndex As Integer

        Try
            txtmfg_name.Visible = False
            ' "True And mblnCanAdd" simply equals mblnCanAdd.
            CmdAdd.Enabled = True And mblnCanAdd
            CmdSave.Enabled = False
            CmdCancel.Enabled = True
            fraEntry.Visible = False
            cmdView.Enabled = True

            Me.IbisLocation.Enabled = False

            txtprod_name.Enabled = False

            txtbatch_id.Enabled = False

            txtprod_name.BackColor = System.Drawing.Color.White
            txtbatch_id.BackColor = System.Drawing.Color.White

            txtmfg_name.ReadOnly = True
            txtmfg_name.BackColor = System.Drawing.Color.White
            txtmrp.ReadOnly = True
            txtued.ReadOnly = True
            txtnrp.ReadOnly = True
            txttrf.ReadOnly = True

            txtmrp.BackColor = System.Drawing.Color.White
            txtued.BackColor = System.Drawing.Color.White
            txtnrp.BackColor = System.Drawing.Color.White
            txttrf.BackColor = System.Drawing.Color.White

            LblSearch.Visible = False
            Lbl1.Visible = False

            ' Rewrites the header text before the fields are cleared at the end of this method.
            ClearFg()

            chkTaxPaid.CheckState = System.Windows.Forms.CheckState.Unchecked

            For lngIndex = 1 To 9
                TextBoxArray(lngIndex).ReadOnly = True
                ' Rate boxes go Bisque even in read-only mode, while the fixed price boxes above
                ' turn white.
                TextBoxArray(lngIndex).BackColor = System.Drawing.Color.Bisque
            Next lngIndex
            fgrBatch.Height = 480
            cmdSelectAll.Enabled = False
            lstState.Enabled = False
            ClearForm()

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & _
                                  ":" & ex.TargetSite.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Restores header captions only; column widths from fgrSettingLoad stay as they are. Rate
    ''' types are fetched again from bsBatchMaster on every call rather than reusing the set loaded
    ''' at startup.
    ''' </summary>
    Sub ClearFg()
        Dim lngCount As Integer
        Dim objBatchMaster As New bsBatchMaster
        Dim rsRateTypes As New DataSet

        Try
            With Me.fgrBatch
                .set_TextMatrix(0, 3, "Batch ID")
                .set_TextMatrix(0, 6, "MFG Date")
                .set_TextMatrix(0, 7, "EXP Date")
                .set_TextMatrix(0, 8, "MRP")
                .set_TextMatrix(0, 9, "UED")
                .set_TextMatrix(0, 10, "NSP")
                .set_TextMatrix(0, 11, "Sup. Price")
                .set_TextMatrix(0, 12, "Mfg. Name")

                rsRateTypes = objBatchMaster.OpenRateTypes(gStrCompCode, gStrLOBCode)

                ' Same position-versus-ATTB_ID rule as fgrSettingLoad. Here, however, the rate
                ' columns are right-aligned, and trailing unused columns only lose their header
                ' text.
                If rsRateTypes.Tables(0).DefaultView.Count > 0 Then
                    For lngCount = 1 To 9
                        If rsRateTypes.Tables(0).DefaultView.Count < lngCount Then
                            .set_TextMatrix(0, 13 + lngCount - 1, "")
                        Else
                            If lngCount <> rsRateTypes.Tables(0).DefaultView.Item(lngCount - 1).Item("ATTB_ID") Then
                                .set_TextMatrix(0, 13 + lngCount - 1, "")
                            Else
                                ' The match is tested through DefaultView, but the name is read
                                ' from Rows at the same position.
                                .set_TextMatrix(0, 13 + lngCount - 1, Trim(rsRateTypes.Tables(0).Rows(lngCount - 1).Item("ATTB_NAME")))
                            End If
                            .set_ColAlignment(13 + lngCount - 1, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                            .set_FixedAlignment(13 + lngCount - 1, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                        End If
                    Next
                End If

                .set_TextMatrix(0, 1, "State")
                .set_TextMatrix(0, 23, "Key Column")

                ' Moves the current row to the header so the bold reset applies to a header cell.
                .Row = 0
                .CellFontBold = False

            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & _
                                      ":" & ex.TargetSite.Name)
        End Try

        objBatchMaster = Nothing
        rsRateTypes = Nothing

    End Sub
    ''' <summary>
    ''' Loads the product, location, manufacturer name, manufacturer type and state lists, in that
    ''' order. Any failure is rethrown with the form and method names.
    ''' </summary>
    Private Sub FillCombo()

        Try

            Call FillProducts()
            Call FillLocations()
            Call FillManufName()
            Call FillManufType()

            FillState()

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & _
                                     ":" & ex.TargetSite.Name)
        End Try

    End Sub


    Private Sub CmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdAdd.Click
        Dim lstr__State As String
        Dim lngCount As Integer
        ' Ignores the click when the user lacks add rights or the button is disabled.
        If (Not mblnCanAdd) Or Not CmdAdd.Enabled Then Exit Sub

        lstr__State = gStrLocState

        Try
            ' A product counts as chosen only when an item is selected and its text is not blank.
            ' Either gap shows the same message and returns focus to the combo.
            If Not icmbprod_name.SelectedItem Is Nothing Then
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

            If Not IbisLocation.SelectedItem Is Nothing Then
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


            ' When supplier prices are hidden for this location, adding is refused outright,
            ' because a new batch needs that price.
            If UCase(gstrHidePurPriceForLocations) = "TRUE" Then
                MsgBox("Can't Add... As you don't have rights to add Supplier Price", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If

            Me.Cursor = Cursors.AppStarting

            _StrMode = "ADD"

            Lbl1.Visible = False
            ' Restores the required-field colours that BrowseState had reset to white.
            Call Mandatory()

            fgrBatch.Height = 230
            IbisLocation.Enabled = False
            mblnAddFlag = True
            ' Opens the fields for editing and clears them (bEdit False). It also enables the
            ' state list, which the ChkProdUCP check below may then lock again; the order matters.
            ActionState(False)
            fraEntry.Visible = True
            txtprod_name.Text = (icmbprod_name.Text)

            ' When ChkProdUCP is unchecked, every state is ticked, the list is locked, and the
            ' batch applies to all states. Unticking first makes each item change state even if it
            ' was already ticked.
            If ChkProdUCP.Checked = False Then
                For lngCount = 0 To Me.lstState.Items.Count - 1
                    lstState.Items(lngCount).Checked = False
                    lstState.Items(lngCount).Checked = True
                Next lngCount
            Else

            End If

            If ChkProdUCP.Checked = False Then
                lstState.Enabled = False
                cmdSelectAll.Enabled = False
            Else
                lstState.Enabled = True
                cmdSelectAll.Enabled = True
            End If

            ' A product whose col4 is "N" gets the fixed batch ID "NA" with the field disabled,
            ' and entry starts at MRP instead.
            If Trim(CStr(icmbprod_name.SelectedItem.col4)) = "N" Then
                txtbatch_id.Enabled = False
                txtbatch_id.Text = "NA"
                txtmrp.Focus()
            Else
                txtbatch_id.Enabled = True
                txtbatch_id.Focus()
            End If

            cmdView.Enabled = False
            txtInformation.Text = "Adding"

            Me.Cursor = Cursors.Default

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")

        End Try

    End Sub
    ''' <summary>
    ''' Switches the form into editable entry mode: Add is disabled, Save follows save rights, and
    ''' product selection is locked. Pass True to keep the current field values; the default False
    ''' clears them through ClearForm.
    ''' </summary>
    Private Sub ActionState(Optional ByVal bEdit As Boolean = False)
        Dim lngIndex As Integer
        Try
            CmdAdd.Enabled = False
            CmdSave.Enabled = True And mblnCanSave
            CmdCancel.Enabled = True
            fraEntry.Visible = True

            icmbprod_name.Enabled = False

            cmbProdCode.Enabled = False

            txtprod_name.ReadOnly = True
            txtbatch_id.ReadOnly = False

            txtmrp.ReadOnly = False
            txtued.ReadOnly = False
            txtnrp.ReadOnly = False
            txttrf.ReadOnly = False
            txtmfg_name.ReadOnly = False

            For lngIndex = 1 To 9
                TextBoxArray(lngIndex).ReadOnly = False
            Next lngIndex
            cmdSelectAll.Enabled = True
            lstState.Enabled = True
            If bEdit = False Then
                Call ClearForm()
            End If
        Catch ex As Exception

            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)

        End Try

    End Sub
    ''' <summary>
    ''' Blanks the text fields and all nine rate boxes, and resets both dates. chkTaxPaid and the
    ''' state ticks are left unchanged.
    ''' </summary>
    Private Sub ClearForm()

        Dim lngCount As Integer

        With Me
            .txtbatch_id.Text = ""
            .txtmrp.Text = ""
            .txtued.Text = ""
            .txtnrp.Text = ""
            .txttrf.Text = ""
            .txtmfg_name.Text = ""
            .icmbmanuf_name.Text = ""
            .icmbmanuf_type.Text = ""

            ' Drops the first three characters of gStrLoginDate and parses the rest with CDate.
            ' The length argument is the whole trimmed length, so Mid simply runs to the end of
            ' the string. Unparsable text throws, and both pickers start on the same date.
            .medexp_date.Value = CDate(Mid(gStrLoginDate, 4, Len(Trim(gStrLoginDate))))
            .medmfg_date.Value = CDate(Mid(gStrLoginDate, 4, Len(Trim(gStrLoginDate))))

            For lngCount = 1 To 9
                .TextBoxArray(lngCount).Text = ""
            Next lngCount

        End With
    End Sub

#End Region


End Class
