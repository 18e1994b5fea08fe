#Region " Imports "

Imports BusServices.WsCustomer
Imports Utilities
Imports System.IO
Imports System.Object
Imports System.Xml
Imports IBButtons
Imports System.Drawing
Imports System.Drawing.Color
Imports System.Drawing.SystemColors
Imports Microsoft.Reporting.WinForms

Imports System.Windows.Forms

#End Region 'End of Import

#Region "Declaration"

#End Region 'End of Declaration

#Region " Class "
Partial Public Class FrmCustomer
    Inherits System.Windows.Forms.Form

#Region "Fill Transporters"

#End Region

#Region "Fill State & city"

#End Region

    ''' <summary>
    ''' Moves the grid's current cell to iRow and iCol, then lays the editor Control over that
    ''' cell and loads it with the cell's text. Control and flx are typed as Object, so every
    ''' member is resolved late, at run time. A control or grid that lacks one of these members
    ''' fails inside the Try block. CmdAdd_Click sets both enter-cell flags to True and
    ''' CmdCancel_Click sets them to False; this method clears them before it touches the grid's
    ''' Row and Col.
    ''' </summary>
    Public Sub SetControl(ByVal Control As Object, ByVal iRow As Integer, ByVal iCol As Integer, ByRef flx As Object)
        Try
            blnIsInEnterCell = False
            blnIsInEnterCell1 = False  'for gvwdetailmaster
            ' Row and Col must be assigned before CellTop, CellLeft, CellWidth, CellHeight and
            ' Text are read, because those properties always describe the grid's current cell.
            flx.Row = iRow           'Identify the cell to move to
            flx.Col = iCol
            ' Only the cell's offset inside the grid is divided; the grid's own Top and Left
            ' are added unchanged. For example, a grid at Top 100 with CellTop 450 puts the
            ' editor at 100 + 450 / 15 = 130.
            Control.Top = flx.top + flx.CellTop / 15  'Position the FG27 editing control over the cell
            Control.Left = flx.left + flx.CellLeft / 15  'by calcutlating the Screen.Twips-Per-Pixel margin
            ' The size is scaled the same way, so a cell 1200 wide and 240 high gives an
            ' editor 80 wide and 16 high.
            Control.Width = flx.CellWidth / 15  'Cells width and height
            Control.Height = flx.CellHeight / 15
            ' A TextBox editor takes the cell text exactly as it is.
            If TypeOf Control Is System.Windows.Forms.TextBox Then
                Control.Text = flx.Text
            ElseIf TypeOf Control Is System.Windows.Forms.ComboBox Then
                'Bind Flex to Combo first
                Control.text = ""
                ' The text and the selection are reset first, so a value left from the
                ' previously edited cell never carries over when this cell is empty.
                Control.SelectedIndex = -1
                If flx.Text <> "" Then
                    ' FindString returns the first item that starts with the cell text,
                    ' ignoring case, or -1 when nothing matches. For example, a cell holding
                    ' "del" against the items "Delhi" and "Dehradun" selects "Delhi". A value
                    ' that is not in the list leaves nothing selected.
                    Control.SelectedIndex = Control.FindString(flx.Text)
                End If
            End If
        Catch ex As Exception
            ' The error is shown in the status box and then rethrown as an
            ' ApplicationException. The new message carries the form's type name and the
            ' failing method's name, so the caller has to handle it.
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ' Controls State Allowed for cmd Add and Disallowed for cmdcancel
    Private Sub AddState()
        Dim bln As Boolean = True

        ' While a record is being entered, only Save and Cancel stay usable. Add, Edit, Delete
        ' and Find are switched off until CmdCancel_Click restores them.
        CmdAdd.Enabled = False
        CmdEdit.Enabled = False
        CmdDelete.Enabled = False
        ' bln is always True here, so Save depends only on the mblnCanSave permission.
        CmdSave.Enabled = bln And mblnCanSave
        CmdFind.Enabled = False
        CmdCancel.Enabled = True

    End Sub

    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Dim dscustdetails As DataSet
        Dim objbscust As WsCustomer
        Dim blncustomer As Boolean = True
        ' When the user lacks add permission or the Add button is disabled, the handler
        ' returns without changing anything.
        If mblnCanAdd = False Or CmdAdd.Enabled = False Then
        Else
            Try

                objbscust = New WsCustomer()
                dscustdetails = New DataSet()
                ' The busy cursor stays on while the defaults and the optional grids load. It
                ' is set back to the default cursor at the end of the Try block.
                Me.Cursor = Cursors.AppStarting

                ' icmbloc_id_SelectedIndexChanged reads this mode to decide whether to reload
                ' the salesman combo. It is therefore set before any location is picked for
                ' the new record.
                _StrMode = "ADD"

                txtInformation.Text = "Adding"
                ' AddState sets the button states; CmdSave is assigned again below with the
                ' same rule.
                AddState()
                ' Both enter-cell flags stay True during entry until SetControl or
                ' CmdCancel_Click clears them.
                blnIsInEnterCell = True 'for gvwdetailmaster
                blnIsInEnterCell1 = True
                GrpMain.Enabled = True
                GrpDetails.Enabled = True
                ' The CST and LST validity dates get a fixed default. The DLN validity dates
                ' and the start date take the login date.
                DtpCstValidDate.Value = DateSerial(2040, 3, 31)
                DtpDln1validDate.Value = ModGlobal.gStrLoginDate
                DtpDln2validDate.Value = ModGlobal.gStrLoginDate
                DtpDln3validDate.Value = ModGlobal.gStrLoginDate
                DtpLstValidDate.Value = DateSerial(2040, 3, 31)
                DtpStartDate.Value = ModGlobal.gStrLoginDate
                CmdSave.Enabled = blncustomer And mblnCanSave

                icmbTeam.Visible = True
                lblteam.Visible = True
                cmdTeamDataView.Visible = True
                SetControlsFalse(True)
                ' "New" marks an account that has no ID yet. The field is made read-only so
                ' that nobody types an ID by hand.
                txtacc_id.Text = "New"
                txtacc_id.ReadOnly = True
                ChkIsActive.Enabled = True
                chkBillToBusiness.Enabled = True
                chkBillToBusiness.Checked = True
                ' The tabs are selected before icmbloc_id.Focus() is called, because a control
                ' on a hidden tab page cannot take focus.
                sstabMain.SelectedTab = sstabDetails
                tabCustomerDet.SelectedTab = General
                chkTaxDiscount.Checked = False
                icmbloc_id.Focus()
                ' The bank fields get "--" as a placeholder while adding; CmdCancel_Click
                ' blanks them again.
                txtAccountNo.Text = "--"
                txtBankName.Text = "--"
                txtBranchName.Text = "--"

                ' UCase makes this setting check case-insensitive: "true" and "True" both load
                ' the hierarchy combo. Any other value skips it. The MT margin check below
                ' follows the same rule.
                If UCase(gstrViewHierarchyTabinCustomerMaster) = "TRUE" Then

                    fillMKTHCombo(mdtCustHierarchy, True)

                End If
                ' The interest field starts from the global gdblInterestRate, converted to
                ' text with CStr.
                TxtInterest.Text = CStr(gdblInterestRate)

                If UCase(gstrViewMTMarginTabinCustomerMaster) = "TRUE" Then
                    FillMTMarginGrid(True)
                End If


                Me.Cursor = Cursors.Default

            Catch ex As Exception
                ' Unlike SetControl, this handler does not rethrow. The error goes to the
                ' status box and a message box, and the form stays as far as it got.
                Me.Cursor = Cursors.Default
                txtInformation.Text = "ERROR Occured : " & ex.Message
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Returns the screen to its idle state. It blanks every text and combo field, cuts the
    ''' grids back to one empty row, hides the cell editors, deletes three cached XML files and
    ''' resets the buttons to what the user's permissions allow.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdCancel.Click

        Dim blncust As Boolean = True
        Try
            ' The customer code becomes editable again so that a code can be entered for a
            ' search.
            TxtCustCode.ReadOnly = False
            txtacc_name.Text = ""
            txtAccountNo.Text = ""
            txtbadd1.Text = ""
            txtbadd2.Text = ""
            txtBankName.Text = ""
            txtbcity.Text = ""
            txtbemail_id.Text = ""
            txtbfax_no.Text = ""
            txtbperson.Text = ""
            txtpan_no.Text = ""
            txtbpin.Text = ""
            txtBranchName.Text = ""
            txtbtel_no.Text = ""
            txtburl.Text = ""
            txtce_division.Text = ""
            txtce_no.Text = ""
            txtClearancePeriod.Text = ""
            txtcst.Text = ""
            txtcust_credit_days.Text = ""
            txtcust_credit_limit.Text = ""
            txtcust_max_inv_limit.Text = ""
            txtcust_min_desp_limit.Text = ""
            TxtCustCode.Text = ""
            txtdadd1.Text = ""
            txtdadd2.Text = ""
            txtdcity.Text = ""
            txtdemail_id.Text = ""
            txtDepositPeriod.Text = ""
            txtdfax_no.Text = ""
            txtdln.Text = ""
            txtDln1.Text = ""
            txtdln2.Text = ""
            txtdperson.Text = ""
            txtdpin.Text = ""
            txtdtel_no.Text = ""
            txtdurl.Text = ""
            TxtInterest.Text = ""
            txtlst.Text = ""
            txtpan_no.Text = ""
            txtrange.Text = ""
            txtInformation.Text = ""


            txtCashDisc.Text = ""
            txtTradeDisc.Text = ""
            txtSplDiscPer.Text = ""

            cmbMandatory.Text = ""
            cmbMandatory.SelectedIndex = -1

            icmb3cust_type_id.Text = ""
            icmb3cust_type_id.SelectedIndex = -1


            icmbCustSubType.Text = ""
            icmbCustSubType.SelectedIndex = -1


            icmb3TransporterID.Text = ""
            icmb3TransporterID.SelectedIndex = -1

            icmbbstate_id.Text = ""
            icmbbstate_id.SelectedIndex = -1
            icmbcust_mkth_anal_id.Text = ""
            icmbcust_mkth_anal_id.SelectedIndex = -1
            icmbdstate_id.Text = ""
            icmbdstate_id.SelectedIndex = -1
            ' The location combo is cleared only when gStrLocCode is "HDOF". At any other
            ' location the selected location stays, and the combo is re-enabled below under
            ' the same condition.
            If gStrLocCode = "HDOF" Then
                icmbloc_id.Text = ""
                icmbloc_id.SelectedIndex = -1
            End If
            icmbtax_base.Text = ""
            icmbtax_base.SelectedIndex = -1
            icmbTeam.Text = ""
            ' A team list with exactly one entry is preselected. For example, 1 item gives
            ' index 0, while 3 items give -1, so the user must choose.
            If icmbTeam.Items.Count = 1 Then
                icmbTeam.SelectedIndex = 0
            Else
                icmbTeam.SelectedIndex = -1
            End If
            icmbCust_STax.SelectedIndex = -1
            cmbbCity.Text = ""
            cmbbCity.SelectedIndex = -1
            cmbdCity.Text = ""
            cmbdCity.SelectedIndex = -1
            DtpCstValidDate.Value = DateSerial(2040, 3, 31)
            DtpDln1validDate.Value = ModGlobal.gStrLoginDate
            DtpDln2validDate.Value = ModGlobal.gStrLoginDate
            DtpDln3validDate.Value = ModGlobal.gStrLoginDate
            DtpLstValidDate.Value = DateSerial(2040, 3, 31)
            DtpStartDate.Value = ModGlobal.gStrLoginDate

            ' Setting Rows to 1 drops every row below the header, and setting it to 2 adds
            ' back one blank row. A grid holding 6 rows therefore ends with the header plus
            ' one empty row. The same is done for the customer list and the salesman pool
            ' grids.
            flxBankDetails.Rows = 1
            flxBankDetails.Rows = 2
            flxCustomerList.Rows = 1
            flxCustomerList.Rows = 2
            fgrSmanPool.Rows = 1
            fgrSmanPool.Rows = 2
            mblnTeamChanges = False

            ' The editors that SetControl placed over grid cells are hidden. The salesman pool
            ' combo is also emptied, so none of them stays over the cleared grids.
            txtBankName.Visible = False
            txtBranchName.Visible = False
            txtAccountNo.Visible = False
            icmbfgrSmanPool.Visible = False
            txtfgrSmanPool.Visible = False
            icmbfgrSmanPool.SelectedIndex = -1
            icmbfgrSmanPool.Items.Clear()

            tabCustomerDet.SelectedTab = General
            ' File.Delete raises no error when a file does not exist. A missing directory or a
            ' locked file does throw, and the rest of the reset is then skipped up to the
            ' message box.
            System.IO.File.Delete(gstrFilePath_IbisParameter & "CustomerMaster.xml")
            System.IO.File.Delete(gstrFilePath_IbisParameter & "CustomerAddress.xml")
            System.IO.File.Delete(gstrFilePath_IbisParameter & "CustomerLimit.xml")

            ' Add and Find follow their permission flags. Edit, Save, Delete and Print stay
            ' off until a record is added or found.
            CmdAdd.Enabled = blncust And mblnCanAdd
            CmdEdit.Enabled = False
            CmdSave.Enabled = False
            CmdDelete.Enabled = False
            CmdFind.Enabled = blncust And mblnCanFind
            CmdPrint.Enabled = False
            blnIsInEnterCell = False
            blnIsInEnterCell1 = False
            DtpCstValidDate.Value = DateSerial(2040, 3, 31)
            DtpDln1validDate.Value = ModGlobal.gStrLoginDate
            DtpDln2validDate.Value = ModGlobal.gStrLoginDate
            DtpDln3validDate.Value = ModGlobal.gStrLoginDate
            DtpLstValidDate.Value = DateSerial(2040, 3, 31)
            DtpStartDate.Value = ModGlobal.gStrLoginDate
            ChkIsActive.Checked = False
            chkTaxDiscount.Checked = False
            ' The tax options return to their defaults: tax on master selected, and the MRP,
            ' free-goods and discount options cleared.
            RdbTaxOnMaster.Checked = True
            RdbOther.Checked = False
            ChkTaxOnMRP.Checked = False
            chkTaxonFree.Checked = False
            txtacc_name.ReadOnly = False

            If gStrLocCode = "HDOF" Then
                Me.icmbloc_id.Enabled = True
            End If
            ' The Details table is emptied only when the legal tab setting is "TRUE";
            ' otherwise its rows are left alone.
            If UCase(gstrViewLegalTabinCustomerMaster) = "TRUE" Then
                dstdetails.Tables("Details").Rows.Clear()
            End If
            If UCase(gstrViewHierarchyTabinCustomerMaster) = "TRUE" Then
                ' The hierarchy grid is unbound only when that tab is enabled, but its
                ' ReadOnly flag is reset in every case.
                Me.dgrvCustHierarchy.DataSource = Nothing
            End If
            dgrvCustHierarchy.ReadOnly = False
            icmb3cust_type_id.Enabled = True
            txtcust_credit_limit.ReadOnly = False

            CmbbGSTType.Text = ""
            CmbbGSTType.SelectedIndex = -1
            CmbdGSTType.Text = ""
            CmbdGSTType.SelectedIndex = -1
            txtbGSTNo.Text = ""
            txtdGSTNo.Text = ""

            txtStckMargin.Text = ""
            txtMTMargin.Text = ""

            If UCase(gstrViewMTMarginTabinCustomerMaster) = "TRUE" Then

                dgrdMTMargin.DataSource = Nothing
            End If
        Catch ex As Exception
            ' Errors here are reported only in a message box and are not rethrown.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

#Region "Customer"



#End Region

    ''' <summary>
    ''' Pressing Enter moves focus along a fixed chain of fields, one handler per field. Keys
    ''' other than Enter are ignored.
    ''' </summary>
    Private Sub TxtCustCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCustCode.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtacc_name.Focus()

        End If
    End Sub

    ''' <summary>
    ''' The General tab is selected before focus moves, so that icmbloc_id is visible when it
    ''' receives focus.
    ''' </summary>
    Private Sub txtacc_name_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtacc_name.KeyDown
        If e.KeyCode = Keys.Enter Then
            tabCustomerDet.SelectedTab = General
            icmbloc_id.Focus()
        End If
    End Sub

    ''' <summary>
    ''' col2 of the selected location is used as the location key for both the transporter and
    ''' the bank book lookups. This handler also fires when CmdCancel_Click sets SelectedIndex
    ''' to -1. SelectedItem is then Nothing, so both lookups are skipped, but the salesman fill
    ''' still runs while the mode is "ADD".
    ''' </summary>
    Private Sub icmbloc_id_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles icmbloc_id.SelectedIndexChanged
        Dim ds As DataSet
        Dim dsBank As DataSet
        Dim bs As BusServices.bsCustomer
        Dim bspdc As BusServices.bsPDCMaster
        ' In VB, New String(3) creates four elements, indexes 0 to 3. strBank's New String(2)
        ' creates three.
        Dim strMode As String() = New String(3) {}
        Dim strBank As String() = New String(2) {}
        Dim util As Utilities.Utilities
        Dim uti As Utilities.Utilities

        Try
            If Not icmbloc_id.SelectedItem Is Nothing Then
                Call FillTransporters(CStr(icmbloc_id.SelectedItem.col2), "%")
            End If
            If _StrMode = "ADD" Then
                bs = New BusServices.bsCustomer
                ds = New DataSet
                util = New Utilities.Utilities

                ' The salesman list depends on gStrLOBCode and gstrLastRegionAttribute, not on
                ' the chosen location, so every location change in add mode loads the same
                ' list.
                ds = bs.FillSalesman(gStrLOBCode, gstrLastRegionAttribute, "")
                strMode(0) = "MKTH_ANAL_NAME"
                strMode(1) = "MKTH_ANAL_ID"
                strMode(2) = ""
                strMode(3) = ""

                ' Fill_IBISCombo receives the column names in the order held in strMode, and
                ' the two empty entries fill the remaining slots.
                util.Fill_IBISCombo(icmbcust_mkth_anal_id, ds, strMode)
                util = Nothing
                bs = Nothing
                ds = Nothing
                util = Nothing


            End If

            ' Bank books load only when the gstrShowBankBook setting is "TRUE" and a location
            ' is selected.
            If UCase(gstrShowBankBook) = "TRUE" And Not icmbloc_id.SelectedItem Is Nothing Then

                dsBank = New DataSet
                bspdc = New BusServices.bsPDCMaster
                uti = New Utilities.Utilities


                dsBank = bspdc.GetBankBook(gStrCompCode, CStr(icmbloc_id.SelectedItem.col2), "", "%")

                ' The combo is refilled only when the first table has rows. An empty result
                ' leaves icmbBankBook holding whatever it had before.
                If dsBank.Tables(0).Rows.Count > 0 Then
                    strBank(0) = "BANKBOOK"
                    strBank(1) = "ACC_ID"
                    strBank(2) = "BANKCODE"

                    uti.Fill_IBISCombo(icmbBankBook, dsBank, strBank)

                End If

                uti = Nothing


            End If

        Catch ex As Exception
            ' Any failure is wrapped with the form's type name and the failing method's name
            ' and rethrown from the event handler. No message is shown here.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The General tab chain runs: location, team, customer type, credit days, credit limit,
    ''' deposit period, clearance period, minimum despatch, maximum invoice, transporter, then
    ''' the salesman combo.
    ''' </summary>
    Private Sub icmbloc_id_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles icmbloc_id.KeyDown
        If e.KeyCode = Keys.Enter Then
            icmbTeam.Focus()
        End If
    End Sub
    Private Sub icmbTeam_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles icmbTeam.KeyDown
        If e.KeyCode = Keys.Enter Then
            icmb3cust_type_id.Focus()
        End If
    End Sub

    Private Sub icmb3cust_type_id_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles icmb3cust_type_id.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtcust_credit_days.Focus()
        End If
    End Sub

    Private Sub txtcust_credit_days_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtcust_credit_days.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtcust_credit_limit.Focus()
        End If
    End Sub

    Private Sub txtcust_credit_limit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtcust_credit_limit.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtDepositPeriod.Focus()
        End If
    End Sub


    Private Sub txtDepositPeriod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDepositPeriod.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtClearancePeriod.Focus()
        End If
    End Sub
    Private Sub txtClearancePeriod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtClearancePeriod.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtcust_min_desp_limit.Focus()
        End If
    End Sub
    Private Sub txtcust_min_desp_limit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtcust_min_desp_limit.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtcust_max_inv_limit.Focus()
        End If
    End Sub

    Private Sub txtcust_max_inv_limit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtcust_max_inv_limit.KeyDown
        If e.KeyCode = Keys.Enter Then
            icmb3TransporterID.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Transporter is the last stop in the General chain. From here focus moves to the salesman
    ''' combo, which has no Enter handler in this class.
    ''' </summary>
    Private Sub icmb3TransporterID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles icmb3TransporterID.KeyDown
        If e.KeyCode = Keys.Enter Then
            icmbcust_mkth_anal_id.Focus()
        End If
    End Sub


    ''' <summary>
    ''' The billing chain runs: contact person, two address lines, city, PIN, state, telephone,
    ''' fax, email and URL. It then continues into the delivery contact.
    ''' </summary>
    Private Sub txtbperson_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtbperson.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtbadd1.Focus()
        End If
    End Sub

    Private Sub txtbadd1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtbadd1.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtbadd2.Focus()
        End If
    End Sub

    Private Sub txtbadd2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtbadd2.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtbcity.Focus()
        End If
    End Sub

    Private Sub txtbcity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtbcity.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtbpin.Focus()
        End If
    End Sub

    Private Sub txtbpin_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtbpin.KeyDown
        If e.KeyCode = Keys.Enter Then
            icmbbstate_id.Focus()
        End If
    End Sub

    Private Sub icmbbstate_id_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles icmbbstate_id.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtbtel_no.Focus()
        End If
    End Sub

    Private Sub txtbtel_no_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtbtel_no.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtbfax_no.Focus()
        End If
    End Sub

    Private Sub txtbfax_no_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtbfax_no.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtbemail_id.Focus()
        End If
    End Sub

    Private Sub txtbemail_id_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtbemail_id.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtburl.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The billing URL hands focus to the first delivery field, so the billing and delivery
    ''' blocks form one continuous chain.
    ''' </summary>
    Private Sub txtburl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtburl.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtdperson.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The delivery chain repeats the billing order, from contact person through URL.
    ''' </summary>
    Private Sub txtdperson_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtdperson.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtdadd1.Focus()
        End If
    End Sub

    Private Sub txtdadd1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtdadd1.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtdadd2.Focus()
        End If
    End Sub

    Private Sub txtdadd2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtdadd2.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtdcity.Focus()
        End If
    End Sub

    Private Sub txtdcity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtdcity.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtdpin.Focus()
        End If
    End Sub

    Private Sub txtdpin_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtdpin.KeyDown
        If e.KeyCode = Keys.Enter Then
            icmbdstate_id.Focus()
        End If
    End Sub

    Private Sub icmbdstate_id_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles icmbdstate_id.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtdtel_no.Focus()
        End If
    End Sub

    Private Sub txtdtel_no_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtdtel_no.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtdfax_no.Focus()
        End If
    End Sub

    Private Sub txtdfax_no_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtdfax_no.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtdemail_id.Focus()
        End If
    End Sub

    Private Sub txtdemail_id_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtdemail_id.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtdurl.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The last delivery field switches to the Registration tab before it focuses txtlst, so
    ''' that the target is visible.
    ''' </summary>
    Private Sub txtdurl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtdurl.KeyDown
        If e.KeyCode = Keys.Enter Then
            tabCustomerDet.SelectedTab = Registration
            txtlst.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The registration chain alternates each number field with its validity date picker: LST,
    ''' CST, then three DLN entries.
    ''' </summary>
    Private Sub txtlst_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtlst.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpLstValidDate.Focus()
        End If
    End Sub

    Private Sub DtpLstValidDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpLstValidDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtcst.Focus()
        End If
    End Sub
    Private Sub txtcst_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtcst.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpCstValidDate.Focus()
        End If
    End Sub

    Private Sub DtpcstValidDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpCstValidDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtdln.Focus()
        End If
    End Sub

    Private Sub txtdln_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtdln.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpDln1validDate.Focus()
        End If
    End Sub

    Private Sub DtpDln1validDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDln1validDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtDln1.Focus()
        End If
    End Sub

    Private Sub txtDln1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDln1.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpDln2validDate.Focus()
        End If
    End Sub

    Private Sub DtpDln2validDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDln2validDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtdln2.Focus()
        End If
    End Sub

    Private Sub txtDln2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtdln2.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpDln3validDate.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The registration chain ends by moving focus to the tax base combo.
    ''' </summary>
    Private Sub DtpDln3validDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDln3validDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            icmbtax_base.Focus()
        End If
    End Sub

End Class
#End Region
