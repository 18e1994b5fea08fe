Imports VB = Microsoft.VisualBasic


Partial Public Class FrmLocation
    Inherits System.Windows.Forms.Form

#Region "Dimantions"

#End Region

    Private Sub FrmLocation_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Runs on every close, whether or not the record was saved, so the menus that belong to
        ' this form are re-enabled.
        EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' Ctrl-key shortcuts arrive as ASCII control characters: 1 is Ctrl+A (Add), 19 is Ctrl+S
    ''' (Save), 5 is Ctrl+E (Edit), 6 is Ctrl+F (Find) and 18 is Ctrl+R (Cancel).
    ''' </summary>
    Private Sub FrmLocation_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If Asc(e.KeyChar) = 1 Then
            ' Checks only that the button is visible, not that it is enabled; cmdAdd_Click still
            ' exits when add rights are missing.
            If cmdAdd.Visible = True Then cmdAdd_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 19 Then
            If CmdSave.Enabled And CmdSave.Visible = True Then CmdSave_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 5 Then
            If CmdEdit.Enabled And CmdEdit.Visible = True Then CmdEdit_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 6 Then
            If cmdFind.Visible = True Then cmdFind_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 18 Then
            If CmdCancel.Visible = True Then CmdCancel_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' The order is needed: the rights flags are handed to SetRightsAndlabels1 before BrowseState
    ''' reads them to enable Add and Find, and the combos are filled last. Any failure is shown in a
    ''' message box instead of being thrown.
    ''' </summary>
    Private Sub FrmLocation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            BrowseState()
            FillCombos()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Puts the form back into browse mode. A later save then counts as an update, Edit and Save
    ''' are disabled, and Add and Find follow the user's rights. After that every field is cleared.
    ''' </summary>
    Private Sub BrowseState()
        ' An error is caught, kept here, and rethrown after the Try as an ApplicationException
        ' that adds the form's type name and the failing method's name. The same pattern is used
        ' in the other helpers.
        Dim ex As Exception
        mblnAddFlag = False

        Try

            cmdAdd.Enabled = mblnCanAdd
            CmdEdit.Enabled = False
            CmdSave.Enabled = False
            cmdFind.Enabled = mblnCanFind
            ClearForm()

        Catch ex1 As Exception
            ex = ex1
        End Try

        If Not ex Is Nothing Then
            Throw New ApplicationException(ex.Message + TypeName(Me) + ControlChars.NewLine + ":" + ex.TargetSite.Name)
        End If
        ex = Nothing

    End Sub

    ''' <summary>
    ''' Empties every entry field and both grids so that an add or a browse starts from a blank
    ''' record. It also makes the ID box editable again so that a new location ID can be typed.
    ''' </summary>
    Private Sub ClearForm()
        Dim ex As Exception

        Try

            txtLoc_ID.Text = ""
            txtLoc_Name.Text = ""

            txtLOC_ADD1.Text = ""
            txtLOC_ADD2.Text = ""
            txtLOC_CITY.Text = ""
            txtLOC_PIN.Text = ""
            txtLOC_PHONE.Text = ""
            txtLOC_FAX.Text = ""
            txtLOC_EMAIL.Text = ""

            txtLOC_LST.Text = ""
            txtLOC_CST.Text = ""
            txtLOC_ECC.Text = ""
            txtLOC_EX_DIVISION.Text = ""
            txtLOC_DLN1.Text = ""
            txtLOC_DLN2.Text = ""
            txtLOC_DLN3.Text = ""

            txtLOC_EX_RANGE.Text = ""
            txtFromDepositNo.Text = ""
            txtToDepositNo.Text = ""

            txtLOC_ADD1_D.Text = ""
            txtLOC_ADD2_D.Text = ""
            txtLOC_CITY_D.Text = ""

            txtLOC_PIN_D.Text = ""
            txtLOC_PHONE_D.Text = ""
            txtLOC_FAX_D.Text = ""
            txtLOC_EMAIL_D.Text = ""

            txtLoadingRate.Text = ""
            txtUnloadingRate.Text = ""

            txtPanNo.Text = ""

            cmbLocationType.Text = ""
            ' Setting the text alone does not clear the selection, so the index is also set to -1
            ' to leave each combo with no selected item.
            cmbLocationType.SelectedIndex = -1
            cmbState.Text = ""
            cmbState.SelectedIndex = -1
            cmbState_D.Text = ""
            cmbState_D.SelectedIndex = -1

            txtPrefix.Text = ""
            txtInsuranceNo.Text = ""
            txtInsValue.Text = ""
            DtpInsDate.Text = ""
            DtpValidUptoDate.Text = ""
            txtGodownContactPerson.Text = ""
            txtBusinessContactPerson.Text = ""

            DtpLOC_START_DT.Text = ""
            txtRemarks.Text = ""
            dglist.Rows.Clear()
            dgCompany.Rows.Clear()
            TxtGSTNo.Text = ""


            txtLoc_ID.ReadOnly = False
            Me.Cursor = System.Windows.Forms.Cursors.Default

        Catch ex1 As Exception
            ex = ex1
        End Try

        If Not ex Is Nothing Then
            Throw New ApplicationException(ex.Message + TypeName(Me) + ControlChars.NewLine + ":" + ex.TargetSite.Name)
        End If
        ex = Nothing

    End Sub

    ''' <summary>
    ''' The service returns two tables. Table 0 holds location types with name, ID and code columns.
    ''' Table 1 holds states with name and ID columns, and both state combos are filled from it.
    ''' When a table has no rows, its combos are left as they were.
    ''' </summary>
    Private Sub FillCombos()

        Dim objUtil As New Utilities.Utilities
        Dim acDS As New DataSet
        Dim objBSLoc As New BusServices.bsLocation
        Dim arrCombos() As String
        Dim arrCombosState() As String

        Try
            acDS = objBSLoc.FillCombos()
            ' For example, if table 0 returns three location types, cmbLocationType gets those
            ' three entries. If it returns zero rows, the fill is skipped.
            If acDS.Tables(0).Rows.Count > 0 Then
                arrCombos = New String(2) {"LOC_TYPE_NAME", "LOC_TYPE_ID", "LOC_TYPE_CODE"}
                objUtil.Fill_IBISCombo(CType(cmbLocationType, Object), acDS.Tables(0), arrCombos)
            End If
            If acDS.Tables(1).Rows.Count > 0 Then
                arrCombosState = New String(1) {"STATE_NAME", "STATE_ID"}
                objUtil.Fill_IBISCombo(CType(cmbState, Object), acDS.Tables(1), arrCombosState)
                objUtil.Fill_IBISCombo(CType(cmbState_D, Object), acDS.Tables(1), arrCombosState)
            End If
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & ControlChars.NewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

        objUtil = Nothing
        acDS = Nothing
        objBSLoc = Nothing

    End Sub

    ''' <summary>
    ''' Switches the form into add mode. Only Save stays enabled, and only when the user has save
    ''' rights. The start date is set to the login date, focus moves to the ID box and the company
    ''' grid is filled. The add flag is set last, so if any earlier step throws, the flag keeps its
    ''' previous value and the error is shown.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAdd.Click
        Try
            If mblnCanAdd = False Then Exit Sub
            cmdAdd.Enabled = False
            CmdEdit.Enabled = False
            cmdFind.Enabled = False
            CmdSave.Enabled = mblnCanSave

            tabLocation.TabIndex = 0
            tabLocAddress.TabIndex = 0
            tabLocDetails.TabIndex = 0

            ' gStrLoginDate is assigned to a DateTimePicker Value, so it has to convert to a date,
            ' or this step throws.
            DtpLOC_START_DT.Value = gStrLoginDate
            txtLoc_ID.Focus()

            FillCompanyInfo()

            mblnAddFlag = True
        Catch ex As Exception
            CmdSave.Enabled = False
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Copies every company returned by GetCompanyInfo into the dgCompany row at the same index and
    ''' marks it active with "Y".
    ''' </summary>
    Private Sub FillCompanyInfo()

        Dim objCm As New BusServices.bsLoginData
        Dim objDsComapany As New System.Data.DataSet
        Dim introw As Integer
        Dim ex As Exception

        Try
            objDsComapany = objCm.GetCompanyInfo
            If objDsComapany.Tables(0).Rows.Count > 0 Then
                ' Writes into rows by index and never adds them, so the grid must already have at
                ' least as many rows as there are companies. For example, with three companies,
                ' rows 0 to 2 get COM_ID, COM_NAME and "Y". A fourth company with only three rows
                ' makes Rows.Item throw, and that error is rethrown.
                For introw = 0 To objDsComapany.Tables(0).Rows.Count - 1
                    If dgCompany.Rows.Item(introw).IsNewRow Then dgCompany.Rows.Add()
                    dgCompany.Rows.Item(introw).Cells("txtCompanyId").Value = objDsComapany.Tables(0).Rows(introw).Item("COM_ID")
                    dgCompany.Rows.Item(introw).Cells("txtCompanyName").Value = objDsComapany.Tables(0).Rows(introw).Item("COM_NAME")
                    dgCompany.Rows.Item(introw).Cells("txtIsActive").Value = "Y"


                Next
            End If
        Catch ex1 As Exception
            ex = ex1
        End Try

        objDsComapany = Nothing
        objCm = Nothing

        If Not ex Is Nothing Then
            Throw New ApplicationException(ex.Message & ControlChars.NewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End If
        ex = Nothing
    End Sub

    ''' <summary>
    ''' Packs every entry field into a new DataSet that holds one DataTable with one row. This
    ''' dataset is the record part of the payload that CmdSave_Click sends to the service. Every
    ''' column is a string, so numbers, rates and dates are passed as text.
    ''' </summary>
    Public Function getDataFromControl()
        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim ex As Exception

        Try

            With dt.Columns

                ' The column names here are the keys the service receives. Renaming one changes
                ' the payload, and the row assignments below must use the same names.
                .Add("Loc_Id", Type.GetType("System.String"))
                .Add("Loc_Name", Type.GetType("System.String"))
                .Add("LocationType", Type.GetType("System.String"))
                .Add("Loc_Start_Dt", Type.GetType("System.String"))
                .Add("Loc_Add1", Type.GetType("System.String"))
                .Add("Loc_Add2", Type.GetType("System.String"))
                .Add("Loc_City", Type.GetType("System.String"))
                .Add("Loc_State", Type.GetType("System.String"))
                .Add("Loc_Phone", Type.GetType("System.String"))
                .Add("Loc_Pin", Type.GetType("System.String"))
                .Add("Loc_Fax", Type.GetType("System.String"))
                .Add("Loc_Email", Type.GetType("System.String"))

                .Add("Loc_Lst", Type.GetType("System.String"))
                .Add("Loc_Cst", Type.GetType("System.String"))
                .Add("Loc_Ecc", Type.GetType("System.String"))
                .Add("Loc_DLN1", Type.GetType("System.String"))
                .Add("Loc_DLN2", Type.GetType("System.String"))
                .Add("Loc_DLN3", Type.GetType("System.String"))
                .Add("Loc_Ex_Range", Type.GetType("System.String"))
                .Add("Loc_Ex_Division", Type.GetType("System.String"))
                .Add("Loc_Tax_Refund_Period", Type.GetType("System.String"))
                .Add("Loc_Tax_Holiday", Type.GetType("System.String"))

                .Add("FromDepositeNo", Type.GetType("System.String"))
                .Add("ToDepositeNo", Type.GetType("System.String"))

                .Add("LoadingRate", Type.GetType("System.String"))
                .Add("UnloadingRate", Type.GetType("System.String"))
                .Add("PanNo", Type.GetType("System.String"))
                .Add("prefix", Type.GetType("System.String"))
                .Add("Remarks", Type.GetType("System.String"))
                .Add("InsuranceNo", Type.GetType("System.String"))
                .Add("BusinessContactPerson", Type.GetType("System.String"))
                .Add("GodownContactPerson", Type.GetType("System.String"))

                .Add("Loc_Add1_D", Type.GetType("System.String"))
                .Add("Loc_Add2_D", Type.GetType("System.String"))
                .Add("Loc_City_D", Type.GetType("System.String"))
                .Add("InsValue", Type.GetType("System.String"))
                .Add("Loc_State_D", Type.GetType("System.String"))

                .Add("Loc_Phone_D", Type.GetType("System.String"))
                .Add("Loc_Fax_D", Type.GetType("System.String"))
                .Add("Loc_Email_D", Type.GetType("System.String"))
                .Add("Loc_Pin_D", Type.GetType("System.String"))
                .Add("Insurance_DT", Type.GetType("System.String"))
                .Add("ValidUpto_DT", Type.GetType("System.String"))
                .Add("Loc_GST_No", Type.GetType("System.String"))
            End With

            With dt
                Dim dr As DataRow
                dr = .NewRow()
                dr("Loc_Id") = txtLoc_ID.Text
                dr("Loc_Name") = txtLoc_Name.Text
                ' When col1 of the selected item is Nothing, an empty string is stored. Otherwise
                ' col2 is sent for the location type.
                If cmbLocationType.SelectedItem.col1 Is Nothing Then
                    dr("LocationType") = ""
                Else
                    dr("LocationType") = cmbLocationType.SelectedItem.col2
                End If
                ' Dates are written as month/day/year with four-digit years, whatever the
                ' machine's regional format is. For example, the fifth day of March becomes
                ' "03/05/" followed by the year.
                dr("Loc_Start_Dt") = Format(DtpLOC_START_DT.Value, "MM/dd/yyyy")

                dr("Loc_Add1") = txtLOC_ADD1.Text
                dr("Loc_Add2") = txtLOC_ADD2.Text
                dr("Loc_City") = txtLOC_CITY.Text
                If cmbState.SelectedItem.col1 Is Nothing Then
                    dr("Loc_State") = ""
                Else
                    dr("Loc_State") = cmbState.SelectedItem.col2
                End If
                dr("Loc_Phone") = txtLOC_PHONE.Text
                dr("Loc_Pin") = txtLOC_PIN.Text
                dr("Loc_Fax") = txtLOC_FAX.Text
                dr("Loc_Email") = txtLOC_EMAIL.Text

                dr("Loc_Lst") = txtLOC_LST.Text
                dr("Loc_Cst") = txtLOC_CST.Text
                dr("Loc_Ecc") = txtLOC_ECC.Text
                dr("Loc_DLN1") = txtLOC_DLN1.Text
                dr("Loc_DLN2") = txtLOC_DLN2.Text
                dr("Loc_DLN3") = txtLOC_DLN3.Text
                dr("Loc_Ex_Range") = txtLOC_EX_RANGE.Text
                dr("Loc_Ex_Division") = txtLOC_EX_DIVISION.Text
                ' DataRow lookup by column name ignores case when only one column matches, so
                ' "Loc_tax_refund_period" fills "Loc_Tax_Refund_Period". The same holds for the
                ' other names whose case differs from the column definitions.
                dr("Loc_tax_refund_period") = txtLoc_tax_refund.Text
                dr("Loc_tax_holiday") = txtloc_tax_holiday.Text
                dr("FromDepositeno") = txtFromDepositNo.Text
                dr("ToDepositeNo") = txtToDepositNo.Text

                dr("LoadingRate") = txtLoadingRate.Text
                dr("UnloadingRate") = txtUnloadingRate.Text
                dr("PanNo") = txtPanNo.Text

                dr("Prefix") = txtPrefix.Text
                dr("remarks") = txtRemarks.Text
                dr("insuranceNo") = txtInsuranceNo.Text
                dr("BusinessContactPerson") = txtBusinessContactPerson.Text
                dr("GodownContactPerson") = txtGodownContactPerson.Text

                dr("Loc_Add1_D") = txtLOC_ADD1_D.Text
                dr("LOc_Add2_D") = txtLOC_ADD2_D.Text
                dr("Loc_City_D") = txtLOC_CITY_D.Text
                dr("InsValue") = txtInsValue.Text
                ' This test checks the selected item itself, not its col1, before reading col2.
                If cmbState_D.SelectedItem Is Nothing Then
                    dr("Loc_State_D") = ""
                Else
                    dr("Loc_State_D") = cmbState_D.SelectedItem.col2
                End If
                dr("Loc_Phone_D") = txtLOC_PHONE_D.Text
                dr("Loc_Fax_D") = txtLOC_FAX_D.Text
                dr("Loc_Email_D") = txtLOC_EMAIL_D.Text
                dr("Loc_Pin_D") = txtLOC_PIN_D.Text
                ' Both insurance dates are always formatted from the picker's Value, so a date is
                ' sent even if the user never touched these pickers.
                dr("Insurance_DT") = Format(DtpInsDate.Value, "MM/dd/yyyy")
                dr("ValidUpto_DT") = Format(DtpValidUptoDate.Value, "MM/dd/yyyy")
                dr("Loc_GST_No") = TxtGSTNo.Text

                .Rows.Add(dr)
                dr = Nothing
            End With
            ds.Tables.Add(dt)
            ' Assigning to the function name sets the return value. The function has no declared
            ' type, so callers receive an Object that holds the DataSet.
            getDataFromControl = ds
        Catch ex1 As Exception
            ex = ex1
        End Try

        If Not ex Is Nothing Then
            Throw New ApplicationException(ex.Message + TypeName(Me) + ControlChars.NewLine + ":" + ex.TargetSite.Name)
        End If
        ex = Nothing

    End Function

    ''' <summary>
    ''' Asks for confirmation and validates the fields. It then builds five datasets: company,
    ''' commission slab, parameter, print parameter, and the location record from
    ''' getDataFromControl. In add mode they go to InsertData; otherwise they go to UpdateData with
    ''' an empty first argument. The service's reply is shown, and the Cancel handler resets the
    ''' form.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdSave.Click
        Dim strMsg As String
        Dim ds As New DataSet
        Dim dtsParameter As New DataSet
        Dim dtsCommission As New DataSet
        Dim dtsRecvActno As New DataSet
        Dim dtsBillActno As New DataSet
        Dim objWS As New BusServices.WsLocation.WsLocation
        Dim ex As Exception

        Try

            Select Case MsgBox("Save?", MsgBoxStyle.YesNo, "Message")
                ' A No answer matches this empty case, so nothing happens and the form keeps its
                ' entries.
                Case Windows.Forms.DialogResult.No
                Case Windows.Forms.DialogResult.Cancel
                    Exit Sub
                Case Windows.Forms.DialogResult.Yes
                    ' When FormValidation returns False, nothing is sent and the form stays in its
                    ' current mode so the user can correct the entries.
                    If FormValidation() = False Then Exit Sub

                    ds = FillCompanySet()
                    dtsCommission = FillCommissionSlabSet()
                    dtsParameter = FillIBISParameter()
                    dtsBillActno = FillDOSPrintParameter()

                    dtsRecvActno = getDataFromControl()
                    ' The add flag set by cmdAdd_Click and cleared by BrowseState decides whether
                    ' the record is inserted or updated.
                    If mblnAddFlag = True Then
                        strMsg = objWS.InsertData(ds, dtsRecvActno, dtsCommission, dtsParameter, dtsBillActno)
                    Else
                        strMsg = objWS.UpdateData("", ds, dtsRecvActno, dtsCommission, dtsParameter, dtsBillActno)
                    End If
                    MsgBox(strMsg, MsgBoxStyle.Information, "Message")
                    ' The form is reset only after a successful call. If any step above throws,
                    ' the Catch shows the error and the entries and mode stay as they were, so the
                    ' user can retry.
                    CmdCancel_Click(sender, e)
                    Me.Cursor = System.Windows.Forms.Cursors.Default
            End Select
        Catch ex1 As Exception
            ex = ex1
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

End Class
