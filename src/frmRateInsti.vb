''' <summary>
''' Lets staff build, find and edit special product price lists for a location, a customer and an
''' optional doctor, each with validity dates and a reference number. Load reads three parameters
''' and fills the location, division and customer combos, then calls CmdCancel_Click so the form
''' starts cleared in ADD mode. Find asks the business layer for madoProductInstCustomerRs, lists
''' its second table in FlxList, and a double-click filters its first table into flxInstPrice and
''' switches to EDIT mode. Edit loads the product combo and arms the product combo and price box
''' that EnterCell lays over the current grid row; every edit in them is copied straight into the
''' grid. Save checks the form, turns the grid into a DataSet and hands it with the header fields to
''' InsertData.
''' </summary>
Public Class frmRateInsti

#Region "Form Level Variables/Enums/Const"
    ''' <summary>
    ''' Column indexes of FlxList, the search result list; data starts at column 1 and column 0 is
    ''' left as a narrow margin. LastColumn works out to 9, the column count MainFgColName gives
    ''' this grid, so adding a member means changing that count too.
    ''' </summary>
    Private Enum FlxListCols
        CustID = 1
        LocID = 2
        CustName = 3
        FromDate = 4
        ToDate = 5
        InstID = 6
        InstName = 7
        RefNo = 8
        LastColumn
    End Enum
    ''' <summary>
    ''' Column indexes of flxInstPrice, the product price grid; each member after ProductShortName
    ''' is one more than the last, so ProductName is 2 through KeyColumn 8 and LastColumn 9,
    ''' matching Cols = 9 in MainFgColName. Reordering members moves data between grid columns, so
    ''' the headers and widths there must follow.
    ''' </summary>
    Private Enum EnumFlx
        ProductShortName = 1
        ProductName
        ProductID
        BatchExists
        FromDate
        ToDate
        ProductInstPrice
        KeyColumn
        LastColumn 'Complulsory Here
    End Enum

    ''' <summary>
    ''' Parameter read on Load and kept as text; division-wise pricing is on only when its
    ''' upper-cased text is TRUE, and any other value, a missing one included, means off. When it
    ''' is on a division must be chosen and its ID replaces gStrLOBCode in every business call.
    ''' </summary>
    Dim gblnLobwiseSpecialPrice As String
    ''' <summary>
    ''' Arms flxInstPrice_EnterCell: only while True does entering a grid cell move the product
    ''' combo and price box over that row. Edit, Enter in the price box and leaving the price box
    ''' set it; Load, list double-click and SetControl clear it.
    ''' </summary>
    Dim blnEnter_Cell As Boolean
    ''' <summary>
    ''' Either "ADD", set by ClearForm and Cancel, or "EDIT", set by FillFlx when a listed price
    ''' list is opened; only ADD runs the duplicate reference check in ValidateForm.
    ''' </summary>
    Private _StrMode As String
    ''' <summary>
    ''' Result of the last Find: Tables(1) holds one row per price list shown in FlxList, Tables(0)
    ''' the product rows that FillFlx filters for the list row double-clicked.
    ''' </summary>
    Private madoProductInstCustomerRs As New DataSet
    ''' <summary>
    ''' Permission flags; this class only hands them to SetRightsAndlabels1 on Load and never
    ''' assigns them itself, yet every button handler and enable step tests them.
    ''' </summary>
    Private mblnCanAdd As Boolean
    Private mblnCanEdit As Boolean
    Private mblnCanSave As Boolean
    Private mblnCanFind As Boolean
    Private mblnCanDelete As Boolean
    Private mblnCanRefresh As Boolean
    Private mblnCanPrint As Boolean
    ''' <summary>
    ''' Must be set before Load, where it is passed to SetRightsAndlabels1 together with the
    ''' permission flags.
    ''' </summary>
    Public strMnuItem As String
    ''' <summary>
    ''' Parameter read on Load; when its upper-cased text is TRUE, ValidateForm refuses to save
    ''' without a selected customer.
    ''' </summary>
    Dim gblnCustomerwiseSpecialPrice As String
    ''' <summary>
    ''' Parameter read on Load; when it converts to True, ValidateForm refuses a new list whose
    ''' reference number is already stored for the same location and doctor.
    ''' </summary>
    Dim gblnIsRefNoMandatoryForSPPriceandPDCN As Boolean
#End Region

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Shows or hides the two editors that float over flxInstPrice; they are hidden on Load, Cancel
    ''' and before saving, and shown by EnterCell once placed over a row.
    ''' </summary>
    Public Sub GridControls(ByVal sState As Boolean)
        Try
            With Me
                .txtInstPrice.Visible = sState
                .cmbProd_name.Visible = sState
            End With
        Catch ex As Exception
            ' Shows the error in the status box, then rethrows it wrapped with the form type and
            ' failing method name so the calling handler reports where it arose; the same pattern
            ' recurs in the helpers below.
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds both grids' column count, widths, alignment and header text; called on Load,
    ''' Cancel, after a successful save and before each Find fills the list.
    ''' </summary>
    Public Sub MainFgColName()
        With Me
            .flxInstPrice.Cols = 9
            ' Widths are in twips; a width of 0 hides a column, so ProductID, BatchExists and
            ' KeyColumn travel in the grid without being shown.
            .flxInstPrice.set_ColWidth(0, 250)
            .flxInstPrice.set_ColWidth(1, 1400)
            .flxInstPrice.set_ColWidth(2, 4000)
            .flxInstPrice.set_ColWidth(3, 0)
            .flxInstPrice.set_ColWidth(4, 0)
            .flxInstPrice.set_ColWidth(5, 1000)
            .flxInstPrice.set_ColWidth(6, 1000)
            .flxInstPrice.set_ColWidth(7, 800)
            .flxInstPrice.set_ColWidth(8, 0)
            ' In MSFlexGrid alignment 1 is left-centre and 7 right-centre, so only the Price
            ' column is right aligned.
            .flxInstPrice.set_ColAlignment(1, 1)
            .flxInstPrice.set_ColAlignment(2, 1)
            .flxInstPrice.set_ColAlignment(3, 1)
            .flxInstPrice.set_ColAlignment(4, 1)
            .flxInstPrice.set_ColAlignment(5, 1)
            .flxInstPrice.set_ColAlignment(6, 1)
            .flxInstPrice.set_ColAlignment(7, 7)
            .flxInstPrice.set_ColAlignment(8, 1)
            .flxInstPrice.set_TextMatrix(0, 1, "Prod Code")
            .flxInstPrice.set_TextMatrix(0, 2, "Prod Name")
            .flxInstPrice.set_TextMatrix(0, 3, "PROD ID")
            .flxInstPrice.set_TextMatrix(0, 4, "Batch Exists")
            .flxInstPrice.set_TextMatrix(0, 5, "From Date")
            .flxInstPrice.set_TextMatrix(0, 6, "To Date")
            .flxInstPrice.set_TextMatrix(0, 7, "Price")
            .flxInstPrice.set_TextMatrix(0, 8, "Key Column")
        End With
        With Me
            .FlxList.Cols = 9
            ' The hidden columns here, CustID, LocID and InstID, hold the keys FillFlx uses to
            ' pick the opened list's products.
            .FlxList.set_ColWidth(0, 255)
            .FlxList.set_ColWidth(1, 0)
            .FlxList.set_ColWidth(3, 3000)
            .FlxList.set_ColWidth(2, 0)
            .FlxList.set_ColWidth(4, 1500)
            .FlxList.set_ColWidth(5, 1500)
            .FlxList.set_ColWidth(6, 0)
            .FlxList.set_ColWidth(7, 3000)
            .FlxList.set_ColWidth(8, 1500)
            .FlxList.set_TextMatrix(0, 1, "Customer ID")
            .FlxList.set_TextMatrix(0, 3, "Customer Name")
            .FlxList.set_TextMatrix(0, 4, "FromDate")
            .FlxList.set_TextMatrix(0, 5, "ToDate")
            .FlxList.set_TextMatrix(0, 6, "Inst ID")
            .FlxList.set_TextMatrix(0, 7, "Inst Name")
            .FlxList.set_TextMatrix(0, 8, "Ref No")
            .FlxList.set_ColAlignment(3, 1)
            .FlxList.set_ColAlignment(4, 1)
            .FlxList.set_ColAlignment(5, 1)
            .FlxList.set_ColAlignment(7, 1)
            .FlxList.set_ColAlignment(8, 1)
        End With
    End Sub

    ''' <summary>
    ''' Gives the main window its menus back once this form closes.
    ''' </summary>
    Private Sub frmRateInsti_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Main.EnableMenus(Me)
    End Sub

#Region "Form Events"

    ''' <summary>
    ''' Reads the parameters, fills the location, division and customer combos, then ends with
    ''' CmdCancel_Click so the form opens cleared in ADD mode. Any failure is shown in a message box
    ''' and the form stays open.
    ''' </summary>
    Private Sub frmRateInsti_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim blnCanEdit As Boolean = True
        Dim ObjUtilities As Utilities.Utilities = New Utilities.Utilities()
        Dim rsComp As New DataSet
        Dim bsCustomer As New BusServices.bsOrderEntry
        Dim objMiscelleanous As New BusServices.bsMiscelleanous
        Dim StrFileName As String = gstrFilePath_IbisParameter & "IbisParameters.xml"
        Dim rsLocSelected As New DataSet
        Try
            Me.Cursor = Cursors.AppStarting
            ' Must run before the Edit button is enabled below, since that step reads mblnCanEdit.
            SetRightsAndlabels1(Me.strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            ' Each parameter is looked up for the current company, division and location in
            ' IbisParameters.xml under gstrFilePath_IbisParameter.
            gblnLobwiseSpecialPrice = objMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnLobwiseSpecialPrice", StrFileName, "")
            gblnIsRefNoMandatoryForSPPriceandPDCN = UCase(objMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnIsRefNoMandatoryForSPPriceandPDCN", StrFileName, "")) = "TRUE"
            gblnCustomerwiseSpecialPrice = objMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnCustomerwiseSpecialPrice", StrFileName, "")
            ' The floating editors are hidden before the grids are laid out, so nothing floats
            ' over an empty grid.
            GridControls(False)
            Call MainFgColName()
            Dim rsLoc As DataSet = New DataSet
            Dim rsLob As DataSet = New DataSet
            Dim bsProduct As BusServices.bsProductMapping = New BusServices.bsProductMapping
            Dim objWsOrderEntry As New BusServices.WsOrderEntry.SndOrderEntry
            cmbPlantName.Text = ""
            cmbPlantName.Items.Clear()
            cmbDivision.Text = ""
            cmbDivision.Items.Clear()
            cmbDoctorName.Text = ""
            cmbDoctorName.Items.Clear()

            rsLoc = bsProduct.FillLocation(gStrCompCode)
            rsLob = bsProduct.FillLob(gStrCompCode)

            ' The HDOF location sees every location in the combo; any other location sees only its
            ' own row, which is selected and locked below.
            If UCase(gStrLocCode) = UCase("HDOF") Then
                With ObjUtilities
                    rsLob.Tables("ExsistInfo").DefaultView.Sort = "LOB_NAME" ' Sorts the Combo on Text Column in the table.
                    Dim FldsDisp(3) As String
                    FldsDisp(0) = "LOC_NAME"
                    FldsDisp(1) = "LOC_CODE"
                    FldsDisp(2) = "LOC_ID"
                    FldsDisp(3) = "STATE_NAME"
                    Call .Fill_IBISCombo(Me.cmbPlantName, rsLoc, FldsDisp)
                    ' The division picker is shown only when division-wise pricing is on;
                    ' otherwise it stays hidden as the designer leaves it.
                    If UCase(gblnLobwiseSpecialPrice) = "TRUE" Then
                        Me.lblDivision.Visible = True
                        Me.cmbDivision.Visible = True
                        ReDim FldsDisp(1)
                        FldsDisp(0) = "LOB_NAME"
                        FldsDisp(1) = "LOB_ID"
                        Call .Fill_IBISCombo(Me.cmbDivision, rsLob, FldsDisp)
                    End If

                End With
            Else
                If Not IsNothing(rsLoc) Then
                    If rsLoc.Tables(0).Rows.Count > 0 Then
                        Dim rowsSelect() As DataRow
                        ' Select keeps the rows whose LOC_ID equals the login location, and Merge
                        ' copies them into rsLocSelected, which is what the location combo is
                        ' filled from.
                        rowsSelect = rsLoc.Tables(0).Select("LOC_ID='" & gStrLocCode & "'")
                        rsLocSelected.Merge(rowsSelect)
                        If Not IsNothing(rsLocSelected) Then
                            If rsLocSelected.Tables.Count > 0 Then
                                With ObjUtilities
                                    rsLob.Tables("ExsistInfo").DefaultView.Sort = "LOB_NAME" ' Sorts the Combo on Text Column in the table.
                                    Dim FldsDisp(3) As String
                                    FldsDisp(0) = "LOC_NAME"
                                    FldsDisp(1) = "LOC_CODE"
                                    FldsDisp(2) = "LOC_ID"
                                    FldsDisp(3) = "STATE_NAME"
                                    Call .Fill_IBISCombo(Me.cmbPlantName, rsLocSelected, FldsDisp)
                                    If UCase(gblnLobwiseSpecialPrice) = "TRUE" Then
                                        Me.lblDivision.Visible = True
                                        Me.cmbDivision.Visible = True
                                        ReDim FldsDisp(1)
                                        FldsDisp(0) = "LOB_NAME"
                                        FldsDisp(1) = "LOB_ID"
                                        Call .Fill_IBISCombo(Me.cmbDivision, rsLob, FldsDisp)
                                    End If

                                End With
                                ' The one own location is selected and locked, so later calls read
                                ' its col2 without the user choosing.
                                cmbPlantName.SelectedIndex = 0
                                cmbPlantName.Enabled = False
                            End If
                        End If
                    End If
                End If

                ' Without division-wise pricing, customers are loaded here for the login location;
                ' with it they wait until a division is chosen in cmbDivision_Validated.
                If UCase(gblnLobwiseSpecialPrice) <> "TRUE" Then
                    rsComp = bsCustomer.GetAccMasters(gStrLOBCode, gStrLocCode, gStrCompCode, objWsOrderEntry)
                End If
                cmbInstName.Items.Clear()

                If UCase(gblnLobwiseSpecialPrice) <> "TRUE" Then
                    If Not IsNothing(rsComp) Then
                        With ObjUtilities
                            Dim FldsDisp(3) As String
                            FldsDisp(0) = "ACC_NAME"
                            FldsDisp(1) = "ACC_CODE"
                            FldsDisp(2) = "ACC_ID"
                            FldsDisp(3) = "CUST_TYPE_ID"
                            Call .Fill_IBISCombo(Me.cmbInstName, rsComp, FldsDisp)
                        End With
                    End If
                End If
            End If
            bsProduct = Nothing
            ' blnCanEdit is always True here, so the Edit button follows the permission flag
            ' alone.
            CmdEdit.Enabled = blnCanEdit And mblnCanEdit
            CmdSave.Enabled = False
            blnEnter_Cell = False
            mskFrom.Checked = False
            mskUpTo.Checked = False
            flxInstPrice.Rows = 1
            Me.Cursor = Cursors.Default
            ' Resets every field and sets ADD mode; its grid reset and picker clearing repeat some
            ' of the steps just above.
            CmdCancel_Click(sender, e)
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub FillDoctors()
        Try
            Dim bsBonusMaster As New BusServices.bsBonusMaster
            Dim rsData As New DataSet
            Dim utilObj As New Utilities.Utilities
            cmbDoctorName.Text = ""
            cmbDoctorName.Items.Clear()
            rsData = bsBonusMaster.GetDoctors(Trim(gStrLocCode), gStrCompCode)
            With utilObj
                Dim FldsDisp(2) As String
                FldsDisp(0) = "ACC_NAME"
                FldsDisp(1) = "ACC_CODE"
                FldsDisp(2) = "ACC_ID"
                Call .Fill_IBISCombo(Me.cmbDoctorName, rsData, FldsDisp)
            End With
            bsBonusMaster = Nothing
            rsData = Nothing
            utilObj = Nothing
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Runs once focus leaves the location combo, so customers and doctors are reloaded for the
    ''' location picked.
    ''' </summary>
    Private Sub cmbPlantName_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPlantName.Validated
        Try
            cmbPlantValidate()
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Acts only when division-wise pricing is off; with it on, cmbDivision_Validated reloads
    ''' customers and doctors instead. HDOF uses the chosen location's col2, other logins their
    ''' own location.
    ''' </summary>
    Private Sub cmbPlantValidate()
        If UCase(gblnLobwiseSpecialPrice) <> "TRUE" Then
            If Not Me.cmbPlantName.SelectedItem Is Nothing Then
                Me.Cursor = Cursors.AppStarting
                Dim rsInst As New DataSet
                Dim objWsSales As New BusServices.WsOrderEntry.SndOrderEntry
                Dim bsCustomer As New BusServices.bsOrderEntry
                Dim bsBonusMaster As New BusServices.bsBonusMaster
                Dim rsComp As New DataSet

                If UCase(gStrLocCode) = UCase("HDOF") Then
                    rsInst = bsCustomer.GetAccMasters(gStrLOBCode, cmbPlantName.SelectedItem.col2, gStrCompCode, objWsSales)
                Else
                    rsInst = bsCustomer.GetAccMasters(gStrLOBCode, gStrLocCode, gStrCompCode, objWsSales)
                End If

                ' A non-empty error text from the web service object aborts before the customer
                ' combo is refilled.
                If objWsSales.ErrorMessage <> "" Then
                    MsgBox(objWsSales.ErrorMessage, MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If
                With New Utilities.Utilities
                    Me.cmbInstName.Items.Clear()
                    Dim FldsDisp(3) As String
                    FldsDisp(0) = "ACC_NAME"
                    FldsDisp(1) = "ACC_CODE"
                    FldsDisp(2) = "ACC_ID"
                    FldsDisp(3) = "CUST_TYPE_ID"
                    ' col1 to col4 of each combo item come from FldsDisp(0) to FldsDisp(3) in
                    ' order, so col3 of a customer item is ACC_ID, the value Save and Find read.
                    Call .Fill_IBISCombo(Me.cmbInstName, rsInst, FldsDisp)

                    ' Doctors follow the same location choice; only name and ACC_ID are loaded, so
                    ' col2 of these doctor items is ACC_ID.
                    If UCase(gStrLocCode) = UCase("HDOF") Then
                        rsInst = bsBonusMaster.GetDoctors(Me.cmbPlantName.SelectedItem.col2, gStrCompCode)
                    Else
                        rsInst = bsBonusMaster.GetDoctors(gStrLocCode, gStrCompCode)
                    End If
                    Dim FldsDisp1(1) As String
                    FldsDisp1(0) = "ACC_NAME"
                    FldsDisp1(1) = "ACC_ID"
                    Call .Fill_IBISCombo(Me.cmbDoctorName, rsInst, FldsDisp1)
                End With
                bsCustomer = Nothing
                rsInst = Nothing
                objWsSales = Nothing
                Me.Cursor = Cursors.Default
            End If
        End If

    End Sub
    ''' <summary>
    ''' Checks the header selections needed by Edit and Find. Status gathers the combo checks, and
    ''' only when it is False are the messages shown; a location problem, a division problem with
    ''' division-wise pricing on, or dates in the wrong order return False.
    ''' </summary>
    Private Function ValidateEntry() As Boolean
        Dim Status As Boolean
        Status = True
        Try
            If cmbPlantName.SelectedItem Is Nothing Then Status = False
            If Trim(Me.cmbPlantName.Text = "") Then Status = False
            If Me.cmbDivision.SelectedItem Is Nothing Then Status = False
            If Trim(Me.cmbDivision.Text = "") Then Status = False
            If cmbInstName.SelectedItem Is Nothing Then Status = False
            If Trim(cmbInstName.Text) = "" Then Status = False

            If Not Status Then
                If cmbPlantName.SelectedItem Is Nothing Then
                    MsgBox("Select Location.", MsgBoxStyle.Information, "Message")
                    If Me.cmbPlantName.Enabled And cmbPlantName.Visible Then cmbPlantName.Focus()
                    GoTo Errorhandler
                ElseIf Trim(cmbPlantName.Text = "") Then
                    MsgBox("Select Location.", MsgBoxStyle.Information, "Message")
                    If Me.cmbPlantName.Enabled And cmbPlantName.Visible Then cmbPlantName.Focus()
                    GoTo Errorhandler
                ElseIf UCase(gblnLobwiseSpecialPrice) = "TRUE" Then
                    If cmbDivision.SelectedItem Is Nothing Then
                        MsgBox("Select Division.", MsgBoxStyle.Information, "Message")
                        If Me.cmbDivision.Enabled And cmbDivision.Visible Then cmbDivision.Focus()
                        GoTo Errorhandler
                    ElseIf Trim(cmbDivision.Text = "") Then
                        MsgBox("Select Division.", MsgBoxStyle.Information, "Message")
                        If Me.cmbDivision.Enabled And Me.cmbDivision.Visible Then cmbDivision.Focus()
                        GoTo Errorhandler
                    End If

                End If

            End If

            ' These two messages only warn; checking carries on to the date order.
            If mskFrom.Checked = True And mskUpTo.Checked = False Then
                MsgBox("Please Select To Date", MsgBoxStyle.Information, "Message")
            ElseIf mskFrom.Checked = False And mskUpTo.Checked = True Then
                MsgBox("Please Select From Date", MsgBoxStyle.Information, "Message")
            End If
            ' Compared even when the pickers are unchecked; for example a From date on the 10th
            ' and an Up To date on the 9th stops both Edit and Find.
            If mskFrom.Value > mskUpTo.Value Then
                MsgBox("To Date cannot be less than From Date.", MsgBoxStyle.Information, "Message")
                GoTo Errorhandler
            End If

        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
        ' Reached only when no check jumped to Errorhandler.
        ValidateEntry = True
        Exit Function
Errorhandler:
        ValidateEntry = False
        Exit Function
    End Function

    ''' <summary>
    ''' Loads one saved price list into the header fields and flxInstPrice. The parameter shadows
    ''' the field of the same name, and the caller passes that field.
    ''' </summary>
    Private Sub FillFlx(ByVal madoProductInstCustomerRs As DataSet)
        Dim i As Integer
        Dim strProdID As String
        Dim drRowView As DataRowView
        Try
            ' Rows.Count counts the whole of Tables(0), not the filtered view: with no product
            ' rows at all one blank data row is left; otherwise only the header row remains before
            ' the loop appends rows.
            If madoProductInstCustomerRs.Tables(0).Rows.Count = 0 Then   '~ if record not found for the existing combination
                flxInstPrice.Rows = 2
                flxInstPrice.set_TextMatrix(1, EnumFlx.ProductID, "")
                flxInstPrice.set_TextMatrix(1, EnumFlx.ProductName, "")
                flxInstPrice.set_TextMatrix(1, EnumFlx.ProductShortName, "")
                flxInstPrice.set_TextMatrix(1, EnumFlx.ProductInstPrice, "")
                flxInstPrice.set_TextMatrix(1, EnumFlx.BatchExists, "")
                flxInstPrice.set_TextMatrix(1, EnumFlx.FromDate, "")
                flxInstPrice.set_TextMatrix(1, EnumFlx.ToDate, "")
                flxInstPrice.set_TextMatrix(1, EnumFlx.KeyColumn, "")
            Else
                flxInstPrice.Rows = 1
            End If
            ' Filters on the current FlxList row's customer, location, dates, doctor and
            ' reference, plus the login company, for example ACC_ID='C1' And LOC_ID='L1' and so
            ' on, so only products of that one price list remain in the view.
            madoProductInstCustomerRs.Tables(0).DefaultView.RowFilter = " ACC_ID='" & Me.FlxList.get_TextMatrix(Me.FlxList.Row, FlxListCols.CustID) & "'" & " And  LOC_ID='" & Me.FlxList.get_TextMatrix(Me.FlxList.Row, FlxListCols.LocID) & "'" & " And  FROM_DATE='" & Me.FlxList.get_TextMatrix(Me.FlxList.Row, FlxListCols.FromDate) & "'" & " And  TO_DATE='" & Me.FlxList.get_TextMatrix(Me.FlxList.Row, FlxListCols.ToDate) & "'" & " and Inst_Id ='" & Me.FlxList.get_TextMatrix(Me.FlxList.Row, FlxListCols.InstID) & "'" & " AND COM_ID='" & gStrCompCode & "'" & " and Ref_No ='" & Me.FlxList.get_TextMatrix(Me.FlxList.Row, FlxListCols.RefNo) & "'" & "  "
            If madoProductInstCustomerRs.Tables(0).DefaultView.Count > 0 Then  '~ exist
                If IsDBNull(madoProductInstCustomerRs.Tables(0).DefaultView(0).Item("ACC_NAME")) Then
                    cmbInstName.Text = ""
                Else
                    cmbInstName.Text = madoProductInstCustomerRs.Tables(0).DefaultView(0).Item("ACC_NAME")
                End If
                TxtRefNo.Text = IIf(IsDBNull(madoProductInstCustomerRs.Tables(0).DefaultView(0).Item("Ref_No")), "", madoProductInstCustomerRs.Tables(0).DefaultView(0).Item("Ref_No"))
                If IsDBNull(madoProductInstCustomerRs.Tables(0).DefaultView(0).Item("Ref_Date")) Then
                    ' A missing reference date shows as gConstMinDate.
                    Me.dtRefDate.Value = gConstMinDate
                Else
                    Me.dtRefDate.Value = CDate(madoProductInstCustomerRs.Tables(0).DefaultView(0).Item("Ref_Date"))
                End If

                If IsDBNull(madoProductInstCustomerRs.Tables(0).DefaultView(0).Item("INST_NAME")) Then
                    cmbDoctorName.Text = ""
                Else
                    cmbDoctorName.Text = madoProductInstCustomerRs.Tables(0).DefaultView(0).Item("INST_NAME")
                End If
                ' Header dates come from the first filtered row; every row carries the same dates
                ' because the filter fixed FROM_DATE and TO_DATE.
                mskFrom.Value = CDate(madoProductInstCustomerRs.Tables(0).DefaultView(0).Item("From_Date"))
                mskFrom.Checked = True
                mskUpTo.Value = CDate(madoProductInstCustomerRs.Tables(0).DefaultView(0).Item("TO_Date"))
                mskUpTo.Checked = True
                ' Appends one grid row per product; BatchExists is set to Y so ValidateForm's
                ' batch check passes, and KeyColumn keeps the product ID the row was loaded with.
                For i = 0 To madoProductInstCustomerRs.Tables(0).DefaultView.Count - 1
                    drRowView = madoProductInstCustomerRs.Tables(0).DefaultView.Item(i)
                    flxInstPrice.Rows = flxInstPrice.Rows + 1
                    flxInstPrice.Row = flxInstPrice.Rows - 1
                    flxInstPrice.set_TextMatrix(flxInstPrice.Row, EnumFlx.ProductID, drRowView.Item("PROD_ID"))
                    flxInstPrice.set_TextMatrix(flxInstPrice.Row, EnumFlx.ProductName, drRowView.Item("PROD_NAME"))
                    flxInstPrice.set_TextMatrix(flxInstPrice.Row, EnumFlx.ProductShortName, drRowView.Item("PROD_CODE"))
                    ' Prices are shown with two decimals, so 12.5 appears as 12.50.
                    flxInstPrice.set_TextMatrix(flxInstPrice.Row, EnumFlx.ProductInstPrice, Format(drRowView.Item("INST_PRICE"), "#0.00"))
                    flxInstPrice.set_TextMatrix(flxInstPrice.Row, EnumFlx.BatchExists, "Y")
                    flxInstPrice.set_TextMatrix(flxInstPrice.Row, EnumFlx.FromDate, drRowView.Item("From_Date"))
                    flxInstPrice.set_TextMatrix(flxInstPrice.Row, EnumFlx.ToDate, drRowView.Item("To_Date"))
                    flxInstPrice.set_TextMatrix(flxInstPrice.Row, EnumFlx.KeyColumn, drRowView.Item("Prod_id"))
                    strProdID = strProdID & "','" & drRowView.Item("PROD_ID")
                    drRowView = Nothing
                Next i
            End If
            ' The reference number of an opened list is locked and the mode becomes EDIT, which
            ' skips the duplicate reference check on save; this runs even when the filter matched
            ' nothing.
            TxtRefNo.ReadOnly = True
            Me._StrMode = "EDIT"
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    Private Sub cmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdView.Click

    End Sub

    ''' <summary>
    ''' Moves a floating editor over a grid cell and copies the cell text into it. MSFlexGrid
    ''' reports cell geometry in twips while controls are placed in pixels, so each value is divided
    ''' by 15, the twips per pixel at 96 DPI; a CellLeft of 1650 adds 110 pixels to the grid's Left.
    ''' </summary>
    Public Sub SetControl(ByVal Control As Object, ByVal iRow As Integer, ByVal iCol As Integer, ByRef flx As Object)
        Try
            ' Cleared first so that if setting Row or Col raises EnterCell again, that nested call
            ' returns at once.
            blnEnter_Cell = False
            flx.Row = iRow
            flx.Col = iCol
            Control.Top = flx.top + (flx.CellTop) / 15
            Control.Left = flx.left + (flx.CellLeft) / 15
            Control.Width = (flx.CellWidth) / 15
            Control.Height = (flx.CellHeight) / 15
            If TypeOf (Control) Is TextBox Then
                Control.Text = flx.Text
            ElseIf TypeOf (Control) Is ComboBox Then
                Control.text = ""
                ' For a combo the selection is reset, then set to the first item whose text starts
                ' with the cell text, or to -1 when none does.
                Control.SelectedIndex = -1
                If flx.Text <> "" Then
                    Control.SelectedIndex = Control.FindString(flx.Text)
                End If
            ElseIf TypeOf (Control) Is DateTimePicker Then
                If flx.text <> "" Then Control.value = flx.Text
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Active only while blnEnter_Cell is True: places the product combo over the ProductName
    ''' column and the price box over the Price column of the current row, shows them and loads
    ''' their text from the grid.
    ''' </summary>
    Private Sub flxInstPrice_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxInstPrice.EnterCell
        Try
            If blnEnter_Cell = True Then
                SetControl(cmbProd_name, flxInstPrice.Row, EnumFlx.ProductName, flxInstPrice)
                SetControl(txtInstPrice, flxInstPrice.Row, EnumFlx.ProductInstPrice, flxInstPrice)
                GridControls(True)
                cmbProd_name.Text = Me.flxInstPrice.get_TextMatrix(Me.flxInstPrice.Row, EnumFlx.ProductName)
                txtInstPrice.Text = Me.flxInstPrice.get_TextMatrix(Me.flxInstPrice.Row, EnumFlx.ProductInstPrice)
                ' Restored because the SetControl calls above cleared it.
                blnEnter_Cell = True
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub
    ''' <summary>
    ''' Copies the chosen product into the current grid row: col1 is the name, col2 the code and
    ''' col3 the ID, following the FldsDisp order used in CmdEdit_Click.
    ''' </summary>
    Private Sub cmbProd_name_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProd_name.SelectedIndexChanged
        If Not Me.cmbProd_name.SelectedItem Is Nothing Then
            flxInstPrice.set_TextMatrix(flxInstPrice.Row, EnumFlx.ProductShortName, Me.cmbProd_name.SelectedItem.col2)
            flxInstPrice.set_TextMatrix(flxInstPrice.Row, EnumFlx.ProductName, Me.cmbProd_name.SelectedItem.col1)
            flxInstPrice.set_TextMatrix(flxInstPrice.Row, EnumFlx.ProductID, Me.cmbProd_name.SelectedItem.col3)
        End If
    End Sub

    ''' <summary>
    ''' Repeats the copy when focus leaves the combo, writing the current selection into whatever
    ''' row is then current.
    ''' </summary>
    Private Sub cmbProd_name_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProd_name.Validated
        cmbProd_name_SelectedIndexChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Enter moves to the next row, adding one when on the last, and reopens the editors there with
    ''' focus on the product combo, so typing a price and pressing Enter starts the next product.
    ''' </summary>
    Private Sub txtInstPrice_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtInstPrice.KeyDown
        Dim KeyCode As System.Windows.Forms.Keys = e.KeyCode
        Try
            If KeyCode = System.Windows.Forms.Keys.Enter Then
                ' Row + 1 equal to Rows means the current row is the last; with Rows 3 and Row 2 a
                ' fourth row is added and Row becomes 3.
                If flxInstPrice.Rows = flxInstPrice.Row + 1 Then
                    flxInstPrice.Rows = flxInstPrice.Rows + 1
                    flxInstPrice.Row = flxInstPrice.Rows - 1
                Else
                    flxInstPrice.Row = flxInstPrice.Row + 1
                End If
                blnEnter_Cell = True
                flxInstPrice_EnterCell(sender, e)
                cmbProd_name.Focus()
            End If
            ' Any key outside this set ends here, including Enter once it has been handled above.
            If KeyCode <> System.Windows.Forms.Keys.Escape And KeyCode <> System.Windows.Forms.Keys.Up And KeyCode <> System.Windows.Forms.Keys.Right And KeyCode <> System.Windows.Forms.Keys.Down Then Exit Sub

            ' Up and Down move one row within the data rows and Right one column, each then
            ' rerunning EnterCell, which moves the editors only while blnEnter_Cell is True.
            Select Case KeyCode
                Case System.Windows.Forms.Keys.Left           'Left - column
                    If flxInstPrice.Col <> 1 Then flxInstPrice.Col = flxInstPrice.Col - 1
                    flxInstPrice_EnterCell(sender, e)
                Case System.Windows.Forms.Keys.Up           'Up - Row
                    If flxInstPrice.Row <> 1 Then flxInstPrice.Row = flxInstPrice.Row - 1
                    flxInstPrice_EnterCell(sender, e)
                Case System.Windows.Forms.Keys.Right           'Right - column
                    If flxInstPrice.Col <> flxInstPrice.Cols - 1 Then flxInstPrice.Col = flxInstPrice.Col + 1
                    flxInstPrice_EnterCell(sender, e)
                Case System.Windows.Forms.Keys.Down           'Down - Row
                    If flxInstPrice.Row <> flxInstPrice.Rows - 1 Then flxInstPrice.Row = flxInstPrice.Row + 1
                    flxInstPrice_EnterCell(sender, e)

            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Every change in the price box is written to the current row's Price cell, so the grid always
    ''' holds what ValidateForm and CreateDataSet read.
    ''' </summary>
    Private Sub txtInstPrice_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInstPrice.TextChanged
        flxInstPrice.set_TextMatrix(flxInstPrice.Row, EnumFlx.ProductInstPrice, txtInstPrice.Text)
    End Sub

    ''' <summary>
    ''' Starts editing: loads the products for the chosen or login division and the chosen location,
    ''' then either locks the header of an opened list or prepares one blank row for a new one.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        Dim blnEnableOption As Boolean = True

        Dim bsInstPrice As BusServices.bsRateInsti
        Dim rsProductOpen As DataSet
        Dim strProdID As String
        ' Also guards the keyboard shortcut path, which calls this handler directly.
        If mblnCanEdit = False Or CmdEdit.Enabled = False Then
            Exit Sub
        End If
        Try
            rsProductOpen = New DataSet
            bsInstPrice = New BusServices.bsRateInsti
            strProdID = ""
            Me.Cursor = Cursors.AppStarting
            If Not ValidateEntry() Then
                Exit Sub
            End If
            If UCase(gblnLobwiseSpecialPrice) = "TRUE" Then
                ' strProdID is always empty at this point.
                rsProductOpen = bsInstPrice.OpenProduct(Me.cmbDivision.SelectedItem.col2, strProdID, Me.cmbPlantName.SelectedItem.col2)
            Else
                rsProductOpen = bsInstPrice.OpenProduct(gStrLOBCode, strProdID, Me.cmbPlantName.SelectedItem.col2)
            End If
            ' Sorting the view and then calling ToTable hands the combo its products in name
            ' order, since ToTable copies rows in the view's sort order.
            rsProductOpen.Tables(0).DefaultView.Sort = "PROD_NAME"

            With New Utilities.Utilities
                Dim FldsDisp(3) As String
                FldsDisp(0) = "PROD_NAME"
                FldsDisp(1) = "PROD_CODE"
                FldsDisp(2) = "PROD_ID"
                FldsDisp(3) = ""
                .Fill_IBISCombo(Me.cmbProd_name, rsProductOpen.Tables(0).DefaultView.ToTable(), FldsDisp)

            End With
            Me.CmdEdit.Enabled = False
            Me.CmdSave.Enabled = blnEnableOption And mblnCanSave
            ' From here on, entering a grid cell brings up the editors; Find stays disabled until
            ' Save succeeds or Cancel is pressed.
            blnEnter_Cell = True
            CmdFind.Enabled = False
            ' More than the header row means FillFlx opened an existing list, so its header fields
            ' are locked; otherwise one empty data row is made for a new list.
            If flxInstPrice.Rows > 1 Then
                cmbInstName.Enabled = False
                cmbPlantName.Enabled = False
                cmbDivision.Enabled = False
                cmbDoctorName.Enabled = False
                mskFrom.Enabled = False
                mskUpTo.Enabled = False
                TxtRefNo.Enabled = False
                dtRefDate.Enabled = False
            Else
                cmbInstName.Enabled = True
                flxInstPrice.Rows = 2
            End If
            ' Both pickers are checked so their values count as the list's validity dates in
            ' ValidateForm and Save.
            mskFrom.Checked = True
            mskUpTo.Checked = True
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the save checks and returns True only when every rule passes; any jump to Errorhandler
    ''' or early exit returns the False set first.
    ''' </summary>
    Private Function ValidateForm() As Object
        Dim bsCustomerMaster As New BusServices.bsCustomer
        Dim blnDataRec As Boolean
        Try
            ValidateForm = False
            With Me
                If Not .mskFrom.Checked Then
                    MsgBox("Please Select From Date", MsgBoxStyle.Information, "Message")
                    .mskFrom.Focus()
                    GoTo Errorhandler
                ElseIf Not .mskUpTo.Checked Then
                    MsgBox("Please Select To Date", MsgBoxStyle.Information, "Message")
                    .mskUpTo.Focus()
                    GoTo Errorhandler
                ' For example with a login date on the 10th, a From date on the 9th is refused.
                ElseIf .mskFrom.Value < gStrLoginDate Then
                    MsgBox("From Date Should Not Be Less Than Login Date", MsgBoxStyle.Information, "Message")
                    GoTo Errorhandler
                End If
                Dim intCtr As Integer
                ' Rows with an empty product name are skipped, so the blank row left for the next
                ' entry does not block saving.
                For intCtr = 1 To .flxInstPrice.Rows - 1
                    If Trim(.flxInstPrice.get_TextMatrix(intCtr, EnumFlx.ProductName)) <> "" Then
                        ' Only an explicit N fails; FillFlx writes Y and rows added by hand leave
                        ' this column empty.
                        If Trim(.flxInstPrice.get_TextMatrix(intCtr, EnumFlx.BatchExists)) = "N" Then
                            MsgBox("Add atleast One Batch for " & vbCrLf & "Product : " & .flxInstPrice.get_TextMatrix(intCtr, EnumFlx.ProductName), MsgBoxStyle.Information, "Message")
                            GoTo Errorhandler
                        ElseIf Val(Trim(.flxInstPrice.get_TextMatrix(intCtr, EnumFlx.ProductInstPrice))) = 0 Then
                            MsgBox("Price not entered " & vbCrLf & "for Product : " & .flxInstPrice.get_TextMatrix(intCtr, EnumFlx.ProductName) & vbCrLf & "in Row :" & intCtr & " Column : Price", MsgBoxStyle.Information, "Message")
                            GoTo Errorhandler
                        ElseIf Trim(.flxInstPrice.get_TextMatrix(intCtr, EnumFlx.ProductInstPrice)) = "." Then
                            MsgBox("Invalid Data entered in Row :" & intCtr & " Column : Price", MsgBoxStyle.Information, "Message")
                            GoTo Errorhandler
                        End If
                    End If
                Next
                ' UCase lets this check accept the parameter in any letter case.
                If UCase(gblnCustomerwiseSpecialPrice) = "TRUE" Then
                    If IsNothing(Me.cmbInstName.SelectedItem) Then
                        MsgBox("Please select Customer Name", MsgBoxStyle.Information, "Message")
                        GoTo Errorhandler
                    End If
                End If

                If _StrMode = "ADD" Then
                    If gblnIsRefNoMandatoryForSPPriceandPDCN Then
                        ' Looks for a stored list at this location whose INST_ID matches the
                        ' doctor's col2 and whose REF_NO equals the entered number; single quotes
                        ' are doubled so the values stay inside the SQL literals. Any match
                        ' refuses the save. With no doctor chosen the ID is empty, as the save
                        ' sends it.
                        blnDataRec = bsCustomerMaster.BlnExecuteQry("SELECT * FROM SNDHOINSTPRICE WHERE LOC_ID='" & Replace(Me.cmbPlantName.SelectedItem.col2 & "", "'", "''") & "' AND INST_ID LIKE  '" & Replace(If(Me.cmbDoctorName.SelectedItem Is Nothing, "", Me.cmbDoctorName.SelectedItem.col2) & "", "'", "''") & "' and REF_NO ='" & Replace(Trim(TxtRefNo.Text), "'", "''") & "'")
                        If blnDataRec Then
                            MsgBox("Entered Quation No is already exists.", MsgBoxStyle.Information, "Message")
                            TxtRefNo.Focus()
                            Exit Function
                        End If
                    End If
                End If
            End With
            ValidateForm = True
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Me.Cursor = Cursors.Default
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
Errorhandler:
        Exit Function
    End Function
#Region "Grid Data For Save"
    ''' <summary>
    ''' Turns the grid into the Product table InsertData receives. Only rows with a product ID and a
    ''' price above zero are copied, so a row with ID P1 and price 12.50 is kept while the blank
    ''' trailing row or a row priced 0 is dropped.
    ''' </summary>
    Private Function CreateDataSet() As DataSet
        Dim objDataSet As New DataSet
        Dim objDataTable As DataTable

        objDataTable = objDataSet.Tables.Add("Product")
        Try

            objDataTable.Columns.Add("ProductShortName", Type.GetType("System.String"))
            objDataTable.Columns("ProductShortName").DefaultValue = ""

            objDataTable.Columns.Add("ProductName", Type.GetType("System.String"))
            objDataTable.Columns("ProductName").DefaultValue = ""

            objDataTable.Columns.Add("ProductID", Type.GetType("System.String"))
            objDataTable.Columns("ProductID").DefaultValue = ""

            objDataTable.Columns.Add("BatchExists", Type.GetType("System.String"))
            objDataTable.Columns("BatchExists").DefaultValue = ""

            objDataTable.Columns.Add("FromDate", Type.GetType("System.String"))
            objDataTable.Columns("BatchExists").DefaultValue = ""

            objDataTable.Columns.Add("ToDate", Type.GetType("System.String"))
            objDataTable.Columns("BatchExists").DefaultValue = ""


            objDataTable.Columns.Add("ProductInstPrice", Type.GetType("System.Double"))
            objDataTable.Columns("ProductInstPrice").DefaultValue = 0

            objDataTable.Columns.Add("KeyColumn", Type.GetType("System.String"))
            objDataTable.Columns("KeyColumn").DefaultValue = ""
            Dim ObjUtil As Utilities.Utilities = New Utilities.Utilities
            Dim intCtr As Integer
            Dim objrow As DataRow
            For intCtr = 1 To Me.flxInstPrice.Rows - 1
                If Me.flxInstPrice.get_TextMatrix(intCtr, EnumFlx.ProductID) <> "" And Val(Me.flxInstPrice.get_TextMatrix(intCtr, EnumFlx.ProductInstPrice)) > 0 Then
                    objrow = objDataSet.Tables(0).NewRow()
                    objrow.Item("ProductID") = Me.flxInstPrice.get_TextMatrix(intCtr, EnumFlx.ProductID)
                    objrow.Item("ProductName") = Me.flxInstPrice.get_TextMatrix(intCtr, EnumFlx.ProductName)
                    objrow.Item("ProductShortName") = Me.flxInstPrice.get_TextMatrix(intCtr, EnumFlx.ProductShortName)
                    ' Empty dates stay empty; others are rewritten by DateInDBFormat.
                    objrow.Item("FromDate") = IIf(Me.flxInstPrice.get_TextMatrix(intCtr, EnumFlx.FromDate) = "", "", ObjUtil.DateInDBFormat(Me.flxInstPrice.get_TextMatrix(intCtr, EnumFlx.FromDate)))
                    objrow.Item("ToDate") = IIf(Me.flxInstPrice.get_TextMatrix(intCtr, EnumFlx.ToDate) = "", "", ObjUtil.DateInDBFormat(Me.flxInstPrice.get_TextMatrix(intCtr, EnumFlx.ToDate)))
                    objrow.Item("BatchExists") = Me.flxInstPrice.get_TextMatrix(intCtr, EnumFlx.BatchExists)
                    ' The price text goes into a Double column, so the DataRow converts it; the
                    ' test above already required Val to be above zero.
                    objrow.Item("ProductInstPrice") = Me.flxInstPrice.get_TextMatrix(intCtr, EnumFlx.ProductInstPrice)
                    objrow.Item("KeyColumn") = Me.flxInstPrice.get_TextMatrix(intCtr, EnumFlx.KeyColumn)
                    objDataSet.Tables(0).Rows.Add(objrow)
                End If
            Next
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
        CreateDataSet = objDataSet
    End Function
#End Region
    ''' <summary>
    ''' Asks whether to save: No discards the edits by clearing the form, Cancel returns to editing,
    ''' Yes validates and saves.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim enableOption As Boolean = True
        Dim dsProductInst As DataSet
        Dim bsRateInsti As BusServices.bsRateInsti
        Dim strCusID As String
        Dim strSatusText As String
        Dim strDoctorID As String
        If mblnCanSave = False Or CmdSave.Enabled = False Then
            Exit Sub
        End If
        ' Checked before the prompt, so a failing date format check ends the save without any
        ' question.
        If Not Main.isSystemDateFormatDDMMYYYY(False) Then Exit Sub
        Try
            Select Case MsgBox("Save ?", MsgBoxStyle.YesNoCancel, "Message")
                Case MsgBoxResult.No
                    Me.ClearForm()
                    _StrMode = ""
                    Me.Cursor = Cursors.Default

                Case MsgBoxResult.Cancel
                    Exit Sub
                Case MsgBoxResult.Yes
                    If ValidateForm() = False Then
                        Exit Sub
                    End If
                    Me.Cursor = Cursors.AppStarting
                    ' Editors are hidden before saving so none is left floating over a cleared
                    ' grid.
                    GridControls(False)
                    ' A missing doctor or customer is sent as an empty ID; otherwise the doctor ID
                    ' is col2 and the customer ID col3 of the chosen items.
                    If IsNothing(Me.cmbDoctorName.SelectedItem) Then
                        strDoctorID = ""
                    Else
                        strDoctorID = Me.cmbDoctorName.SelectedItem.col2
                    End If
                    If IsNothing(Me.cmbInstName.SelectedItem) Then
                        strCusID = ""
                    Else
                        strCusID = Me.cmbInstName.SelectedItem.col3
                    End If
                    bsRateInsti = New BusServices.bsRateInsti
                    dsProductInst = New DataSet
                    dsProductInst = CreateDataSet()
                    ' Division-wise pricing sends the chosen division's col2; otherwise
                    ' gStrLOBCode goes in that place.
                    If UCase(gblnLobwiseSpecialPrice) = "TRUE" Then
                        strSatusText = bsRateInsti.InsertData(gStrCompCode, Me.cmbPlantName.SelectedItem.col2, strCusID, Me.mskFrom.Value, Me.mskUpTo.Value, dsProductInst, gStrLocCode, gstrUserId, gStrLoginDate, gstrSystemIPAddress, Me.cmbDivision.SelectedItem.col2, gblnLobwiseSpecialPrice, strDoctorID, TxtRefNo.Text, dtRefDate.Value)
                    Else
                        strSatusText = bsRateInsti.InsertData(gStrCompCode, Me.cmbPlantName.SelectedItem.col2, strCusID, Me.mskFrom.Value, Me.mskUpTo.Value, dsProductInst, gStrLocCode, gstrUserId, gStrLoginDate, gstrSystemIPAddress, gStrLOBCode, gblnLobwiseSpecialPrice, strDoctorID, TxtRefNo.Text, dtRefDate.Value)
                    End If
                    MsgBox(strSatusText, MsgBoxStyle.Information, "Message")
                    ' Success is recognised only by the word Successfully in the returned text;
                    ' any other reply leaves the form as it is so the user can correct and retry.
                    If strSatusText.Contains("Successfully") Then
                        Me.ClearForm()
                        CmdEdit.Enabled = enableOption And mblnCanEdit
                        CmdSave.Enabled = False

                        MainFgColName()
                        CmdFind.Enabled = enableOption And mblnCanFind
                        mskFrom.Checked = False
                        mskUpTo.Checked = False
                        cmbInstName.Enabled = True
                        ' Only HDOF may pick a location again; other locations stay locked to
                        ' their own.
                        If UCase(gStrLocCode) = UCase("HDOF") Then
                            cmbPlantName.Enabled = True
                        Else
                            cmbPlantName.Enabled = False
                        End If
                    End If
                    Me.Cursor = Cursors.Default
            End Select
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Empties the grid and header fields and sets ADD mode without touching button states.
    ''' </summary>
    Private Sub ClearForm()
        Try
            flxInstPrice.Rows = 1
            cmbInstName.Text = ""
            cmbDoctorName.Text = ""
            TxtRefNo.Text = ""
            If UCase(gStrLocCode) = UCase("HDOF") Then
                cmbPlantName.Text = ""
                cmbPlantName.SelectedIndex = -1
            Else
                ' A single-location login gets its own location reselected; since changing that
                ' selection empties the customer combo, cmbPlantValidate refills customers and
                ' doctors.
                cmbPlantName.Text = gstrLocationName
                cmbPlantName.SelectedIndex = 0
                Call cmbPlantValidate()

            End If
            cmbDivision.SelectedIndex = -1
            cmbInstName.SelectedIndex = -1
            cmbDoctorName.SelectedIndex = -1
            cmbProd_name.SelectedIndex = -1
            ' Both validity pickers go back to the login date.
            mskFrom.Value = gStrLoginDate
            mskUpTo.Value = gStrLoginDate
            cmbProd_name.Text = ""
            txtInstPrice.Text = ""
            _StrMode = "ADD"
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Full reset to ADD mode: clears the data through ClearForm, restores button states from the
    ''' permission flags, unlocks the header fields and empties the result list.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Dim blnEnable As Boolean = True
        Try
            GridControls(False)
            ClearForm()
            MainFgColName()
            mskFrom.Checked = False
            mskUpTo.Checked = False
            CmdEdit.Enabled = blnEnable And mblnCanEdit
            CmdFind.Enabled = blnEnable And mblnCanFind
            CmdSave.Enabled = False
            FlxList.Rows = 1
            cmbInstName.Enabled = True
            cmbPlantName.Enabled = True
            cmbDivision.Enabled = True
            cmbDoctorName.Enabled = True
            TxtRefNo.Enabled = True
            dtRefDate.Enabled = True
            mskFrom.Checked = False
            mskUpTo.Checked = False
            mskFrom.Enabled = True
            mskUpTo.Enabled = True
            dtRefDate.Checked = False

            ' Overrides the unlock above: outside HDOF the location stays locked.
            If UCase(gStrLocCode) = UCase("HDOF") Then
                cmbPlantName.Enabled = True
            Else
                cmbPlantName.Enabled = False
            End If

            TxtRefNo.ReadOnly = False
            dtRefDate.Value = gStrLoginDate
            _StrMode = "ADD"

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub


#End Region

#Region "TextBoxes"
    ''' <summary>
    ''' The key is passed to Numeric_n_Decimals together with the current text, 9999999.99 and 2;
    ''' whether it reaches the box depends on what that routine does with e.
    ''' </summary>
    Private Sub txtInstPrice_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtInstPrice.KeyPress
        Try
            Call Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtInstPrice.Text, 9999999.99, 2, False)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Leaving the price box on the last row of a named product appends a fresh row and arms
    ''' EnterCell for it; leaving it on a row without a product disarms EnterCell.
    ''' </summary>
    Private Sub txtInstPrice_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInstPrice.Validated
        Try
            If flxInstPrice.get_TextMatrix(flxInstPrice.Row, EnumFlx.ProductName) <> "" Then
                If flxInstPrice.Row = flxInstPrice.Rows - 1 Then
                    flxInstPrice.Rows = flxInstPrice.Rows + 1
                    flxInstPrice.Row = flxInstPrice.Rows - 1
                    blnEnter_Cell = True
                End If
            Else
                blnEnter_Cell = False
            End If
        Catch ex As Exception
            MsgBox("Error :" & ex.Message)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' KeyPreview sends key presses here first; four control-character codes run Edit, Save, Find
    ''' or Cancel when that button is visible, and code 1 is ignored. Edit, Save and Find recheck
    ''' their own Enabled state.
    ''' </summary>
    Private Sub frmRateInsti_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If Asc(e.KeyChar) = 1 Then Exit Sub
        If Asc(e.KeyChar) = 5 Then
            If CmdEdit.Visible Then CmdEdit_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 19 Then
            If CmdSave.Visible Then CmdSave_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 6 Then
            If CmdFind.Visible Then CmdFind_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 18 Then
            If CmdCancel.Visible Then CmdCancel_Click(sender, e)
        End If

    End Sub
    ''' <summary>
    ''' Searches saved price lists for the header selection and lists them on the List tab.
    ''' </summary>
    Private Sub CmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFind.Click

        Dim dtFrom As Date
        Dim dtTo As Date
        Dim bsCustomerMaster As BusServices.bsRateInsti
        Dim ObjUtilities As Utilities.Utilities
        Dim intCtr As Integer
        If mblnCanFind = False Or CmdFind.Enabled = False Then
            Exit Sub
        End If
        ObjUtilities = New Utilities.Utilities

        Try
            Me.Cursor = Cursors.AppStarting
            If ValidateEntry() = False Then
                Exit Sub
            End If

            bsCustomerMaster = New BusServices.bsRateInsti

            ' Unchecked pickers widen the search to 1950 through 2050, and an unselected customer
            ' or doctor is sent as %.
            dtFrom = CDate("01/01/1950")
            dtTo = CDate("01/01/2050")
            Dim strCusId As String = "%"
            Dim strDoctorId As String = "%"

            If Not cmbInstName.SelectedItem Is Nothing Then
                strCusId = cmbInstName.SelectedItem.col3
            End If
            If Not cmbDoctorName.SelectedItem Is Nothing Then
                strDoctorId = cmbDoctorName.SelectedItem.col2
            End If

            If mskFrom.Checked Then
                dtFrom = mskFrom.Value
            End If
            If mskUpTo.Checked Then
                dtTo = mskUpTo.Value
            End If

            If UCase(gblnLobwiseSpecialPrice) = "TRUE" Then
                madoProductInstCustomerRs = bsCustomerMaster.OpenProductInstPrices(Me.cmbDivision.SelectedItem.col2, Me.cmbPlantName.SelectedItem.col2, strCusId, dtFrom, dtTo, gblnLobwiseSpecialPrice, strDoctorId)
            Else
                madoProductInstCustomerRs = bsCustomerMaster.OpenProductInstPrices(gStrLOBCode, Me.cmbPlantName.SelectedItem.col2, strCusId, dtFrom, dtTo, gblnLobwiseSpecialPrice, strDoctorId)
            End If
            Call MainFgColName()
            If Not IsNothing(madoProductInstCustomerRs) Then
                ' Only list rows of the login company are shown.
                madoProductInstCustomerRs.Tables(1).DefaultView.RowFilter = "COM_ID='" & gStrCompCode & "'"
                If madoProductInstCustomerRs.Tables(1).DefaultView.Count > 0 Then
                    ' Rows are appended after the header; nulls become empty text, so every list
                    ' cell holds a string FillFlx can filter on.
                    Me.FlxList.Rows = 1
                    For intCtr = 0 To madoProductInstCustomerRs.Tables(1).DefaultView.Count - 1
                        With Me
                            .FlxList.Rows = .FlxList.Rows + 1
                            .FlxList.Row = .FlxList.Rows - 1
                            .FlxList.set_TextMatrix(.FlxList.Row, FlxListCols.CustID, IIf(IsDBNull(Me.madoProductInstCustomerRs.Tables(1).DefaultView(intCtr).Item("ACC_ID")), "", Me.madoProductInstCustomerRs.Tables(1).DefaultView(intCtr).Item("ACC_ID")))
                            .FlxList.set_TextMatrix(.FlxList.Row, FlxListCols.CustName, IIf(IsDBNull(Me.madoProductInstCustomerRs.Tables(1).DefaultView(intCtr).Item("ACC_NAME")), "", Me.madoProductInstCustomerRs.Tables(1).DefaultView(intCtr).Item("ACC_NAME")))
                            .FlxList.set_TextMatrix(.FlxList.Row, FlxListCols.LocID, IIf(IsDBNull(Me.madoProductInstCustomerRs.Tables(1).DefaultView(intCtr).Item("LOC_ID")), "", Me.madoProductInstCustomerRs.Tables(1).DefaultView(intCtr).Item("LOC_ID")))
                            .FlxList.set_TextMatrix(.FlxList.Row, FlxListCols.FromDate, IIf(IsDBNull(Me.madoProductInstCustomerRs.Tables(1).DefaultView(intCtr).Item("From_Date")), "", Me.madoProductInstCustomerRs.Tables(1).DefaultView(intCtr).Item("From_Date")))
                            .FlxList.set_TextMatrix(.FlxList.Row, FlxListCols.ToDate, IIf(IsDBNull(Me.madoProductInstCustomerRs.Tables(1).DefaultView(intCtr).Item("To_Date")), "", Me.madoProductInstCustomerRs.Tables(1).DefaultView(intCtr).Item("To_Date")))
                            .FlxList.set_TextMatrix(.FlxList.Row, FlxListCols.InstID, IIf(IsDBNull(Me.madoProductInstCustomerRs.Tables(1).DefaultView(intCtr).Item("INST_ID")), "", Me.madoProductInstCustomerRs.Tables(1).DefaultView(intCtr).Item("INST_ID")))
                            .FlxList.set_TextMatrix(.FlxList.Row, FlxListCols.InstName, IIf(IsDBNull(Me.madoProductInstCustomerRs.Tables(1).DefaultView(intCtr).Item("INST_NAME")), "", Me.madoProductInstCustomerRs.Tables(1).DefaultView(intCtr).Item("INST_NAME")))
                            .FlxList.set_TextMatrix(.FlxList.Row, FlxListCols.RefNo, IIf(IsDBNull(Me.madoProductInstCustomerRs.Tables(1).DefaultView(intCtr).Item("REF_NO")), "", Me.madoProductInstCustomerRs.Tables(1).DefaultView(intCtr).Item("REF_NO")))
                        End With
                    Next
                Else
                    ' The form is cleared; the List tab is selected afterwards in either case.
                    MsgBox("Record Not Found", MsgBoxStyle.Information, "Message")
                    ClearForm()
                    Me.TabControl1.SelectedIndex = 0
                End If
            End If
            Me.TabControl1.SelectedIndex = 1
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Double-clicking a data row opens that price list through FillFlx and switches to the Details
    ''' tab; a double-click on the header row only moves the current row to the first data row.
    ''' </summary>
    Private Sub FlxList_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlxList.DblClick
        Dim blnEnableOption As Boolean = True
        Dim DataCol As Integer
        Try
            If Me.FlxList.Rows <= 1 Then Exit Sub

            If Me.FlxList.MouseRow = 0 Then   ' ~ for sorting purpose
                If Me.FlxList.Rows = Me.FlxList.FixedRows Then Exit Sub
                DataCol = Me.FlxList.Col
                Me.FlxList.Row = Me.FlxList.FixedRows
            ElseIf Me.FlxList.Row > 0 Then
                If Not IsNothing(madoProductInstCustomerRs) Then
                    ' Tables(0) must hold product rows, otherwise nothing opens.
                    If madoProductInstCustomerRs.Tables(0).Rows.Count > 0 Then
                        FillFlx(madoProductInstCustomerRs)
                        ' The doctor text is taken from the list's Inst Name column.
                        cmbDoctorName.Text = Me.FlxList.get_TextMatrix(Me.FlxList.Row, FlxListCols.InstName)
                        TabControl1.SelectedIndex = 0
                        CmdEdit.Enabled = blnEnableOption And mblnCanEdit
                    End If
                End If
            End If
            ' Editors stay inactive until Edit is pressed.
            blnEnter_Cell = False
        Catch ex As Exception
            ' Any error drops the search result, so the list must be searched again before a row
            ' can be opened.
            madoProductInstCustomerRs = Nothing
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub
    ''' <summary>
    ''' A new location invalidates the loaded customers, so the customer combo stays empty until a
    ''' reload fills it.
    ''' </summary>
    Private Sub cmbPlantName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPlantName.SelectedIndexChanged
        Try
            cmbInstName.Items.Clear()
            cmbInstName.Text = ""
            cmbInstName.SelectedIndex = -1
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Focus returns to the location combo every time the form is activated.
    ''' </summary>
    Private Sub frmRateInsti_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        cmbPlantName.Focus()
    End Sub

    ''' <summary>
    ''' Reloads customers for the chosen division when division-wise pricing is on, or for
    ''' gStrLOBCode otherwise, and the doctors of the same location; HDOF uses the chosen
    ''' location's col2, other logins their own location.
    ''' </summary>
    Private Sub cmbDivision_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDivision.Validated
        Try
            If Not Me.cmbPlantName.SelectedItem Is Nothing Then
                If Not Me.cmbDivision.SelectedItem Is Nothing Then
                    Me.Cursor = Cursors.AppStarting
                    Dim rsInst As New DataSet
                    Dim objWsSales As New BusServices.WsOrderEntry.SndOrderEntry
                    Dim bsCustomer As New BusServices.bsOrderEntry
                    If UCase(gStrLocCode) = UCase("HDOF") Then
                        If UCase(gblnLobwiseSpecialPrice) = "TRUE" Then
                            rsInst = bsCustomer.GetAccMasters(Me.cmbDivision.SelectedItem.col2, Me.cmbPlantName.SelectedItem.col2, gStrCompCode, objWsSales)
                        Else
                            rsInst = bsCustomer.GetAccMasters(gStrLOBCode, Me.cmbPlantName.SelectedItem.col2, gStrCompCode, objWsSales)
                        End If
                    Else
                        If UCase(gblnLobwiseSpecialPrice) = "TRUE" Then
                            rsInst = bsCustomer.GetAccMasters(Me.cmbDivision.SelectedItem.col2, gStrLocCode, gStrCompCode, objWsSales)
                        Else
                            rsInst = bsCustomer.GetAccMasters(gStrLOBCode, gStrLocCode, gStrCompCode, objWsSales)
                        End If
                    End If

                    ' A web service error aborts before the customer combo is cleared.
                    If objWsSales.ErrorMessage <> "" Then
                        MsgBox(objWsSales.ErrorMessage, MsgBoxStyle.Information, "Message")
                        Exit Sub
                    End If
                    With New Utilities.Utilities
                        Me.cmbInstName.Items.Clear()
                        Me.cmbInstName.Text = ""
                        Me.cmbInstName.SelectedIndex = -1
                        Dim FldsDisp(3) As String
                        FldsDisp(0) = "ACC_NAME"
                        FldsDisp(1) = "ACC_CODE"
                        FldsDisp(2) = "ACC_ID"
                        FldsDisp(3) = "CUST_TYPE_ID"
                        Call .Fill_IBISCombo(Me.cmbInstName, rsInst, FldsDisp)
                        ' Doctors are loaded as in cmbPlantValidate, so col2 of a doctor item is ACC_ID.
                        ReDim FldsDisp(1)
                        FldsDisp(0) = "ACC_NAME"
                        FldsDisp(1) = "ACC_ID"
                        Call .Fill_IBISCombo(Me.cmbDoctorName, New BusServices.bsBonusMaster().GetDoctors(If(UCase(gStrLocCode) = UCase("HDOF"), Me.cmbPlantName.SelectedItem.col2, gStrLocCode), gStrCompCode), FldsDisp)
                    End With
                    bsCustomer = Nothing
                    rsInst = Nothing
                    objWsSales = Nothing
                    Me.Cursor = Cursors.Default
                End If
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub cmbInstName_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbInstName.Validated
        Try
            If gblnLobwiseSpecialPrice = UCase("FALSE") Then
                If Not Me.cmbInstName.SelectedItem Is Nothing Then
                    Me.Cursor = Cursors.AppStarting
                    Dim rsInst As New DataSet
                    Dim objWsSales As New BusServices.WsOrderEntry.SndOrderEntry
                    Dim bsCustomer As New BusServices.bsOrderEntry
                    Dim strCustID As String = "%"
                    If Not Me.cmbInstName.SelectedItem Is Nothing Then
                        strCustID = Me.cmbInstName.SelectedItem.col3
                    End If

                    bsCustomer = Nothing
                    rsInst = Nothing
                    objWsSales = Nothing
                    Me.Cursor = Cursors.Default
                End If
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub
End Class
