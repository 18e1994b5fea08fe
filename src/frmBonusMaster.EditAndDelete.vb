Imports System.Data.SqlClient
Imports Microsoft.VisualBasic

Imports BusServices.Core
Imports System.Windows.Forms.Control
Imports Microsoft.Office.Interop
Imports System.Math

Partial Public Class frmBonusMaster
    Inherits System.Windows.Forms.Form

    Private Enum enumStartupState
        BonusBrowse
        BonusAdd
    End Enum
    Private Enum SchemeType
        Quantity = 1
        NearExpiryQuantityDiscount = 2
        RateByValue = 3
        ValueByPercentage = 4
        ValueByValue = 5
        CreditPeriod = 6
    End Enum
    Private Enum flxListCols
        SchemeNo = 1
        ProductID = 2
        ProductCode = 3
        ProductName = 4
        FromDate = 5
        ToDate = 6
        IsActive = 7
        IsExclusive = 8
        SchemeDesc = 9
        LastColumn = 10
    End Enum

    Private Enum fgrSlabConst
        From_Slab = 1
        Upto_Slab = 2
        Base_Value = 3
        free_value = 4
        disc_rate = 5
        disc_rate_base = 6
        disc_price = 7
        key_column = 8
    End Enum

    ''' <summary>
    ''' Runs on every key typed into the base value box and reads the selected scheme type's col2
    ''' code each time, trimmed so padded codes still match. The first group of codes gets
    ''' AllowNumbersOnly alone, and every other code also goes through DoNotAllowDecimal. The length
    ''' limit is a second, separate split. For example, "S000005" is in both groups, so it gets
    ''' AllowNumbersOnly alone and a limit of 5. "S000004" is only in the first group, so it also
    ''' gets AllowNumbersOnly alone but a limit of 7. "S000001" is in neither, so it gets both
    ''' filters and a limit of 7.
    ''' </summary>
    Private Sub txtBaseValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBaseValue.KeyPress
        Try
            With Me
                If cmbscheme_type.SelectedItem Is Nothing Then
                    AllowNumbersOnly(e)
                    Exit Sub
                End If
                If (Trim(cmbscheme_type.SelectedItem.col2) = "S000004" Or Trim(cmbscheme_type.SelectedItem.col2) = "S000005" Or Trim(cmbscheme_type.SelectedItem.col2) = "S000006" Or Trim(cmbscheme_type.SelectedItem.col2) = "S000007" Or Trim(cmbscheme_type.SelectedItem.col2) = "S000009" Or Trim(cmbscheme_type.SelectedItem.col2) = "S000010" Or Trim(cmbscheme_type.SelectedItem.col2) = "S000011") Then
                    AllowNumbersOnly(e)
                Else
                    AllowNumbersOnly(e)
                    DoNotAllowDecimal(e)
                End If
                If (Trim(cmbscheme_type.SelectedItem.col2) = "S000005" Or Trim(cmbscheme_type.SelectedItem.col2) = "S000006" Or Trim(cmbscheme_type.SelectedItem.col2) = "S000007" Or Trim(cmbscheme_type.SelectedItem.col2) = "S000011") Then
                    ' MaxLength is reset on each key press, so changing the scheme type changes
                    ' the limit from the next key typed.
                    .txtBaseValue.MaxLength = 5
                Else
                    .txtBaseValue.MaxLength = 7
                End If
            End With
        Catch Excep As Exception
            ' Errors here are only shown to the user, so a failed key check never ends the form.
            MsgBox(Excep.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' The slab and free value boxes use the same filter for every scheme type, unlike the base
    ''' value box.
    ''' </summary>
    Private Sub txtFreeValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFreeValue.KeyPress
        AllowNumbersOnly(e)

    End Sub
    Private Sub txtUptoSlab_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUptoSlab.KeyPress
        AllowNumbersOnly(e)
    End Sub

    Private Sub txtFromslab_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFromslab.KeyPress
        AllowNumbersOnly(e)
    End Sub
    ''' <summary>
    ''' Loads the double-clicked scheme into the details tab for viewing. It is ignored while an add
    ''' or edit is in progress, so a click in the list cannot overwrite input that has not been
    ''' saved.
    ''' </summary>
    Private Sub flxList_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxList.DblClick
        Dim objBonus As New BusServices.bsBonusMaster
        Dim ds As New DataSet
        Dim strCriteria As String
        If mblnAddFlag = True Or mblnEditFlag = True Then Exit Sub
        strCriteria = ""
        Try
            With Me
                ' Row 0 is the header row. A blank scheme number in the first data row means the
                ' grid holds no schemes, so nothing is loaded.
                If .flxList.Row > 0 And Trim(.flxList.TextMatrix(1, 1)) <> "" Then
                    ' The form's Tag keeps the RowData of the chosen row.
                    .Tag = .flxList.RowData(.flxList.Row)
                    ' The scheme number is read from column 1, which matches flxListCols.SchemeNo.
                    ' Single quotes are doubled so the criteria string stays a valid literal.
                    ds = objBonus.OpenBonus(gStrCompCode, gStrLOBCode, "SCHEME_NO='" & Replace(flxList.TextMatrix(.flxList.Row, 1), "'", "''") & "'")
                    ' DataTableCollection.Remove throws if no table named "Count" exists. That
                    ' error lands in the catch below, and the details are not filled.
                    ds.Tables.Remove("Count")
                    ' The view switches to the details tab only when at least one matching row
                    ' came back.
                    If ds.Tables(0).DefaultView.Count > 0 Then
                        Listdata(ds)
                        .tabBonus.SelectedTab = sstabDetails
                    End If
                End If

                '----- DISABLE ALL FIELDS -----
                Me.txtscheme_no.Enabled = False
                Me.cmbscheme_type.Enabled = False
                Me.txtscheme_desc.Enabled = False
                Me.cmbprod_short_name.Enabled = False
                Me.CmbIsActive.Enabled = False
                Me.cmbTaxBase.Enabled = False
                Me.cmbacc_Name.Enabled = False
                Me.cmbcust_type_id.Enabled = False
                Me.CmbDoctor.Enabled = False
                Me.cmbloc_id.Enabled = False
                Me.cmbprod_short_name.Enabled = False
                Me.cmbscheme_type.Enabled = False
                Me.medfrom_dt.Enabled = False
                Me.medupto_dt.Enabled = False
                Me.chkIsExclusive.Enabled = False
                Me.chkOrderBased.Enabled = False
                Me.ChkUEDDisc.Enabled = False

            End With
        Catch Excep As Exception
            MsgBox(Excep.Message, MsgBoxStyle.Critical, "Error")
        End Try
        ' Both references are released on every path, because the catch does not leave the method.
        objBonus = Nothing
        ds = Nothing
    End Sub

    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        Dim blnTabState As Boolean = True

        ' Both checks are needed because the Ctrl+E shortcut in frmBonusMaster_KeyPress calls this
        ' handler directly, whether or not the button is enabled.
        If mblnCanEdit = False Then Exit Sub
        If CmdEdit.Enabled = False Then Exit Sub

        ' The end date is the only field unlocked, so editing can only change how long the scheme
        ' runs.
        Me.medupto_dt.Enabled = True

        mblnEditFlag = True
        CmdAdd.Enabled = False
        CmdFind.Enabled = False
        CmdEdit.Enabled = False
        CmdDelete.Enabled = False
        ' blnTabState is always True here, so Save is enabled exactly when mblnCanSave is set.
        CmdSave.Enabled = blnTabState And mblnCanSave

    End Sub

    ''' <summary>
    ''' Deactivates the scheme rather than removing it. The enabled check repeats the button state
    ''' because the Ctrl+D shortcut reaches this handler directly.
    ''' </summary>
    Private Sub CmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        Dim blnTabState As Boolean = True
        If mblnCanDelete = False Or CmdDelete.Enabled = False Then Exit Sub
        Try
            With Me
                ' The "InActive" text is what UpdateData puts in this combo, so a scheme that was
                ' just deactivated cannot be deactivated twice.
                If CmbIsActive.Text = "InActive" Then
                    MsgBox("This Scheme is Already Deactived", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If
                ' DefaultButton2 makes No the default answer, so pressing Enter cancels the
                ' deactivation.
                Select Case MsgBox("Do you want to Deactivate This Scheme ?...", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Message")
                    ' Cancelling leaves the view read-only, hides the deactivation date and keeps
                    ' Delete available for another try.
                    Case MsgBoxResult.No
                        mblnEditFlag = False
                        .lblDeactivate.Visible = False
                        .mskDeactivated.Visible = False
                        .medfrom_dt.Enabled = False
                        .medupto_dt.Enabled = False
                        .cmbprod_short_name.Enabled = False
                        .cmbscheme_type.Enabled = False
                        .txtscheme_no.Enabled = False
                        .cmbFreeProdName.Enabled = False
                        .cmbloc_id.Enabled = False
                        .cmbcust_type_id.Enabled = False
                        .cmbacc_Name.Enabled = False
                        .cmbTaxBase.Enabled = False
                        .txtscheme_desc.Enabled = False
                        .CmdSave.Enabled = False
                        .CmdAdd.Enabled = blnTabState And mblnCanAdd
                        .CmdEdit.Enabled = False
                        .CmdFind.Enabled = blnTabState And mblnCanFind
                        .CmdDelete.Enabled = True
                    Case MsgBoxResult.Yes
                        .txtInformation.Text = "Deleting"
                        .CmdEdit.Enabled = False
                        .CmdDelete.Enabled = False
                        .CmdSave.Enabled = False
                        .lblDeactivate.Visible = True
                        .mskDeactivated.Visible = True
                        .medfrom_dt.Enabled = False
                        .medupto_dt.Enabled = False
                        .cmbprod_short_name.Enabled = False
                        .cmbscheme_type.Enabled = False
                        .txtscheme_no.Enabled = False
                        .cmbFreeProdName.Enabled = False
                        .cmbloc_id.Enabled = False
                        .cmbcust_type_id.Enabled = False
                        .cmbacc_Name.Enabled = False
                        .cmbTaxBase.Enabled = False
                        .txtscheme_desc.Enabled = False
                        ' The deactivation date is always the login date, and it is locked so the
                        ' user cannot change it. UpdateData sends this value.
                        .mskDeactivated.Value = gStrLoginDate
                        .mskDeactivated.Enabled = False
                        .mskDeactivated.BackColor = System.Drawing.Color.White
                        '------ DEACTIVATING THE DETAILS IN SCHEME_MASTER -----
                        UpdateData()
                        BrowseState()
                        ' After deactivating, the filter combos are re-enabled and both date
                        ' pickers are unchecked, ready for the next scheme.
                        CmbIsActive.Text = ""
                        Me.CmbIsActive.Enabled = True
                        Me.cmbTaxBase.Enabled = True
                        Me.cmbacc_Name.Enabled = True
                        Me.cmbcust_type_id.Enabled = True
                        Me.CmbDoctor.Enabled = True
                        Me.cmbloc_id.Enabled = True
                        Me.cmbprod_short_name.Enabled = True
                        Me.cmbscheme_type.Enabled = True
                        medfrom_dt.Checked = False
                        medupto_dt.Checked = False
                End Select
            End With
        Catch Excep As Exception
            ' Exceptions rethrown by UpdateData end up here and are shown to the user.
            MsgBox(Excep.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Builds a one-row table named "Scheme" with all-string columns and passes it to
    ''' bsBonusMaster.UpdateData. Each value is already wrapped in single quotes, with embedded
    ''' quotes doubled. For example, a scheme number AB'1 is sent as 'AB''1'.
    ''' </summary>
    Private Sub UpdateData()
        Dim objBonus As New BusServices.bsBonusMaster
        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim dr As DataRow
        Dim strSQL As String
        Try
            With dt.Columns
                .Add("SCHEME_NO", Type.GetType("System.String"))
                .Add("DEACTIVATEDON", Type.GetType("System.String"))
                .Add("DEACTIVATEDFROM", Type.GetType("System.String"))
            End With
            dt.TableName = "Scheme"
            ds.Tables.Add(dt)
            dr = ds.Tables("Scheme").NewRow
            dr.Item("SCHEME_NO") = "'" & Replace(txtscheme_no.Text, "'", "''") & "'"
            ' DEACTIVATEDFROM and DEACTIVATEDON both take the same picker value, formatted month
            ' first as MM/dd/yyyy.
            dr.Item("DEACTIVATEDFROM") = "'" & Format(Me.mskDeactivated.Value, "MM/dd/yyyy") & "'"
            dr.Item("DEACTIVATEDON") = "'" & Format(Me.mskDeactivated.Value, "MM/dd/yyyy") & "'"
            ds.Tables(0).Rows.Add(dr)
            ' The combo is marked InActive before the service call.
            CmbIsActive.Text = "InActive"
            CmbIsActive.Enabled = False
            strSQL = objBonus.UpdateData(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, gStrLoginDate, gstrSystemIPAddress, ds)
            ' The service returns a message string. A result starting with "ERR" is shown as
            ' critical, and any other result is shown as information.
            If Mid(strSQL, 1, 3) = "ERR" Then
                MsgBox(strSQL, MsgBoxStyle.Critical, "Message")
            Else
                MsgBox(strSQL, MsgBoxStyle.Information, "Message")
            End If
            dr = Nothing
            dt = Nothing
            ds = Nothing

        Catch exp As Exception
            dt = Nothing
            ds = Nothing
            ' The rethrow adds the form's type name and the name of the failing method to the
            ' original message. The caller's message box then shows where the error came from.
            Throw New ApplicationException(exp.Message + vbNewLine + TypeName(Me) + ":" + exp.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same pattern as UpdateData, but sends only the scheme number and the new end
    ''' date from medupto_dt, formatted MM/dd/yyyy. That makes it the counterpart of the
    ''' end-date-only edit enabled by CmdEdit_Click.
    ''' </summary>
    Private Sub UpdateScheme()
        Dim objBonus As New BusServices.bsBonusMaster
        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim dr As DataRow
        Dim strSQL As String
        Try
            With dt.Columns
                .Add("SCHEME_NO", Type.GetType("System.String"))
                .Add("UPTO_DT", Type.GetType("System.String"))
            End With
            dt.TableName = "Scheme"
            ds.Tables.Add(dt)
            dr = ds.Tables("Scheme").NewRow
            dr.Item("SCHEME_NO") = "'" & Replace(txtscheme_no.Text, "'", "''") & "'"
            dr.Item("UPTO_DT") = "'" & Format(Me.medupto_dt.Value, "MM/dd/yyyy") & "'"
            ds.Tables(0).Rows.Add(dr)
            strSQL = objBonus.UpdateScheme(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, gStrLoginDate, gstrSystemIPAddress, ds)
            If Mid(strSQL, 1, 3) = "ERR" Then
                MsgBox(strSQL, MsgBoxStyle.Critical, "Message")
            Else
                MsgBox(strSQL, MsgBoxStyle.Information, "Message")
            End If
            dr = Nothing
            dt = Nothing
            ds = Nothing

        Catch exp As Exception
            dt = Nothing
            ds = Nothing
            Throw New ApplicationException(exp.Message + vbNewLine + TypeName(Me) + ":" + exp.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Maps control characters to the form's buttons: code 1 (Ctrl+A) to Add, 19 (Ctrl+S) to Save,
    ''' 5 (Ctrl+E) to Edit, 6 (Ctrl+F) to Find, 4 (Ctrl+D) to Delete and 18 (Ctrl+R) to Cancel. Only
    ''' visibility is checked here, so the enabled and permission checks inside each handler are
    ''' what decide whether the action runs.
    ''' </summary>
    Private Sub frmBonusMaster_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If Asc(e.KeyChar) = 1 Then
            If CmdAdd.Visible = True Then CmdAdd_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 19 Then
            If CmdSave.Visible = True Then CmdSave_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 5 Then
            If CmdEdit.Visible = True Then CmdEdit_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 6 Then
            If CmdFind.Visible = True Then CmdFind_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 4 Then
            If CmdDelete.Visible = True Then CmdDelete_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 18 Then
            ' Cancel is called with no visibility check.
            CmdCancel_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Runs when focus leaves a validated scheme type combo. With no selection, it returns without
    ''' changing any field's visibility.
    ''' </summary>
    Private Sub cmbscheme_type_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbscheme_type.Validated
        Try
            If cmbscheme_type.SelectedItem Is Nothing Then Exit Sub

            ' Code "S000003" is the only case here that shows the invoice value field and its
            ' label.
            If cmbscheme_type.SelectedItem.col2 = "S000003" Then
                lblInvValue.Visible = True
                txtInvValue.Visible = True
            ElseIf cmbscheme_type.SelectedItem.col2 = "S000005" Or cmbscheme_type.SelectedItem.col2 = "S000011" Then
            Else
                ' Every other code hides ChkUEDDisc and the invoice value field. This handler
                ' never shows ChkUEDDisc.
                ChkUEDDisc.Visible = False
                lblInvValue.Visible = False
                txtInvValue.Visible = False
            End If
        Catch exp As Exception
            Throw New ApplicationException(exp.Message + vbNewLine + TypeName(Me) + ":" + exp.TargetSite.Name)
        End Try
    End Sub

    Private Sub txtInvValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtInvValue.KeyPress
        AllowNumbersOnly(e)
    End Sub

    Private Sub CmbIsActive_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbIsActive.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Validated fires each time focus leaves the LOB combo after validation succeeds, even when
    ''' its value hasn't changed. FillProducts is therefore called with "%" every time.
    ''' </summary>
    Private Sub CmbLobCode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbLobCode.Validated
        Call FillProducts("%")
    End Sub
End Class
