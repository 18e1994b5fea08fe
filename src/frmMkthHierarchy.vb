Option Strict Off
Option Explicit On
Imports BusServices
Imports Utilities
Imports System.Security
Imports System.Data.SqlTypes
''' <summary>
''' Maintains one level of a hierarchy master at a time. The user picks an attribute in
''' iCmbMKTH_ATTB_ID, and Find or Get Info loads that level's entries from bsMkthHeirarchy into the
''' flex grid. A double-click copies a row into the entry fields; Add or Edit followed by Save sends
''' the fields to InsertData or UpdateData and then reloads the grid. The public gstrstrAttributeId
''' must be "M" or "D" before the form loads, and together with three parameter values read on load
''' it decides which fields, columns and checks apply. BrowseState and ActionState switch the screen
''' between viewing and entry, gated by rights flags loaded first, while BlnAddFlag and BlnEditFlag
''' carry the current mode from Add or Edit through to Save.
''' </summary>
Public Class frmMkthHierarchy
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The values match the MSFlexGrid flexAlign constants 0 to 8, so they can be passed straight
    ''' to set_ColAlignment; only LeftCenter, CenterTop and RightCenter are used below.
    ''' </summary>
    Public Enum AlignmentSettings
        flexAlignLeftTop = 0
        flexAlignLeftCenter = 1
        flexAlignLeftBottom = 2
        flexAlignCenterTop = 3
        flexAlignCenterCenter = 4
        flexAlignCenterBottom = 5
        flexAlignRightTop = 6
        flexAlignRightCenter = 7
        flexAlignRightBottom = 8
    End Enum
    ''' <summary>
    ''' Grid column indexes. Column 0 holds no data, and LastColumn (16) is used as the column
    ''' count, so data columns run from 1 to 15. MainFgColName, FillGridData, the double-click
    ''' handler, Find and Cancel all address the grid through these values, so renumbering one means
    ''' checking them all.
    ''' </summary>
    Public Enum FgrMktAnalysiss
        Code = 1
        HName = 2
        ShortName = 3
        ParentATTB = 4
        Pool = 5
        MRs = 6
        ParentID = 7
        MktAnalID = 8
        TerritoryId = 9
        HQ = 10
        IsActive = 11
        ContactNo = 12
        EmailId = 13
        FreeLimit = 14
        FreeLimitPer = 15
        LastColumn = 16
    End Enum
    ''' <summary>
    ''' Attribute id, compared with the attribute combo's col2, of the level that gets the pool, FSO
    ''' count and head-quarters panel in the "D" hierarchy; it is also passed to OpenHQ to list head
    ''' quarters.
    ''' </summary>
    Private gstrlastRegionAttribute As String
    ''' <summary>
    ''' Attribute id of the level in the "M" hierarchy whose entries carry head quarters, territory
    ''' and active status, and for which FormValidation requires a head quarters.
    ''' </summary>
    Private gstrLastMarketingAttribute As String
    ''' <summary>
    ''' Switch for the free limit fields, grid columns and check in the "D" hierarchy. Load,
    ''' MainFgColName and FormValidation all compare it with "TRUE" case-insensitively.
    ''' </summary>
    Private gstrFreeLimitInHierarchyMaster As String
    ''' <summary>
    ''' Parent level caption. It is reset and handed to OpenANALYSIS_NAME whenever the attribute
    ''' changes; whatever it holds afterwards becomes the parent label and the parent column
    ''' heading.
    ''' </summary>
    Public strParentATTB As String
    ''' <summary>
    ''' Mode flags. Add sets BlnAddFlag and Edit sets BlnEditFlag. Save picks InsertData or
    ''' UpdateData from them, FormValidation checks for a duplicate code only while adding, and
    ''' ActionState clears the fields unless editing. BrowseState, Cancel and Save reset both flags.
    ''' </summary>
    Dim BlnAddFlag As Boolean
    Dim BlnEditFlag As Boolean
    ''' <summary>
    ''' A Boolean despite its prefix: True when the last grid load was filtered by a selected
    ''' parent, False when it listed all entries of the attribute.
    ''' </summary>
    Dim strAnalParentFlag As Boolean
    ''' <summary>
    ''' Hierarchy selector, set by the caller before the form is shown. The code branches on "M" and
    ''' "D"; any other value gets neither branch's fields or columns.
    ''' </summary>
    Public gstrstrAttributeId As String
    Private mblnCanAdd As Boolean 'Variable to set true if user rights for Add exists
    Private mblnCanEdit As Boolean 'Variable to set true if user rights for Edit exists
    Private mblnCanSave As Boolean 'Variable to set true if user rights for Save exists
    Private mblnCanFind As Boolean 'Variable to set true if user rights for Find exists
    Private mblnCanDelete As Boolean 'Variable to set true if user rights for Delete exists
    Private mblnCanRefresh As Boolean 'Variable to set true if user rights for Refresh exists
    Private mblnCanPrint As Boolean 'Variable to set true if user rights for Print exists
    Public strMnuItem As String ' menu item caption...
	
	Private Sub frmMkthHierarchy_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		EnableMenus(Me)
	End Sub
	
	''' <summary>
	''' Setup order matters here. The rights flags are loaded before BrowseState reads them, and the
	''' parameter values are read before FillHQ and MainFgColName use them. All attribute-dependent
	''' controls start hidden until an attribute is picked.
	''' </summary>
	Private Sub frmMkthHierarchy_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Try 'To set User rights as per assigned values of the form
            ' Fills the mblnCan* flags that BrowseState and every button guard read later, so this
            ' call has to come before BrowseState.
            SetRightsAndlabels1(Me.strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)

            ' New entries start active; ClearForm also re-ticks this box every time the form is
            ' cleared.
            chkActive.Checked = True

            FillCombo() 'To fill the Attribute and Attribute Analysis combo
            ' Does nothing unless an attribute is already selected, because it reads the selected
            ' attribute's col2 and col3.
            FillAnalysisCombo()
            Dim objMiscelleanous As New BusServices.bsMiscelleanous
            ' Read once per load for the current company, line of business and location. These
            ' values steer which level gets the extra fields and whether free limits are shown.
            gstrlastRegionAttribute = objMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrLastRegionAttribute", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrLastMarketingAttribute = objMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrLastMarketingAttribute", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrFreeLimitInHierarchyMaster = objMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrFreeLimitInHierarchyMaster", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            ' Must follow the parameter reads, because the head-quarters list is fetched for
            ' gstrlastRegionAttribute.
            FillHQ()
            ' Also placed after the reads, because the free limit column widths depend on
            ' gstrFreeLimitInHierarchyMaster.
            MainFgColName()
            BrowseState() 'To set the buttons BrowseState
            ' BrowseState enabled Edit from the rights flag, but no record is loaded yet. Edit
            ' only comes back after a grid row is double-clicked.
            CmdEdit.Enabled = False
            ' The parent, head-quarters, active and FSO controls stay hidden until the attribute
            ' handler decides which ones the chosen level needs.
            fraParent.Visible = False
            iCmbMKTH_ANAL_PARENT.Visible = False
            icmbHeadQuarters.Visible = False
            lblHQ.Visible = False
            LblMKTH_ANAL_PARENT.Visible = False
            chkActive.Visible = False
            lblNoofFso.Visible = False
            txtNoofFso.Visible = False
            ' A width of 0 hides a column while keeping its data. Find widens Pool and MRs again
            ' on the last region level.
            fgrMktAnalysis.set_ColWidth(Me.FgrMktAnalysiss.Pool, 0) 'Hide the Pool column
            fgrMktAnalysis.set_ColWidth(Me.FgrMktAnalysiss.MRs, 0) 'Hide the MRs column
            ' In the "M" hierarchy, Find shows these two columns only for the last marketing
            ' level.
            If gstrstrAttributeId = "M" Then 'Hide the IsActive and HQ columns
                fgrMktAnalysis.set_ColWidth(Me.FgrMktAnalysiss.IsActive, 0)
                fgrMktAnalysis.set_ColWidth(Me.FgrMktAnalysiss.HQ, 0)
            End If
            ' The parent column starts hidden; MainFgColName widens it again on the next Find.
            fgrMktAnalysis.set_ColWidth(Me.FgrMktAnalysiss.ParentATTB, 0)
            ' Only "M" entries carry a contact number and email, and free limits never apply to
            ' them.
            If gstrstrAttributeId = "M" Then 'Show Hide ContactNo/EmailId
                lblContactNo.Visible = True
                txtContactno.Visible = True
                lblEmail.Visible = True
                txtEmail.Visible = True
                lblFreeLimit.Visible = False
                txtFreeValue.Visible = False
                lblFreeLimitPer.Visible = False
                txtFreeLimitPer.Visible = False

            ElseIf gstrstrAttributeId = "D" Then
                ' The "D" layout drops the contact rows and compacts the screen. The group box
                ' shrinks to 118, and the grid moves up from 167 to 140 while growing from 347 to
                ' 370, so it still ends at 510 inside the 516-high tab page.
                lblContactNo.Visible = False
                txtContactno.Visible = False
                lblEmail.Visible = False
                txtEmail.Visible = False
                txtMKTH_ANAL_NAME.Size = txtMKTH_ANAL_CODE.Size
                GrpMain.Height = 118
                fgrMktAnalysis.Height = 370
                fgrMktAnalysis.Top = 140
                lblSearchCriteria.Top = 124
                lblSearch.Top = 124
                ' UCase lets this test accept any casing of "true".
                If UCase(gstrFreeLimitInHierarchyMaster) = "TRUE" Then
                    lblFreeLimit.Visible = True
                    txtFreeValue.Visible = True
                    lblFreeLimitPer.Visible = True
                    txtFreeLimitPer.Visible = True
                Else
                    lblFreeLimit.Visible = False
                    txtFreeValue.Visible = False
                    lblFreeLimitPer.Visible = False
                    txtFreeLimitPer.Visible = False
                End If
            End If
        Catch excp As Exception
            ' Errors from the helpers arrive as ApplicationExceptions that carry the failing
            ' method name. The form still opens, with whatever setup ran before the failure.
            MsgBox(excp.Message, MsgBoxStyle.Critical, "Error") 'Error message

        End Try
    End Sub
    ''' <summary>
    ''' Loads the attribute list for the current line of business and hierarchy into
    ''' iCmbMKTH_ATTB_ID. The form reads col2 as the attribute id and col3 as its parent throughout,
    ''' matching the second and third names mapped here. Only the name shows, because the designer
    ''' sets widths 128;0;0;0. An empty result leaves the combo as it was.
    ''' </summary>
    Private Sub FillCombo()
        Dim objBSMkthHeir1 As New BusServices.bsMkthHeirarchy
        Dim objdataSet As New DataSet
        Try
            With objBSMkthHeir1
                objdataSet = .OpenIBIS_MKTH_ATTB(gStrLOBCode, gstrstrAttributeId)
                If objdataSet.Tables(0).Rows.Count > 0 Then
                    Dim objutilities1 As New Utilities.Utilities
                    Dim strItem(3) As String
                    strItem(0) = "MKTH_ATTB_NAME"
                    strItem(1) = "MKTH_ATTB_ID"
                    strItem(2) = "MKTH_ATTB_PARENT"
                    strItem(3) = ""
                    With objutilities1
                        .Fill_IBISCombo(iCmbMKTH_ATTB_ID, objdataSet, strItem)
                    End With
                End If
            End With
            objBSMkthHeir1 = Nothing
            objdataSet = Nothing
        Catch excp As Exception
            objBSMkthHeir1 = Nothing
            objdataSet = Nothing
            ' Rethrown with the type name and failing method appended, so the calling event
            ' handler's message box shows where the error came from. Every helper below wraps its
            ' errors the same way.
            Throw New System.ApplicationException(excp.Message + vbNewLine + TypeName(Me) + ":" + excp.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the parent combo from the selected attribute's id and parent. Without a selection it
    ''' leaves the combo untouched. The attribute change handler does the same load with a code
    ''' column added.
    ''' </summary>
    Sub FillAnalysisCombo()
        Dim objBSMkthHeir1 As New BusServices.bsMkthHeirarchy
        Dim objdataSet As New DataSet
        Dim strBrandID As String
        Try
            If iCmbMKTH_ATTB_ID.SelectedItem Is Nothing = False Then
                With objBSMkthHeir1
                    objdataSet = .OpenANALYSIS_NAME(gStrLOBCode, iCmbMKTH_ATTB_ID.SelectedItem.col2, iCmbMKTH_ATTB_ID.SelectedItem.col3, strBrandID, gstrstrAttributeId)
                    If objdataSet.Tables(0).Rows.Count > 0 Then
                        Dim objutilities1 As New Utilities.Utilities
                        Dim strItem(3) As String
                        strItem(0) = "MKTH_ANAL_NAME"
                        strItem(1) = "MKTH_ANAL_ID"
                        strItem(2) = ""
                        strItem(3) = ""
                        With objutilities1
                            .Fill_IBISCombo(iCmbMKTH_ANAL_PARENT, objdataSet, strItem)
                        End With
                    End If
                End With
            End If
            objBSMkthHeir1 = Nothing
            objdataSet = Nothing
        Catch excp As Exception
            objBSMkthHeir1 = Nothing
            objdataSet = Nothing
            Throw New System.ApplicationException(excp.Message + vbNewLine + TypeName(Me) + ":" + excp.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the head-quarters combo with the entries of the last region level. The designer shows
    ''' only the name column, and col2 (MKTH_ANAL_ID) is what Save sends as the head quarters.
    ''' </summary>
    Private Sub FillHQ()
        Dim objBSMkthHeir1 As New BusServices.bsMkthHeirarchy
        Dim objdataSet As New DataSet
        Try
            With objBSMkthHeir1
                objdataSet = .OpenHQ(gStrLOBCode, gstrlastRegionAttribute)
                If objdataSet.Tables(0).Rows.Count > 0 Then
                    Dim objutilities1 As New Utilities.Utilities
                    Dim strItem(3) As String
                    strItem(0) = "MKTH_ANAL_NAME"
                    strItem(1) = "MKTH_ANAL_ID"
                    strItem(2) = ""
                    strItem(3) = ""
                    With objutilities1
                        .Fill_IBISCombo(icmbHeadQuarters, objdataSet, strItem)
                    End With
                End If
            End With
            objBSMkthHeir1 = Nothing
            objdataSet = Nothing
        Catch excp As Exception
            objBSMkthHeir1 = Nothing
            objdataSet = Nothing
            Throw New System.ApplicationException(excp.Message + vbNewLine + TypeName(Me) + ":" + excp.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Resets the grid to a bare header row and rewrites every heading, width and alignment, so
    ''' Find and Cancel can widen single columns afterwards. Widths are in twips and 0 hides a
    ''' column. The hierarchy-specific blocks near the end override the general widths set first.
    ''' </summary>
    Public Sub MainFgColName()
        Try
            With Me.fgrMktAnalysis
                ' Clear wipes header text as well as data, which is why every heading is written
                ' again below; Rows = 1 drops all data rows.
                .Clear()
                .Rows = 1
                If gstrstrAttributeId = "M" Then
                    ' LastColumn is 16, giving columns 0 to 15, with FreeLimitPer (15) as the
                    ' last.
                    .Cols = Me.FgrMktAnalysiss.LastColumn
                Else
                    .Cols = Me.FgrMktAnalysiss.LastColumn
                End If

                .set_ColWidth(0, 250) 'To hide the first column.Hidden Column
                .set_TextMatrix(0, Me.FgrMktAnalysiss.Code, "Code")
                .set_ColWidth(Me.FgrMktAnalysiss.Code, 1200)
                .set_TextMatrix(0, Me.FgrMktAnalysiss.HName, "Name")
                .set_ColWidth(Me.FgrMktAnalysiss.HName, 2400)
                .set_TextMatrix(0, Me.FgrMktAnalysiss.ShortName, "Short")
                .set_ColWidth(Me.FgrMktAnalysiss.ShortName, 0)
                .set_ColWidth(Me.FgrMktAnalysiss.ParentATTB, 2300)
                .set_TextMatrix(0, Me.FgrMktAnalysiss.Pool, "Pool")
                .set_TextMatrix(0, Me.FgrMktAnalysiss.MRs, "MR`s")
                .set_ColWidth(Me.FgrMktAnalysiss.Pool, 0)
                .set_ColWidth(Me.FgrMktAnalysiss.MRs, 0)
                .set_ColWidth(Me.FgrMktAnalysiss.ParentID, 0)
                ' This hidden column sits under the heading "HQ". FillGridData fills it with the
                ' same parent value as ParentATTB, and the double-click handler reads the parent
                ' from here.
                .set_TextMatrix(0, Me.FgrMktAnalysiss.ParentID, "HQ")
                .set_TextMatrix(0, Me.FgrMktAnalysiss.MktAnalID, "Mkt AnalID")
                .set_ColWidth(Me.FgrMktAnalysiss.MktAnalID, 0)
                ' The heading comes from strParentATTB, the caption set when the attribute was
                ' chosen.
                .set_TextMatrix(0, Me.FgrMktAnalysiss.ParentATTB, " " & strParentATTB)
                .set_ColWidth(Me.FgrMktAnalysiss.FreeLimit, 0)
                .set_TextMatrix(0, Me.FgrMktAnalysiss.FreeLimit, "Free Limit")
                .set_ColWidth(Me.FgrMktAnalysiss.FreeLimitPer, 0)
                .set_TextMatrix(0, Me.FgrMktAnalysiss.FreeLimitPer, "Free Limit %")
                If gstrstrAttributeId = "M" Then fgrMktAnalysis.set_ColWidth(Me.FgrMktAnalysiss.ParentATTB, 2300)
                .set_TextMatrix(0, Me.FgrMktAnalysiss.ContactNo, "Contact No")
                .set_ColWidth(Me.FgrMktAnalysiss.ContactNo, 1500)
                .set_TextMatrix(0, Me.FgrMktAnalysiss.EmailId, "Email Id")
                .set_ColWidth(Me.FgrMktAnalysiss.EmailId, 2500)
                .set_TextMatrix(0, Me.FgrMktAnalysiss.HQ, "HQ")
                .set_TextMatrix(0, Me.FgrMktAnalysiss.TerritoryId, "Territory")
                .set_ColWidth(Me.FgrMktAnalysiss.TerritoryId, 0)
                .set_TextMatrix(0, Me.FgrMktAnalysiss.IsActive, "IsActive")
                .set_ColAlignment(Me.FgrMktAnalysiss.Code, AlignmentSettings.flexAlignLeftCenter)
                .set_ColAlignment(Me.FgrMktAnalysiss.HName, AlignmentSettings.flexAlignLeftCenter)
                .set_ColAlignment(Me.FgrMktAnalysiss.ShortName, AlignmentSettings.flexAlignLeftCenter)
                .set_ColAlignment(Me.FgrMktAnalysiss.ParentATTB, AlignmentSettings.flexAlignLeftCenter)
                .set_ColAlignment(Me.FgrMktAnalysiss.Pool, AlignmentSettings.flexAlignLeftCenter)
                .set_ColAlignment(Me.FgrMktAnalysiss.MRs, AlignmentSettings.flexAlignCenterTop)
                .set_ColAlignment(Me.FgrMktAnalysiss.ParentID, AlignmentSettings.flexAlignRightCenter)
                .set_ColAlignment(Me.FgrMktAnalysiss.MktAnalID, AlignmentSettings.flexAlignCenterTop)
                .set_ColAlignment(Me.FgrMktAnalysiss.FreeLimit, AlignmentSettings.flexAlignRightCenter)
                .set_ColAlignment(Me.FgrMktAnalysiss.FreeLimitPer, AlignmentSettings.flexAlignRightCenter)
                If gstrstrAttributeId = "M" Then
                    .set_ColAlignment(Me.FgrMktAnalysiss.ContactNo, AlignmentSettings.flexAlignLeftCenter)
                    .set_ColAlignment(Me.FgrMktAnalysiss.EmailId, AlignmentSettings.flexAlignLeftCenter)
                    .set_ColAlignment(Me.FgrMktAnalysiss.TerritoryId, AlignmentSettings.flexAlignLeftCenter)
                    .set_ColAlignment(Me.FgrMktAnalysiss.IsActive, AlignmentSettings.flexAlignLeftCenter)
                    .set_ColAlignment(Me.FgrMktAnalysiss.HQ, AlignmentSettings.flexAlignLeftCenter)
                End If
                ' In the "D" hierarchy the contact, email, HQ and active columns are hidden. The
                ' free limit columns appear, 900 twips each, only when the parameter is "TRUE" in
                ' any casing.
                If gstrstrAttributeId = "D" Then
                    fgrMktAnalysis.set_ColWidth(Me.FgrMktAnalysiss.ParentATTB, 2300)
                    fgrMktAnalysis.set_ColWidth(Me.FgrMktAnalysiss.HQ, 0)
                    fgrMktAnalysis.set_ColWidth(Me.FgrMktAnalysiss.ContactNo, 0)
                    fgrMktAnalysis.set_ColWidth(Me.FgrMktAnalysiss.EmailId, 0)
                    fgrMktAnalysis.set_ColWidth(Me.FgrMktAnalysiss.IsActive, 0)
                    If UCase(gstrFreeLimitInHierarchyMaster) = "TRUE" Then
                        fgrMktAnalysis.set_ColWidth(Me.FgrMktAnalysiss.FreeLimit, 900)
                        fgrMktAnalysis.set_ColWidth(Me.FgrMktAnalysiss.FreeLimitPer, 900)
                    End If
                End If
                'i cmbMKTH_ATTB_ID - Marketing Attribute...
                If Not iCmbMKTH_ATTB_ID.SelectedItem Is Nothing Then
                    ' The first attribute in the list also gets no parent picker in the attribute
                    ' handler, so its parent column is hidden here.
                    If Me.iCmbMKTH_ATTB_ID.SelectedIndex = 0 Then fgrMktAnalysis.set_ColWidth(Me.FgrMktAnalysiss.ParentATTB, 0)
                End If
            End With
        Catch excp As Exception
            Throw New System.ApplicationException(excp.Message + vbNewLine + TypeName(Me) + ":" + excp.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the screen to viewing. Add, Edit and Find follow the rights flags, Save and Delete
    ''' are off, both mode flags are cleared and the attribute combo is usable again. The rights
    ''' flags must already be loaded.
    ''' </summary>
    Private Sub BrowseState()
        Const blnText As Boolean = True
        Try
            With Me
                .CmdAdd.Enabled = blnText And mblnCanAdd
                .CmdEdit.Enabled = blnText And mblnCanEdit
                .CmdSave.Enabled = False
                .CmdFind.Enabled = blnText And mblnCanFind
                CmdDelete.Enabled = False
                If Me.iCmbMKTH_ATTB_ID.SelectedIndex = Me.iCmbMKTH_ATTB_ID.SelectedIndex - 1 Then
                    .ChkPool.Enabled = True
                    .txtNoofFso.Enabled = True
                Else
                    .ChkPool.Enabled = False
                    .txtNoofFso.Enabled = False
                End If
                ' Together with Save being disabled, this ends any add or edit in progress; a new
                ' one must start from Add or Edit.
                BlnAddFlag = False
                BlnEditFlag = False
                If Not .txtMKTH_ANAL_NAME.Enabled Then
                    .txtMKTH_ANAL_NAME.Enabled = True
                End If
                .iCmbMKTH_ATTB_ID.Enabled = True

            End With
        Catch excp As Exception
            Throw New System.ApplicationException(excp.Message + vbNewLine + TypeName(Me) + ":" + excp.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Empties the entry fields and resets the checkboxes for a new entry: active ticked, pool
    ''' unticked, both combos deselected, code and name writable. In the "D" hierarchy it also shows
    ''' or hides the pool, FSO count and head-quarters panel for the selected level. That step reads
    ''' the selected attribute, so an attribute must be chosen before this runs; Add checks that
    ''' first.
    ''' </summary>
    Private Sub ClearForm()
        Try
            With Me
                .txtMKTH_ANAL_ID.Text = ""
                .txtMKTH_ANAL_NAME.Enabled = True
                .txtMKTH_ANAL_NAME.Text = ""
                .txtMKTH_ANAL_CODE.Enabled = True
                .txtMKTH_ANAL_CODE.Text = ""
                ' Contact and email are only cleared in the "M" hierarchy, where they are shown.
                If gstrstrAttributeId = "M" Then
                    .txtContactno.Enabled = True
                    .txtEmail.Enabled = True
                    .txtContactno.Text = ""
                    .txtEmail.Text = ""
                End If
                .chkActive.Enabled = True
                If strAnalParentFlag = False Then
                    .iCmbMKTH_ANAL_PARENT.Text = ""
                End If
                .iCmbMKTH_ATTB_ID.Enabled = True
                .icmbHeadQuarters.Text = ""
                ' Deselecting the parent also means the next FillGridData call lists all entries
                ' of the attribute instead of one parent's.
                .icmbHeadQuarters.SelectedIndex = -1
                .iCmbMKTH_ANAL_PARENT.Text = ""
                .iCmbMKTH_ANAL_PARENT.SelectedIndex = -1
                .ChkPool.Enabled = True
                .ChkPool.Checked = False
                .txtNoofFso.Text = ""
                .txtNoofFso.Enabled = True
                ' New entries default to active, matching the load default.
                .chkActive.Checked = True
                txtFreeLimitPer.Text = ""
                txtFreeValue.Text = ""
                If gstrstrAttributeId = "D" Then
                    ' Same test as the attribute handler's first "D" branch, so clearing keeps the
                    ' pool and FSO controls visible only on the last region level.
                    If Me.iCmbMKTH_ATTB_ID.SelectedItem.col2 = gstrlastRegionAttribute Then
                        fraHq.Visible = True
                        ChkPool.Visible = True
                        lblNoofFso.Visible = True
                        txtNoofFso.Visible = True
                    Else
                        fraHq.Visible = False
                        ChkPool.Visible = False
                        lblNoofFso.Visible = False
                        txtNoofFso.Visible = False
                    End If
                End If
                ' Undoes the read-only lock that a double-click puts on code and name; Edit
                ' unlocks contact and email.
                txtMKTH_ANAL_CODE.ReadOnly = False
                txtMKTH_ANAL_NAME.ReadOnly = False
            End With
        Catch excp As Exception
            Throw New System.ApplicationException(excp.Message + vbNewLine + TypeName(Me) + ":" + excp.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the grid with the entries of the selected attribute, optionally limited to the
    ''' selected parent. It reads the attribute's col2, so an attribute must be selected. Find, Add
    ''' and Save check this first, and Get Info is only enabled once an attribute is picked.
    ''' </summary>
    Sub FillGridData()
        Dim objBSMkthHeir1 As New BusServices.bsMkthHeirarchy
        Dim DtSet As New DataSet
        Dim strParentAnal As String
        Dim intCtr As Integer
        Try
            With Me
                ' With a parent picked, its id filters the list and the flag is stored for
                ' ClearForm; otherwise "%" is sent with the flag False.
                If iCmbMKTH_ANAL_PARENT.SelectedItem Is Nothing = False Then
                    strAnalParentFlag = True
                    strParentAnal = CStr(iCmbMKTH_ANAL_PARENT.SelectedItem.col2)
                Else
                    strParentAnal = "%"
                    strAnalParentFlag = False
                End If
                ' The attribute id is trimmed before the call, and the flag tells the service
                ' whether strParentAnal is a selected parent id.
                DtSet = objBSMkthHeir1.OpenMkthAnalGrid(Trim(CStr(iCmbMKTH_ATTB_ID.SelectedItem.col2)), gStrLOBCode, strAnalParentFlag, gstrstrAttributeId, strParentAnal)
                If DtSet.Tables(0).Rows.Count > 0 Then
                    .fgrMktAnalysis.Rows = 1
                    ' Rows grow one at a time, and Row moves to the new last row before writing.
                    ' With three records, Rows goes 2, 3, 4 and data fills rows 1 to 3, leaving
                    ' the current row on the last record. Each IIf turns DBNull into an empty
                    ' string because the cells hold text.
                    For intCtr = 0 To DtSet.Tables(0).Rows.Count - 1
                        .fgrMktAnalysis.Rows = Me.fgrMktAnalysis.Rows + 1
                        .fgrMktAnalysis.Row = .fgrMktAnalysis.Rows - 1
                        .fgrMktAnalysis.set_TextMatrix(.fgrMktAnalysis.Row, FgrMktAnalysiss.Code, IIf(IsDBNull(DtSet.Tables(0).Rows(intCtr).Item("MKTH_ANAL_CODE")), "", DtSet.Tables(0).Rows(intCtr).Item("MKTH_ANAL_CODE")))
                        .fgrMktAnalysis.set_TextMatrix(.fgrMktAnalysis.Row, FgrMktAnalysiss.MktAnalID, IIf(IsDBNull(DtSet.Tables(0).Rows(intCtr).Item("MKTH_ANAL_ID")), "", DtSet.Tables(0).Rows(intCtr).Item("MKTH_ANAL_ID")))
                        .fgrMktAnalysis.set_TextMatrix(.fgrMktAnalysis.Row, FgrMktAnalysiss.HName, IIf(IsDBNull(DtSet.Tables(0).Rows(intCtr).Item("MKTH_ANAL_NAME")), "", DtSet.Tables(0).Rows(intCtr).Item("MKTH_ANAL_NAME")))
                        .fgrMktAnalysis.set_TextMatrix(.fgrMktAnalysis.Row, FgrMktAnalysiss.ShortName, IIf(IsDBNull(DtSet.Tables(0).Rows(intCtr).Item("MKTH_ANAL_SHORT")), "", DtSet.Tables(0).Rows(intCtr).Item("MKTH_ANAL_SHORT")))
                        .fgrMktAnalysis.set_TextMatrix(.fgrMktAnalysis.Row, FgrMktAnalysiss.ParentATTB, IIf(IsDBNull(DtSet.Tables(0).Rows(intCtr).Item("Parent_Analysis")), "", DtSet.Tables(0).Rows(intCtr).Item("Parent_Analysis")))
                        .fgrMktAnalysis.set_TextMatrix(.fgrMktAnalysis.Row, FgrMktAnalysiss.Pool, IIf(IsDBNull(DtSet.Tables(0).Rows(intCtr).Item("Sman_Pool")), "", DtSet.Tables(0).Rows(intCtr).Item("Sman_Pool")))
                        .fgrMktAnalysis.set_TextMatrix(.fgrMktAnalysis.Row, FgrMktAnalysiss.MRs, IIf(IsDBNull(DtSet.Tables(0).Rows(intCtr).Item("No_Of_Sman")), "", DtSet.Tables(0).Rows(intCtr).Item("No_Of_Sman")))
                        ' ParentID gets the same PARENT_ANALYSIS value as ParentATTB; the
                        ' double-click handler reads the parent from this column.
                        .fgrMktAnalysis.set_TextMatrix(.fgrMktAnalysis.Row, FgrMktAnalysiss.ParentID, IIf(IsDBNull(DtSet.Tables(0).Rows(intCtr).Item("PARENT_ANALYSIS")), "", DtSet.Tables(0).Rows(intCtr).Item("PARENT_ANALYSIS")))
                        .fgrMktAnalysis.set_TextMatrix(.fgrMktAnalysis.Row, FgrMktAnalysiss.FreeLimit, IIf(IsDBNull(DtSet.Tables(0).Rows(intCtr).Item("FREE_LIMIT")), "", DtSet.Tables(0).Rows(intCtr).Item("FREE_LIMIT")))
                        .fgrMktAnalysis.set_TextMatrix(.fgrMktAnalysis.Row, FgrMktAnalysiss.FreeLimitPer, IIf(IsDBNull(DtSet.Tables(0).Rows(intCtr).Item("FREE_LIMIT_PER")), "", DtSet.Tables(0).Rows(intCtr).Item("FREE_LIMIT_PER")))
                        ' Contact, email and active status are filled only in the "M" hierarchy,
                        ' matching the columns MainFgColName shows there.
                        If gstrstrAttributeId = "M" Then
                            .fgrMktAnalysis.set_TextMatrix(.fgrMktAnalysis.Row, FgrMktAnalysiss.ContactNo, IIf(IsDBNull(DtSet.Tables(0).Rows(intCtr).Item("PHONE_NO")), "", DtSet.Tables(0).Rows(intCtr).Item("PHONE_NO")))
                            .fgrMktAnalysis.set_TextMatrix(.fgrMktAnalysis.Row, FgrMktAnalysiss.EmailId, IIf(IsDBNull(DtSet.Tables(0).Rows(intCtr).Item("EMAIL_ID")), "", DtSet.Tables(0).Rows(intCtr).Item("EMAIL_ID")))
                            .fgrMktAnalysis.set_TextMatrix(.fgrMktAnalysis.Row, FgrMktAnalysiss.IsActive, IIf(IsDBNull(DtSet.Tables(0).Rows(intCtr).Item("IS_ACTIVE")), "", DtSet.Tables(0).Rows(intCtr).Item("IS_ACTIVE")))
                            ' HQ and territory are filled only on the last marketing level; other
                            ' levels leave those cells blank.
                            If Me.iCmbMKTH_ATTB_ID.SelectedItem.col2 = gstrLastMarketingAttribute Then
                                .fgrMktAnalysis.set_TextMatrix(.fgrMktAnalysis.Row, FgrMktAnalysiss.HQ, IIf(IsDBNull(DtSet.Tables(0).Rows(intCtr).Item("HQ")), "", DtSet.Tables(0).Rows(intCtr).Item("HQ")))
                                .fgrMktAnalysis.set_TextMatrix(.fgrMktAnalysis.Row, FgrMktAnalysiss.TerritoryId, IIf(IsDBNull(DtSet.Tables(0).Rows(intCtr).Item("TERRITORY_ID")), "", DtSet.Tables(0).Rows(intCtr).Item("TERRITORY_ID")))
                            End If
                        End If
                    Next
                Else
                    ' An empty result leaves only the header row.
                    .fgrMktAnalysis.Rows = 1
                End If
                ' The refilled grid has no chosen record, so Edit waits for the next double-click.
                CmdEdit.Enabled = False
            End With
            objBSMkthHeir1 = Nothing
            DtSet = Nothing
        Catch excp As Exception
            objBSMkthHeir1 = Nothing
            DtSet = Nothing
            Throw New System.ApplicationException(excp.Message + vbNewLine + TypeName(Me) + ":" + excp.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Asks before saving. No discards the entry and returns to browsing, Cancel leaves the form as
    ''' it is, and Yes validates, sends the fields to InsertData or UpdateData and reloads the grid.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdSave.Click
        Const blnText As Boolean = True
        Dim DtSetSave As DataSet
        Dim objBSMkthHeir1 As BusServices.bsMkthHeirarchy
        ' Checked again here because the Ctrl+S shortcut calls this handler directly, bypassing
        ' the button's enabled state.
        If Not mblnCanSave Or Not CmdSave.Enabled Then Exit Sub
        objBSMkthHeir1 = New BusServices.bsMkthHeirarchy
        DtSetSave = New System.Data.DataSet
        Try
            Select Case MsgBox("Save ?", MsgBoxStyle.YesNoCancel, "Message") 'User Message before saving the action
                Case MsgBoxResult.No
                    ' No acts as a discard: the fields are cleared and the screen goes back to
                    ' browse state with Edit off.
                    ClearForm()
                    iCmbMKTH_ANAL_PARENT.Text = ""
                    iCmbMKTH_ANAL_PARENT.Text = ""
                    BlnAddFlag = False
                    BlnEditFlag = False
                    BrowseState()
                    iCmbMKTH_ATTB_ID.Enabled = True
                    CmdEdit.Enabled = False
                Case MsgBoxResult.Cancel
                    Exit Sub

                Case MsgBoxResult.Yes
                    If Not FormValidation() Then Exit Sub ''To send the focus if validation fails

                    Dim strParentId As String

                    ' An unpicked parent or head quarters is sent as the text "NULL".
                    If Me.iCmbMKTH_ANAL_PARENT.SelectedItem Is Nothing = False Then
                        strParentId = CStr(Me.iCmbMKTH_ANAL_PARENT.SelectedItem.col2)
                    Else
                        strParentId = "NULL"
                    End If
                    Dim strHeadQuarters As String
                    If icmbHeadQuarters.SelectedItem Is Nothing = False Then
                        strHeadQuarters = CStr(icmbHeadQuarters.SelectedItem.col2)
                    Else
                        strHeadQuarters = "NULL"
                    End If
                    Dim strResult As String

                    ' BlnAddFlag is tested before BlnEditFlag. Val turns the free limit texts into
                    ' numbers before sending, so a blank box goes as "0" and "12.50" goes as
                    ' "12.5".
                    If BlnAddFlag Then 'To call the respective method for inserting data
                        strResult = objBSMkthHeir1.InsertData(txtMKTH_ANAL_ID.Text, txtMKTH_ANAL_NAME.Text, CStr(Me.iCmbMKTH_ATTB_ID.SelectedItem.col2), strParentId, txtMKTH_ANAL_CODE.Text, CStr(ChkPool.Checked), txtNoofFso.Text, gstrstrAttributeId, CStr(chkActive.Checked), txtContactno.Text, strHeadQuarters, txtEmail.Text, gStrLOBCode, gStrLocCode, gstrUserId, gStrLoginDate, gstrSystemIPAddress, CStr(Val(txtFreeValue.Text)), CStr(Val(txtFreeLimitPer.Text)))
                    ElseIf BlnEditFlag Then
                        ' txtMKTH_ANAL_ID was filled by the double-click that loaded this record.
                        strResult = objBSMkthHeir1.UpdateData(txtMKTH_ANAL_ID.Text, txtMKTH_ANAL_NAME.Text, CStr(Me.iCmbMKTH_ATTB_ID.SelectedItem.col2), strParentId, txtMKTH_ANAL_CODE.Text, CStr(ChkPool.Checked), txtNoofFso.Text, gstrstrAttributeId, CStr(chkActive.Checked), txtContactno.Text, strHeadQuarters, txtEmail.Text, gStrLOBCode, gStrLocCode, gstrUserId, gStrLoginDate, gstrSystemIPAddress, CStr(Val(txtFreeValue.Text)), CStr(Val(txtFreeLimitPer.Text)))
                    End If
                    objBSMkthHeir1 = Nothing
                    ' ClearForm deselects the parent, so the reload below lists every entry of the
                    ' still-selected attribute, including the one just saved.
                    ClearForm()
                    fgrMktAnalysis.Clear()
                    fgrMktAnalysis.Rows = 1
                    BrowseState()
                    CmdFind.Enabled = blnText And mblnCanFind
                    CmdEdit.Enabled = False

                    BlnAddFlag = False
                    BlnEditFlag = False

                    iCmbMKTH_ATTB_ID.Enabled = True
                    If iCmbMKTH_ATTB_ID.Enabled = True And iCmbMKTH_ATTB_ID.Visible = True Then iCmbMKTH_ATTB_ID.Focus()
                    ' Must run before FillGridData, because it clears the grid and rewrites the
                    ' headings the reload fills under.
                    MainFgColName()
                    FillGridData()
            End Select
            DtSetSave = Nothing
        Catch excp As Exception
            ' Errors from validation or the services are shown, and the form keeps its current
            ' mode so the user can try again.
            MsgBox(excp.Message, MsgBoxStyle.Critical, "Error")
            objBSMkthHeir1 = Nothing
            DtSetSave = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Checks the fields in a fixed order and stops at the first failure, showing a message and
    ''' focusing the field. It returns True only when every check passes. The last checks depend on
    ''' the hierarchy and on the selected level.
    ''' </summary>
    Public Function FormValidation() As Boolean 'To Check Whether Validations to the user are given for fields or not
        Dim objBSMkthHeir1 As New BusServices.bsMkthHeirarchy
        Try
            FormValidation = False

            With Me
                ' The attribute is checked first because the later checks read its col2.
                If iCmbMKTH_ATTB_ID.SelectedItem Is Nothing Then
                    MsgBox("Select Attribute", MsgBoxStyle.Information, "Message")
                    If .iCmbMKTH_ATTB_ID.Enabled = True And .iCmbMKTH_ATTB_ID.Visible = True Then .iCmbMKTH_ATTB_ID.Focus()
                    Exit Function
                ElseIf Trim(txtMKTH_ANAL_CODE.Text) = "" Then
                    MsgBox("Enter Code", MsgBoxStyle.Information, "Message")
                    txtMKTH_ANAL_CODE.Focus()
                    Exit Function
                End If
                ' Only adds are checked against the service for an existing code in this hierarchy
                ' and line of business.
                If BlnAddFlag = True Then
                    If Not Trim(.txtMKTH_ANAL_CODE.Text) = "" Then
                        If objBSMkthHeir1.IsCodeExist(gstrstrAttributeId, Trim(.txtMKTH_ANAL_CODE.Text), gStrLOBCode) Then
                            MsgBox("This code exist for this Hierarchy", MsgBoxStyle.Information, "Message")
                            txtMKTH_ANAL_CODE.Focus()
                            Exit Function
                        End If
                    End If
                End If
                If Trim(.txtMKTH_ANAL_NAME.Text) = "" Then
                    MsgBox("Enter Name", MsgBoxStyle.Information, "Message")
                    .txtMKTH_ANAL_NAME.Focus()
                    Exit Function
                ElseIf iCmbMKTH_ANAL_PARENT.Visible = True And iCmbMKTH_ANAL_PARENT.SelectedItem Is Nothing Then
                    MsgBox("Please select " + StrConv(LblMKTH_ANAL_PARENT.Text, VbStrConv.ProperCase), MsgBoxStyle.Information, "Message")
                    iCmbMKTH_ANAL_PARENT.Focus()
                    Exit Function
                Else
                    ' A pooled entry needs a non-zero count. A blank box, "0" or text that Val
                    ' reads as 0, such as "abc", all fail.
                    If .ChkPool.Checked Then
                        If Trim(txtNoofFso.Text) = "" Or Val(Trim(txtNoofFso.Text)) = 0 Then
                            MsgBox("Please enter NO. Of. MR's", MsgBoxStyle.Information, "Message")
                            If .txtNoofFso.Enabled = True And .txtNoofFso.Visible = True And .txtNoofFso.Enabled = True Then .txtNoofFso.Focus()
                            Exit Function
                        End If
                    End If
                    ' On the last marketing level a head quarters must be chosen, because Save
                    ' sends its id.
                    If gstrstrAttributeId = "M" Then
                        If Me.iCmbMKTH_ATTB_ID.SelectedItem.col2 = gstrLastMarketingAttribute Then
                            If icmbHeadQuarters.SelectedItem Is Nothing Then
                                MsgBox("Select HQ", MsgBoxStyle.Information, "Message")
                                icmbHeadQuarters.Focus()
                                Exit Function
                            End If
                        End If
                    End If
                    ' Only the free limit value is required. Val makes a blank box or "0.00" fail,
                    ' while the percentage may stay blank and is then saved as 0.
                    If UCase(gstrFreeLimitInHierarchyMaster) = "TRUE" And gstrstrAttributeId = "D" Then
                        If Val(txtFreeValue.Text) = 0 Then
                            MsgBox("Enter Free Limit Value", MsgBoxStyle.Information, "Message")
                            txtFreeValue.Focus()
                            Exit Function
                        End If

                    End If
                End If
            End With
            FormValidation = True
            objBSMkthHeir1 = Nothing
        Catch excp As Exception
            objBSMkthHeir1 = Nothing
            Throw New System.ApplicationException(excp.Message + vbNewLine + TypeName(Me) + ":" + excp.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Adds one grid row from the entry fields while BlnAddFlag is set. Pool is written as "Y" when
    ''' ticked, and the FSO count only when pooled and non-zero. The active, contact, email and
    ''' head-quarters cells are filled only in the "M" hierarchy.
    ''' </summary>
    Public Function AppendGridData()
        Try
            If BlnAddFlag Then 'Appending grid data when fields added for the same brand Id
                With Me
                    .fgrMktAnalysis.Rows = Me.fgrMktAnalysis.Rows + 1
                    .fgrMktAnalysis.set_TextMatrix(.fgrMktAnalysis.Rows - 1, FgrMktAnalysiss.MktAnalID, .txtMKTH_ANAL_ID.Text)
                    .fgrMktAnalysis.set_TextMatrix(.fgrMktAnalysis.Rows - 1, FgrMktAnalysiss.ParentATTB, .iCmbMKTH_ANAL_PARENT.Text)
                    .fgrMktAnalysis.set_TextMatrix(.fgrMktAnalysis.Rows - 1, FgrMktAnalysiss.Pool, IIf(.ChkPool.Checked = True, "Y", ""))
                    .fgrMktAnalysis.set_TextMatrix(.fgrMktAnalysis.Rows - 1, FgrMktAnalysiss.MRs, IIf(.ChkPool.Checked = True And Val(Trim(.txtNoofFso.Text)) <> 0, .txtNoofFso.Text, ""))
                    If gstrstrAttributeId = "M" Then
                        .fgrMktAnalysis.set_TextMatrix(.fgrMktAnalysis.Rows - 1, Me.FgrMktAnalysiss.IsActive, IIf(.chkActive.Checked = True, "Y", ""))
                        .fgrMktAnalysis.set_TextMatrix(.fgrMktAnalysis.Rows - 1, Me.FgrMktAnalysiss.ContactNo, .txtContactno.Text)
                        .fgrMktAnalysis.set_TextMatrix(.fgrMktAnalysis.Rows - 1, Me.FgrMktAnalysiss.EmailId, .txtEmail.Text)
                        .fgrMktAnalysis.set_TextMatrix(.fgrMktAnalysis.Rows - 1, Me.FgrMktAnalysiss.TerritoryId, .icmbHeadQuarters.Text)
                        .fgrMktAnalysis.set_TextMatrix(.fgrMktAnalysis.Rows - 1, Me.FgrMktAnalysiss.HQ, .icmbHeadQuarters.Text)
                    End If
                End With
            End If
        Catch excp As Exception
            Throw New System.ApplicationException(excp.Message + vbNewLine + TypeName(Me) + ":" + excp.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Enabled once an attribute is chosen; reloads the grid for it without rebuilding headings or
    ''' widths.
    ''' </summary>
    Private Sub CmdGetInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdGetInfo.Click
        Try
            FillGridData() ' To fill the neccessary info i the grid as per the action performed
        Catch excp As Exception
            MsgBox(excp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Starts an add. BlnAddFlag is set before ActionState so that ActionState clears the fields.
    ''' The grid is then reloaded with the level's existing entries and the fields are cleared
    ''' again.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdAdd.Click
        ' Repeated guard for the Ctrl+A shortcut, which calls this handler directly.
        If Not mblnCanAdd Or Not CmdAdd.Enabled Then Exit Sub
        Try
            If iCmbMKTH_ATTB_ID.SelectedItem Is Nothing Then
                MsgBox("Select Attribute", MsgBoxStyle.Information, "Message")
                If iCmbMKTH_ATTB_ID.Enabled = True And iCmbMKTH_ATTB_ID.Visible = True Then iCmbMKTH_ATTB_ID.Focus()
                Exit Sub
            End If
            BlnAddFlag = True
            Me.txtNoofFso.Enabled = False
            ActionState() 'To set the buttons ActionState
            ' ActionState has already deselected the parent, so the reload below lists every entry
            ' of the attribute.
            fgrMktAnalysis.Rows = 1
            With Me 'To enable and disable the respective fields as per the action performed
                .iCmbMKTH_ATTB_ID.Enabled = True
                .txtInformation.Text = "Adding"
            End With
            MainFgColName()
            FillGridData()
            chkActive.Checked = True
            ClearForm()
            ' Focus starts on the parent when the level has one, otherwise on the code.
            If iCmbMKTH_ANAL_PARENT.Visible = True Then
                iCmbMKTH_ANAL_PARENT.Focus()
            Else
                txtMKTH_ANAL_CODE.Focus()
            End If
        Catch excp As Exception
            MsgBox(excp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Switches to entry mode. The text fields and head quarters become editable, Save follows the
    ''' rights flag, and the other action buttons are disabled. The fields are cleared unless
    ''' BlnEditFlag is already set, so Edit must set it before calling to keep the loaded record.
    ''' </summary>
    Private Sub ActionState()
        Const blnText As Boolean = True
        Try
            'Puts the user on ActionState where the user can only have Access to Save or Cancel
            With Me
                .txtMKTH_ANAL_CODE.Enabled = True
                .txtMKTH_ANAL_NAME.Enabled = True
                .txtContactno.Enabled = True
                .txtEmail.Enabled = True
                .CmdAdd.Enabled = False
                .CmdEdit.Enabled = False
                .CmdSave.Enabled = blnText And mblnCanSave
                .CmdDelete.Enabled = False
                .CmdFind.Enabled = False
                .CmdPrint.Enabled = False
                .CmdDOSPrint.Enabled = False
                .icmbHeadQuarters.Enabled = True
            End With
            If Not BlnEditFlag Then ClearForm()
        Catch excp As Exception
            Throw New System.ApplicationException(excp.Message + vbNewLine + TypeName(Me) + ":" + excp.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Turns the record loaded by a double-click into an edit. Edit is enabled only after a
    ''' double-click and disabled after every grid reload, so the grid's current row and
    ''' txtMKTH_ANAL_ID still belong to that record.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdEdit.Click
        Const blnText As Boolean = True
        ' Repeated guard for the Ctrl+E shortcut.
        If Not mblnCanEdit Or Not CmdEdit.Enabled Then Exit Sub
        Try
            With Me
                .txtMKTH_ANAL_NAME.Enabled = True
                If gstrstrAttributeId = "M" Then
                    .txtContactno.Enabled = True
                    .txtEmail.Enabled = True
                End If
                ' Without attribute text the edit is refused, and no mode flag is set.
                If .iCmbMKTH_ATTB_ID.Text = "" Then
                    MsgBox("Select a Attribute", MsgBoxStyle.Information, "Message")
                    If .iCmbMKTH_ATTB_ID.Enabled = True And .iCmbMKTH_ATTB_ID.Visible = True Then .iCmbMKTH_ATTB_ID.Focus()
                    Exit Sub
                End If
                ' Set before ActionState so that ActionState keeps the loaded fields instead of
                ' clearing them.
                BlnEditFlag = True
                .txtInformation.Text = "Editing"
                ' The parent comes from the current row's ParentATTB cell, which holds the same
                ' value the double-click read from ParentID.
                .iCmbMKTH_ANAL_PARENT.Text = .fgrMktAnalysis.get_TextMatrix(.fgrMktAnalysis.Row, Me.FgrMktAnalysiss.ParentATTB)
                ' The level cannot change during an edit, because Save sends the selected
                ' attribute's id with the record.
                .iCmbMKTH_ATTB_ID.Enabled = False
                .iCmbMKTH_ANAL_PARENT.Enabled = True
                ActionState()
                .chkActive.Enabled = True
                .ChkPool.Enabled = True
                .iCmbMKTH_ATTB_ID.Enabled = False
                .CmdSave.Enabled = blnText And mblnCanSave
                .CmdEdit.Enabled = False
                .icmbHeadQuarters.Enabled = True
                If gstrstrAttributeId = "D" Then
                    .txtNoofFso.Enabled = True
                End If
                ' Lifts the read-only lock that the double-click placed on these four boxes.
                .txtMKTH_ANAL_CODE.ReadOnly = False
                .txtMKTH_ANAL_NAME.ReadOnly = False
                .txtContactno.ReadOnly = False
                .txtEmail.ReadOnly = False
            End With
            BlnEditFlag = True
        Catch excp As Exception
            MsgBox(excp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Resets the whole screen: the attribute is deselected, the fields are emptied, the grid
    ''' returns to a header row, browse state is restored and every level-specific control is
    ''' hidden. It has no rights guard, so Ctrl+R always works.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdCancel.Click
        Try
            iCmbMKTH_ATTB_ID.Text = ""
            iCmbMKTH_ATTB_ID.SelectedIndex = -1
            iCmbMKTH_ANAL_PARENT.Text = ""
            txtMKTH_ANAL_CODE.Text = ""
            txtMKTH_ANAL_NAME.Text = ""
            txtContactno.Text = ""
            txtEmail.Text = ""
            txtNoofFso.Text = ""
            txtFreeValue.Text = ""
            txtFreeLimitPer.Text = ""
            ' MainFgColName empties the grid; the widths below then hide the level-specific
            ' columns until the next Find.
            MainFgColName()
            BrowseState() 'To set the buttons BrowseState

            If gstrstrAttributeId = "M" Then
                fgrMktAnalysis.set_ColWidth(Me.FgrMktAnalysiss.IsActive, 0)
                fgrMktAnalysis.set_ColWidth(Me.FgrMktAnalysiss.HQ, 0)
            ElseIf gstrstrAttributeId = "D" Then
                fgrMktAnalysis.set_ColWidth(Me.FgrMktAnalysiss.Pool, 0)
                fgrMktAnalysis.set_ColWidth(Me.FgrMktAnalysiss.MRs, 0)
            End If
            fgrMktAnalysis.set_ColWidth(Me.FgrMktAnalysiss.ParentATTB, 0)
            icmbHeadQuarters.Visible = False
            lblHQ.Visible = False
            chkActive.Visible = False
            fraHq.Visible = False
            ChkPool.Visible = False
            lblNoofFso.Visible = False
            txtNoofFso.Visible = False
            fraParent.Visible = False
            iCmbMKTH_ANAL_PARENT.Visible = False
            icmbHeadQuarters.Visible = False
            chkActive.Visible = False
            LblMKTH_ANAL_PARENT.Visible = False
            CmdEdit.Enabled = False
            CmdGetInfo.Enabled = False
            iCmbMKTH_ATTB_ID.Focus()
            txtMKTH_ANAL_CODE.ReadOnly = False
            txtMKTH_ANAL_NAME.ReadOnly = False
            BlnAddFlag = False
            BlnEditFlag = False
        Catch excp As Exception
            MsgBox(excp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' A double-click on a heading (row 0, any column except 0) sorts the grid. On a data row it
    ''' copies the current row into the fields as a read-only view and enables Edit according to the
    ''' user's rights; the selector heading and an empty grid do nothing.
    ''' </summary>
    Private Sub fgrMktAnalysis_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fgrMktAnalysis.DblClick
        Const blnText As Boolean = True
        Try
            If fgrMktAnalysis.MouseRow = 0 And fgrMktAnalysis.MouseCol <> 0 Then
                ' The grid is hidden while FlexSort reorders the rows and shown again afterwards.
                fgrMktAnalysis.Visible = False
                FlexSort(fgrMktAnalysis)

                fgrMktAnalysis.Visible = True
                Exit Sub
            End If
            If fgrMktAnalysis.MouseRow = 0 Or fgrMktAnalysis.Rows <= 1 Then Exit Sub
            With Me
                ' Contact and email are copied in every hierarchy; in "D" those cells are empty,
                ' because FillGridData fills them only for "M".
                .txtContactno.Text = .fgrMktAnalysis.get_TextMatrix(.fgrMktAnalysis.Row, Me.FgrMktAnalysiss.ContactNo)
                .txtEmail.Text = .fgrMktAnalysis.get_TextMatrix(.fgrMktAnalysis.Row, Me.FgrMktAnalysiss.EmailId)
                .txtMKTH_ANAL_CODE.Text = fgrMktAnalysis.get_TextMatrix(.fgrMktAnalysis.Row, FgrMktAnalysiss.Code)
                .txtMKTH_ANAL_NAME.Text = fgrMktAnalysis.get_TextMatrix(.fgrMktAnalysis.Row, FgrMktAnalysiss.HName)
                ' Kept for Save, which passes it to UpdateData.
                .txtMKTH_ANAL_ID.Text = fgrMktAnalysis.get_TextMatrix(.fgrMktAnalysis.Row, FgrMktAnalysiss.MktAnalID)

                ' Each combo is deselected before its text is set, so nothing from the previously
                ' viewed row stays selected.
                .iCmbMKTH_ANAL_PARENT.Text = ""
                .iCmbMKTH_ANAL_PARENT.SelectedIndex = -1
                ' The parent text comes from the hidden ParentID column.
                .iCmbMKTH_ANAL_PARENT.Text = fgrMktAnalysis.get_TextMatrix(.fgrMktAnalysis.Row, FgrMktAnalysiss.ParentID)


                .icmbHeadQuarters.Text = ""
                .icmbHeadQuarters.SelectedIndex = -1
                .icmbHeadQuarters.Text = fgrMktAnalysis.get_TextMatrix(.fgrMktAnalysis.Row, FgrMktAnalysiss.HQ)
                .txtNoofFso.Text = fgrMktAnalysis.get_TextMatrix(.fgrMktAnalysis.Row, FgrMktAnalysiss.MRs)
                txtFreeValue.Text = fgrMktAnalysis.get_TextMatrix(.fgrMktAnalysis.Row, FgrMktAnalysiss.FreeLimit)
                txtFreeLimitPer.Text = fgrMktAnalysis.get_TextMatrix(.fgrMktAnalysis.Row, FgrMktAnalysiss.FreeLimitPer)
                ' Only an exact "Y" ticks the box; any other value, including a blank, unticks it.
                If fgrMktAnalysis.get_TextMatrix(.fgrMktAnalysis.Row, FgrMktAnalysiss.Pool) = "Y" Then
                    ChkPool.Checked = True
                Else
                    ChkPool.Checked = False
                End If
                If fgrMktAnalysis.get_TextMatrix(.fgrMktAnalysis.Row, FgrMktAnalysiss.IsActive) = "Y" Then
                    chkActive.Checked = True
                Else
                    chkActive.Checked = False
                End If
                ' Locking the attribute and the text boxes makes the fields a view; Edit unlocks
                ' them.
                .iCmbMKTH_ATTB_ID.Enabled = False
                .CmdGetInfo.Enabled = False
                .txtMKTH_ANAL_CODE.ReadOnly = True
                .txtMKTH_ANAL_NAME.ReadOnly = True
                .txtContactno.ReadOnly = True
                .txtEmail.ReadOnly = True
                .CmdEdit.Enabled = blnText And mblnCanEdit

            End With
        Catch excp As Exception
            MsgBox(excp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Ctrl shortcuts arrive here as control characters: Ctrl+A is 1, Ctrl+S 19, Ctrl+E 5, Ctrl+R
    ''' 18 and Ctrl+F 6. This works because the designer sets KeyPreview, so the form sees keys
    ''' before the focused control. The handlers are called directly, so each handler's own rights
    ''' check is what blocks a disallowed action.
    ''' </summary>
    Private Sub frmMkthHierarchy_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If Asc(eventArgs.KeyChar) = 1 Then
            CmdAdd_Click(eventSender, eventArgs) 'Will call the performed method for Add Cntrl-A
        ElseIf Asc(eventArgs.KeyChar) = 19 Then
            CmdSave_Click(eventSender, eventArgs) 'Will call the performed method for Save Cntrl-S
        ElseIf Asc(eventArgs.KeyChar) = 5 Then
            CmdEdit_Click(eventSender, eventArgs) 'Will call the performed method for Edit Cntrl-E
        ElseIf Asc(eventArgs.KeyChar) = 18 Then
            CmdCancel_Click(eventSender, eventArgs) 'Will call the performed method for Cancel Cntrl-R
        ElseIf Asc(eventArgs.KeyChar) = 6 Then
            CmdFind_Click(eventSender, eventArgs) 'Will call the performed method for Find Cntrl-F
        End If
    End Sub

    ''' <summary>
    ''' Runs whenever the attribute changes. It empties the grid and loads that level's parent
    ''' choices and caption. It then shows or hides the parent, pool, FSO count, head-quarters and
    ''' active controls, depending on the hierarchy and on whether the level is the first, the
    ''' configured last one, or in between.
    ''' </summary>
    Private Sub iCmbMKTH_ATTB_ID_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles iCmbMKTH_ATTB_ID.SelectedIndexChanged
        Dim objBSMkthHeir1 As New BusServices.bsMkthHeirarchy
        Dim objdataSet As New DataSet


        Dim strBrandId As String
        Try
            ' The old rows belong to the previous level, so they are dropped even when the new
            ' selection is empty.
            fgrMktAnalysis.Rows = 1
            If Not Me.iCmbMKTH_ATTB_ID.SelectedItem Is Nothing Then
                strBrandId = ""
                strBrandId = Me.iCmbMKTH_ATTB_ID.SelectedItem.col2
                ' Reset before the call; whatever it holds afterwards becomes the parent label
                ' and, through MainFgColName, the parent column heading.
                strParentATTB = ""
                ' Get Info becomes usable only from here on, which is what lets its FillGridData
                ' call rely on a selected attribute.
                CmdGetInfo.Enabled = True
                objdataSet = objBSMkthHeir1.OpenANALYSIS_NAME(gStrLOBCode, Trim(iCmbMKTH_ATTB_ID.SelectedItem.col2), Trim(iCmbMKTH_ATTB_ID.SelectedItem.col3), strParentATTB, gstrstrAttributeId)
                LblMKTH_ANAL_PARENT.Text = strParentATTB
                Dim objutilities1 As New Utilities.Utilities
                Dim strItem(3) As String
                strItem(0) = "MKTH_ANAL_NAME"
                strItem(1) = "MKTH_ANAL_ID"
                ' Unlike FillAnalysisCombo, this load also maps the code into col3, which the
                ' designer shows next to the name (widths 128;0;90;0).
                strItem(2) = "MKTH_ANAL_CODE"
                strItem(3) = ""
                With objutilities1 'Filling hierarchy Analysis Name in the grid
                    .Fill_IBISCombo(iCmbMKTH_ANAL_PARENT, objdataSet, strItem)
                End With
                objBSMkthHeir1 = Nothing
                If gstrstrAttributeId = "D" Then
                    ' Last region level: the parent, pool and FSO count are shown with the
                    ' head-quarters panel, while the head-quarters combo stays hidden and active
                    ' status is not used.
                    If Me.iCmbMKTH_ATTB_ID.SelectedItem.col2 = gstrlastRegionAttribute Then
                        iCmbMKTH_ANAL_PARENT.Visible = True
                        ChkPool.Visible = True
                        txtNoofFso.Visible = True
                        LblMKTH_ANAL_PARENT.Visible = True
                        ChkPool.Enabled = True
                        chkActive.Visible = False
                        chkActive.Enabled = False
                        txtNoofFso.Enabled = True
                        icmbHeadQuarters.Visible = False
                        lblHQ.Visible = False
                        fraHq.Visible = True
                        ChkPool.Visible = True
                        lblNoofFso.Visible = True
                        txtNoofFso.Visible = True
                    ElseIf Me.iCmbMKTH_ATTB_ID.SelectedIndex = -1 Or Me.iCmbMKTH_ATTB_ID.SelectedIndex = 0 Then
                        fraParent.Visible = False
                        icmbHeadQuarters.Visible = False
                        iCmbMKTH_ANAL_PARENT.Visible = False
                        chkActive.Visible = False
                        lblHQ.Visible = False
                        fraHq.Visible = False
                        ChkPool.Visible = False
                        lblNoofFso.Visible = False
                        txtNoofFso.Visible = False
                    Else
                        ' Any level in between needs only the parent picker.
                        LblMKTH_ANAL_PARENT.Visible = True
                        iCmbMKTH_ANAL_PARENT.Visible = True
                        ChkPool.Visible = False
                        txtNoofFso.Visible = False
                        ChkPool.Enabled = False
                        chkActive.Visible = False
                        chkActive.Enabled = False
                        txtNoofFso.Enabled = False
                        icmbHeadQuarters.Visible = False
                        lblHQ.Visible = False
                        fraHq.Visible = False
                        ChkPool.Visible = False
                        lblNoofFso.Visible = False
                        txtNoofFso.Visible = False


                    End If
                End If
                If gstrstrAttributeId = "M" Then
                    ' Last marketing level: the parent, active status and head quarters are shown.
                    If Me.iCmbMKTH_ATTB_ID.SelectedItem.col2 = gstrLastMarketingAttribute Then
                        fraParent.Visible = True
                        chkActive.Visible = True
                        chkActive.Enabled = True

                        iCmbMKTH_ANAL_PARENT.Visible = True
                        ChkPool.Visible = False
                        txtNoofFso.Visible = False
                        LblMKTH_ANAL_PARENT.Visible = True
                        ChkPool.Enabled = False
                        txtNoofFso.Enabled = False

                        ' The head-quarters list is reloaded each time this level is chosen, after
                        ' being filled once on load.
                        FillHQ()
                        icmbHeadQuarters.Visible = True
                        lblHQ.Visible = True
                    ElseIf Me.iCmbMKTH_ATTB_ID.SelectedIndex = -1 Or Me.iCmbMKTH_ATTB_ID.SelectedIndex = 0 Then
                        fraParent.Visible = False
                        icmbHeadQuarters.Visible = False
                        lblHQ.Visible = False
                        iCmbMKTH_ANAL_PARENT.Visible = False
                        chkActive.Visible = False
                    Else
                        ' Levels in between show only the parent picker.
                        fraParent.Visible = True

                        LblMKTH_ANAL_PARENT.Visible = True
                        iCmbMKTH_ANAL_PARENT.Visible = True
                        ChkPool.Visible = False
                        txtNoofFso.Visible = False
                        ChkPool.Enabled = False
                        chkActive.Visible = False
                        chkActive.Enabled = False
                        txtNoofFso.Enabled = False

                        icmbHeadQuarters.Visible = False
                        lblHQ.Visible = False
                    End If
                End If
            End If

        Catch excp As Exception
            Throw New System.ApplicationException(excp.Message + vbNewLine + TypeName(Me) + ":" + excp.TargetSite.Name)
        End Try
        objBSMkthHeir1 = Nothing
        objdataSet = Nothing
    End Sub
    ''' <summary>
    ''' After an attribute is confirmed, focus moves straight to the parent combo when the level has
    ''' one.
    ''' </summary>
    Private Sub iCmbMKTH_ATTB_ID_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles iCmbMKTH_ATTB_ID.Validated
        If iCmbMKTH_ANAL_PARENT.Visible Then iCmbMKTH_ANAL_PARENT.Focus()
    End Sub
    ''' <summary>
    ''' Likewise, focus jumps to head quarters after the code when that combo is shown.
    ''' </summary>
    Private Sub txtMKTH_ANAL_CODE_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMKTH_ANAL_CODE.Validated
        If icmbHeadQuarters.Visible Then icmbHeadQuarters.Focus()
    End Sub
    ''' <summary>
    ''' Keeps codes in upper case as they are typed, so both the duplicate-code check and Save use
    ''' the upper-case text.
    ''' </summary>
    Private Sub txtMKTH_ANAL_CODE_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMKTH_ANAL_CODE.TextChanged
        TextToUpperCase(txtMKTH_ANAL_CODE)
    End Sub
    ''' <summary>
    ''' Lists the selected level. It rebuilds the headings, widens the level-specific columns that
    ''' apply, names the code and name headings after the attribute, then loads the rows; a selected
    ''' parent narrows the list to that parent.
    ''' </summary>
    Private Sub CmdFind_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdFind.Click
        ' Repeated guard for the Ctrl+F shortcut.
        If Not mblnCanFind Or Not CmdFind.Enabled Then Exit Sub
        Try
            If Me.iCmbMKTH_ATTB_ID.SelectedItem Is Nothing = False Then
                MainFgColName() 'To make row as blank before finding
                If gstrstrAttributeId = "D" Then
                    If iCmbMKTH_ATTB_ID.SelectedItem.col2 = gstrlastRegionAttribute Then
                        ' On the last region level, Pool gets 700 twips and the FSO count 900; on
                        ' other levels both stay hidden.
                        fgrMktAnalysis.set_ColWidth(Me.FgrMktAnalysiss.Pool, 700)
                        fgrMktAnalysis.set_ColWidth(Me.FgrMktAnalysiss.MRs, 900)
                    Else
                        fgrMktAnalysis.set_ColWidth(Me.FgrMktAnalysiss.Pool, 0)
                        fgrMktAnalysis.set_ColWidth(Me.FgrMktAnalysiss.MRs, 0)
                    End If
                End If
                If gstrstrAttributeId = "M" Then
                    If iCmbMKTH_ATTB_ID.SelectedItem.col2 = gstrLastMarketingAttribute Then
                        ' On the last marketing level, active status and HQ get 700 and 1500
                        ' twips; on other levels they stay hidden.
                        fgrMktAnalysis.set_ColWidth(Me.FgrMktAnalysiss.IsActive, 700)
                        fgrMktAnalysis.set_ColWidth(Me.FgrMktAnalysiss.HQ, 1500)
                    Else
                        fgrMktAnalysis.set_ColWidth(Me.FgrMktAnalysiss.IsActive, 0)
                        fgrMktAnalysis.set_ColWidth(Me.FgrMktAnalysiss.HQ, 0)
                    End If
                End If
                ' i cmbMKTH_ATTB_ID - Marketing Attribute...
                fgrMktAnalysis.set_TextMatrix(0, 1, Trim(iCmbMKTH_ATTB_ID.Text) + " Code")
                ' The headings follow the attribute's display text, so an attribute shown as
                ' "Zone" gives "Zone Code" and "Zone Name".
                fgrMktAnalysis.set_TextMatrix(0, 2, Trim(iCmbMKTH_ATTB_ID.Text) + " Name")
                FillGridData() 'To fill the necessary details in the grid as like purposed
                ' The parent combo stays usable after a search, so a parent can be picked to
                ' narrow the next Find.
                iCmbMKTH_ANAL_PARENT.Enabled = True
            Else
                MsgBox("Select Attribute", MsgBoxStyle.Information, "Message")
                iCmbMKTH_ATTB_ID.Focus()
            End If
        Catch excp As Exception
            MsgBox(excp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Typing in a filled grid runs an incremental search. FlexFind receives each key and keeps the
    ''' text typed so far in lblSearchCriteria, and the "Searching For" label is hidden again once
    ''' that text is empty.
    ''' </summary>
    Private Sub fgrMktAnalysis_KeyPressEvent(ByVal eventSender As Object, ByVal eventArgs As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles fgrMktAnalysis.KeyPressEvent
        ' With only the header row there is nothing to search.
        If fgrMktAnalysis.Rows > 1 Then
            lblSearch.Visible = True
            lblSearchCriteria.Visible = True
            FlexFind(fgrMktAnalysis, lblSearchCriteria, eventArgs.keyAscii)
            If Len(lblSearchCriteria.Text) = 0 Then lblSearch.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Filters keystrokes through Numeric_n_Decimals, passing 100 and 2 where the free limit value
    ''' box passes 99999999 and 2.
    ''' </summary>
    Private Sub txtFreeLimitPer_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtFreeLimitPer.KeyPress
        Call Numeric_n_Decimals(eventArgs, Asc(eventArgs.KeyChar), "", txtFreeLimitPer.Text, 100, 2, False)
    End Sub



    Private Sub txtFreeValue_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtFreeValue.KeyPress
        Call Numeric_n_Decimals(eventArgs, Asc(eventArgs.KeyChar), "", txtFreeValue.Text, 99999999, 2, False)
    End Sub
End Class
