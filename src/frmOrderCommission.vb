Option Explicit On 

Imports BusServices
Imports Utilities
Imports utilities.Validation
Imports utilities.MyUtility
Imports utilities.friend_func
Imports System.Configuration.ConfigurationSettings
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports CALDEMEX.ModGlobal

''' <summary>
''' Records commission order lines for one agent and header date, and opens saved orders for review
''' and editing. Load fills the agent, product and commission-type lists from the master service,
''' builds empty Header, Details and DetailsType tables in dstdetails, and binds the Details table
''' to the line grid. Add to List and Update List change Details and DetailsType in memory only;
''' Save sends the whole dataset to the order-commission service in one call. Find lists saved
''' headers for the chosen agent and date, and a double-click on one replaces dstdetails with the
''' service's copy of that order. _StrMode decides which duplicate checks and header rows are
''' applied.
''' </summary>
Public Class frmOrderCommission

    ''' <summary>
    ''' The seven rights flags are passed to SetRightsAndlabels1 at load, and each button handler
    ''' exits early when its flag is False, whatever the button's Enabled state.
    ''' </summary>
    Private mblnCanAdd As Boolean
    Private mblnCanEdit As Boolean
    Private mblnCanSave As Boolean
    Private mblnCanFind As Boolean
    Private mblnCanDelete As Boolean
    Private mblnCanRefresh As Boolean
    Private mblnCanPrint As Boolean
    ''' <summary>
    ''' Passed to SetRightsAndlabels1 during Load, so the caller must set it before the form is
    ''' shown.
    ''' </summary>
    Public strMnuItem As String
    ''' <summary>
    ''' Holds "ADD" or "EDIT" and stays empty until Add or Edit is pressed. Cancel never resets it,
    ''' so it keeps the last mode until another button sets it.
    ''' </summary>
    Private _StrMode As String
    ''' <summary>
    ''' False while Load binds the combos, so the product/code sync handlers stay idle during
    ''' binding; True once Load ends.
    ''' </summary>
    Private _FormLoad As Boolean
    ''' <summary>
    ''' Working set for the open order: tables Header, Details and DetailsType. It starts with the
    ''' local schema from Load and is replaced wholesale by the service's dataset when a saved order
    ''' is opened.
    ''' </summary>
    Private dstdetails As New DataSet

    Private Sub frmOrderCommission_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Runs on every close, whether by Save, Cancel or the window's close box.
        EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' KeyPreview is on in the designer, so these shortcuts reach the form before the focused
    ''' control. The codes are the ASCII control characters for Ctrl+A (Add), Ctrl+S (Save), Ctrl+E
    ''' (Edit), Ctrl+F (Find) and Ctrl+R (Cancel).
    ''' </summary>
    Private Sub FrmOrderBDS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If Asc(e.KeyChar) = 1 Then
            ' Only the Visible check is made here; each handler then repeats its own rights and
            ' Enabled checks, so a shortcut cannot do more than the button.
            If CmdAdd.Visible Then CmdAdd_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 19 Then
            If CmdSave.Visible Then CmdSave_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 5 Then
            If CmdEdit.Visible Then CmdEdit_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 6 Then
            If CmdFind.Visible Then CmdFind_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 18 Then
            If CmdCancel.Visible Then CmdCancel_Click(sender, e)
        End If
    End Sub

    Private Sub FrmOrderBDS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim ObjMasterEntry As BusServices.WsCommissionMaster.WsCommissionMaster = New BusServices.WsCommissionMaster.WsCommissionMaster
            Dim dsMainData As New DataSet
            Dim StrForm As String = "HDOF"

            _FormLoad = False
            ' The master service returns one dataset whose Agent, Product and CommissionType
            ' tables Fillcombo reads by name.
            dsMainData = ObjMasterEntry.FrmCommisionMaster_Load(StrForm)

            Call SetRightsAndlabels1(Me.strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            Call Fillcombo(dsMainData)
            ' Header, Details and DetailsType must be added before the grid is bound and before
            ' CmdCancel_Click clears their rows. Adding them a second time to the same dataset
            ' would throw, since DataSet table names must be unique.
            Call GetHeader()
            Call GetDetails()
            Call GetDetailsType()
            dgrdOrderCom.DataSource = dstdetails.Tables("Details")
            ' SetGrid looks columns up by name, so it has to follow the DataSource assignment that
            ' creates them.
            Call SetGrid()
            ' Reuses the Cancel handler to put buttons, dates and tables in their idle state.
            Call CmdCancel_Click(sender, e)

            ' Set after Cancel so the grid opens with no blank new-row line and no in-place
            ' editing; lines change only through the buttons.
            dgrdOrderCom.AllowUserToAddRows = False
            dgrdOrderCom.ReadOnly = True
            _FormLoad = True

        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' The four lists are bound here once, at load. The handlers below index a combo's DataSource
    ''' rows with the combo's SelectedIndex, which holds because each combo is bound to its own
    ''' table in its own sort order.
    ''' </summary>
    Public Sub Fillcombo(ByVal dstdata As DataSet)

        cmbPartyName.DataSource = dstdata.Tables("Agent")
        cmbPartyName.DisplayMember = "ACC_NAME"
        cmbPartyName.ValueMember = "ACC_ID"
        cmbPartyName.SelectedIndex = -1

        ' Each product combo gets a separate copy of the sorted view, so the two keep independent
        ' positions. Reading Rows(i) from a copy gives the row shown at index i in that combo.
        dstdata.Tables("Product").DefaultView.Sort = "Prod_name"
        cmbProduct.DataSource = dstdata.Tables("Product").DefaultView.ToTable.Copy
        cmbProduct.DisplayMember = "PROD_NAME"
        cmbProduct.ValueMember = "PROD_ID"
        cmbProduct.SelectedIndex = -1

        ' The same source table is re-sorted by code for the second copy. The copy made above is
        ' unaffected because ToTable already materialized it.
        dstdata.Tables("Product").DefaultView.Sort = "Prod_Code"
        cmbProductCode.DataSource = dstdata.Tables("Product").DefaultView.ToTable.Copy
        cmbProductCode.DisplayMember = "PROD_CODE"
        cmbProductCode.ValueMember = "PROD_ID"
        cmbProductCode.SelectedIndex = -1

        ' Bound straight to the table with no sort, so item i of the checked list is always row i
        ' of the CommissionType table; the commission loops rely on this.
        ChkListComType.DataSource = dstdata.Tables("CommissionType")
        ChkListComType.DisplayMember = "CommissionType_Name"
        ChkListComType.ValueMember = "CommissionType_ID"

    End Sub

    ''' <summary>
    ''' Sync from code to name when the user commits a choice in the code box. FindString does a
    ''' prefix match, so a name that starts another longer name selects the first one in sort order;
    ''' no match gives -1 and clears the product selection.
    ''' </summary>
    Private Sub cmbProductCode_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProductCode.SelectionChangeCommitted
        Dim StrProdCode As String
        StrProdCode = CType(cmbProductCode.DataSource, DataTable).Rows(cmbProductCode.SelectedIndex)("Prod_Name")
        cmbProduct.SelectedIndex = cmbProduct.FindString(StrProdCode)
    End Sub

    ''' <summary>
    ''' Keeps the code box aligned when the product selection changes by code or by the user, once
    ''' loading is over.
    ''' </summary>
    Private Sub cmbProduct_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProduct.SelectedIndexChanged
        If _FormLoad Then
            ' The hidden TextBox1 receives the selected product id.
            TextBox1.Text = cmbProduct.SelectedValue
            ' Index 0 selects the same product id in the other list; every other index copies the
            ' code text from the matching row, and setting Text on a bound combo can change its
            ' selection and raise that combo's own handler.
            If cmbProduct.SelectedIndex = 0 Then cmbProductCode.SelectedValue = cmbProduct.SelectedValue Else _
            cmbProductCode.Text = CType(cmbProduct.DataSource, DataTable).Rows(cmbProduct.SelectedIndex)("PROD_CODE")
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the product handler: writes the id into the hidden TextBox2 and pushes the name
    ''' into the product box.
    ''' </summary>
    Private Sub cmbProductCode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProductCode.SelectedIndexChanged
        If _FormLoad Then
            TextBox2.Text = cmbProductCode.SelectedValue
            If cmbProductCode.SelectedIndex = 0 Then cmbProduct.SelectedValue = cmbProductCode.SelectedValue Else _
            cmbProduct.Text = CType(cmbProductCode.DataSource, DataTable).Rows(cmbProductCode.SelectedIndex)("PROD_NAME")
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the code-box commit: looks up the code of the committed product and selects the
    ''' first code that starts with it.
    ''' </summary>
    Private Sub cmbProduct_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProduct.SelectionChangeCommitted
        Dim StrProdCode As String
        StrProdCode = CStr(CType(cmbProduct.DataSource, DataTable).Rows(cmbProduct.SelectedIndex)("Prod_Code"))
        cmbProductCode.SelectedIndex = cmbProductCode.FindString(StrProdCode)
    End Sub

    ''' <summary>
    ''' Builds the empty schema for order lines. SetGrid, Add to List, Update List and the duplicate
    ''' scans all read these columns by name.
    ''' </summary>
    Private Sub GetDetails()
        Dim dtDetailsData As New DataTable

        With dtDetailsData.Columns
            .Add("ORDERBDS_ID", Type.GetType("System.String"))
            .Add("ORDERBDSDETAILS_ID", Type.GetType("System.String"))
            .Add("ORDER_NO", Type.GetType("System.String"))
            .Add("ORDER_DATE", Type.GetType("System.DateTime"))
            .Add("PROD_ID", Type.GetType("System.String"))
            .Add("PROD_CODE", Type.GetType("System.String"))
            .Add("PROD_NAME", Type.GetType("System.String"))
            ' QTY, RATE and VALUE are Double columns, so the values written from Val() are stored
            ' as numbers.
            .Add("QTY", Type.GetType("System.Double"))
            .Add("RATE", Type.GetType("System.Double"))
            .Add("VALUE", Type.GetType("System.Double"))
            .Add("CommissionType", Type.GetType("System.String"))
        End With

        dtDetailsData.TableName = "Details"
        dstdetails.Tables.Add(dtDetailsData)
    End Sub

    ''' <summary>
    ''' Builds the link table with one row per commission type checked on a line.
    ''' </summary>
    Private Sub GetDetailsType()
        Dim dtDetailsTypeData As New DataTable

        With dtDetailsTypeData.Columns
            .Add("ORDERBDS_ID", Type.GetType("System.String"))
            .Add("ORDERBDSDETAILS_ID", Type.GetType("System.String"))
            .Add("PROD_ID", Type.GetType("System.String"))
            .Add("CommissionType_ID", Type.GetType("System.String"))
        End With

        dtDetailsTypeData.TableName = "DetailsType"
        dstdetails.Tables.Add(dtDetailsTypeData)
    End Sub

    ''' <summary>
    ''' Hides the id columns and sets captions and widths. It throws if the bound table lacks any
    ''' named column, so the service's Details table must carry the same names.
    ''' </summary>
    Private Sub SetGrid()
        With dgrdOrderCom
            .RowHeadersWidth = 20
            .Columns("ORDERBDS_ID").Visible = False
            .Columns("ORDERBDSDETAILS_ID").Visible = False

            .Columns("ORDER_NO").HeaderText = "Order No"
            .Columns("ORDER_NO").Width = 70
            .Columns("ORDER_DATE").HeaderText = "Order Date"
            .Columns("ORDER_DATE").Width = 70

            .Columns("PROD_ID").Visible = False
            .Columns("PROD_CODE").HeaderText = "Product Code"
            .Columns("PROD_CODE").Width = 90
            .Columns("PROD_NAME").HeaderText = "Product Name"
            .Columns("PROD_NAME").Width = 170

            .Columns("QTY").HeaderText = "Qty"
            .Columns("QTY").Width = 70
            .Columns("QTY").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("RATE").HeaderText = "Rate"
            .Columns("RATE").Width = 70
            .Columns("RATE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("VALUE").HeaderText = "Value"
            .Columns("VALUE").Width = 70
            .Columns("VALUE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("CommissionType").HeaderText = "Commission Type"
            .Columns("CommissionType").Width = 90

        End With
    End Sub

    ''' <summary>
    ''' Empty schema for the single header row; Save adds that row only in ADD mode.
    ''' </summary>
    Private Sub GetHeader()
        Dim dtData As New DataTable
        With dtData.Columns
            .Add("ORDERBDS_ID", Type.GetType("System.String"))
            .Add("ACC_ID", Type.GetType("System.String"))
            .Add("ACC_NAME", Type.GetType("System.String"))
            .Add("ORDERBDS_DATE", Type.GetType("System.DateTime"))
        End With
        dtData.TableName = "Header"
        dstdetails.Tables.Add(dtData)
    End Sub

    ''' <summary>
    ''' Adds one line to Details and one DetailsType row per checked commission type, in memory
    ''' only. Nothing reaches the database until Save.
    ''' </summary>
    Private Sub cmdAddtolist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddtolist.Click
        Dim DrNew, DrTyp As DataRow
        Dim dsHeader As DataSet
        Dim ObjOrderCommission As WsOrderCommission.WsOrderCommission
        Dim blnDuplicateRecord As Boolean
        Dim blnDuplicateRecordProd As Boolean
        Dim StrCommissionName As String
        Dim StrCommissionID As String
        Dim StrCommisionType As String

        Try
            ' Stops on the first failed check; ValidateDetails has already shown its message.
            If Not ValidateDetails() Then Exit Sub

            dsHeader = New DataSet
            ObjOrderCommission = New BusServices.WsOrderCommission.WsOrderCommission
            ' Both server checks run only in ADD mode. In EDIT mode a new line is checked only
            ' against the lines already in the grid, by ValidateDetails.
            If _StrMode = "ADD" Then
                ' Asks the service whether this agent already has orders for the header date; if
                ' so the detail fields are cleared and nothing is added.
                blnDuplicateRecord = ObjOrderCommission.DoesPartyExists(cmbPartyName.SelectedValue, dtDate.Value)
                If blnDuplicateRecord Then
                    MsgBox("Orders are already exists in this Period.", MsgBoxStyle.Information, "Message")
                    Call clearform()
                    Exit Sub
                End If
            End If
            If _StrMode = "ADD" Then
                ' Second server check, on agent, order number, order date and product.
                blnDuplicateRecordProd = ObjOrderCommission.CheckOrderNoExits(cmbPartyName.SelectedValue, txtOrderNo.Text, dtOrderDate.Value, cmbProduct.SelectedValue)
                If blnDuplicateRecordProd Then
                    MsgBox("Order No " & txtOrderNo.Text & " is alredy exists against Agent " & cmbPartyName.Text & "", MsgBoxStyle.Information, "Message")
                    Call clearform()
                    Exit Sub
                End If
            End If

            StrCommissionName = ""
            StrCommisionType = ""
            StrCommissionID = ""

            ' Builds the CommissionType text from the part of each checked item's text before its
            ' first "-". With "C1-Cash" and "C2-Credit" checked, the first pass gives "C1" and the
            ' second gives "C1, C2". An item text with no "-" makes Substring throw and the catch
            ' shows the message.
            For Iterator As Integer = 0 To ChkListComType.Items.Count - 1
                DrTyp = CType(ChkListComType.DataSource, DataTable).Rows(Iterator)
                If ChkListComType.GetItemChecked(Iterator) = True Then
                    If StrCommissionName = "" Then
                        StrCommissionName = ChkListComType.GetItemText(ChkListComType.Items(Iterator))
                        StrCommisionType = StrCommissionName.Substring(0, StrCommissionName.IndexOf("-"))
                    Else
                        ' The running prefix list is joined to the whole new item text, then cut
                        ' again at the first "-", which falls inside the new item; so only the new
                        ' prefix is appended.
                        StrCommissionName = StrCommisionType & ", " & ChkListComType.GetItemText(ChkListComType.Items(Iterator))
                        StrCommisionType = StrCommissionName.Substring(0, StrCommissionName.IndexOf("-"))
                    End If
                End If
                DrTyp = Nothing
            Next

            ' Ids stay empty on lines added here; they come only from a saved order loaded from
            ' the service.
            DrNew = dstdetails.Tables("Details").NewRow
            DrNew("ORDER_NO") = txtOrderNo.Text
            ' The date goes into the DateTime column as a date, whatever the machine's date format.
            DrNew("ORDER_DATE") = dtOrderDate.Value.Date
            DrNew("PROD_ID") = cmbProduct.SelectedValue
            DrNew("Prod_Code") = cmbProductCode.Text
            DrNew("PROD_NAME") = cmbProduct.Text
            DrNew("QTY") = Val(txtQty.Text)
            DrNew("RATE") = Val(txtRate.Text)
            ' VALUE is quantity times rate rounded to 2 decimals; for example qty 4 and rate 12.75
            ' give 51. Val reads the leading number of the text, so empty text counts as 0.
            DrNew("VALUE") = Math.Round(Val(txtQty.Text) * Val(txtRate.Text), 2)
            DrNew("CommissionType") = StrCommisionType
            dstdetails.Tables("Details").Rows.Add(DrNew)

            ' One DetailsType row per checked type. These rows carry only Prod_ID and
            ' CommissionType_ID, so for new lines the product id is the only thing tying the row
            ' to its line.
            For Iterator As Integer = 0 To ChkListComType.Items.Count - 1
                DrTyp = CType(ChkListComType.DataSource, DataTable).Rows(Iterator)
                If ChkListComType.GetItemChecked(Iterator) = True Then
                    DrNew = dstdetails.Tables("DetailsType").NewRow
                    DrNew("Prod_ID") = cmbProduct.SelectedValue
                    DrNew("CommissionType_ID") = DrTyp("CommissionType_ID")
                    dstdetails.Tables("DetailsType").Rows.Add(DrNew)
                End If
                DrTyp = Nothing
            Next

            ' Clears the entry fields and checks for the next line; the agent and header date stay
            ' as they are.
            clearform()

            dgrdOrderCom.AllowUserToDeleteRows = True
            dgrdOrderCom.AllowUserToAddRows = False
            dgrdOrderCom.ReadOnly = True

            dgrdOrderCom.Refresh()

            ' Marks every Details row as unchanged, so RowState no longer tells new lines from
            ' loaded ones.
            dstdetails.Tables("Details").AcceptChanges()

        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub txtQty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtQty.KeyPress
        ' Both boxes use the shared key filter with the same limit of 9999999 and 2 decimals.
        ModGlobal.Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtQty.Text, 9999999, 2, False)
    End Sub

    Private Sub txtRate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRate.KeyPress
        ModGlobal.Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtRate.Text, 9999999, 2, False)
    End Sub

    ''' <summary>
    ''' Resets only the line-entry fields and checks; the agent, header date, tables and buttons are
    ''' left alone.
    ''' </summary>
    Private Sub clearform()
        Try
            cmbProduct.Text = ""
            cmbProductCode.Text = ""
            txtOrderNo.Text = ""
            ' Order date falls back to the login date kept in ModGlobal, not to today's clock.
            dtOrderDate.Value = ModGlobal.gStrLoginDate
            txtQty.Text = ""
            txtRate.Text = ""
            For iterator As Integer = 0 To ChkListComType.Items.Count - 1
                ChkListComType.SetItemChecked(iterator, False)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try

    End Sub

    ''' <summary>
    ''' Returns the form to its idle state: line fields cleared, header fields unlocked, all three
    ''' tables emptied, and only Find and (by rights) Add enabled.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Try
            Me.Cursor = Cursors.AppStarting
            clearform()
            CmdEdit.Enabled = False
            CmdSave.Enabled = False
            CmdDelete.Enabled = False
            CmdFind.Enabled = True
            CmdAdd.Enabled = mblnCanAdd
            cmbPartyName.Enabled = True
            dtDate.Enabled = True
            cmbPartyName.Focus()
            dgrdOrderCom.ReadOnly = True
            cmbPartyName.SelectedIndex = -1
            dtDate.Value = ModGlobal.gStrLoginDate
            dtOrderDate.Value = ModGlobal.gStrLoginDate

            txtInformation.Text = ""

            ' Rows are cleared but the tables stay, so the grid binding and column setup survive.
            ' After an order has been opened, these are the tables of the dataset the service
            ' returned.
            dstdetails.Tables("Details").Rows.Clear()
            dstdetails.Tables("Header").Rows.Clear()
            dstdetails.Tables("DetailsType").Rows.Clear()
            cmdAddtolist.Enabled = True
            cmdUpdate.Visible = False

            ' Unbinds the saved-order list so a stale search result is not left on the List tab.
            dgrdOrderComDetails.DataSource = Nothing

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
            Me.Cursor = Cursors.Default
        End Try
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Starts a new order. The mode must be set first because the Cancel call below leaves _StrMode
    ''' alone, and Cancel re-enables Add and Find, which are then turned off again.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Try
            If Not mblnCanAdd Then Exit Sub
            If Not CmdAdd.Enabled = True Then Exit Sub

            _StrMode = "ADD"
            Call CmdCancel_Click(sender, e)

            ' Save becomes available at once, so a header can be saved before any line is added.
            CmdSave.Enabled = True
            CmdAdd.Enabled = False
            CmdFind.Enabled = False
            cmdAddtolist.Enabled = True
            cmdUpdate.Visible = False

            txtInformation.Text = "Adding Order "
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Asks for confirmation, then sends dstdetails to the service. Cancel resets the form, No
    ''' leaves everything as it is, Yes validates and saves.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim ObjOrderCommission As WsOrderCommission.WsOrderCommission
        Dim strBuilder As String
        Dim DrNew As DataRow
        Try
            If Not mblnCanSave Then Exit Sub
            If Not CmdSave.Enabled = True Then Exit Sub

            Me.Cursor = Cursors.AppStarting
            ObjOrderCommission = New BusServices.WsOrderCommission.WsOrderCommission

            Select Case (MsgBox("Save ?", MsgBoxStyle.Information Or MsgBoxStyle.YesNoCancel, "Message"))
                Case MsgBoxResult.Cancel
                    CmdCancel.PerformClick()
                Case MsgBoxResult.No
                    Exit Sub
                Case MsgBoxResult.Yes
                    If Not ValidateHeader() Then Exit Sub
                    txtInformation.Text = "Saving Information"

                    ' Only ADD creates the header row; an opened order already has the one loaded
                    ' from the service.
                    If _StrMode = "ADD" Then
                        dstdetails.Tables("Header").Rows.Clear()
                        DrNew = dstdetails.Tables("Header").NewRow
                        DrNew("ACC_ID") = cmbPartyName.SelectedValue
                        DrNew("ACC_NAME") = cmbPartyName.Text
                        DrNew("ORDERBDS_DATE") = dtDate.Value
                        dstdetails.Tables("Header").Rows.Add(DrNew)
                    End If

                    ' Accepting changes first means the Details rows reach the service with
                    ' RowState Unchanged.
                    dstdetails.Tables("Details").AcceptChanges()
                    ' The service returns a message string, shown to the user as is; the form is
                    ' reset only when it contains "Saved Successfully.".
                    strBuilder = ObjOrderCommission.cmdSave_Click(dstdetails)
                    MsgBox(strBuilder, MsgBoxStyle.Information, "Message")
                    If strBuilder.Contains("Saved Successfully.") = True Then
                        CmdCancel.PerformClick()
                    End If
                    Me.Cursor = Cursors.Default
                    ' On any other reply the entered data is kept so the user can correct it and
                    ' save again.
                    CmdEdit.Enabled = mblnCanEdit And Not strBuilder.Contains("Saved Successfully.")
            End Select
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Checks only that an agent name is typed or chosen; returns False after showing a message.
    ''' Any exception is rethrown with this form's type name and the failing method's name appended.
    ''' </summary>
    Function ValidateHeader() As Boolean
        Try
            ValidateHeader = False
            If Trim(cmbPartyName.Text) = "" Then
                MsgBox("Select Party Name", MsgBoxStyle.Information, "Message")
                cmbPartyName.Focus()
                Exit Function
            End If
            ValidateHeader = True
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Me.Cursor = Cursors.Default
            Throw New ApplicationException(ex.Message & vbCrLf & "" & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Checks the line fields in order: product name and code, quantity, rate, a duplicate scan,
    ''' then at least one commission type. The first failure shows a message, moves focus where one
    ''' is set, and returns False.
    ''' </summary>
    Function ValidateDetails() As Boolean
        Try
            Dim blnAnySet As Boolean
            ValidateDetails = False
            ' Both product boxes must hold text; the two are not checked to match each other.
            If Trim(cmbProduct.Text) = "" Or Trim(cmbProductCode.Text) = "" Then
                MsgBox("Select Product Name", MsgBoxStyle.Information, "Message")
                cmbProduct.Focus()
                Exit Function
            End If

            If Trim(txtQty.Text) = "" Then
                MsgBox("Enter Qty", MsgBoxStyle.Information, "Message")
                txtQty.Focus()
                Exit Function
            End If

            If Trim(txtRate.Text) = "" Then
                MsgBox("Enter Rate", MsgBoxStyle.Information, "Message")
                txtRate.Focus()
                Exit Function
            End If

            Dim dr As DataRow
            ' Scans the lines already in the table for the same order number, order date and
            ' product. No on the prompt cancels the add; any other answer lets the scan go on to
            ' later rows.
            For intCnt As Integer = 0 To dstdetails.Tables("Details").Rows.Count - 1
                dr = dstdetails.Tables("Details").Rows(intCnt)
                If dr("ORDER_NO") = txtOrderNo.Text And dr("ORDER_DATE") = dtOrderDate.Value And _
                                dr("PROD_ID") = cmbProduct.SelectedValue Then
                    Select Case MsgBox("The Order No " & dr("ORDER_NO") & " is already exits againts Product :" & dr("PROD_NAME") & " " & vbCrLf & " Do you wish to continue...? ", MsgBoxStyle.YesNo, "Message")
                        Case MsgBoxResult.No : Exit Function
                        Case MsgBoxResult.Ok : Exit For
                    End Select
                End If
                dr = Nothing
            Next

            ' Stops at the first checked item; one is enough.
            For IntCnt As Integer = 0 To ChkListComType.Items.Count - 1
                If ChkListComType.GetItemChecked(IntCnt) Then
                    blnAnySet = True
                    Exit For
                End If
            Next

            If Not blnAnySet Then
                ValidateDetails = False
                MsgBox("Select atleast one Commission Type.", MsgBoxStyle.Information, "Message")
                Exit Function
            End If

            ValidateDetails = True
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Me.Cursor = Cursors.Default
            Throw New ApplicationException(ex.Message & vbCrLf & "" & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Copies a grid line back into the entry fields and re-checks its commission types from the
    ''' service, ready for Update List. Header-row clicks have RowIndex -1 and are ignored.
    ''' </summary>
    Public Sub dgrdOrderCom_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgrdOrderCom.CellDoubleClick
        Try
            If e.RowIndex < 0 Then Exit Sub
            Dim ObjOrderBDS As BusServices.WsOrderCommission.WsOrderCommission = New BusServices.WsOrderCommission.WsOrderCommission
            Dim dsCommissionId As DataSet
            Dim Rw As DataGridViewRow = dgrdOrderCom.Rows(e.RowIndex)
            txtOrderNo.Text = Rw.Cells("Order_NO").Value.ToString
            dtOrderDate.Value = CDate((Rw.Cells("ORDER_DATE").Value))
            cmbProduct.Text = Rw.Cells("PROD_NAME").Value.ToString
            cmbProductCode.Text = Rw.Cells("PROD_Code").Value.ToString
            ' Val turns the cell into a number before it is shown, so an empty cell shows 0.
            txtQty.Text = Val(Rw.Cells("QTY").Value)
            txtRate.Text = Val(Rw.Cells("RATE").Value)
            dsCommissionId = New DataSet
            ' Commission types are fetched from the service by the row's two ids rather than read
            ' from the local DetailsType table.
            dsCommissionId = ObjOrderBDS.GetCommissionTypeId(Rw.Cells("OrderBDS_ID").Value, Rw.Cells("OrderBDSDetails_ID").Value)
            Dim DrTyp As DataRow
            ' Clears each item first, then turns on each item whose id appears in the returned
            ' rows, so checks left from an earlier entry do not stay on.
            For Iterator As Integer = 0 To ChkListComType.Items.Count - 1
                DrTyp = CType(ChkListComType.DataSource, DataTable).Rows(Iterator)
                ChkListComType.SetItemChecked(Iterator, False)
                For Iterator2 As Integer = 0 To dsCommissionId.Tables("DetailsType").Rows.Count - 1
                    If dsCommissionId.Tables("DetailsType").Rows(Iterator2)("CommissionType_ID") = DrTyp("CommissionType_ID") Then
                        ChkListComType.SetItemChecked(Iterator, True)
                    End If
                Next Iterator2
                DrTyp = Nothing
            Next Iterator

            dstdetails.Tables("Details").AcceptChanges()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = Cursors.Default
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Asks the service for saved orders of the chosen agent and header date and shows them on the
    ''' List tab; a double-click there opens one.
    ''' </summary>
    Private Sub CmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFind.Click
        If Not mblnCanFind Then Exit Sub
        If Not CmdFind.Enabled = True Then Exit Sub

        Dim ds As New DataSet
        Dim dgrdTMP As DataGridView
        Dim ObjOrderCommission As WsOrderCommission.WsOrderCommission = New WsOrderCommission.WsOrderCommission
        Me.Cursor = Cursors.AppStarting

        Try

            ds = ObjOrderCommission.OpenOrder(cmbPartyName.SelectedValue, dtDate.Value)
            ' The row count is taken from the first table, while the grid binds to the table named
            ' OrderBDS, so the service is expected to return that table first.
            If ds.Tables(0).Rows.Count > 0 Then
                dgrdOrderComDetails.DataSource = ds.Tables("OrderBDS")
                dgrdTMP = dgrdOrderComDetails
                ' The id columns are hidden but stay in the row, because the double-click handler
                ' reads ACC_ID and ORDERBDS_ID from the current row.
                dgrdTMP.Columns("ACC_ID").Visible = False
                dgrdTMP.Columns("ACC_ID").HeaderText = "Acc Id."
                dgrdTMP.Columns("ACC_ID").ReadOnly = True
                dgrdTMP.Columns("ACC_NAME").HeaderText = "Agent Name"
                dgrdTMP.Columns("ACC_NAME").ReadOnly = True
                dgrdTMP.Columns("ACC_NAME").Width = 250
                dgrdTMP.Columns("ORDERBDS_DATE").HeaderText = "Order Date"
                dgrdTMP.Columns("ORDERBDS_DATE").ReadOnly = True
                dgrdTMP.Columns("ORDERBDS_ID").Visible = False
                dgrdTMP = Nothing

                dgrdOrderComDetails.AllowUserToAddRows = False

                txtInformation.Text = "Find"
                dgrdOrderComDetails.Visible = True
                TabOrderBDS.SelectedTab = TabOrderList
            Else
                ' No results clear only the line fields; the agent and date stay so the search can
                ' be adjusted.
                MsgBox("Record Not Found...", MsgBoxStyle.Information)
                Call clearform()
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
            Me.Cursor = Cursors.Default
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens the chosen saved order in view mode on the Order tab.
    ''' </summary>
    Private Sub dgrdOrderComDetails_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgrdOrderComDetails.DoubleClick
        Try
            Dim ObjOrderBDS As BusServices.WsOrderCommission.WsOrderCommission = New BusServices.WsOrderCommission.WsOrderCommission
            With (dgrdOrderComDetails.CurrentRow)
                ' Replaces the whole dstdetails field with the service's dataset. From here on
                ' every handler works on that dataset, so it must contain Header, Details and
                ' DetailsType with the column names used here.
                dstdetails = ObjOrderBDS.GetOrderDetails(.Cells("ACC_ID").Value.ToString, .Cells("ORDERBDS_ID").Value)
            End With
            Call ListData(dstdetails)

            ' Add keeps its rights-based state, so a new order can still be started from view
            ' mode.
            CmdEdit.Enabled = Me.mblnCanEdit
            CmdDelete.Enabled = Me.mblnCanDelete
            CmdAdd.Enabled = Me.mblnCanAdd
            cmbPartyName.Enabled = False
            cmdAddtolist.Enabled = False
            cmdUpdate.Enabled = False
            cmdUpdate.Visible = True
            dtDate.Enabled = False
            CmdSave.Enabled = False
            CmdFind.Enabled = False
            ' Edit ends up enabled whatever the rights; CmdEdit_Click still exits when mblnCanEdit
            ' is False.
            CmdEdit.Enabled = True
            TabOrderBDS.SelectedTab = TabOrder
            txtInformation.Text = "View Order Details"
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            txtInformation.Text = ex.Message
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The parameter has the same name as the field and hides it inside this method; the caller
    ''' passes the field itself.
    ''' </summary>
    Private Sub ListData(ByVal dstdetails As DataSet)
        Try
            ' Fills the header fields from the first Header row only; a dataset with no header row
            ' throws and lands in the catch.
            With dstdetails.Tables("Header").Rows(0)
                cmbPartyName.Text = .Item("ACC_NAME")
                dtDate.Value = .Item("ORDERBDS_DATE")
            End With

            ' Rebinding to the new Details table regenerates the grid columns, so SetGrid is run
            ' again after it.
            dgrdOrderCom.DataSource = dstdetails.Tables("Details")
            dgrdOrderCom.AllowUserToAddRows = False
            dgrdOrderCom.AllowUserToDeleteRows = True
            dgrdOrderCom.AllowUserToResizeRows = False
            dgrdOrderCom.ReadOnly = True
            Call SetGrid()
            cmbProduct.Focus()

            dgrdOrderComDetails.Refresh()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Writes the entry fields back into the selected grid line and replaces that line's
    ''' DetailsType rows with the current checks. Nothing is saved until Save.
    ''' </summary>
    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        Dim k As Integer
        Dim iEditRowIndex As Integer
        Dim DrNew As DataRow
        Dim iterator, iterator2 As Integer
        Dim StrCommissionName As String
        Dim StrCommissionID As String
        Dim StrCommisionType As String
        Dim drTyp As DataRow
        Dim strTypeFilter As String

        Try

            StrCommissionName = ""
            StrCommisionType = ""
            StrCommissionID = ""

            Dim ObjOrderBDS As BusServices.WsOrderCommission.WsOrderCommission = New BusServices.WsOrderCommission.WsOrderCommission
            ' Same prefix-building loop as Add to List, so both paths store the CommissionType
            ' text in the same form.
            For iterator = 0 To ChkListComType.Items.Count - 1
                drTyp = CType(ChkListComType.DataSource, DataTable).Rows(iterator)
                If ChkListComType.GetItemChecked(iterator) = True Then
                    If StrCommissionName = "" Then
                        StrCommissionName = ChkListComType.GetItemText(ChkListComType.Items(iterator))
                        StrCommisionType = StrCommissionName.Substring(0, StrCommissionName.IndexOf("-"))
                    Else
                        StrCommissionName = StrCommisionType & ", " & ChkListComType.GetItemText(ChkListComType.Items(iterator))
                        StrCommisionType = StrCommissionName.Substring(0, StrCommissionName.IndexOf("-"))
                    End If
                End If
                drTyp = Nothing
            Next

            ' The line being edited is the grid's current row, which the double-click set; every
            ' other row is checked for a clash.
            iEditRowIndex = -1
            iEditRowIndex = dgrdOrderCom.CurrentRow.Index

            ' Rejects the edit when another row already has the same order number, order date and
            ' product id; the edited row itself is skipped so it cannot clash with its own old
            ' values.
            For k = 0 To dgrdOrderCom.RowCount - 1
                If k = iEditRowIndex Then
                Else
                    With dgrdOrderCom.Rows(k)
                        If ((.Cells("Order_No").Value.ToString = txtOrderNo.Text And CDate(.Cells("Order_Date").Value.ToString) = dtOrderDate.Value) And (.Cells("Prod_Id").Value.ToString = cmbProduct.SelectedValue)) Then
                            MsgBox("Duplicate Order No and Order date")
                            Exit Sub
                        End If
                    End With
                End If
            Next k

            ' Lines added with Add to List have no ids yet; their type rows are found by product.
            If dgrdOrderCom.CurrentRow.Cells("OrderBDS_ID").Value.ToString = "" Then
                strTypeFilter = "OrderBDS_ID IS NULL and Prod_ID ='" & dgrdOrderCom.CurrentRow.Cells("PROD_ID").Value.ToString & "'"
            Else
                strTypeFilter = "OrderBDS_ID =" & dgrdOrderCom.CurrentRow.Cells("OrderBDS_ID").Value & " and  OrderBDSDetails_ID =" & dgrdOrderCom.CurrentRow.Cells("OrderBDSDetails_ID").Value & ""
            End If

            ' Editing through the grid cells writes into the bound Details rows.
            With dgrdOrderCom.CurrentRow
                .Cells("ORDER_NO").Value = txtOrderNo.Text
                .Cells("ORDER_DATE").Value = dtOrderDate.Value.Date
                .Cells("PROD_ID").Value = cmbProduct.SelectedValue
                .Cells("PROD_CODE").Value = cmbProductCode.Text
                .Cells("PROD_NAME").Value = cmbProduct.Text
                .Cells("QTY").Value = Val(txtQty.Text)
                .Cells("RATE").Value = Val(txtRate.Text)
                .Cells("VALUE").Value = Math.Round(Val(txtQty.Text) * Val(txtRate.Text), 2)
                .Cells("CommissionType").Value = StrCommisionType

                ' Shows only the edited line's type rows. For ids 12 and 40 the filter reads
                ' "OrderBDS_ID =12 and  OrderBDSDetails_ID =40". The filter stays on the default
                ' view after this method returns.
                dstdetails.Tables("DetailsType").DefaultView.RowFilter = strTypeFilter
                If (dstdetails.Tables("DetailsType").DefaultView.Count) > 0 Then
                    ' Deletes from the last view row to the first, because a deleted row leaves
                    ' the filtered view and the remaining indexes shift down.
                    For iterator2 = dstdetails.Tables("DetailsType").DefaultView.Count - 1 To 0 Step -1
                        dstdetails.Tables("DetailsType").DefaultView.Item(iterator2).Delete()
                    Next iterator2
                End If
                ' AcceptChanges removes the deleted rows from the table for good. The table name
                ' differs only in case, which DataSet lookup ignores when just one table matches.
                dstdetails.Tables("Detailstype").AcceptChanges()
            End With

            ' New type rows carry both ids of the edited line, so the filter above finds them on
            ' the next update of this line.
            For iterator = 0 To ChkListComType.Items.Count - 1
                drTyp = CType(ChkListComType.DataSource, DataTable).Rows(iterator)
                If ChkListComType.GetItemChecked(iterator) = True Then
                    DrNew = dstdetails.Tables("DetailsType").NewRow
                    DrNew("OrderBDS_ID") = dgrdOrderCom.CurrentRow.Cells("OrderBDS_ID").Value
                    DrNew("OrderBDSDetails_ID") = dgrdOrderCom.CurrentRow.Cells("OrderBDSDetails_ID").Value
                    DrNew("Prod_ID") = cmbProduct.SelectedValue
                    DrNew("CommissionType_ID") = drTyp("CommissionType_ID")
                    dstdetails.Tables("DetailsType").Rows.Add(DrNew)
                End If
                drTyp = Nothing
            Next iterator

            dgrdOrderCom.Refresh()
            ' The Details edits are accepted in memory before the fields are cleared for the next
            ' line.
            dstdetails.Tables("Details").AcceptChanges()
            Call clearform()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Switches an opened order to EDIT mode and unlocks the line buttons and Save. Agent and
    ''' header date stay locked from the double-click, so only lines change.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        Try
            If Not mblnCanEdit Then Exit Sub
            If Not CmdEdit.Enabled = True Then Exit Sub

            ' In EDIT mode Add to List skips both server duplicate checks.
            _StrMode = "EDIT"

            cmdAddtolist.Enabled = True
            cmdUpdate.Enabled = True
            CmdSave.Enabled = True
            CmdAdd.Enabled = False
            CmdFind.Enabled = False
            CmdEdit.Enabled = False
            CmdCancel.Enabled = True

            txtInformation.Text = "Editing Order"

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default

    End Sub
End Class
