Imports System.Data.SqlClient

Partial Public Class FrmLocation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Numbers the location fields from 1 to 22 in a fixed order, from the ID, name and type
    ''' through the addresses, tax and licence numbers to the start date.
    ''' </summary>
    Private Enum EnumLocationList
        mstrLocId = 1
        mstrLocName = 2
        mstrLocType = 3
        mstrAdd1 = 4
        mstrAdd2 = 5
        mstrCity = 6
        mstrState = 7
        mintPin = 8
        mstrPhone = 9
        mstrFax = 10
        mstremail = 11
        mstrLST = 12
        mstrCST = 13
        mstrECC = 14
        mstrExDiv = 15
        mstrDlNo1 = 16
        mstrDlNo2 = 17
        mstrDlNo3 = 18
        mstrExRange = 19
        mstrHoliday = 20
        mstrTaxRefundPeriod = 21
        mstrLocStartDate = 22
    End Enum

    ''' <summary>
    ''' Fills the detail tab from a dataset that must hold the tables Location, LocationCommission,
    ''' LocationCompany and LocationAddress. The rowcount argument selects one Location row to load
    ''' into the header fields. The slab and company grids are then loaded from rows filtered by the
    ''' ID just put in txtLoc_ID, and the address fields from rows filtered by that location's
    ''' LOC_ACC_ID. dglist_DoubleClick calls it with index 0. Any exception comes back out as an
    ''' ApplicationException.
    ''' </summary>
    Public Function listData(ByVal dstLocationDetails As DataSet, ByVal rowcount As Integer)
        ' Holds the exception caught in the Try block so it can be wrapped and rethrown after End
        ' Try; it stays Nothing when loading succeeds.
        Dim p_strEXMethodName As Exception
        Dim dr As DataRow
        Dim ctr As Integer
        Dim drv As DataRowView
        Dim chk As Boolean
        Dim drAddress As DataRowView
        Dim drAddressD As DataRowView
        Dim intI As Integer
        Dim isValid As Boolean
        Try
            ' rowcount is a row index, not a count, so 0 loads the first location; an index out of
            ' range is caught and comes back as the wrapped ApplicationException.
            dr = dstLocationDetails.Tables("Location").Rows(rowcount)
            'Adding code for Location module
            txtLoc_ID.Text = dr("LOC_ID")
            ' The ID box must be filled before the grid sections below, because their row filters
            ' read the location ID back from this text box rather than from the data row.
            txtLoc_ID.ReadOnly = True
            txtLoc_Name.Text = dr("LOC_NAME")

            'Adding code for Combobox values
            cmbLocationType.Text = dr("LOC_TYPE_NAME")

            ' Each date picker uses Checked to mark whether a date exists: a DBNull date unchecks
            ' the picker and leaves its Value untouched, otherwise it is checked and set to the
            ' stored date.
            chk = IsDBNull(dr("LOC_START_DT"))
            If chk = True Then
                DtpLOC_START_DT.Checked = False
            Else
                DtpLOC_START_DT.Checked = True
                DtpLOC_START_DT.Value = dr("LOC_START_DT")
            End If
            chk = IsDBNull(dr("INS_DATE"))
            If chk = True Then
                DtpInsDate.Checked = False
            Else
                DtpInsDate.Checked = True
                DtpInsDate.Value = dr("INS_DATE")
            End If
            chk = IsDBNull(dr("VALID_UPTO"))
            If chk = True Then
                DtpValidUptoDate.Checked = False
            Else
                DtpValidUptoDate.Checked = True
                DtpValidUptoDate.Value = dr("VALID_UPTO")
            End If

            ' From here on, each nullable column is copied when it is not DBNull; a null
            ' blanks the control's text.
            chk = Not (IsDBNull(dr("Loc_ADD1")))
            If chk = True Then txtLOC_ADD1.Text = dr("Loc_ADD1") Else txtLOC_ADD1.Text = ""


            chk = Not (IsDBNull(dr("LOC_ADD2")))
            If chk = True Then txtLOC_ADD2.Text = dr("LOC_ADD2") Else txtLOC_ADD2.Text = ""

            chk = Not (IsDBNull(dr("LOC_CITY")))
            If chk = True Then txtLOC_CITY.Text = dr("LOC_CITY") Else txtLOC_CITY.Text = ""

            chk = Not (IsDBNull(dr("LOC_PIN")))
            If chk = True Then txtLOC_PIN.Text = dr("LOC_PIN") Else txtLOC_PIN.Text = ""

            chk = Not (IsDBNull(dr("STATE_NAME")))
            If chk = True Then cmbState.Text = dr("STATE_NAME") Else cmbState.Text = ""

            chk = Not (IsDBNull(dr("LOC_PHONE")))
            If chk = True Then txtLOC_PHONE.Text = dr("LOC_PHONE") Else txtLOC_PHONE.Text = ""

            chk = Not (IsDBNull(dr("LOC_FAX")))
            If chk = True Then txtLOC_FAX.Text = dr("LOC_FAX") Else txtLOC_FAX.Text = ""

            chk = Not (IsDBNull(dr("LOC_EMAIL")))
            If chk = True Then txtLOC_EMAIL.Text = dr("LOC_EMAIL") Else txtLOC_EMAIL.Text = ""

            chk = Not (IsDBNull(dr("LOC_LST")))
            If chk = True Then txtLOC_LST.Text = dr("LOC_LST") Else txtLOC_LST.Text = ""

            chk = Not (IsDBNull(dr("LOC_CST")))
            If chk = True Then txtLOC_CST.Text = dr("LOC_CST") Else txtLOC_CST.Text = ""

            chk = Not (IsDBNull(dr("LOC_ECC")))
            If chk = True Then txtLOC_ECC.Text = dr("LOC_ECC") Else txtLOC_ECC.Text = ""

            chk = Not (IsDBNull(dr("LOC_EX_DIVISION")))
            If chk = True Then txtLOC_EX_DIVISION.Text = dr("LOC_EX_DIVISION") Else txtLOC_EX_DIVISION.Text = ""

            chk = Not (IsDBNull(dr("LOC_DLN1")))
            If chk = True Then txtLOC_DLN1.Text = dr("LOC_DLN1") Else txtLOC_DLN1.Text = ""

            chk = Not (IsDBNull(dr("LOC_DLN2")))
            If chk = True Then txtLOC_DLN2.Text = dr("LOC_DLN2") Else txtLOC_DLN2.Text = ""

            chk = Not (IsDBNull(dr("LOC_DLN3")))
            If chk = True Then txtLOC_DLN3.Text = dr("LOC_DLN3") Else txtLOC_DLN3.Text = ""

            chk = Not (IsDBNull(dr("LOC_EX_RANGE")))
            If chk = True Then txtLOC_EX_RANGE.Text = dr("LOC_EX_RANGE") Else txtLOC_EX_RANGE.Text = ""

            chk = Not (IsDBNull(dr("DEPOSIT_SLIP_NO_FROM")))
            If chk = True Then txtFromDepositNo.Text = dr("DEPOSIT_SLIP_NO_FROM") Else txtFromDepositNo.Text = ""

            chk = Not (IsDBNull(dr("DEPOSIT_SLIP_NO_TO")))
            If chk = True Then txtToDepositNo.Text = dr("DEPOSIT_SLIP_NO_TO") Else txtToDepositNo.Text = ""

            chk = Not (IsDBNull(dr("LOADING_RATE")))
            If chk = True Then txtLoadingRate.Text = dr("LOADING_RATE") Else txtLoadingRate.Text = ""

            chk = Not (IsDBNull(dr("UNLOADING_RATE")))
            If chk = True Then txtUnloadingRate.Text = dr("UNLOADING_RATE") Else txtUnloadingRate.Text = ""

            chk = Not (IsDBNull(dr("PAN_NO")))
            If chk = True Then txtPanNo.Text = dr("PAN_NO") Else txtPanNo.Text = ""

            chk = Not (IsDBNull(dr("INSURANCE_NO")))
            If chk = True Then txtInsuranceNo.Text = dr("INSURANCE_NO") Else txtInsuranceNo.Text = ""

            chk = Not (IsDBNull(dr("INSURANCE_VALUE")))
            If chk = True Then txtInsValue.Text = dr("INSURANCE_VALUE") Else txtInsValue.Text = ""

            chk = Not (IsDBNull(dr("REMARKS")))
            If chk = True Then txtRemarks.Text = dr("REMARKS") Else txtRemarks.Text = ""

            chk = Not (IsDBNull(dr("LOC_STATE_PREFIX")))
            If chk = True Then txtPrefix.Text = dr("LOC_STATE_PREFIX") Else txtPrefix.Text = ""

            chk = Not (IsDBNull(dr("LOC_GST_NO")))
            If chk = True Then TxtGSTNo.Text = dr("LOC_GST_NO") Else TxtGSTNo.Text = ""

            ' Releases the header row; later sections read the Location table again directly when
            ' they need LOC_ACC_ID.
            dr = Nothing


            ''''Filling Commission Slab data'''
            If dstLocationDetails.Tables("LocationCommission").Rows.Count > 0 Then
                ' Shows only the slab rows for this location; single quotes in the ID are doubled
                ' so the filter expression stays valid, for example ID O'K becomes LOC_ID='O''K'.
                dstLocationDetails.Tables("LocationCommission").DefaultView.RowFilter = "LOC_ID='" & Replace(Trim(txtLoc_ID.Text), "'", "''") & "'"
                If dstLocationDetails.Tables("LocationCommission").DefaultView.Count > 0 Then
                    ' Filtered view row k is written into dgSlab row k, so dgSlab must already
                    ' have at least as many rows as the view returns.
                    For ctr = 0 To dstLocationDetails.Tables("LocationCommission").DefaultView.Count - 1
                        drv = dstLocationDetails.Tables("LocationCommission").DefaultView(ctr)
                        If dgSlab.Rows(ctr).IsNewRow Then dgSlab.Rows.Add()
                        dgSlab.Rows(ctr).Cells("Loc_Id").Value = drv("Loc_Id")
                        dgSlab.Rows(ctr).Cells("From_Slab").Value = drv("FROM_SLAB")
                        dgSlab.Rows(ctr).Cells("To_Slab").Value = drv("TO_SLAB")
                        dgSlab.Rows(ctr).Cells("Commission_Pc").Value = drv("COMMISSION_PC")
                        drv = Nothing
                    Next
                End If
                ' Clears the filter, because DefaultView is shared by everything that reads this
                ' table, and a filter left in place would hide other locations' rows.
                dstLocationDetails.Tables("LocationCommission").DefaultView.RowFilter = ""
            End If

            ''''Filling Company Data''''

            If dstLocationDetails.Tables("LocationCompany").Rows.Count > 0 Then
                ' Uses the same quote-doubled ID filter as the slab section, this time to pick the
                ' companies linked to the location.
                dstLocationDetails.Tables("LocationCompany").DefaultView.RowFilter = "LOC_ID='" & Replace(Trim(txtLoc_ID.Text), "'", "''") & "'"

                If dstLocationDetails.Tables("LocationCompany").DefaultView.Count > 0 Then
                    For ctr = 0 To dstLocationDetails.Tables("LocationCompany").DefaultView.Count - 1
                        drv = dstLocationDetails.Tables("LocationCompany").DefaultView(ctr)
                        If dgCompany.Rows(ctr).IsNewRow Then dgCompany.Rows.Add()
                        ' As with slabs, view row k goes into dgCompany row k, filling company ID,
                        ' name and the LOC_ACTIVE flag.
                        dgCompany.Rows(ctr).Cells("txtCompanyID").Value = drv("COM_ID")
                        dgCompany.Rows(ctr).Cells("txtCompanyName").Value = drv("COM_NAME")
                        dgCompany.Rows(ctr).Cells("txtIsActive").Value = drv("LOC_ACTIVE")
                        drv = Nothing
                    Next
                End If
                dstLocationDetails.Tables("LocationCompany").DefaultView.RowFilter = ""
            End If

            ''''Filling location address code''''
            If dstLocationDetails.Tables("LocationAddress").Rows.Count > 0 Then
                ' Clears any earlier filter before building the business address filter.
                dstLocationDetails.Tables("LocationAddress").DefaultView.RowFilter = ""
                ' Business address: the account ID is taken from Location row 0, LOC_ID must be
                ' HDOF, and ACC_ADDR_ID must be B.
                dstLocationDetails.Tables("LocationAddress").DefaultView.RowFilter = "ACC_ID='" & dstLocationDetails.Tables("Location").Rows(0)("LOC_ACC_ID") & "' AND LOC_ID='HDOF' AND ACC_ADDR_ID='B'"
                If dstLocationDetails.Tables("LocationAddress").DefaultView.Count > 0 Then
                    ' Only the contact person is read from the business address; if it is DBNull,
                    ' the box is set to a single space.
                    chk = IsDBNull(dstLocationDetails.Tables("LocationAddress").DefaultView(0)("PERSON"))

                    If chk = True Then
                        txtBusinessContactPerson.Text = " "

                    Else
                        txtBusinessContactPerson.Text = dstLocationDetails.Tables("LocationAddress").DefaultView(0)("PERSON")
                    End If
                End If
            End If

            ''''Filling Godown addresss Code''''
            If dstLocationDetails.Tables("LocationAddress").Rows.Count > 0 Then

                ' Godown address: same account and HDOF location as above, but with address type
                ' D.
                dstLocationDetails.Tables("LocationAddress").DefaultView.RowFilter = ""
                dstLocationDetails.Tables("LocationAddress").DefaultView.RowFilter = "ACC_ID='" & dstLocationDetails.Tables("Location").Rows(rowcount)("LOC_ACC_ID") & "' AND LOC_ID='HDOF' AND ACC_ADDR_ID='D'"
                If dstLocationDetails.Tables("LocationAddress").DefaultView.Count > 0 Then
                    ' Only the first matching address row is used; any further type D rows for the
                    ' account are ignored.
                    drAddressD = dstLocationDetails.Tables("LocationAddress").DefaultView(0)

                    ' Each godown field is copied when not DBNull and blanked otherwise, the same
                    ' rule as the header fields.
                    chk = Not (IsDBNull(drAddressD("PERSON")))
                    If chk = True Then txtGodownContactPerson.Text = drAddressD("PERSON") Else txtGodownContactPerson.Text = ""

                    chk = Not (IsDBNull(drAddressD("ADD1")))
                    If chk = True Then txtLOC_ADD1_D.Text = drAddressD("ADD1") Else txtLOC_ADD1_D.Text = ""

                    chk = Not (IsDBNull(drAddressD("ADD2")))
                    If chk = True Then txtLOC_ADD2_D.Text = drAddressD("ADD2") Else txtLOC_ADD2_D.Text = ""

                    chk = Not (IsDBNull(drAddressD("CITY")))
                    If chk = True Then txtLOC_CITY_D.Text = drAddressD("CITY") Else txtLOC_CITY_D.Text = ""

                    chk = Not (IsDBNull(drAddressD("PIN")))
                    If chk = True Then txtLOC_PIN_D.Text = drAddressD("PIN") Else txtLOC_PIN_D.Text = ""

                    chk = Not (IsDBNull(drAddressD("STATE_NAME")))
                    If chk = True Then cmbState_D.Text = drAddressD("STATE_NAME") Else cmbState_D.Text = ""

                    chk = Not (IsDBNull(drAddressD("TEL_NO")))
                    If chk = True Then txtLOC_PHONE_D.Text = drAddressD("TEL_NO") Else txtLOC_PHONE_D.Text = ""

                    chk = Not (IsDBNull(drAddressD("FAX_NO")))
                    If chk = True Then txtLOC_FAX_D.Text = drAddressD("FAX_NO") Else txtLOC_FAX_D.Text = ""

                    chk = Not (IsDBNull(drAddressD("EMAIL_ID")))
                    If chk = True Then txtLOC_EMAIL_D.Text = drAddressD("EMAIL_ID") Else txtLOC_EMAIL_D.Text = ""

                    drAddressD = Nothing
                End If


                ' This second business address filter keeps the LOC_ID='HDOF' condition, so it
                ' matches only the account's HDOF type B address. It runs after the first pass,
                ' so its result replaces the contact person set there.
                dstLocationDetails.Tables("LocationAddress").DefaultView.RowFilter = "ACC_ID='" & dstLocationDetails.Tables("Location").Rows(rowcount)("LOC_ACC_ID") & "' AND LOC_ID='HDOF' AND ACC_ADDR_ID='B'"
                ' Here a null contact person gives an empty string, not the single space set by
                ' the first pass.
                If dstLocationDetails.Tables("LocationAddress").DefaultView.Count > 0 Then
                chk = IsDBNull(dstLocationDetails.Tables("LocationAddress").DefaultView(0)("PERSON"))
                If chk = True Then
                    txtBusinessContactPerson.Text = ""
                Else
                    txtBusinessContactPerson.Text = dstLocationDetails.Tables("LocationAddress").DefaultView(0)("PERSON")
                End If
                End If
                dstLocationDetails.Tables("LocationAddress").DefaultView.RowFilter = ""

            End If

        Catch p_objEx As Exception
            ' Catching here instead of throwing directly lets both the success path and the error
            ' path reach the common check after End Try.
            p_strEXMethodName = p_objEx
        End Try

        If Not (p_strEXMethodName Is Nothing) Then
            ' Builds the message from the original message, then the form's type name, a line
            ' break, a colon and the name of the method that threw, for example "Index was out of
            ' range.FrmLocation", then a new line ":get_Item".
            Throw New System.ApplicationException(p_strEXMethodName.Message & TypeName(Me) & vbCrLf & ":" & p_strEXMethodName.TargetSite.Name)
        Else
            p_strEXMethodName = Nothing
        End If

    End Function

    ''' <summary>
    ''' Adds one dglist row for each row of the LocationList table, copying the location type name,
    ''' ID and name into it.
    ''' </summary>
    Public Function FillFLxList(ByVal dstLocation As DataSet)
        Dim p_strEXMethodName As Exception
        Dim ctr As Integer
        Dim dr As DataRow

        Try
            ' Writing to Rows(ctr) right after Rows.Add reaches the new row only when dglist
            ' starts with no data rows, so the list is expected to be empty before this is called.
            For ctr = 0 To dstLocation.Tables("LocationList").Rows.Count - 1
                dr = dstLocation.Tables("LocationList").Rows(ctr)
                dglist.Rows.Add()
                dglist.Rows(ctr).Cells("txtLocTypeName").Value = dr("LOC_TYPE_NAME")
                dglist.Rows(ctr).Cells("txtLocId").Value = dr("LOC_ID")
                dglist.Rows(ctr).Cells("txtLocName").Value = dr("LOC_NAME")
                dr = Nothing
            Next
        Catch p_objEx As Exception
            p_strEXMethodName = p_objEx
        End Try

        If Not (p_strEXMethodName Is Nothing) Then
            Throw New System.ApplicationException(p_strEXMethodName.Message & TypeName(Me) & vbCrLf & ":" & p_strEXMethodName.TargetSite.Name)
        Else
            p_strEXMethodName = Nothing
        End If

    End Function

    ''' <summary>
    ''' Copies every dgCompany row into a new single-table DataSet whose three string columns are
    ''' CompanyName, IsActive and CompanyId, in that order, for the calling save or delete code.
    ''' </summary>
    Public Function FillCompanySet() As DataSet
        '/***************************************************************************/            
        '/* Purpose:      ->Return Data to Other methods(UpdateFX,DeleteFX)         */
        '*                 AddFX,Opening Purpose                                     */ 
        '/***************************************************************************/
        Dim p_strEXMethodName As Exception
        Dim dsArea As New DataSet()
        Dim dr As DataRow
        Dim ctr As Integer
        Dim dt As New DataTable()
        Dim datcol As DataColumnCollection

        Try
            datcol = dt.Columns
            datcol.Add("CompanyName", Type.GetType("System.String"))
            datcol.Add("IsActive", Type.GetType("System.String"))
            datcol.Add("CompanyId", Type.GetType("System.String"))
            datcol = Nothing

            ' Loops over every grid row, so the table gets exactly one row per dgCompany row, in
            ' grid order.
            For ctr = 0 To dgCompany.Rows.Count - 1
                dr = dt.NewRow
                dr("CompanyName") = dgCompany.Rows(ctr).Cells("txtCompanyName").Value
                dr("IsActive") = dgCompany.Rows(ctr).Cells("txtIsActive").Value
                dr("CompanyId") = dgCompany.Rows(ctr).Cells("txtCompanyID").Value
                dt.Rows.Add(dr)
                dr = Nothing
            Next
            dsArea.Tables.Add(dt)
            ' The Return sits inside Try, so the code after End Try only runs once the Catch has
            ' stored an exception, and then it throws.
            Return dsArea
        Catch pobjEx As Exception
            p_strEXMethodName = pobjEx
        End Try
        'Throwing an exception
        If Not (p_strEXMethodName Is Nothing) Then
            Throw New System.ApplicationException(p_strEXMethodName.Message & TypeName(Me) & vbCrLf & ":" & p_strEXMethodName.TargetSite.Name)
        Else
            p_strEXMethodName = Nothing
        End If
    End Function

    ''' <summary>
    ''' Returns a DataSet holding one empty table with string columns Param_Name and Param_Value; no
    ''' rows are added, so filling it is left to the caller.
    ''' </summary>
    Public Function FillIBISParameter() As DataSet
        '/***************************************************************************/            
        '/* Purpose:      ->Return Data to Other methods(UpdateFX,DeleteFX)         */
        '*                 AddFX,Opening Purpose                                     */ 
        '/***************************************************************************/
        Dim dr As DataRow
        Dim dsDOSParameter As New DataSet()
        Dim dtIBISParameter As New DataTable()
        Dim datcol As DataColumnCollection
        Dim p_strEXMethodName As Exception


        Try
            ' The column names here are the only contract with the caller, which must use
            ' Param_Name and Param_Value exactly.
            datcol = dtIBISParameter.Columns
            datcol.Add("Param_Name", Type.GetType("System.String"))
            datcol.Add("Param_Value", Type.GetType("System.String"))
            datcol = Nothing
            dsDOSParameter.Tables.Add(dtIBISParameter)
            Return dsDOSParameter
        Catch pobjEx As Exception
            p_strEXMethodName = pobjEx
        End Try
        'Throwing an exception
        If Not (p_strEXMethodName Is Nothing) Then
            Throw New System.ApplicationException(p_strEXMethodName.Message & TypeName(Me) & vbCrLf & ":" & p_strEXMethodName.TargetSite.Name)
        Else
            p_strEXMethodName = Nothing
        End If
    End Function

    ''' <summary>
    ''' Returns a DataSet holding one empty table with string columns Param_Name and Remarks; unlike
    ''' FillIBISParameter, the second column is Remarks rather than Param_Value.
    ''' </summary>
    Public Function FillDOSPrintParameter() As DataSet
        '/***************************************************************************/            
        '/* Purpose:      ->Return Data to Other methods(UpdateFX,DeleteFX)         */
        '*                 AddFX,Opening Purpose                                     */ 
        '/***************************************************************************/
        Dim dr As DataRow
        Dim dsDOSParameter As New DataSet()
        Dim dtDOSParameter As New DataTable()
        Dim datcol As DataColumnCollection
        Dim p_strEXMethodName As Exception


        Try
            datcol = dtDOSParameter.Columns
            datcol.Add("Param_Name", Type.GetType("System.String"))
            datcol.Add("Remarks", Type.GetType("System.String"))
            datcol = Nothing
            dsDOSParameter.Tables.Add(dtDOSParameter)
            Return dsDOSParameter
        Catch pobjEx As Exception
            p_strEXMethodName = pobjEx
        End Try
        'Throwing an exception
        If Not (p_strEXMethodName Is Nothing) Then
            Throw New System.ApplicationException(p_strEXMethodName.Message & TypeName(Me) & vbCrLf & ":" & p_strEXMethodName.TargetSite.Name)
        Else
            p_strEXMethodName = Nothing
        End If
    End Function

    ''' <summary>
    ''' Copies every dgSlab row into a new single-table DataSet of string columns FromSlab, UptoSlab
    ''' and Commission.
    ''' </summary>
    Public Function FillCommissionSlabSet() As DataSet
        '/***************************************************************************/            
        '/* Purpose:      ->Return Data to Other methods(UpdateFX,DeleteFX)         */
        '*                 AddFX,Opening Purpose                                     */ 
        '/***************************************************************************/
        Dim p_strEXMethodName As Exception
        Dim dsArea As New DataSet()
        Dim dr As DataRow
        Dim ctr As Integer
        Dim dt As New DataTable()
        Dim datcol As DataColumnCollection

        Try
            datcol = dt.Columns
            datcol.Add("FromSlab", Type.GetType("System.String"))
            datcol.Add("UptoSlab", Type.GetType("System.String"))
            datcol.Add("Commission", Type.GetType("System.String"))
            datcol = Nothing

            For ctr = 0 To dgSlab.Rows.Count - 1
                dr = dt.NewRow
                ' The output column names differ from the grid names: To_Slab is stored as
                ' UptoSlab and Commission_Pc as Commission, so code reading the result must use
                ' the output names.
                dr("FromSlab") = dgSlab.Rows(ctr).Cells("From_Slab").Value
                dr("UptoSlab") = dgSlab.Rows(ctr).Cells("To_Slab").Value
                dr("Commission") = dgSlab.Rows(ctr).Cells("Commission_Pc").Value
                dt.Rows.Add(dr)
                dr = Nothing
            Next
            dsArea.Tables.Add(dt)
            Return dsArea
        Catch pobjEx As Exception
            p_strEXMethodName = pobjEx
        End Try
        'Throwing an exception
        If Not (p_strEXMethodName Is Nothing) Then
            Throw New System.ApplicationException(p_strEXMethodName.Message & TypeName(Me) & vbCrLf & ":" & p_strEXMethodName.TargetSite.Name)
        Else
            p_strEXMethodName = Nothing
        End If
    End Function

    ''' <summary>
    ''' Switches the loaded location into edit mode: it does nothing without the mblnCanEdit
    ''' permission, requires a loaded ID, keeps the ID read only, moves focus to the name and
    ''' enables Save.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        Try

            If (mblnCanEdit = False) Then
                Exit Sub
            End If
            ' Add, Edit and Find are disabled so that no other action can start while an edit is
            ' in progress.
            cmdAdd.Enabled = False
            CmdEdit.Enabled = False
            cmdFind.Enabled = False

            ' An empty ID box means no location has been loaded through dglist_DoubleClick, so
            ' there is nothing to edit.
            If (txtLoc_ID.Text = "") Then
                MsgBox("No Data Selected For Edit", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If

            'LocationCode/ID made read only
            txtLoc_ID.ReadOnly = True
            txtLoc_Name.Focus()
            Me.CmdSave.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Cancel runs BrowseState first and then ClearForm, in that order.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click

        Call BrowseState()
        Call ClearForm()

    End Sub

    ''' <summary>
    ''' Loads the location picked in dglist. It builds a LOC_ID filter from the selected row,
    ''' fetches the details through the location web service with the global company and
    ''' line-of-business codes, fills the form through listData and switches to the details tab.
    ''' Errors are shown in a message box instead of being rethrown.
    ''' </summary>
    Private Sub dglist_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dglist.DoubleClick

        Try
            Dim objLocation As BusServices.WsLocation.WsLocation
            Dim strWhere As String
            Dim dstFillDetail As DataSet
            objLocation = New BusServices.WsLocation.WsLocation
            dstFillDetail = New DataSet

            Me.Cursor = System.Windows.Forms.Cursors.AppStarting

            ' The selected ID is converted to a string and its single quotes are doubled before
            ' being placed in the where clause sent to OpenLocations.
            strWhere = " LOC_ID ='" & Replace(Convert.ToString(Me.dglist.Rows(dglist.CurrentRow.Index).Cells("txtLocId").Value), "'", "''") & "'"

            dstFillDetail = objLocation.OpenLocations(gStrCompCode, gStrLOBCode, strWhere)
            ' Index 0 is passed because the where clause limits the result to the one selected
            ' location.
            Me.listData(dstFillDetail, 0)
            Me.tabLocation.SelectedTab = SSDetails
            ' Edit is enabled only when the user has edit permission, because a location is now
            ' loaded.
            CmdEdit.Enabled = mblnCanEdit
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch exp As Exception   'Error Handling
            MsgBox(exp.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Makes every text editor opened in dgCompany convert typed letters to upper case.
    ''' </summary>
    Private Sub dgCompany_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles dgCompany.EditingControlShowing
        If TypeOf e.Control Is TextBox Then DirectCast(e.Control, TextBox).CharacterCasing = CharacterCasing.Upper
    End Sub
End Class
