Imports Utilities.Utilities
Imports Microsoft.VisualBasic
Imports System
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Imports Utilities
Imports Utilities.StringFunctions
Imports System.Data.Sql
Imports System.Data
Imports BusServices
Imports DosPrinting
Imports ValdaNor.Common
Partial Public Class frmBonusMaster
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Doctor selection is offered only when an account name has been entered and the scheme is
    ''' marked order based. Otherwise the doctor label and list are disabled, but their contents are
    ''' left as they are. Errors from FillDoctors arrive already wrapped and are shown in a message
    ''' box.
    ''' </summary>
    Private Sub chkOrderBased_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOrderBased.CheckedChanged
        Try
            If (Trim(cmbacc_Name.Text) <> "" And chkOrderBased.Checked = True) Then
                FillDoctors()
                lblDoctor.Enabled = True
                CmbDoctor.Enabled = True
            Else
                lblDoctor.Enabled = False
                CmbDoctor.Enabled = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the doctor list for the location selected in cmbloc_id and the current company code.
    ''' cmbloc_id must have a selected item, because its col2 supplies the location. If nothing is
    ''' selected the call fails, the message goes into txtInformation, and the error is raised again
    ''' with this form's type name and the failing method's name appended.
    ''' </summary>
    Private Sub FillDoctors()
        Dim ObjBonus As New BusServices.bsBonusMaster
        Dim ds As New DataSet
        Dim IBISComboFill As New Utilities.Utilities
        Try
            Dim arrHeader() As String
            ' Text and items are cleared first so a doctor from an earlier location cannot stay
            ' selected after the list is reloaded.
            CmbDoctor.Text = ""
            CmbDoctor.Items.Clear()
            ds = ObjBonus.GetDoctors(Trim(cmbloc_id.SelectedItem.col2), gStrCompCode)
            ' ReDim(2) gives three slots, indexes 0 to 2, naming the dataset columns that
            ' Fill_IBISCombo uses for the combo.
            ReDim arrHeader(2)
            arrHeader(0) = "ACC_NAME"
            arrHeader(1) = "ACC_CODE"
            arrHeader(2) = "ACC_ID"
            IBISComboFill.Fill_IBISCombo(CmbDoctor, ds, arrHeader)
            lblDoctor.Enabled = True
            CmbDoctor.Enabled = True
            ObjBonus = Nothing
            ds = Nothing
            IBISComboFill = Nothing
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New System.ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Any change of scheme type rebuilds the slab grid and blanks the entry fields through
    ''' SetAddGrid, so values entered for the previous type are lost.
    ''' </summary>
    Private Sub cmbscheme_type_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbscheme_type.SelectedIndexChanged

        Try
            SetAddGrid()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the form for the selected scheme type. It resets the slab grid, turns the product,
    ''' free product and grace period inputs on or off according to the type code in col2 of the
    ''' selected item, reloads the grid settings, then blanks the entry fields. Exceptions are
    ''' raised again with the form and method name appended, so callers decide how to report them.
    ''' </summary>
    Private Sub SetAddGrid()

        Try
            With Me
                ' Dropping to 1 row and back to 2 discards every existing slab row and leaves one
                ' empty row under the header.
                .fgrslab.Rows = 1
                .fgrslab.Rows = 2

                .fgrslab.Text = ""

                .fgrslab.Clear()

                ' The add-mode grid setup runs before the type-specific settings, so those
                ' settings are applied on top of it.
                If mblnAddFlag = True Then
                    fgSettingAddEdit()
                End If

                ' With no scheme type selected the Select is skipped and the controls keep
                ' whatever state they had. Only the grid reset and the field clearing below still
                ' happen.
                If Not cmbscheme_type.SelectedItem Is Nothing Then
                    Select Case cmbscheme_type.SelectedItem.col2
                        'Add bye in product  fg display
                        Case "S000001"  'add bye in product
                            ' Apart from Case Else, S000001 is the only listed code that enables
                            ' both the product and the free product combos.
                            .cmbprod_short_name.Enabled = True

                            'Display cmbFreeProdName and make compulsary
                            .cmbFreeProdName.Enabled = True
                            .cmbprod_short_name.BackColor = Color.Bisque
                            .cmbFreeProdName.BackColor = Color.Bisque

                            .fgrslab.Visible = True
                            .txtGrace_period.Enabled = False
                            .txtGrace_period.BackColor = Color.Bisque
                            .fgrslab.Enabled = True
                            ' For company code GENO this type is checked as exclusive by default.
                            ' For other companies the checkbox is left untouched.
                            If gStrCompCode = "GENO" Then
                                .chkIsExclusive.Checked = True
                            End If
                        Case "S000002" 'replace  in product  fg display

                            .cmbprod_short_name.Enabled = True
                            .cmbprod_short_name.BackColor = Color.Bisque

                            .fgrslab.Visible = True
                            .txtGrace_period.Enabled = False
                            .txtGrace_period.BackColor = Color.Bisque
                            .fgrslab.Enabled = True
                        ' S000003 is the only case that enables txtGrace_period, and it clears any
                        ' old value. The slab grid is neither shown nor enabled in this case.
                        Case "S000003" ' Grace Period
                            .cmbprod_short_name.Enabled = True
                            .cmbFreeProdName.Enabled = False
                            .cmbprod_short_name.BackColor = Color.Bisque
                            .cmbFreeProdName.BackColor = Color.Bisque
                            .txtGrace_period.Enabled = True
                            .txtGrace_period.Text = ""
                            .txtGrace_period.BackColor = Color.Bisque

                        Case "S000004", "S000010" ' Freight Free at 250000
                            .cmbprod_short_name.Enabled = True
                            .cmbprod_short_name.BackColor = Color.Bisque
                            .cmbFreeProdName.Enabled = False
                            .cmbFreeProdName.BackColor = Color.Bisque
                            .fgrslab.Visible = True
                            .txtGrace_period.Enabled = False
                            .txtGrace_period.BackColor = Color.Bisque
                            .fgrslab.Enabled = True
                        Case "S000005", "S000011" 'Targetted Schemes
                            .cmbprod_short_name.Enabled = True
                            .cmbprod_short_name.BackColor = Color.Bisque
                            .cmbFreeProdName.Enabled = False
                            .cmbFreeProdName.BackColor = Color.Bisque
                            .fgrslab.Visible = True
                            .txtGrace_period.Enabled = False
                            .txtGrace_period.BackColor = Color.Bisque
                            .fgrslab.Enabled = True
                            ' Targeted scheme types hide the UED discount option, and no case in
                            ' this Select makes it visible again.
                            .ChkUEDDisc.Visible = False
                        Case "S000006" 'Monthyl 250000 Incentive
                            ' S000006 and S000007 disable the product combo, so these schemes are
                            ' entered without a product.
                            .cmbprod_short_name.Enabled = False
                            .cmbprod_short_name.BackColor = Color.Bisque
                            .cmbFreeProdName.Enabled = False
                            .cmbFreeProdName.BackColor = Color.Bisque
                            .fgrslab.Visible = True
                            .txtGrace_period.Enabled = False
                            .txtGrace_period.BackColor = Color.Bisque
                            .fgrslab.Enabled = True
                        Case "S000007" 'Crate Incentive
                            .cmbprod_short_name.Enabled = False
                            .cmbFreeProdName.Enabled = False
                            .cmbprod_short_name.BackColor = Color.Bisque
                            .cmbFreeProdName.BackColor = Color.Bisque
                            .fgrslab.Visible = True
                            .txtGrace_period.Enabled = False
                            .txtGrace_period.BackColor = Color.Bisque
                            .fgrslab.Enabled = True
                        Case "S000009"
                            .cmbprod_short_name.Enabled = True
                            .cmbFreeProdName.Enabled = False
                            .cmbprod_short_name.BackColor = Color.Bisque
                            .cmbFreeProdName.BackColor = Color.Bisque
                            .fgrslab.Visible = True
                            .txtGrace_period.Enabled = False
                            .txtGrace_period.BackColor = Color.Bisque
                            .fgrslab.Enabled = True
                        ' Unlisted type codes enable both product combos and the grid, but leave
                        ' the grid's visibility unchanged.
                        Case Else


                            .cmbprod_short_name.Enabled = True
                            .cmbFreeProdName.Enabled = True
                            .cmbprod_short_name.BackColor = Color.Bisque
                            .cmbFreeProdName.BackColor = Color.Bisque

                            .txtGrace_period.Enabled = False
                            .txtGrace_period.BackColor = Color.Bisque
                            .fgrslab.Enabled = True

                    End Select
                End If


                fgrSettingLoad()

                ' Blanks every criteria and entry field, including location, customer type,
                ' account and tax base. The customer type, tax base and doctor lists are emptied,
                ' so they hold no items until they are filled again.
                .txtscheme_desc.Text = ""
                .cmbprod_short_name.Text = ""
                .chkprod_id.Checked = False
                .cmbprod_short_name.Text = ""
                .cmbloc_id.Text = ""
                .cmbcust_type_id.Text = ""
                .txtGrace_period.Text = ""
                .cmbacc_Name.Text = ""
                .cmbloc_id.SelectedIndex = -1
                .cmbcust_type_id.SelectedItem = -1
                .cmbacc_Name.SelectedIndex = -1
                .cmbTaxBase.Text = ""
                .cmbFreeProdName.Text = ""
                .cmbcust_type_id.Items.Clear()
                .cmbTaxBase.Items.Clear()
                .CmbDoctor.Items.Clear()
                .cmbTaxBase.SelectedIndex = -1

                .mskDeactivated.Text = ""
                ' Grace period entry is limited to three characters.
                .txtGrace_period.MaxLength = 3
            End With
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Runs a scheme search. It builds the filter text, asks bsBonusMaster.OpenBonus for the
    ''' results, and fills the list grid. Nothing happens while finding is not allowed or the button
    ''' is disabled.
    ''' </summary>
    Private Sub CmdFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdFind.Click
        If (mblnCanFind = False) Or (CmdFind.Enabled = False) Then Exit Sub
        Dim strSQL As String
        Dim ObjBonus As New BusServices.bsBonusMaster
        Dim DsOpenBonus As New DataSet
        Try
            strSQL = PrepareSQL()
            ' An empty string means PrepareSQL rejected the criteria and has already shown the
            ' reason, so the search stops here.
            If strSQL = "" Then Exit Sub
            DsOpenBonus = ObjBonus.OpenBonus(gStrCompCode, gStrLOBCode, strSQL)
            ' OpenBonus returns a "Count" table with the number of matches in its first row. Zero
            ' matches clears the form, and more than 10000 stops with a message before anything is
            ' loaded.
            If DsOpenBonus.Tables("Count").Rows(0).Item("Count") > 0 Then
                If DsOpenBonus.Tables("Count").Rows(0).Item("Count") > 10000 Then
                    MsgBox("Search is returning more than 10000 items." & vbCrLf & " Please narrow your search")
                    Exit Sub
                End If
                ' The Count table is removed so the dataset passed to FillFlxBonus and Listdata
                ' holds only the scheme rows.
                DsOpenBonus.Tables.Remove("Count")
                FillFlxBonus(DsOpenBonus)
                If txtscheme_desc.Visible Then
                    txtscheme_desc.Focus()
                End If

                Listdata(DsOpenBonus)

                If DsOpenBonus.Tables(0).DefaultView.Count > 0 Then
                    tabBonus.SelectedTab = sstabList

                Else
                    tabBonus.SelectedTab = sstabDetails
                End If
                ' After a successful search the key fields are locked, so the criteria cannot be
                ' changed while the results are browsed.
                txtscheme_no.Enabled = False
                cmbscheme_type.Enabled = False
                txtscheme_desc.Enabled = False
                cmbprod_short_name.Enabled = False

            Else
                ClearForm()
                tabBonus.SelectedTab = sstabDetails
                txtInformation.Text = " 0 / 0 "
                txtscheme_no.Enabled = False
            End If
            ' This runs for every outcome, so the list tab is the one left selected, except where
            ' the details tab was chosen above.
            If tabBonus.SelectedTab IsNot sstabDetails Then tabBonus.SelectedTab = sstabList
            CmdEdit.Enabled = False
            CmdCancel.Enabled = True
            CmdDelete.Enabled = True

            txtBaseValue.Visible = False
            txtDiscPrice.Visible = False
            txtDiscRate.Visible = False
            txtFreeValue.Visible = False
            txtFromslab.Visible = False
            txtUptoSlab.Visible = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Builds the filter text for SndHoScheme from the criteria that are filled, without the WHERE
    ''' keyword. Each clause ends in " AND " and has its quotes doubled. blnWhere becomes True only
    ''' when a clause is added after another one, or when both dates are set. Unless a scheme number
    ''' is given, a search without that flag is refused with a message and "" is returned.
    ''' </summary>
    Private Function PrepareSQL() As String

        Dim strBonuswhere As String
        Dim blnWhere

        Try
            strBonuswhere = ""
            With Me

                'Scheme_no number
                If (Trim(.txtscheme_no.Text) <> "") Then
                    strBonuswhere = strBonuswhere & "SndHoScheme.SCHEME_NO LIKE '%" & Replace(Trim(.txtscheme_no.Text), "'", "''") & "%' AND "
                End If

                'Scheme Type
                If (Trim(.cmbscheme_type.Text) <> "") Then
                    If strBonuswhere <> "" Then
                        blnWhere = True
                    End If
                    strBonuswhere = strBonuswhere & "SndHoScheme.SCHEME_TYPE = '" & Replace(Trim(.cmbscheme_type.SelectedItem.col2), "'", "''") & "' AND "
                End If

                'Scheme Prod Name
                If (Trim(.cmbprod_short_name.Text) <> "") Then
                    If strBonuswhere <> "" Then
                        blnWhere = True
                    End If
                    strBonuswhere = strBonuswhere & "SndHoScheme.PROD_ID = '" & Replace(Trim(.cmbprod_short_name.SelectedItem.col3), "'", "''") & "' AND "
                End If

                'Scheme Desc
                If (Trim(.txtscheme_desc.Text) <> "") Then
                    If strBonuswhere <> "" Then
                        blnWhere = True
                    End If
                    strBonuswhere = strBonuswhere & "SndHoScheme.Scheme_Desc LIKE '%" & Replace(Trim(.txtscheme_desc.Text), "'", "''") & "%' AND "
                End If

                'IS Active
                If (.CmbIsActive.Text <> "") And (.CmbIsActive.Text <> "All") Then
                    If strBonuswhere <> "" Then
                        blnWhere = True
                    End If
                    strBonuswhere = strBonuswhere & "SndHoScheme.IsActive = '" & IIf(.CmbIsActive.Text = "Active", "Y", "N") & "' AND "
                End If

                'Location
                If Not IsNothing(.cmbloc_id.SelectedItem) Then
                    If strBonuswhere <> "" Then
                        blnWhere = True
                    End If
                    strBonuswhere = strBonuswhere & "SndHoScheme.Loc_ID='" & Replace(.cmbloc_id.SelectedItem.col2, "'", "''") & "' And "
                Else
                    ' Head office users see every location when none is selected, so no clause is
                    ' added for them.
                    If gStrLocCode = "HDOF" Then
                    Else
                        ' Outside head office, with no location chosen, the search matches schemes
                        ' for the user's own location and schemes with no location. ISNULL
                        ' replaces a null Loc_ID with the user's code. The LIKE has no wildcard,
                        ' so it compares against that code directly.
                        If strBonuswhere <> "" Then blnWhere = True
                        strBonuswhere = strBonuswhere & "ISnull(SndHoScheme.Loc_ID,'" & Replace(gStrLocCode, "'", "''") & "') Like '" & Replace(gStrLocCode, "'", "''") & "' And "
                    End If

                End If

                'from dt and upto dt
                If .medfrom_dt.Checked = True And .medupto_dt.Checked = True Then
                    blnWhere = True
                    strBonuswhere = strBonuswhere & "( ('" & Format(.medfrom_dt.Value, "MM/dd/yyyy") & "' between SndHoScheme.FROM_DT and SndHoScheme.UPTO_DT ) or "
                    strBonuswhere = strBonuswhere & "  ('" & Format(.medupto_dt.Value, "MM/dd/yyyy") & "' between SndHoScheme.FROM_DT and SndHoScheme.UPTO_DT ) or "
                    strBonuswhere = strBonuswhere & "  (SndHoScheme.FROM_DT between '" & Format(.medfrom_dt.Value, "MM/dd/yyyy") & "' and '" & Format(.medupto_dt.Value, "MM/dd/yyyy") & "' ) "
                    strBonuswhere = strBonuswhere & ") AND "
                ElseIf .medfrom_dt.Checked = True Then
                    If strBonuswhere <> "" Then
                        blnWhere = True
                    End If
                    strBonuswhere = strBonuswhere & " ('" & Format(.medfrom_dt.Value, "MM/dd/yyyy") & "' between SndHoScheme.FROM_DT and SndHoScheme.UPTO_DT ) AND "
                ElseIf .medupto_dt.Checked = True Then
                    If strBonuswhere <> "" Then
                        blnWhere = True
                    End If
                    strBonuswhere = strBonuswhere & " ('" & Format(.medupto_dt.Value, "MM/dd/yyyy") & "' between SndHoScheme.FROM_DT and SndHoScheme.UPTO_DT ) AND "
                End If


                ' Worked example: a head office user who enters only a description leaves blnWhere
                ' False, because that is the first clause, and is refused. Adding a scheme type
                ' makes it True. A branch user who enters only a description passes, because the
                ' automatic location clause comes after it and sets blnWhere. A scheme number
                ' alone always passes this check.
                If Trim(.txtscheme_no.Text) = "" Then
                    If Not blnWhere Then
                        If gStrLocCode = "HDOF" Then
                            MsgBox("Please provide atleast 2 criteria for search")
                        Else
                            MsgBox("Please provide atleast 1 criteria for search")
                        End If
                        PrepareSQL = ""
                        Exit Function
                    End If
                End If

                ' LSet to the length minus 5 drops the trailing " AND " (or " And " from the
                ' location clause), both five characters long. Example: "X = '1' AND " becomes "X
                ' = '1'". After the date range it leaves the closing parenthesis.
                If Trim(strBonuswhere) <> "" Then
                    strBonuswhere = Trim(LSet(strBonuswhere, Len(strBonuswhere) - 5))

                End If

                Return strBonuswhere

            End With
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try

    End Function

    ''' <summary>
    ''' Loads the search results into flxList. Row 0 stays as the header, and each scheme adds one
    ''' row. Columns 1 to 9 hold the number, product id, code and name, the two dates, the active
    ''' flag, the exclusive flag and the description. Column 0 is left empty. Only the three product
    ''' columns are checked for nulls. Errors are raised again with the form and method name
    ''' appended.
    ''' </summary>
    Public Sub FillFlxBonus(ByVal DsOpenBonus As DataSet)

        ' Setting Rows to 1 drops the previous results and keeps the header row.
        flxList.Rows = 1
        Try
            For i As Long = 0 To DsOpenBonus.Tables(0).Rows.Count - 1
                flxList.Rows = flxList.Rows + 1
                ' Moving to the new last row makes it the current row for the writes that follow.
                flxList.Row = flxList.Rows - 1

                flxList.TextMatrix(flxList.Row, 1) = DsOpenBonus.Tables(0).Rows(i).Item("Scheme_No")
                flxList.TextMatrix(flxList.Row, 2) = (IIf(Not IsDBNull(DsOpenBonus.Tables(0).Rows(i).Item("PROD_ID")), DsOpenBonus.Tables(0).DefaultView(i).Item("PROD_ID"), ""))
                flxList.TextMatrix(flxList.Row, 3) = (IIf(Not IsDBNull(DsOpenBonus.Tables(0).Rows(i).Item("PROD_CODE")), DsOpenBonus.Tables(0).DefaultView(i).Item("PROD_CODE"), ""))
                flxList.TextMatrix(flxList.Row, 4) = (IIf(Not IsDBNull(DsOpenBonus.Tables(0).Rows(i).Item("PROD_NAME")), DsOpenBonus.Tables(0).DefaultView(i).Item("PROD_NAME"), ""))
                flxList.TextMatrix(flxList.Row, 5) = DsOpenBonus.Tables(0).Rows(i).Item("FROM_DT")
                flxList.TextMatrix(flxList.Row, 6) = DsOpenBonus.Tables(0).Rows(i).Item("UPTO_DT")
                flxList.TextMatrix(flxList.Row, 7) = DsOpenBonus.Tables(0).Rows(i).Item("ISACTIVE")
                flxList.TextMatrix(flxList.Row, 8) = DsOpenBonus.Tables(0).Rows(i).Item("IS_Exclusive")
                flxList.TextMatrix(flxList.Row, 9) = DsOpenBonus.Tables(0).Rows(i).Item("SCHEME_DESC")
            Next
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub

End Class
