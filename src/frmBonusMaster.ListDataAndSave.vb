Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System
Imports BusinessLogicLayer

Partial Public Class frmBonusMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the first BonusInfo row into the header controls, then rebuilds the slab grid from the
    ''' BonusDetailInfo rows whose SCHEME_NO matches. Any failure, including an empty BonusInfo
    ''' view, is rethrown as an ApplicationException, so the caller must handle it.
    ''' </summary>
    Private Sub Listdata(ByVal dsDataList As DataSet)
        Dim iLoop As Integer
        Dim blnStatus As Boolean = True
        Try
            ' Only row 0 of the view is used, so the view's current sort or filter decides which
            ' record is shown.
            Dim drvData As DataRowView = dsDataList.Tables("BonusInfo").DefaultView.Item(0)
            txtscheme_no.Text = VB.IIf(Not IsDBNull(drvData("Scheme_no")), drvData("Scheme_no"), "")
            cmbscheme_type.Text = Trim(VB.IIf(Not IsDBNull(drvData("Scheme_Type")), drvData("Scheme_Name"), ""))
            txtscheme_desc.Text = VB.IIf(Not IsDBNull(drvData("Scheme_Desc")), drvData("Scheme_Desc"), "")
            medfrom_dt.Text = VB.IIf(Not IsDBNull(drvData("FROM_DT")), drvData("FROM_DT"), "")
            medupto_dt.Text = VB.IIf(Not IsDBNull(drvData("Upto_dt")), drvData("Upto_dt"), "")
            cmbprod_short_name.Text = VB.IIf(Not IsDBNull(drvData("PROD_Name")), drvData("Prod_name"), "")
            cmbloc_id.Text = VB.IIf(Not IsDBNull(drvData("LOC_NAME")), drvData("LOC_NAME"), "")
            cmbFreeProdName.Text = VB.IIf(Not IsDBNull(drvData("FREE_PROD_NAME")), drvData("FREE_PROD_NAME"), "")
            ' Only the exclusive box is reset up front. A null IS_EXCLUSIVE therefore leaves it
            ' unchecked, while a null ISORDERBASED, UED_DISC or SCHEME_BASE_DT leaves those
            ' controls as the previous scheme set them.
            chkIsExclusive.Checked = False
            If Not IsDBNull(drvData.Item("ISORDERBASED")) Then
                ' Any non-null value other than N, for example Y, checks the order-based box.
                If drvData.Item("ISORDERBASED") = "N" Then
                    chkOrderBased.Checked = False
                Else
                    chkOrderBased.Checked = True
                End If
            End If
            If Not IsDBNull(drvData.Item("IS_EXCLUSIVE")) Then
                If drvData.Item("IS_EXCLUSIVE") = "Y" Then
                    chkIsExclusive.Checked = True
                Else
                    chkIsExclusive.Checked = False
                End If
            End If
            If Not IsDBNull(drvData.Item("UED_DISC")) Then
                If drvData.Item("UED_DISC") = "Y" Then
                    ChkUEDDisc.Checked = True
                Else
                    ChkUEDDisc.Checked = False
                End If
            End If

            ' D checks the order date option; any other non-null value clears it.
            If Not IsDBNull(drvData.Item("SCHEME_BASE_DT")) Then
                If drvData.Item("SCHEME_BASE_DT") = "D" Then

                    optOrderDate.Checked = True
                Else
                    optOrderDate.Checked = False
                End If
            End If
            If Not IsDBNull(drvData.Item("CUST_TYPE")) Then
                cmbcust_type_id.Text = CStr(drvData.Item("CUST_TYPE"))
            End If
            If Not IsDBNull(drvData.Item("TAX_BASE")) Then
                ' Codes O, L and W map to display text; an unrecognised code leaves the previous
                ' tax base text in place.
                If drvData.Item("TAX_BASE") = "O" Then
                    cmbTaxBase.Text = "Outside"
                ElseIf drvData.Item("TAX_BASE") = "L" Then
                    cmbTaxBase.Text = "Local"
                ElseIf drvData.Item("TAX_BASE") = "W" Then
                    cmbTaxBase.Text = "With-In State"
                End If
            End If
            If Not IsDBNull(drvData.Item("ACC_NAME")) Then
                cmbacc_Name.Text = CStr(drvData.Item("ACC_NAME"))
            Else
                cmbacc_Name.Text = ""
            End If
            ' A stored account name re-enables the account combo if it was disabled; an empty name
            ' leaves its enabled state unchanged.
            If Trim(cmbacc_Name.Text) <> "" Then
                If cmbacc_Name.Enabled = False Then
                    cmbacc_Name.Enabled = True
                End If
            End If
            If drvData.Item("ISACTIVE") = "Y" Then
                CmbIsActive.Text = "Active"
            ElseIf drvData.Item("ISACTIVE") = "N" Then
                CmbIsActive.Text = "InActive"
            End If
            ' A deactivation date shows the date picker and its label. The visibility set here is
            ' what later decides whether editing is allowed.
            If Not IsDBNull(drvData.Item("DEACTIVATEDFROM")) Then
                mskDeactivated.Visible = True
                lblDeactivate.Visible = True
                mskDeactivated.Text = CStr(drvData.Item("DEACTIVATEDFROM"))
            Else
                mskDeactivated.Visible = False
                lblDeactivate.Visible = False
            End If
            CmbDoctor.Text = VB.IIf(Not IsDBNull(drvData("INST_NAME")), drvData("INST_NAME"), "")
            ' A null invoice value shows 0; otherwise Val keeps only the leading numeric part of
            ' the stored value.
            If IsDBNull(drvData.Item("INV_VALUE")) Then
                txtInvValue.Text = CStr(0)
            Else
                txtInvValue.Text = CStr(Val(drvData.Item("INV_VALUE")))
            End If
            ' The invoice value field is shown for only this one scheme type, and the UED discount
            ' box below for only two others.
            If drvData.Item("SCHEME_TYPE") = "S000003" Then
                lblInvValue.Visible = True
                txtInvValue.Visible = True
            Else
                lblInvValue.Visible = False
                txtInvValue.Visible = False
            End If
            If drvData.Item("SCHEME_TYPE") = "S000005" Or drvData.Item("SCHEME_TYPE") = "S000011" Then
                ChkUEDDisc.Visible = True
            Else
                ChkUEDDisc.Visible = False
            End If

            drvData = Nothing
            ' Deactivated schemes are highlighted and locked against editing. Otherwise editing
            ' depends on mblnCanEdit alone, because blnStatus never changes from True in this
            ' method.
            If mskDeactivated.Visible = True Then
                mskDeactivated.BackColor = System.Drawing.Color.Bisque
                CmdEdit.Enabled = False
            Else
                mskDeactivated.BackColor = System.Drawing.Color.White

                CmdEdit.Enabled = blnStatus And mblnCanEdit

            End If
            ' Dropping to one row keeps only the header, which clears the previous scheme's slabs
            ' before the new ones are written.
            fgrslab.Rows = 1
            ' The filter stays on the view after this method returns, so later readers of
            ' BonusDetailInfo's default view see only this scheme's rows.
            dsDataList.Tables("BonusDetailInfo").DefaultView.RowFilter = "SCHEME_NO='" & txtscheme_no.Text & "' "

            If dsDataList.Tables("BonusDetailInfo").DefaultView.Count > 0 Then
                ' One grid row per detail row plus the header; for example, three matching slabs
                ' give Rows = 4, with data in rows 1 to 3.
                fgrslab.Rows = dsDataList.Tables("BonusDetailInfo").DefaultView.Count + 1
            End If

            For iLoop = 0 To dsDataList.Tables("BonusDetailInfo").DefaultView.Count - 1
                Dim drvData1 As DataRowView = dsDataList.Tables("BonusDetailInfo").DefaultView.Item(iLoop)

                fgrslab.set_TextMatrix(iLoop + 1, 1, VB.IIf(Not IsDBNull(drvData1("FROM_SLAB")), drvData1("FROM_SLAB"), ""))
                fgrslab.set_TextMatrix(iLoop + 1, 2, VB.IIf(Not IsDBNull(drvData1("UPTO_SLAB")), drvData1("UPTO_SLAB"), ""))
                ' The column 3 header is rewritten on every pass, so the last detail row's scheme
                ' type decides the heading.
                If drvData1.Item("SCHEME_TYPE") = "S000003" Then 'Grace Period
                    fgrslab.set_TextMatrix(0, 3, "Grace Period")
                ElseIf drvData1.Item("SCHEME_TYPE") = "S000004" Or drvData1.Item("SCHEME_TYPE") = "S000010" Then 'Rate
                    fgrslab.set_TextMatrix(0, 3, "Rate")
                ElseIf drvData1.Item("SCHEME_TYPE") = "S000005" Or drvData1.Item("SCHEME_TYPE") = "S000011" Then  'Cash Disc.
                    fgrslab.set_TextMatrix(0, 3, "[ % ]")

                ElseIf drvData1.Item("SCHEME_TYPE") = "S000006" Then  'Free Goods- Prod.
                    fgrslab.set_TextMatrix(0, 3, "[ % ]")

                ElseIf drvData1.Item("SCHEME_TYPE") = "S000007" Then  'Free Goods- Cash Disc.
                    fgrslab.set_TextMatrix(0, 3, "[ % ]")

                ElseIf drvData1.Item("SCHEME_TYPE") = "S000009" Then  'Non-Cash Rate Diff 
                    fgrslab.set_TextMatrix(0, 3, "Rate")


                Else

                    fgrslab.set_TextMatrix(0, 3, "Base Value")

                End If


                fgrslab.set_TextMatrix(iLoop + 1, 3, VB.IIf(Not IsDBNull(drvData1("BASE_VALUE")), drvData1("BASE_VALUE"), ""))

                ' For every type listed here, free-value column 4 is hidden by giving it zero
                ' width; other types show it 1250 wide. The free value is still written into the
                ' hidden column.
                If drvData1.Item("SCHEME_TYPE") = "S000003" Or drvData1.Item("SCHEME_TYPE") = "S000004" Or drvData1.Item("SCHEME_TYPE") = "S000005" Or drvData1.Item("SCHEME_TYPE") = "S000006" Or drvData1.Item("SCHEME_TYPE") = "S000007" Or drvData1.Item("SCHEME_TYPE") = "S000009" Or _
                    drvData1.Item("SCHEME_TYPE") = "S000010" Or drvData1.Item("SCHEME_TYPE") = "S000011" Then

                    fgrslab.set_ColWidth(4, 0)
                Else
                    fgrslab.set_ColWidth(4, 1250)

                End If


                fgrslab.set_TextMatrix(iLoop + 1, 4, VB.IIf(Not IsDBNull(drvData1("FREE_VALUE")), drvData1("FREE_VALUE"), ""))
                drvData1 = Nothing
            Next iLoop
            tabBonus.TabIndex = 0

        Catch excp As Exception
            ' Wraps the message with the form's type name and the failing method name for the
            ' caller's error display.
            Throw New ApplicationException(excp.Message & vbCrLf & TypeName(Me) & ":" & excp.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Abandons the current add or edit. It returns to browse state, reloads grid settings, moves
    ''' to the details tab and re-enables the selection controls so another scheme can be picked.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdCancel.Click
        Try
            BrowseState()

            fgrSettingLoad()


            tabBonus.SelectedTab = sstabDetails
            txtscheme_no.Enabled = True
            cmbscheme_type.SelectedIndex = -1
            CmbIsActive.Enabled = True
            cmbTaxBase.Enabled = True
            cmbacc_Name.Enabled = True
            cmbcust_type_id.Enabled = True
            CmbDoctor.Enabled = True
            cmbloc_id.Enabled = True
            cmbprod_short_name.Enabled = True
            cmbscheme_type.Enabled = True
            chkOrderBased.Enabled = True
            chkIsExclusive.Enabled = True
            ChkUEDDisc.Visible = False
            mblnEditFlag = False

            ChkUEDDisc.Visible = False
        Catch excep As Exception
            ' Errors are reported to the user rather than propagated, so the form stays open in
            ' whatever state it reached.
            MsgBox(excep.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Asks for confirmation, then inserts a new scheme or updates the edited one, depending on
    ''' which flag is set.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdSave.Click
        ' Checking CmdSave.Enabled as well makes the handler do nothing whenever the button is
        ' disabled, even if the event is raised another way.
        If mblnCanSave = False Or CmdSave.Enabled = False Then Exit Sub 'Rows level security...
        If isSystemDateFormatDDMMYYYY(False) = False Then Exit Sub
        Dim Value As MsgBoxResult

        Value = MsgBox("Save ?", MsgBoxStyle.YesNoCancel, "Message")
        Try

            Select Case Value
                ' No has no statements, so control falls through to the reset after the Select:
                ' both flags are cleared and the form returns to browse state without saving.
                Case MsgBoxResult.No
                ' Cancel exits before that reset, leaving the form in its add or edit state so the
                ' user can continue.
                Case MsgBoxResult.Cancel
                    If formState = 1 Then
                        formState = 2
                    End If
                    Exit Sub
                Case MsgBoxResult.Yes
                    Dim strMessage As String


                    If mblnAddFlag = True Then
                        ' A failed validation exits the same way as Cancel, keeping the entered
                        ' data on screen.
                        If validateForm() = False Then
                            If formState = 1 Then
                                formState = 2
                            End If
                            Exit Sub
                        End If
                        Dim ds As New DataSet
                        ' GetDataset fills the new DataSet and returns a message. Text starting
                        ' with ERR is shown as an error and anything else as information.
                        strMessage = GetDataset(ds)

                    ElseIf mblnEditFlag = True Then
                        ' The update path shows no result message here.
                        UpdateScheme()
                    End If
                    If mblnAddFlag = True Then
                        If Mid(strMessage, 1, 3) = "ERR" Then MsgBox(strMessage, MsgBoxStyle.Critical, "Message") Else MsgBox(strMessage, MsgBoxStyle.Information, "Message")
                    End If
            End Select

            ' Reached after a Yes save or a No. An exception skips this reset, so the add or edit
            ' flag stays set and the user can retry.
            mblnAddFlag = False
            mblnEditFlag = False
            BrowseState()
            medfrom_dt.Enabled = True


        Catch excep As Exception
            MsgBox(excep.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

End Class
