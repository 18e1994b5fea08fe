#Region " Imports "
Imports Microsoft.Office.Interop.Excel
#End Region

''' <summary>
''' Runs the sales tax form master screen. It loads the tax base and location combos, lists matching
''' forms in the flex grid, and adds or updates one form through the sales tax business service.
''' Control moves from Load (rights, browse state, grid headings, combos) to Add, or to a grid
''' double-click followed by Edit, and then to Save, which writes the record and returns the screen
''' to browse state. The add flag set by Add or Edit decides whether Save inserts or updates. Helper
''' functions rethrow errors wrapped with the form type and failing method, and the event handlers
''' catch them and show a message box.
''' </summary>
Public Class frmSalesTaxMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' True from Add until Save or BrowseState; Save calls InsertData when it is set and UpdateData
    ''' otherwise.
    ''' </summary>
    Private mblnAddFlag As Boolean 'Used To Check Whetr A Record Is Added Or Modified
    Private mblnEditFlag As Boolean
    Dim formState As Integer

    ''' <summary>
    ''' Permission flags passed to SetRightsAndlabels1 at load. Every command handler and state
    ''' function combines them with the button's own Enabled state before acting.
    ''' </summary>
    Private mblnCanAdd As Boolean
    Private mblnCanEdit As Boolean
    Private mblnCanSave As Boolean
    Private mblnCanFind As Boolean
    Private mblnCanDelete As Boolean
    Private mblnCanRefresh As Boolean
    Private mblnCanPrint As Boolean
    ''' <summary>
    ''' Passed to SetRightsAndlabels1 in Load, so the caller must set it before the form loads.
    ''' </summary>
    Public strMnuItem As String

    ''' <summary>
    ''' Calls EnableMenus with this form whenever the screen closes, however it was closed.
    ''' </summary>
    Private Sub frmSalesTaxMaster_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Call EnableMenus(Me)
    End Sub
    Private Sub frmSalesTaxMaster_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Try
            ' Rights are read first because BrowseState and the later button logic read the
            ' mblnCan flags.
            SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            BrowseState() 'Sets The Screen In Browse State
            ' Leaves only the heading row in the grid before MainFgColName writes the column
            ' titles into row 0.
            flxSalesTax.Rows = 1

            ' Focus is set only when the box is visible, because Focus on a hidden control does
            ' nothing useful.
            If txttax_form_name.Visible Then txttax_form_name.Focus() 'Set Focus In To The Form Name Text Box
            SetMandetoryFields()

            MainFgColName() 'Set The Coloumn Name Of The Grid
            ' Combos are filled last; an exception here propagates from the helpers and is shown
            ' by the Catch below.
            FillCombo()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Grid column indexes start at 1 because column 0 is the grid's row-header column. LastColumn
    ''' is the column count (9), not a data column.
    ''' </summary>
    Private Enum flxListSalesTaxCols
        FormName = 1
        FormId = 2
        FormRate = 3
        FormRequired = 4
        TaxBase = 5
        TaxFromMaster = 6
        TaxOnMRP = 7
        TaxOnFree = 8
        LastColumn = 9
    End Enum

    ''' <summary>
    ''' Numbered 0 to 8 in the same order as the flex grid's ColAlignment settings, so each member
    ''' can be passed straight to set_ColAlignment.
    ''' </summary>
    Enum AlignmentSettings
        flexAlignLeftTop = 0
        flexAlignLeftCenter
        flexAlignLeftBottom
        flexAlignCenterTop
        flexAlignCenterCenter
        flexAlignCenterBottom
        flexAlignRightTop
        flexAlignRightCenter
        flexAlignRightBottom
    End Enum

#Region "Combo Fill Related Function"
    ''' <summary>
    ''' Fills both combos in turn; a failure in either is rewrapped with the form type name and the
    ''' failing method name.
    ''' </summary>
    Function FillCombo() As String
        Try
            FillTaxBase()
            FillLocation()
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Text and items are cleared before the reload, so calling this again replaces the list
    ''' instead of appending to it.
    ''' </summary>
    Function FillTaxBase() As String
        Try
            Dim AdoTaxBaseRs As New BusServices.bsSalesTaxMaster

            Dim ModLand As New DataSet
            cmbBillingBase.Text = ""
            cmbBillingBase.Items.Clear()
            ModLand = AdoTaxBaseRs.GetTaxBase()

            Dim objUtilities As New Utilities.Utilities
            ' Shows Tax_Base_DESC with Tax_BASE as a second column. Save and Find read the chosen
            ' item's col2 value.
            objUtilities.Fill_IBISCombo(cmbBillingBase, ModLand, _
                                        "Tax_Base_DESC", _
                                        "Tax_BASE", _
                                        "", "")
            objUtilities = Nothing
            ModLand = Nothing
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    Function FillLocation() As String
        Try
            'Objects Needed For This Function
            Dim AdoLocationRs As New DataSet
            Dim objbsProductMapping As New BusServices.bsProductMapping
            ' Locations are fetched for the current company code held in gStrCompCode.
            AdoLocationRs = objbsProductMapping.FillLocation(gStrCompCode)

            'Filling The Combo
            Dim objUtilities As New Utilities.Utilities
            ' Passes four data columns to match the combo's ColumnNum of 4. The width list
            ' "220;100;0;0" shows only the first two columns in the drop-down.
            objUtilities.Fill_IBISCombo(cmbLocation, AdoLocationRs, _
                                        "LOC_NAME", _
                                        "LOC_CODE", _
                                        "LOC_ID", _
                                        "STATE_NAME")
            'Reseting The Objects Used 
            objUtilities = Nothing
            objbsProductMapping = Nothing

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Sets the grid shape once at load; FillFlxSalesTax relies on these column indexes and the
    ''' row-0 headings.
    ''' </summary>
    Function MainFgColName()
        With (Me)
            ' Cols = 9 gives columns 0 to 8: the header column plus the eight data columns of
            ' flxListSalesTaxCols.
            .flxSalesTax.Cols = flxListSalesTaxCols.LastColumn
            .flxSalesTax.set_ColWidth(0, 250)
            ' A zero width hides the form ID column while keeping its text readable, so the
            ' double-click handler can still take the ID from it.
            .flxSalesTax.set_ColWidth(flxListSalesTaxCols.FormId, 0)
            .flxSalesTax.set_ColWidth(flxListSalesTaxCols.FormName, 4500)
            .flxSalesTax.set_ColWidth(flxListSalesTaxCols.FormRate, 800)
            .flxSalesTax.set_ColWidth(flxListSalesTaxCols.FormRequired, 2200)
            .flxSalesTax.set_ColWidth(flxListSalesTaxCols.TaxBase, 2200)
            .flxSalesTax.set_ColWidth(flxListSalesTaxCols.TaxFromMaster, 900)
            .flxSalesTax.set_ColWidth(flxListSalesTaxCols.TaxOnMRP, 900)
            .flxSalesTax.set_ColWidth(flxListSalesTaxCols.TaxOnFree, 900)
            .flxSalesTax.set_ColAlignment(flxListSalesTaxCols.FormId, AlignmentSettings.flexAlignLeftCenter)
            .flxSalesTax.set_ColAlignment(flxListSalesTaxCols.FormName, AlignmentSettings.flexAlignLeftCenter)
            .flxSalesTax.set_ColAlignment(flxListSalesTaxCols.FormRate, AlignmentSettings.flexAlignLeftCenter)
            .flxSalesTax.set_ColAlignment(flxListSalesTaxCols.FormRequired, AlignmentSettings.flexAlignCenterCenter)
            .flxSalesTax.set_ColAlignment(flxListSalesTaxCols.TaxBase, AlignmentSettings.flexAlignCenterCenter)
            .flxSalesTax.set_ColAlignment(flxListSalesTaxCols.TaxFromMaster, AlignmentSettings.flexAlignCenterCenter)
            .flxSalesTax.set_ColAlignment(flxListSalesTaxCols.TaxOnMRP, AlignmentSettings.flexAlignCenterCenter)
            .flxSalesTax.set_ColAlignment(flxListSalesTaxCols.TaxOnFree, AlignmentSettings.flexAlignCenterCenter)
            .flxSalesTax.set_TextMatrix(0, flxListSalesTaxCols.FormId, "Form ID")
            .flxSalesTax.set_TextMatrix(0, flxListSalesTaxCols.FormName, "Form Name")
            .flxSalesTax.set_TextMatrix(0, flxListSalesTaxCols.FormRate, "Rate")
            .flxSalesTax.set_TextMatrix(0, flxListSalesTaxCols.FormRequired, "Form Required")
            .flxSalesTax.set_TextMatrix(0, flxListSalesTaxCols.TaxBase, "Tax Base")
            .flxSalesTax.set_TextMatrix(0, flxListSalesTaxCols.TaxFromMaster, "Tax From Master")
            .flxSalesTax.set_TextMatrix(0, flxListSalesTaxCols.TaxOnMRP, "Tax on MRP")
            .flxSalesTax.set_TextMatrix(0, flxListSalesTaxCols.TaxOnFree, "Tax On Free")
        End With
    End Function

    ''' <summary>
    ''' Colours the fields treated as required. ValidateForm itself checks only the name and the
    ''' rate.
    ''' </summary>
    Private Function SetMandetoryFields()
        With (Me)
            .txttax_form_id.BackColor = System.Drawing.Color.Bisque
            .txttax_form_name.BackColor = System.Drawing.Color.Bisque
            .cmbBillingBase.BackColor = System.Drawing.Color.Bisque
            .cmbLocation.BackColor = System.Drawing.Color.Bisque
            .txttax_rate.BackColor = System.Drawing.Color.Bisque
        End With
    End Function

#Region "Form State Functions"
    ''' <summary>
    ''' Returns the screen to its idle state on the Details tab. Only Add and Find can be enabled,
    ''' and only if rights allow.
    ''' </summary>
    Private Function BrowseState()
        Try
            Dim blnDisable As Boolean = True

            With (Me)
                .tabSalesTax.SelectedTab = .ssTabDetails
                ' blnDisable is always True here, so each button's state equals its permission
                ' flag.
                .CmdAdd.Enabled = blnDisable And mblnCanAdd
                .CmdEdit.Enabled = False
                .CmdSave.Enabled = False
                .CmdDelete.Enabled = False
                .CmdFind.Enabled = blnDisable And mblnCanFind
                .txttax_form_id.Enabled = False
                .flxSalesTax.Rows = 1
            End With

            ' Clearing both flags means a later Save cannot reuse a stale add or edit mode.
            mblnAddFlag = False
            mblnEditFlag = False
            ClearForm()

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Resets every input to the add defaults and empties the grid. The radio pair returns to
    ''' tax-from-master, which also disables and unchecks the MRP and Free boxes through
    ''' RdbTaxOnMaster_CheckedChanged.
    ''' </summary>
    Private Function ClearForm()
        Try
            With (Me)
                '----Clear Only Text Box And Combo Box On Form
                .txttax_form_id.Text = ""
                .txttax_form_name.Text = ""
                .txttax_rate.Text = ""
                .chkFormReq.Checked = False
                .cmbBillingBase.SelectedIndex = -1
                .cmbBillingBase.Text = ""
                .cmbLocation.SelectedIndex = -1
                .cmbLocation.Text = ""
                .txtInformation.Text = ""
                .flxSalesTax.Rows = 1
                RdbTaxOnMaster.Checked = True
                RdbOther.Checked = False
                ChkTaxOnMRP.Checked = False
                chkTaxonFree.Checked = False

            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Ctrl+A from the form KeyPress also reaches this handler, so the permission and Enabled
    ''' checks guard both paths.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdAdd.Click
        Try
            If Not mblnCanAdd Or Not CmdAdd.Enabled Then Exit Sub
            ' Must be set before ActionState so its not-adding branch is skipped and Save later
            ' chooses InsertData.
            mblnAddFlag = True

            ' ActionState(False) clears the form, so "NEW" has to be written into the ID box after
            ' this call, not before.
            ActionState(False)
            With Me
                .txttax_form_id.Enabled = False 'Because It Is System Generated.
                .txttax_form_name.Enabled = True 'Text Box Enabled For Add State.
                .txttax_rate.Enabled = True
                .chkFormReq.Enabled = True

                .tabSalesTax.SelectedTab = .ssTabDetails

                .flxSalesTax.Rows = 1 'Clear Grid Rows

                ' The ID box stays disabled; the ID is not sent on insert and is never read back
                ' from this text.
                .txttax_form_id.Text = "NEW" 'Show In Text Box That Add Mode Is Selec
                .txtInformation.Text = "Adding"
                '----Set the focus to the form name text box

                .txttax_form_name.Focus()  'Add Focus To The Form Name 
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Switches the buttons to editing mode: only Save (if allowed) and Cancel stay usable. When
    ''' bEdit is False the inputs are cleared as well.
    ''' </summary>
    Private Sub ActionState(Optional ByVal bEdit As Boolean = False)
        Try
            Dim blnEnable As Boolean = True
            If Not mblnAddFlag Then
                ValidateForm()
            End If

            With (Me)

                .CmdAdd.Enabled = False 'If In Add Or Modify State Disable Add
                .CmdEdit.Enabled = False
                .CmdSave.Enabled = blnEnable And mblnCanSave 'Enable Save 
                .CmdFind.Enabled = False 'If In Add Or Modify State Disable Add
                .CmdCancel.Enabled = True

            End With
            If Not bEdit Then
                ClearForm()
            End If


        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Yes validates and saves; failed validation exits and keeps the edit state. No skips saving
    ''' but still falls through to BrowseState, which discards the inputs. Cancel exits and leaves
    ''' everything as it is.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdSave.Click
        If Not mblnCanSave Or Not CmdSave.Enabled Then Exit Sub
        Dim strUpdate As String
        Dim strChkTaxonFree As String
        Dim strChkTaxOnMRP As String

        Dim strChkTaxOnMaster As String
        Try
            Select Case MsgBox("Save ?", MsgBoxStyle.Information + MsgBoxStyle.YesNoCancel, "Message")
                Case MsgBoxResult.Cancel
                    Exit Sub

                Case MsgBoxResult.Yes
                    If Not ValidateForm() Then Exit Sub
                    Dim objbsSalesTaxMaster As New BusServices.bsSalesTaxMaster()
                    ' Tax-from-master is stored as "Y" or "N". The MRP and Free flags are stored
                    ' as "Y" or an empty string, and are always empty unless Other is chosen.
                    If RdbTaxOnMaster.Checked = True Then
                        strChkTaxOnMaster = "Y"
                    Else
                        strChkTaxOnMaster = "N"
                    End If
                    If RdbOther.Checked = True Then
                        If ChkTaxOnMRP.Checked = True Then
                            strChkTaxOnMRP = "Y"
                        Else
                            strChkTaxOnMRP = ""
                        End If

                        If chkTaxonFree.Checked = True Then
                            strChkTaxonFree = "Y"
                        Else
                            strChkTaxonFree = ""
                        End If
                    Else
                        strChkTaxOnMRP = ""
                        strChkTaxonFree = ""
                    End If

                    If mblnAddFlag = True Then


                        ' The location and tax base are sent as each selected combo item's col2
                        ' value. The service's returned string is shown to the user as the
                        ' outcome.
                        strUpdate = objbsSalesTaxMaster.InsertData(cmbLocation.SelectedItem.col2, cmbBillingBase.SelectedItem.col2, Trim(txttax_form_name.Text), Val(txttax_rate.Text), IIf(chkFormReq.Checked, "Y", "N"), gStrLocCode, gstrUserId, gStrLoginDate, gstrSystemIPAddress, strChkTaxOnMaster, strChkTaxOnMRP, strChkTaxonFree)
                    Else
                        ' Updates are keyed by the form ID that the grid double-click put into the
                        ' disabled ID box.
                        strUpdate = objbsSalesTaxMaster.UpdateData(Trim(txttax_form_id.Text), cmbLocation.SelectedItem.col2, cmbBillingBase.SelectedItem.col2, Trim(txttax_form_name.Text), Val(txttax_rate.Text), IIf(chkFormReq.Checked, "Y", "N"), gStrLocCode, gstrUserId, gStrLoginDate, gstrSystemIPAddress, strChkTaxOnMaster, strChkTaxOnMRP, strChkTaxonFree)

                    End If

                    MsgBox(strUpdate, MsgBoxStyle.Information, "Message")

                Case MsgBoxResult.No
            End Select
            ' Both flags are reset on Yes and No alike, before BrowseState clears the form.
            mblnAddFlag = False
            mblnEditFlag = False
            BrowseState()
            txttax_form_name.Focus()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' The form has KeyPreview on, so these keys reach it before the focused control. Character
    ''' codes 1, 5, 19, 6 and 18 are Ctrl+A, Ctrl+E, Ctrl+S, Ctrl+F and Ctrl+R.
    ''' </summary>
    Private Sub frmSalesTaxMaster_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If Asc(eventArgs.KeyChar) = 1 Then
            If Me.CmdAdd.Visible = True Then
                CmdAdd_Click(eventSender, eventArgs)
            End If
        ElseIf Asc(eventArgs.KeyChar) = 5 Then
            If Me.CmdEdit.Visible = True Then
                CmdEdit_Click(eventSender, eventArgs)
            End If
        ElseIf Asc(eventArgs.KeyChar) = 19 Then
            If Me.CmdSave.Visible = True Then
                CmdSave_Click(eventSender, eventArgs)
            End If
        ElseIf Asc(eventArgs.KeyChar) = 6 Then
            If Me.CmdFind.Visible = True Then
                CmdFind_Click(eventSender, eventArgs)
            End If
        ElseIf Asc(eventArgs.KeyChar) = 18 Then
            ' Cancel is reached without a Visible check, unlike the other shortcuts.
            CmdCancel_Click(eventSender, eventArgs)
        End If
    End Sub

#End Region

#Region "Find Related Functions"
    ''' <summary>
    ''' Builds a WHERE clause from whichever fields are filled, joining later conditions with "and".
    ''' For example, name "CST" and rate "4" give " WHERE [SNDTAXFORM].[TAX_FORM_NAME] LIKE 'CST%'
    ''' and [SNDTAXFORM].[TAX_RATE] = 4". An empty result means no filter.
    ''' </summary>
    Function BuildFilterString() As String
        Dim sSqlStr As String
        Try
            sSqlStr = ""
            With (Me)
                '----Create Filter String
                If Trim(.txttax_form_name.Text) <> "" Then
                    ' The name is matched as a prefix, and single quotes are doubled so that a
                    ' name such as O'Neil becomes O''Neil inside the literal.
                    sSqlStr = sSqlStr & " WHERE [SNDTAXFORM].[TAX_FORM_NAME] LIKE '" & Replace(Trim(.txttax_form_name.Text), "'", "''") & "%' "

                End If

                If sSqlStr <> "" Then
                    If Trim(.txttax_rate.Text) <> "" Then
                        ' Val reads the leading number, so "7.5" filters on 7.5 and text with no
                        ' leading digits gives 0.
                        sSqlStr = sSqlStr & " and [SNDTAXFORM].[TAX_RATE] = " & Val(.txttax_rate.Text)
                    End If
                Else
                    If Trim(.txttax_rate.Text) <> "" Then
                        sSqlStr = " WHERE [SNDTAXFORM].[TAX_RATE] = " & Val(.txttax_rate.Text)
                    End If
                End If
                ' Tax base and location are also prefix matches on the selected item's col2 value,
                ' and are skipped when that value is blank.
                If .cmbBillingBase.SelectedItem IsNot Nothing Then
                    If sSqlStr <> "" Then
                        If Trim(.cmbBillingBase.SelectedItem.col2) <> "" Then
                            sSqlStr = sSqlStr & " and [SNDTAXFORM].[TAX_BASE] LIKE '" & Replace(Trim(CStr(.cmbBillingBase.SelectedItem.col2)), "'", "''") & "%'  "
                        End If
                    Else
                        If Trim(.cmbBillingBase.SelectedItem.col2) <> "" Then
                            sSqlStr = " Where [SNDTAXFORM].[TAX_BASE] LIKE '" & Replace(Trim(CStr(.cmbBillingBase.SelectedItem.col2)), "'", "''") & "%'  "
                        End If
                    End If
                End If

                If .cmbLocation.SelectedItem IsNot Nothing Then
                    If sSqlStr <> "" Then
                        If Trim(.cmbLocation.SelectedItem.col2) <> "" Then
                            sSqlStr = sSqlStr & " and [SNDTAXFORM].[LOC_ID] LIKE '" & Replace(Trim(CStr(.cmbLocation.SelectedItem.col2)), "'", "''") & "%'  "

                        End If
                    Else
                        If Trim(.cmbLocation.SelectedItem.col2) <> "" Then
                            sSqlStr = " Where [SNDTAXFORM].[LOC_ID] LIKE '" & Replace(Trim(CStr(.cmbLocation.SelectedItem.col2)), "'", "''") & "%'  "

                        End If
                    End If
                End If

            End With

            Return sSqlStr
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Requires a selected location before searching, so the location condition is normally part of
    ''' the filter.
    ''' </summary>
    Private Sub CmdFind_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdFind.Click
        If Not mblnCanFind Or Not CmdFind.Enabled Then Exit Sub
        Try
            Dim strFindQuery As String
            Dim objbsSalesTaxMaster As New BusServices.bsSalesTaxMaster
            Dim AdoSalesTaxRs As New DataSet
            If cmbLocation.SelectedItem Is Nothing Then
                MsgBox("Location Name Not Selected.", MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "Message")
                Exit Sub
            End If

            strFindQuery = BuildFilterString() 'Create Find Filter String
            AdoSalesTaxRs = objbsSalesTaxMaster.GetSalesTax(strFindQuery)

            ' With hits, the grid is filled and the List tab is shown. With none, the inputs are
            ' cleared and the Details tab is shown again.
            If AdoSalesTaxRs.Tables(0).Rows.Count > 0 Then
                If txttax_form_name.Enabled = True And txttax_form_name.Visible = True Then txttax_form_name.Focus()
                FillFlxSalesTax(AdoSalesTaxRs) 'If Find Returns More Than One Row Data Then Fill Them 
                tabSalesTax.SelectedTab = ssTabList
            Else 'Else No Data Found And The Conroles From Thwe Dorm Are Cleared
                ClearForm()
                txttax_form_name.Focus()
                tabSalesTax.SelectedTab = ssTabDetails

            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from the first table of the result set, one row per record, below the
    ''' heading row.
    ''' </summary>
    Sub FillFlxSalesTax(ByVal madoReasonRs As DataSet)
        Try

            Dim intCount As Long

            With (Me)
                .flxSalesTax.Rows = 1


                For intCount = 0 To madoReasonRs.Tables(0).Rows.Count - 1
                    ' The grid grows one row at a time and Row is moved to the new last row, so
                    ' the set_TextMatrix calls write into it.
                    .flxSalesTax.Rows = .flxSalesTax.Rows + 1
                    .flxSalesTax.Row = .flxSalesTax.Rows - 1
                    .flxSalesTax.set_TextMatrix(.flxSalesTax.Row, flxListSalesTaxCols.FormId, madoReasonRs.Tables(0).Rows(intCount)("TAX_FORM_ID"))
                    .flxSalesTax.set_TextMatrix(.flxSalesTax.Row, flxListSalesTaxCols.FormName, madoReasonRs.Tables(0).Rows(intCount)("TAX_FORM_NAME"))
                    .flxSalesTax.set_TextMatrix(.flxSalesTax.Row, flxListSalesTaxCols.FormRate, madoReasonRs.Tables(0).Rows(intCount)("TAX_RATE"))
                    .flxSalesTax.set_TextMatrix(.flxSalesTax.Row, flxListSalesTaxCols.TaxBase, madoReasonRs.Tables(0).Rows(intCount)("TAX_BASE_DESC"))
                    .flxSalesTax.set_TextMatrix(.flxSalesTax.Row, flxListSalesTaxCols.FormRequired, madoReasonRs.Tables(0).Rows(intCount)("TAX_FORM_REQD"))
                    ' The three tax flag columns may be null in the data; nulls are shown as empty
                    ' cells, while the other columns are copied as they are.
                    .flxSalesTax.set_TextMatrix(.flxSalesTax.Row, flxListSalesTaxCols.TaxFromMaster, IIf(IsDBNull(madoReasonRs.Tables(0).Rows(intCount).Item("TaxOnMaster")), "", madoReasonRs.Tables(0).Rows(intCount).Item("TaxOnMaster")))
                    .flxSalesTax.set_TextMatrix(.flxSalesTax.Row, flxListSalesTaxCols.TaxOnMRP, IIf(IsDBNull(madoReasonRs.Tables(0).Rows(intCount).Item("TaxOnMRP")), "", madoReasonRs.Tables(0).Rows(intCount).Item("TaxOnMRP")))
                    .flxSalesTax.set_TextMatrix(.flxSalesTax.Row, flxListSalesTaxCols.TaxOnFree, IIf(IsDBNull(madoReasonRs.Tables(0).Rows(intCount).Item("TaxOnFree")), "", madoReasonRs.Tables(0).Rows(intCount).Item("TaxOnFree")))
                Next
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Clears the inputs and returns the buttons to their idle state. Unlike BrowseState, it leaves
    ''' the selected tab and the add/edit flags unchanged.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdCancel.Click
        Dim blnEnable As Boolean = True
        Try
            ClearForm()
            CmdAdd.Enabled = blnEnable And mblnCanAdd
            CmdEdit.Enabled = False
            CmdSave.Enabled = False
            CmdFind.Enabled = blnEnable And mblnCanFind

            CmdCancel.Enabled = True
            CmdDelete.Enabled = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the clicked grid row into the Details tab and is the only shown place that enables
    ''' Edit. Row 0 is the heading row and is ignored.
    ''' </summary>
    Private Sub flxSalesTax_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles flxSalesTax.DblClick
        Const blnEnable As Boolean = True
        Try
            If flxSalesTax.Row = 0 Then Exit Sub
            txttax_form_id.Text = flxSalesTax.get_TextMatrix(flxSalesTax.Row, flxListSalesTaxCols.FormId)
            txttax_form_name.Text = flxSalesTax.get_TextMatrix(flxSalesTax.Row, flxListSalesTaxCols.FormName)
            txttax_rate.Text = flxSalesTax.get_TextMatrix(flxSalesTax.Row, flxListSalesTaxCols.FormRate)
            cmbBillingBase.Text = flxSalesTax.get_TextMatrix(flxSalesTax.Row, flxListSalesTaxCols.TaxBase)
            Dim adosaleslistRs As New DataSet
            Dim objbssalestaxMaster As New BusServices.WsSalesTaxMaster.WsSalesTaxMaster

            ' Name, rate and tax base come from the grid cells; the radio and check states come
            ' from the first row of the "TaxForm" table returned for this ID.
            adosaleslistRs = objbssalestaxMaster.GetDetails(txttax_form_id.Text)

            'Checking Form required
            If flxSalesTax.get_TextMatrix(flxSalesTax.Row, flxListSalesTaxCols.FormRequired) = "Y" Then
                chkFormReq.Checked = True
            Else
                chkFormReq.Checked = False
            End If

            If Not adosaleslistRs.Tables("TaxForm").Rows(0).Item("TaxOnMaster") Is Nothing Then
                If Not IsDBNull(adosaleslistRs.Tables("TaxForm").Rows(0).Item("TaxOnMaster")) Then
                    If adosaleslistRs.Tables("TaxForm").Rows(0).Item("TaxOnMaster") = "Y" Then
                        RdbTaxOnMaster.Checked = True
                    End If
                Else

                    RdbTaxOnMaster.Checked = False

                End If

            End If

            'if tax on MRP is blank the no checking 
            If Not adosaleslistRs.Tables("TaxForm").Rows(0).Item("TaxOnMRP") Is Nothing Then
                If Not IsDBNull(adosaleslistRs.Tables("TaxForm").Rows(0).Item("TaxOnMRP")) Then
                    If adosaleslistRs.Tables("TaxForm").Rows(0).Item("TaxOnMRP") = "Y" Then
                        ' RdbOther is checked before the MRP box. Checking it unchecks
                        ' RdbTaxOnMaster, whose CheckedChanged handler re-enables the check boxes;
                        ' checking the box first would have it cleared and disabled again.
                        RdbOther.Checked = True
                        ChkTaxOnMRP.Checked = True
                    End If
                Else
                    RdbOther.Checked = False
                    ChkTaxOnMRP.Checked = False

                End If

            End If
            'if taxonfree is blank then no checking 
            If Not adosaleslistRs.Tables("TaxForm").Rows(0).Item("TaxOnFree") Is Nothing Then
                If Not IsDBNull(adosaleslistRs.Tables("TaxForm").Rows(0).Item("TaxOnFree")) Then
                    If adosaleslistRs.Tables("TaxForm").Rows(0).Item("TaxOnFree") = "Y" Then
                        RdbOther.Checked = True
                        chkTaxonFree.Checked = True
                    End If
                Else
                    chkTaxonFree.Checked = False

                End If
            End If
            ' A form stored as "N" for all three flags still shows Other selected, with neither
            ' check box ticked.
            With adosaleslistRs.Tables.Item("TaxForm").Rows(0)
                If .Item("TaxonMaster") = "N" Then
                    If .Item("TaxOnMRP") = "N" And .Item("TaxonFree") = "N" Then
                        RdbOther.Checked = True

                    End If
                End If
            End With
            tabSalesTax.SelectedTab = ssTabDetails
            txttax_form_id.Enabled = False
            txttax_form_name.Focus() 'Set The Focus On The Form Name
            ' Edit becomes available only after a record is loaded here, and only with edit
            ' rights.
            If CmdEdit.Visible = True Then CmdEdit.Enabled = blnEnable And mblnCanEdit
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Only switches buttons. The inputs already hold the record loaded by the grid double-click,
    ''' and clearing mblnAddFlag makes Save update it.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdEdit.Click
        If Not mblnCanEdit Or Not CmdEdit.Enabled Then Exit Sub
        Dim blnEnable As Boolean = True
        Try
            tabSalesTax.SelectedTab = ssTabDetails 'Select The Detail Tab For Edit
            mblnAddFlag = False
            mblnEditFlag = True
            txttax_form_id.Enabled = False


            If CmdAdd.Visible = True Then CmdAdd.Enabled = False
            CmdEdit.Enabled = False
            If CmdSave.Visible = True Then CmdSave.Enabled = blnEnable And mblnCanSave
            If CmdDelete.Visible = True Then CmdDelete.Enabled = False
            CmdFind.Enabled = False
            txttax_form_name.Focus()
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Checks the name first and then the rate. The first empty one shows a prompt and returns
    ''' False, so at most one message appears.
    ''' </summary>
    Private Function ValidateForm() As Boolean
        ValidateForm = False
        With (Me)
            '--if form name is null then
            If Trim(.txttax_form_name.Text) = "" Then
                MsgBox("Enter Tax Form Name", MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "Message")
                Exit Function
            ElseIf Trim(.txttax_rate.Text) = "" Then
                MsgBox("Enter Tax Rate", MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "Message")
                Exit Function
            End If

            ValidateForm = True
        End With
    End Function

    ''' <summary>
    ''' Key filtering is left to AllowNumbersOnly; the designer's MaxLength of 5 caps the length of
    ''' the rate text.
    ''' </summary>
    Private Sub txttax_rate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txttax_rate.KeyPress
        AllowNumbersOnly(eventArgs)
    End Sub

    Private Sub GrpMain_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrpMain.Enter

    End Sub

    ''' <summary>
    ''' Tax from master excludes the MRP and Free options, so they are unchecked and locked while it
    ''' is selected and unlocked when Other is chosen.
    ''' </summary>
    Private Sub RdbTaxOnMaster_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdbTaxOnMaster.CheckedChanged
        If RdbTaxOnMaster.Checked = True Then
            ChkTaxOnMRP.Enabled = False
            chkTaxonFree.Enabled = False
            ChkTaxOnMRP.Checked = False
            chkTaxonFree.Checked = False
        Else
            ChkTaxOnMRP.Enabled = True
            chkTaxonFree.Enabled = True

        End If
    End Sub


End Class
