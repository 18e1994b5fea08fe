''' <summary>
''' Lets staff filter product-to-company mappings, edit their flags in a grid and save them. Load
''' reads the user's rights into the mbln flags, lays out the grid, fills the company and product
''' combos, and resets the screen through the Cancel handler. Choosing a company loads its teams and
''' locations. View checks the filters, asks bsProductMapping for rows, and FillFlx narrows them by
''' the Active and GRN combos before writing them into the grid. Edit turns on Save. The grid's
''' double-click and space-bar toggles only work while Save is enabled. Save copies every grid row
''' into a DataSet through CreateDataSet and passes it to insertData.
''' </summary>
Public Class frmProductMapping
    ''' <summary>
    ''' The rights flags are all set together by Main.SetRightsAndlabels1 in Load. View, Edit and
    ''' Save then read them to decide which buttons can be enabled, so nothing here is meaningful
    ''' before Load has run.
    ''' </summary>
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean
    ''' <summary>
    ''' Load passes this to SetRightsAndlabels1 as the menu key for rights lookup, so the caller
    ''' must assign it before the form is shown.
    ''' </summary>
    Public strMnuItem As String

    ''' <summary>
    ''' These are grid column indices, shared by SetFlxSettings, FillFlx, the toggle handlers and
    ''' CreateDataSet. LastColumn is used as the column count, so the real columns run 0 to 13.
    ''' Column 0 is a narrow selector column: double-clicking it on a data row sets all of that
    ''' row's flags at once.
    ''' </summary>
    Private Enum EnumFlx
        FirstColumn = 0
        Company = 1
        CompanyID = 2
        Team = 3
        TeamId = 4
        Across_LOB = 5
        Location = 6
        LocationID = 7
        ProdCode = 8
        ProdName = 9
        ProdId = 10
        Invoice = 11
        STN = 12
        GRN = 13
        LastColumn = 14
    End Enum

    Private Sub frmProductMapping_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Main.EnableMenus(Me)
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        ' When only one company is offered, it is selected and locked. Setting SelectedIndex
        ' raises SelectedIndexChanged, which loads that company's teams and locations. Otherwise
        ' the selection is cleared, which empties the dependent combos.
        If cmbCompany.Items.Count = 1 Then
            cmbCompany.SelectedIndex = 0
            cmbCompany.Enabled = False
        Else
            cmbCompany.Text = ""
            cmbCompany.SelectedIndex = -1
            cmbCompany.Focus()
        End If
        CmdSave.Enabled = False
        CmdEdit.Enabled = False
        ' Setting Rows to 1 drops every data row below the header. Setting it to 2 then leaves a
        ' single blank data row.
        flx.Rows = 1
        flx.Rows = 2
        cmdView.Enabled = mblnCanFind
    End Sub

    Private Sub frmProductMapping_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim mObjBus As New BusServices.bsMiscelleanous
        Dim ObjBus As New BusServices.bsProductMapping
        Dim rstProduct As New DataSet
        Dim rstLob, rstLoc As New DataSet
        Dim objUtil As New Utilities.Utilities
        Try
            ' Rights must be loaded before the Cancel click at the end of Load, because that click
            ' enables View from mblnCanFind.
            Main.SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            SetFlxSettings()
            ' FillComboData fills both datasets, and they are then used as sources: rstLoc
            ' supplies the companies and rstProduct the products.
            ObjBus.FillComboData(rstProduct, rstLoc)
            With objUtil
                ' The order of column names in each array matters. The handlers read combo items
                ' by position through col1 to col4, for example col2 of the company item and
                ' col3/col4 of the product item.
                .Fill_IBISCombo(cmbCompany, rstLoc, New String() {"COM_NAME", "COM_ID", "", ""})
                .Fill_IBISCombo(cmbProd_Name, rstProduct, New String() {"PROD_NAME", "PROD_CODE", "PROD_ID", "PROD_IDENTITY"})
            End With
            ' Runs the same reset the user gets from the Cancel button, so the first view of the
            ' form matches a refreshed one.
            CmdCancel.PerformClick()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        mObjBus = Nothing
    End Sub

    Private Sub SetFlxSettings()
        Try
            With flx
                ' Sets 14 columns. The ID columns, Across_LOB and STN get width 0, so they stay
                ' hidden but still carry values into CreateDataSet.
                .Cols = EnumFlx.LastColumn
                .ColWidth(EnumFlx.FirstColumn) = 250
                .ColWidth(EnumFlx.ProdId) = 0
                .ColWidth(EnumFlx.ProdCode) = 1500
                .ColAlignment(EnumFlx.ProdCode) = 1
                .ColWidth(EnumFlx.ProdName) = 3300
                .ColAlignment(EnumFlx.ProdName) = 1
                .ColWidth(EnumFlx.LocationID) = 0
                .ColWidth(EnumFlx.Location) = 2000
                .ColAlignment(EnumFlx.Location) = 1
                .ColWidth(EnumFlx.CompanyID) = 0
                .ColWidth(EnumFlx.Company) = 3800
                .ColAlignment(EnumFlx.Company) = 1
                .ColWidth(EnumFlx.TeamId) = 0
                .ColWidth(EnumFlx.Team) = 2000
                .ColAlignment(EnumFlx.Team) = 1
                .ColWidth(EnumFlx.Across_LOB) = 0
                .ColWidth(EnumFlx.STN) = 0
                .ColWidth(EnumFlx.Invoice) = 600
                .ColAlignment(EnumFlx.Invoice) = 3
                .ColWidth(EnumFlx.GRN) = 600
                .ColAlignment(EnumFlx.GRN) = 3
                SetFlxHeader()
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Unbolds header cells 1 to 13, then Clear wipes all cell text and Rows = 1 leaves only the
    ''' header row, which is then relabelled. The Invoice column is labelled "Active", and that is
    ''' the flag the Active combo filters on. Edit is disabled because the grid now holds no data.
    ''' </summary>
    Public Sub SetFlxHeader()
        Try
            With flx
                .Row = 0
                For intI As Integer = 1 To EnumFlx.LastColumn - 1
                    .Col = intI
                    .CellFontBold = False
                Next
                .Clear()
                .Rows = 1
                .TextMatrix(0, EnumFlx.ProdId) = "Product ID"
                .TextMatrix(0, EnumFlx.ProdCode) = "Prod Code"
                .TextMatrix(0, EnumFlx.ProdName) = "Prod Name"
                .TextMatrix(0, EnumFlx.LocationID) = "Location ID"
                .TextMatrix(0, EnumFlx.Location) = "Location"
                .TextMatrix(0, EnumFlx.CompanyID) = "Company ID"
                .TextMatrix(0, EnumFlx.Company) = "Company"
                .TextMatrix(0, EnumFlx.TeamId) = "Team ID"
                .TextMatrix(0, EnumFlx.Team) = "Team"
                .TextMatrix(0, EnumFlx.Invoice) = "Active"
                .TextMatrix(0, EnumFlx.STN) = "STN"
                .TextMatrix(0, EnumFlx.GRN) = "GRN"


            End With
            CmdEdit.Enabled = False
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub

    Private Sub cmbCompany_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCompany.SelectedIndexChanged
        Dim rstLob, rstLoc As New DataSet
        Dim ObjBus As New BusServices.bsProductMapping
        Dim objUtil As New Utilities.Utilities
        Try
            If cmbCompany.SelectedItem Is Nothing Then
                cmbLocation.SelectedIndex = -1
                cmbLocation.Items.Clear()
                cmbTeam.SelectedIndex = -1
                cmbTeam.Items.Clear()
            Else
                ' An item with no col1 text is ignored, and the dependent combos are left as they
                ' were.
                If cmbCompany.SelectedItem.col1 Is Nothing Then
                    Exit Sub
                End If

                rstLob = ObjBus.FillLob(cmbCompany.SelectedItem.col2)
                rstLoc = ObjBus.FillLocation(cmbCompany.SelectedItem.col2)
                With objUtil
                    .Fill_IBISCombo(cmbTeam, rstLob, New String() {"LOB_NAME", "LOB_ID", "", ""})
                    ' Unless the login location code is "HDOF", the location list is cut down to
                    ' the single row whose LOC_ID equals that code. Such users therefore usually
                    ' get one location, which the block below selects and locks.
                    If gStrLocCode <> "HDOF" Then
                        rstLoc.Tables(0).DefaultView.RowFilter = "LOC_ID='" + gStrLocCode + "'"
                    End If
                    .Fill_IBISCombo(cmbLocation, rstLoc.Tables(0).DefaultView.ToTable, New String() {"LOC_NAME", "LOC_CODE", "LOC_ID", ""})
                End With

                ' A list with exactly one entry is selected and disabled so the user cannot clear
                ' it. With zero or several entries, nothing is selected.
                If cmbLocation.Items.Count = 1 Then
                    cmbLocation.SelectedIndex = 0
                    cmbLocation.Enabled = False
                Else
                    cmbLocation.Enabled = True
                    cmbLocation.SelectedIndex = -1
                End If
                If cmbTeam.Items.Count = 1 Then
                    cmbTeam.SelectedIndex = 0
                    cmbTeam.Enabled = False
                Else
                    cmbTeam.Enabled = True
                    cmbTeam.SelectedIndex = -1
                End If
            End If
        Catch ex As Exception
            ' The error is rethrown with the form type and method name added, so whoever raised
            ' the selection change has to catch it. From Load that is the Try around the Cancel
            ' click.
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
        ObjBus = Nothing
        rstLob = Nothing
        rstLoc = Nothing
        objUtil = Nothing

    End Sub

    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        Dim ObjBus As New BusServices.bsProductMapping
        Dim rs As New DataSet
        Dim strComId, strLob, strLocation, strProdId, strStatus, strAccross_Lob, strSingle As String
        Dim strProdCode As String
        Try
            Cursor = Cursors.AppStarting
            If (cmbCompany.SelectedItem Is Nothing) Then
                MsgBox("Company Cannot Be Blank", MsgBoxStyle.Information, "Message")
                Exit Try
            End If
            ' The filter is rejected when any two of Team, Location and Product are both empty.
            ' For example, Team alone fails the third test, while Team plus Location passes all
            ' three.
            If (((cmbTeam.SelectedItem Is Nothing) And (cmbProd_Name.SelectedItem Is Nothing)) Or ((cmbTeam.SelectedItem Is Nothing) And (cmbLocation.SelectedItem Is Nothing))) Or ((cmbProd_Name.SelectedItem Is Nothing) And (cmbLocation.SelectedItem Is Nothing)) Then
                MsgBox("Please Select atleast two between Team, Location Or Product", MsgBoxStyle.Information, "Message")
                Exit Try
            End If
            strSingle = "Y"
            ' Each empty filter is sent as the "%" wildcard. strSingle and strAccross_Lob are
            ' always "Y" on this path.
            strLob = "%"
            If (Not (cmbTeam.SelectedItem Is Nothing)) Then
                strLob = cmbTeam.SelectedItem.col2
            End If
            strAccross_Lob = "Y"
            strLocation = "%"
            If (Not (cmbLocation.SelectedItem Is Nothing)) Then
                strLocation = cmbLocation.SelectedItem.col2
            End If
            strProdId = "%"
            ' With no product chosen, the product code argument is "F". Otherwise the product item
            ' supplies col3 as the ID and col4 as the code.
            strProdCode = "F"
            If (Not (cmbProd_Name.SelectedItem Is Nothing)) Then
                strProdId = cmbProd_Name.SelectedItem.col3
                strProdCode = cmbProd_Name.SelectedItem.col4
            End If
            ' Only the exact texts "Active" and "InActive" produce a specific status. Any other
            ' combo text, including blank, sends "%".
            strStatus = "%"
            If cmbViewType.Text = "Active" Then
                strStatus = "Y"
            ElseIf cmbViewType.Text = "InActive" Then
                strStatus = "N"
            End If
            ' This is the only call that fetches mappings. Exit Try above skips it but still
            ' reaches the cursor reset after End Try.
            rs = ObjBus.getRsProductRights(cmbCompany.SelectedItem.col2, strLob, strLocation, strProdId, strStatus, strAccross_Lob, strSingle, strProdCode)
            ' An empty result clears the grid and disables Edit and Save, so no earlier rows stay
            ' on screen.
            If rs.Tables(0).Rows.Count > 0 Then
                FillFlx(rs)
                If flx.Rows > 1 Then
                    CmdEdit.Enabled = mblnCanEdit
                    CmdSave.Enabled = False
                End If
            Else
                SetFlxHeader()
                CmdSave.Enabled = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        ObjBus = Nothing
        rs = Nothing
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Filters the returned rows by the Active (INV) and GRN combos, sorts them by product name,
    ''' and rebuilds the grid from the header down. Errors are shown in a message box and may leave
    ''' the grid partly filled.
    ''' </summary>
    Private Sub FillFlx(ByVal rs As DataSet)
        Try
            Dim rowfilter As DataRowView
            ' The combo text is upper-cased, so "yes" also matches. A blank Active combo counts as
            ' NO when GRN is set, and a blank GRN counts as NO when Active is YES. If both are
            ' blank, no filter is applied. Active NO with a blank GRN matches none of the branches
            ' and also leaves the rows unfiltered.
            If UCase(cmbViewType.Text) = "YES" And UCase(cmbGRN.Text) = "YES" Then
                rs.Tables(0).DefaultView.RowFilter = "INV = 'Y' AND GRN='Y' "
            ElseIf ((UCase(cmbViewType.Text) = "NO") Or (UCase(LTrim(RTrim(cmbViewType.Text))) = "")) And UCase(cmbGRN.Text) = "YES" Then
                rs.Tables(0).DefaultView.RowFilter = "INV = 'N' AND GRN='Y' "
            ElseIf UCase(cmbViewType.Text) = "YES" And ((UCase(cmbGRN.Text) = "NO") Or (UCase(LTrim(RTrim(cmbGRN.Text))) = "")) Then
                rs.Tables(0).DefaultView.RowFilter = "INV = 'Y' AND GRN='N' "
            ElseIf UCase(cmbViewType.Text) = "NO" And UCase(cmbGRN.Text) = "NO" Then
                rs.Tables(0).DefaultView.RowFilter = "INV = 'N' AND GRN='N' "
            ElseIf (UCase(LTrim(RTrim(cmbViewType.Text))) = "") And (UCase(LTrim(RTrim(cmbGRN.Text))) = "") Then
            End If

            ' Drops the old data rows, including the blank row Cancel leaves behind, before rows
            ' are appended one at a time below.
            flx.Rows = 1
            rs.Tables(0).DefaultView.Sort = "Prod_Name"
            For Each rowfilter In rs.Tables(0).DefaultView
                With flx
                    .Rows = .Rows + 1
                    .TextMatrix(flx.Rows - 1, EnumFlx.ProdCode) = rowfilter("Prod_Code")
                    .TextMatrix(flx.Rows - 1, EnumFlx.ProdId) = rowfilter("Prod_Id")
                    .TextMatrix(flx.Rows - 1, EnumFlx.ProdName) = rowfilter("Prod_Name")
                    .TextMatrix(flx.Rows - 1, EnumFlx.LocationID) = rowfilter("Loc_Id")
                    .TextMatrix(flx.Rows - 1, EnumFlx.Location) = rowfilter("loc_name")
                    .TextMatrix(flx.Rows - 1, EnumFlx.CompanyID) = rowfilter("Com_Id")
                    .TextMatrix(flx.Rows - 1, EnumFlx.Company) = rowfilter("Com_name")
                    .TextMatrix(flx.Rows - 1, EnumFlx.TeamId) = rowfilter("Lob_Id")
                    .TextMatrix(flx.Rows - 1, EnumFlx.Team) = rowfilter("lob_name")
                    .TextMatrix(flx.Rows - 1, EnumFlx.Across_LOB) = rowfilter("Accross_LOB")
                    ' Null or empty flag values are stored as "N". The toggle handlers and the
                    ' saved DataSet therefore only ever see "Y", "N" or whatever other text the
                    ' query returned.
                    If Not IsDBNull(rowfilter("Inv")) Then
                        .TextMatrix(flx.Rows - 1, EnumFlx.Invoice) = IIf(rowfilter("Inv") = "", "N", rowfilter("Inv"))
                    Else
                        .TextMatrix(flx.Rows - 1, EnumFlx.Invoice) = "N"
                    End If
                    If Not IsDBNull(rowfilter("Stn")) Then
                        .TextMatrix(flx.Rows - 1, EnumFlx.STN) = IIf(rowfilter("Stn") = "", "N", rowfilter("Stn"))
                    Else
                        .TextMatrix(flx.Rows - 1, EnumFlx.STN) = "N"
                    End If
                    If Not IsDBNull(rowfilter("GRN")) Then
                        .TextMatrix(flx.Rows - 1, EnumFlx.GRN) = IIf(rowfilter("GRN") = "", "N", rowfilter("GRN"))
                    Else
                        .TextMatrix(flx.Rows - 1, EnumFlx.GRN) = "N"
                    End If

                End With
            Next
            ' A column is hidden when its filter combo has text and shown otherwise. When shown,
            ' Location comes back at 5500 rather than the 2000 set in SetFlxSettings.
            If cmbLocation.Text <> "" Then
                flx.ColWidth(EnumFlx.Location) = 0
            Else
                flx.ColWidth(EnumFlx.Location) = 5500
            End If
            If cmbCompany.Text <> "" Then
                flx.ColWidth(EnumFlx.Company) = 0
            Else
                flx.ColWidth(EnumFlx.Company) = 3800
            End If
            If cmbTeam.Text <> "" Then
                flx.ColWidth(EnumFlx.Team) = 0
            Else
                flx.ColWidth(EnumFlx.Team) = 2000
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub flx_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flx.DblClick
        Dim i As Integer
        Dim strFlag As String
        Dim objUtility As Utilities.Utilities
        Try
            ' Save being enabled is the edit-mode flag. Until CmdEdit turns it on, double-clicks
            ' change nothing.
            If Not CmdSave.Enabled Then Exit Sub
            With flx
                If .Rows > 1 Then
                    ' A double-click on the header applies one value to a whole column. The new
                    ' value is the opposite of the first data row's current flag.
                    If .MouseRow = 0 Then
                        If .Col = EnumFlx.Invoice Then
                            ' Example: if the first row's Invoice is "Y", every row becomes "N"
                            ' and its GRN is forced to "N" too. This keeps the rule that GRN is
                            ' "Y" only alongside an Invoice "Y".
                            strFlag = IIf(.TextMatrix(.FixedRows, EnumFlx.Invoice) = "Y", "N", "Y")
                            .TextMatrix(.FixedRows, EnumFlx.Invoice) = strFlag
                            If strFlag = "N" Then
                                .TextMatrix(.FixedRows, EnumFlx.GRN) = strFlag
                            End If
                            .Row = .FixedRows
                            For i = .FixedRows + 1 To .Rows - 1
                                If .TextMatrix(i, EnumFlx.Invoice) <> strFlag Then
                                    .TextMatrix(i, EnumFlx.Invoice) = strFlag
                                End If
                                If strFlag = "N" Then
                                    .TextMatrix(i, EnumFlx.GRN) = strFlag
                                End If
                            Next
                        ' Flipping GRN for all rows works the same way. Turning it off also clears
                        ' Invoice on the rows after the first one.
                        ElseIf .Col = EnumFlx.GRN Then
                            strFlag = IIf(.TextMatrix(.FixedRows, EnumFlx.GRN) = "Y", "N", "Y")
                            .TextMatrix(.FixedRows, EnumFlx.GRN) = strFlag
                            .Row = .FixedRows
                            For i = .FixedRows + 1 To .Rows - 1
                                If .TextMatrix(i, EnumFlx.GRN) <> strFlag Then
                                    .TextMatrix(i, EnumFlx.GRN) = strFlag
                                End If
                                If strFlag = "N" Then
                                    .TextMatrix(i, EnumFlx.Invoice) = strFlag
                                End If
                            Next
                        ElseIf .Col <> EnumFlx.Invoice Or .Col <> EnumFlx.GRN Then
                            If .MouseRow = 0 And .MouseCol <> 0 Then
                                .Visible = False
                                objUtility = New Utilities.Utilities
                                .Visible = True
                            End If
                        End If
                    Else
                        ' On a data row, turning Invoice off also turns GRN off.
                        If .Col = EnumFlx.Invoice Then
                            strFlag = IIf(.TextMatrix(.Row, EnumFlx.Invoice) = "Y", "N", "Y")
                            .TextMatrix(.Row, EnumFlx.Invoice) = strFlag
                            If strFlag = "N" Then
                                .TextMatrix(.Row, EnumFlx.GRN) = strFlag
                            End If
                        ' GRN can only become "Y" while the row's Invoice is "Y". Example: Invoice
                        ' "N" and GRN "N", double-click GRN, and GRN stays "N".
                        ElseIf .Col = EnumFlx.GRN Then
                            strFlag = IIf(.TextMatrix(.Row, EnumFlx.GRN) = "Y", "N", "Y")
                            If strFlag = "Y" Then
                                If .TextMatrix(.Row, EnumFlx.Invoice) = "Y" Then
                                    .TextMatrix(.Row, EnumFlx.GRN) = strFlag
                                Else
                                    .TextMatrix(.Row, EnumFlx.GRN) = "N"
                                End If
                            Else
                                .TextMatrix(.Row, EnumFlx.GRN) = strFlag
                            End If
                        End If
                    End If

                    ' Double-clicking the selector column on a data row flips Invoice and then
                    ' copies the new value into Invoice, STN and GRN. So a row with Invoice "Y"
                    ' ends with all three set to "N".
                    If .MouseCol = 0 Then
                        If .MouseRow <> 0 Then
                            strFlag = IIf(.TextMatrix(.Row, EnumFlx.Invoice) = "Y", "N", "Y")
                            .TextMatrix(.Row, EnumFlx.Invoice) = strFlag
                            For i = EnumFlx.Invoice To EnumFlx.GRN
                                If .TextMatrix(.Row, i) <> strFlag Then
                                    .TextMatrix(.Row, i) = strFlag
                                End If
                            Next
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    Private Sub flx_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles flx.KeyPressEvent
        Try
            If Not CmdSave.Enabled Then Exit Sub
            With Me
                If .flx.Rows > 1 Then
                    ' The space key (code 32) toggles the current cell when it is a flag column.
                    ' Anything other than "Y" becomes "Y". This path does not apply the
                    ' Invoice/GRN coupling that double-click keeps.
                    If (e.keyAscii = 32) And .flx.Col >= EnumFlx.Invoice And .flx.Col <= EnumFlx.GRN Then
                        .flx.TextMatrix(.flx.Row, .flx.Col) = IIf(.flx.TextMatrix(.flx.Row, .flx.Col) = "Y", "N", "Y")
                    End If
                Else
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim objPrdMapping As BusServices.bsProductMapping
        Dim rs As DataSet
        Dim intResponse As Microsoft.VisualBasic.MsgBoxResult
        Dim strMsg As String
        Dim strTeam As String
        ' Keyboard shortcuts call this handler directly, so the handler repeats the rights and
        ' button-state check itself.
        If Not mblnCanSave Or Not CmdSave.Enabled Then Exit Sub
        Try
            Cursor = Cursors.AppStarting
            ' The style values add up to the Yes/No/Cancel button set with a question icon, which
            ' is why the cases below test Yes, No and Cancel.
            intResponse = MsgBox("Save ?", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Message")
            Select Case intResponse
                Case MsgBoxResult.Yes
                    objPrdMapping = New BusServices.bsProductMapping
                    rs = New DataSet

                    rs = CreateDataSet()

                    If cmbCompany.Text = "" Then
                        MsgBox("Please Select Company Name.", MsgBoxStyle.Information, "Message")
                        cmbCompany.Focus()
                        Cursor = Cursors.Default
                        Exit Sub
                    End If
                    ' With no location or team selected, "%" is sent in its place. The company
                    ' key is always read from col2 of the selected item.
                    strTeam = "%"
                    If Not IsNothing(cmbTeam.SelectedItem) Then
                        strTeam = cmbTeam.SelectedItem.col2
                    End If
                    If Not IsNothing(cmbLocation.SelectedItem) Then
                        strMsg = objPrdMapping.insertData(rs, cmbCompany.SelectedItem.col2, strTeam, cmbLocation.SelectedItem.col2, gStrLocCode, gstrUserId, gStrLoginDate, gstrSystemIPAddress)
                    Else
                        strMsg = objPrdMapping.insertData(rs, cmbCompany.SelectedItem.col2, strTeam, "%", gStrLocCode, gstrUserId, gStrLoginDate, gstrSystemIPAddress)
                    End If
                    MsgBox(strMsg, MsgBoxStyle.Information, "Message")
                    ' After a save the screen is reset and Save is disabled again, so the user has
                    ' to press View and Edit before the next change.
                    CmdCancel.PerformClick()
                Case MsgBoxResult.No
                    CmdCancel.PerformClick()
                    ' Answering No throws the edits away. The header reset after Cancel leaves
                    ' only the header row, with no blank data row.
                    SetFlxHeader()
                Case MsgBoxResult.Cancel
                    Cursor = Cursors.Default
                    Exit Sub
            End Select
            Cursor = Cursors.Default
        Catch ex As Exception
            MsgBox(Err.Description & "Save")
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Builds a "Product" table of string columns that default to empty, with one row per grid data
    ''' row. Hidden columns are copied too, so the IDs reach insertData. Example: a grid with Rows =
    ''' 4 gives three table rows.
    ''' </summary>
    Public Function CreateDataSet() As DataSet
        Dim rs As DataSet
        Dim dt As DataTable
        Dim dr As DataRow
        rs = New DataSet
        dt = rs.Tables.Add("Product")
        Try
            With dt
                .Columns.Add("Company", Type.GetType("System.String"))
                .Columns("Company").DefaultValue = ""
                .Columns.Add("CompanyID", Type.GetType("System.String"))
                .Columns("CompanyID").DefaultValue = ""

                .Columns.Add("Team", Type.GetType("System.String"))
                .Columns("Team").DefaultValue = ""
                .Columns.Add("TeamId", Type.GetType("System.String"))
                .Columns("TeamId").DefaultValue = ""
                .Columns.Add("Across_LOB", Type.GetType("System.String"))
                .Columns("Across_LOB").DefaultValue = ""

                .Columns.Add("Location", Type.GetType("System.String"))
                .Columns("Location").DefaultValue = ""
                .Columns.Add("LocationID", Type.GetType("System.String"))
                .Columns("LocationID").DefaultValue = ""

                .Columns.Add("ProdCode", Type.GetType("System.String"))
                .Columns("ProdCode").DefaultValue = ""
                .Columns.Add("ProdName", Type.GetType("System.String"))
                .Columns("ProdName").DefaultValue = ""
                .Columns.Add("ProdId", Type.GetType("System.String"))
                .Columns("ProdId").DefaultValue = ""
                .Columns.Add("Invoice", Type.GetType("System.String"))
                .Columns("Invoice").DefaultValue = ""
                .Columns.Add("STN", Type.GetType("System.String"))
                .Columns("STN").DefaultValue = ""
                .Columns.Add("GRN", Type.GetType("System.String"))
                .Columns("GRN").DefaultValue = ""

                ' The loop starts at row 1 to skip the header, and a grid with only a header gives
                ' an empty table.
                For intRow As Integer = 1 To flx.Rows - 1
                    dr = rs.Tables(0).NewRow
                    dr.Item("Company") = flx.TextMatrix(intRow, EnumFlx.Company)
                    dr.Item("CompanyID") = flx.TextMatrix(intRow, EnumFlx.CompanyID)
                    dr.Item("Team") = flx.TextMatrix(intRow, EnumFlx.Team)
                    dr.Item("TeamId") = flx.TextMatrix(intRow, EnumFlx.TeamId)
                    dr.Item("Across_LOB") = flx.TextMatrix(intRow, EnumFlx.Across_LOB)
                    dr.Item("Location") = flx.TextMatrix(intRow, EnumFlx.Location)
                    dr.Item("LocationID") = flx.TextMatrix(intRow, EnumFlx.LocationID)
                    dr.Item("ProdCode") = flx.TextMatrix(intRow, EnumFlx.ProdCode)
                    dr.Item("ProdName") = flx.TextMatrix(intRow, EnumFlx.ProdName)
                    dr.Item("ProdId") = flx.TextMatrix(intRow, EnumFlx.ProdId)
                    dr.Item("Invoice") = flx.TextMatrix(intRow, EnumFlx.Invoice)
                    dr.Item("STN") = flx.TextMatrix(intRow, EnumFlx.STN)
                    dr.Item("GRN") = flx.TextMatrix(intRow, EnumFlx.GRN)
                    rs.Tables(0).Rows.Add(dr)
                Next
                CreateDataSet = rs
            End With
        Catch ex As Exception
            ' After an error the function returns without assigning its result, so the caller
            ' receives Nothing.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Function

    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        Dim blnCheck As Boolean = True
        If Not mblnCanEdit Or Not CmdEdit.Enabled Then Exit Sub
        CmdEdit.Enabled = False
        ' Enabling Save is what unlocks the grid toggles and the Save button together. blnCheck is
        ' always True here, so the user's save right alone decides.
        CmdSave.Enabled = blnCheck And mblnCanSave
    End Sub

    Private Sub frmProductMapping_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' KeyPreview is on, so these keys reach the form before the focused control. Codes 19, 5
        ' and 18, the control codes sent by Ctrl+S, Ctrl+E and Ctrl+R, run save, edit and cancel.
        ' Codes 1, 6 and 4 are accepted and do nothing.
        If Asc(e.KeyChar) = 1 Then
        ElseIf Asc(e.KeyChar) = 19 Then
            If CmdSave.Visible Then
                CmdSave_Click(sender, e)
            End If
        ElseIf Asc(e.KeyChar) = 5 Then
            CmdEdit_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 6 Then
        ElseIf Asc(e.KeyChar) = 4 Then
        ElseIf Asc(e.KeyChar) = 18 Then
            CmdCancel_Click(sender, e)
        End If
    End Sub

    Private Sub GrpMain_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpMain.Enter

    End Sub
End Class
