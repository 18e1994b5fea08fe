Imports Dorleria_RightsMaster.Main

''' <summary>
''' The form keeps its working state in flxBank itself: View fills one grid row per document,
''' double-clicking the Yes/No cell toggles it, dtDate floats over the Clearing Date cell of the
''' clicked row and writes its value back when validated, and Save turns every grid row into a
''' DataSet for the web service.
''' </summary>
Public Class frmBankReco

    ''' <summary>
    ''' Filled by reference from SetRightsAndlabels1 during Load; mblnCanSave decides whether Save
    ''' is enabled and whether the date picker is shown on a grid click.
    ''' </summary>
    Dim mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint As Boolean
    ''' <summary>
    ''' Read in Load and passed to SetRightsAndlabels1, so it has to be assigned before the form is
    ''' loaded.
    ''' </summary>
    Public strMnuItem As String 'In this the text of the module(set of menu) from which we open this form 


    Private Sub frmBankReco_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'enabling the dissabled menus and toolstrip buttons
        EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' The grid columns must be sized before the picker is aligned, because the alignment reads
    ''' ColWidth and ColPos; cmdCancel_Click then runs last to put the screen into its empty
    ''' starting state.
    ''' </summary>
    Private Sub frmBankReco_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim dsFill As New DataSet
        Dim wsBankReco As New BusServices.wsBankReco.wsBankReco
        Dim utilFill As New Utilities.Utilities
        Dim strLocDisp(), strAccDisp() As String
        'Rights and labeling 
        SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)

        Me.KeyPreview = True
        'To set the form top and left
        Me.Left = 0
        Me.Top = 0
        Try
            flxSettingLoad()
            VerticallyAlignControlOnGrid(dtDate, enBank.ClearingDate, flxBank)
            HorizontallyAlignControlOnGrid(dtDate, flxBank)

            'fill combo code
            dsFill = wsBankReco.Fillcombo(ModGlobal.gStrLocCode)
            ' The second name in each pair is the ID column; cmdView_Click, cmdSave_Click and
            ' CreateDatasetToSave read the selected item's col2 as the ID, so the order of these
            ' names matters.
            strLocDisp = {"Loc_Name", "Loc_ID"}
            strAccDisp = {"Acc_Name", "Acc_ID"}

            utilFill.Fill_IBISCombo(cmbLocation, dsFill.Tables("Location"), strLocDisp)
            utilFill.Fill_IBISCombo(cmbAccount, dsFill.Tables("Account"), strAccDisp)

            ' cmdCancel_Click below sets Enabled to mblnCanSave again, so a user without the save
            ' right still ends with Save disabled.
            If mblnCanSave = True Then
                cmdSave.Enabled = True
            End If
            cmdCancel_Click(sender, e)
        Catch Ex As Exception
            MsgBox(Ex.Message)
        End Try
        dsFill = Nothing
        wsBankReco = Nothing
        utilFill = Nothing
    End Sub

    ''' <summary>
    ''' Widths are in twips; DocID gets width 0 so it is hidden but still kept in the grid for
    ''' CreateDatasetToSave. Row 0 holds the headings. ColAlignment 1 is left-centre and 4 is
    ''' centre-centre in MSFlexGrid.
    ''' </summary>
    Private Sub flxSettingLoad()
        With flxBank
            ' LastColumn is the column count, not a column, so valid indices are 0 to 9.
            .Cols = enBank.LastColumn
            .ColWidth(enBank.FirstColumn) = 250
            .ColWidth(enBank.DocID) = 0
            .ColWidth(enBank.DocNo) = 2000
            .ColWidth(enBank.DocDate) = 1600
            .ColWidth(enBank.ChqNo) = 2000
            .ColWidth(enBank.ChqDt) = 1600
            .ColWidth(enBank.Favouring) = 2500
            .ColWidth(enBank.DocAmt) = 2000
            .ColWidth(enBank.ClearingDate) = 1600
            .ColWidth(enBank.YesNo) = 800
            .TextMatrix(0, enBank.DocNo) = "Doc No."
            .TextMatrix(0, enBank.DocDate) = "Doc Date"
            .TextMatrix(0, enBank.ChqNo) = "Cheque No."
            .TextMatrix(0, enBank.ChqDt) = "Cheque Date"
            .TextMatrix(0, enBank.Favouring) = "Favouring"
            .TextMatrix(0, enBank.DocAmt) = "Doc Amount"
            .TextMatrix(0, enBank.ClearingDate) = "Clearing Date"
            .TextMatrix(0, enBank.YesNo) = "Yes/No"
            .ColAlignment(enBank.DocNo) = 1
            .ColAlignment(enBank.DocDate) = 1
            .ColAlignment(enBank.ChqNo) = 1
            .ColAlignment(enBank.ChqDt) = 1
            .ColAlignment(enBank.Favouring) = 1
            .ColAlignment(enBank.DocAmt) = 4
            .ColAlignment(enBank.ClearingDate) = 1
            .ColAlignment(enBank.YesNo) = 4
        End With
    End Sub

    Private Enum enList
        FirstColumn = 0
        BankRecoID = 1
        LocationID = 2
        LocationName = 3
        AccID = 4
        AccName = 5
        LastColumn = 6
    End Enum

    ''' <summary>
    ''' Column indices for flxBank; every read and write of the grid goes through these values, so
    ''' changing one moves data between columns everywhere.
    ''' </summary>
    Private Enum enBank
        FirstColumn = 0
        DocID = 1
        DocNo = 2
        DocDate = 3
        ChqNo = 4
        ChqDt = 5
        DocAmt = 6
        Favouring = 7
        ClearingDate = 8
        YesNo = 9
        LastColumn = 10
    End Enum

    ''' <summary>
    ''' Despite the name, this sets the control's left edge and width to match a grid column. Twips
    ''' are divided by 15 to get pixels: the Clearing Date width of 1600 twips gives about 107
    ''' pixels. The column index is stored in Tag, which HorizontallyAlignControlOnGrid later reads,
    ''' so this has to be called first at least once.
    ''' </summary>
    Private Sub VerticallyAlignControlOnGrid(ByVal cntl As Object, ByVal EnumValue As Integer, ByVal flx As AxMSFlexGridLib.AxMSFlexGrid)
        'Purpose of this sub to :
        '   >align the control on the column of the flex grid whose index it is tagged with
        Try
            cntl.Tag = EnumValue
            cntl.Width = flx.ColWidth(EnumValue) / 15
            cntl.Left = flx.Left + (flx.ColPos(EnumValue) + 30) / 15
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Places the control over the current row by using CellTop and CellHeight, then loads that
    ''' cell's text into it. The control is only visible when both the row and the tagged column are
    ''' scrolled into view.
    ''' </summary>
    Private Sub HorizontallyAlignControlOnGrid(ByVal Control As Object, ByVal flx As AxMSFlexGridLib.AxMSFlexGrid)
        'purpose of this sub to align the selected control on that particular cell in the flex grid
        Try
            Control.Top = flx.Top + (flx.CellTop / 15)
            Control.Height = flx.CellHeight / 15
            If TypeOf Control Is TextBox Then
                Control.Text = flx.TextMatrix(flx.Row, Control.Tag)
            ElseIf TypeOf Control Is ComboBox Then
                If flx.TextMatrix(flx.Row, Control.Tag) = "" Then
                    Control.SelectedIndex = -1
                Else
                    Control.Text = flx.TextMatrix(flx.Row, Control.Tag)
                End If
            ElseIf TypeOf Control Is DateTimePicker Then
                If flx.TextMatrix(flx.Row, Control.Tag) <> "" Then
                    Control.value = flx.TextMatrix(flx.Row, Control.Tag)
                Else
                    ' Errors from unchecking the picker are swallowed, so an empty cell never
                    ' stops the alignment.
                    Try
                        Control.Checked = False
                    Catch ex As Exception

                    End Try
                End If
            End If
            Control.Visible = flx.RowIsVisible(flx.Row) And flx.ColIsVisible(Control.Tag)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Also used by Load and by Save, as the common reset to an empty grid with the picker hidden
    ''' until the next grid click.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        clearForm()
        '' It toggles between edit and save,, Edit and save are false in addmode 
        cmdSave.Enabled = mblnCanSave

        '' The following lines are added to enable the combo boxes
        cmbAccount.Enabled = True
        cmbLocation.Enabled = True

        '' Set the Active control to cmbLocation
        cmbLocation.Focus()
        'Set the Date as LoginDate
        dtDate.Value = ModGlobal.gStrLoginDate
        dtDate.Visible = False
    End Sub

    Private Sub clearForm()
        Dim iCtr As Integer
        cmbAccount.SelectedItem = Nothing
        cmbLocation.SelectedItem = Nothing
        dtDate.Text = ""
        cmbLocation.Tag = ""

        For iCtr = 1 To flxBank.Rows - 1
            flxBank.TextMatrix(iCtr, enBank.YesNo) = "N"
            flxBank.TextMatrix(iCtr, enBank.ClearingDate) = ""
        Next

        ' Setting Rows to 1 drops every data row below the heading; setting it back to 2 leaves
        ' one empty row, so the grid is never left with only the heading.
        flxBank.Rows = 1
        flxBank.Rows = 2
    End Sub

    ''' <summary>
    ''' Repositions the picker over the Clearing Date cell of the clicked row; without the save
    ''' right the picker is never loaded or made visible and stays hidden from the last reset.
    ''' </summary>
    Private Sub flxBank_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxBank.ClickEvent
        VerticallyAlignControlOnGrid(dtDate, enBank.ClearingDate, flxBank)
        If mblnCanSave = True Then
            HorizontallyAlignControlOnGrid(dtDate, flxBank)
        End If
    End Sub

    ''' <summary>
    ''' Acts only when the grid's current Col is the given column. Any value other than "Y",
    ''' including an empty cell, becomes "Y": "N" gives "Y" and "" gives "Y".
    ''' </summary>
    Public Sub ChangeYN(ByVal flx As AxMSFlexGridLib.AxMSFlexGrid, ByVal intYNCol As Integer)
        With flx
            If .Col <> intYNCol Then Exit Sub

            If .TextMatrix(.Row, intYNCol) = "Y" Then
                .TextMatrix(.Row, intYNCol) = "N"
            Else
                .TextMatrix(.Row, intYNCol) = "Y"
            End If
        End With
    End Sub

    Private Sub flxBank_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxBank.DblClick
        Try
            If cmdSave.Enabled = True Then
                ' MouseCol is the column under the pointer, while ChangeYN checks Col, so both
                ' have to be the Yes/No column for the toggle to happen.
                If flxBank.MouseCol = enBank.YesNo Then
                    HorizontallyAlignControlOnGrid(dtDate, flxBank)
                    VerticallyAlignControlOnGrid(dtDate, enBank.ClearingDate, flxBank)
                    ChangeYN(flxBank, enBank.YesNo)
                End If
            End If
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the grid from FillView for the selected location and account IDs. Row 0 stays as the
    ''' heading, so data row i goes into grid row i + 1 and Rows is grown to i + 2 on each pass.
    ''' Three result rows make Rows 2, 3 and then 4.
    ''' </summary>
    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        Dim wsBankReco As New BusServices.wsBankReco.wsBankReco
        Dim dsView As New DataSet
        Dim strLocID, strAccount As String
        Dim i As Integer
        Dim drTemp As DataRow
        Try
            If cmbLocation.SelectedItem Is Nothing Then
                MsgBox("Please enter the location")
                Exit Try
            Else
                strLocID = cmbLocation.SelectedItem.col2.ToString
            End If

            If cmbAccount.SelectedItem Is Nothing Then
                MsgBox("Please enter the Bank Account")
                Exit Try
            Else
                strAccount = cmbAccount.SelectedItem.col2.ToString
            End If

            ' For a SOAP client proxy, a timeout of -1 means wait with no limit.
            wsBankReco.Timeout = -1

            dsView = wsBankReco.FillView(strLocID, strAccount)

            flxBank.Rows = 1
            flxBank.Rows = 2

            For i = 0 To dsView.Tables("fillView").Rows.Count - 1
                drTemp = dsView.Tables("fillView").Rows(i)
                flxBank.Rows = i + 2
                flxBank.TextMatrix(i + 1, enBank.DocID) = drTemp.Item("Doc_ID")
                flxBank.TextMatrix(i + 1, enBank.DocNo) = drTemp.Item("Doc_No")
                flxBank.TextMatrix(i + 1, enBank.DocDate) = drTemp.Item("Doc_Date")
                flxBank.TextMatrix(i + 1, enBank.ChqNo) = drTemp.Item("Chq_No")
                flxBank.TextMatrix(i + 1, enBank.ChqDt) = drTemp.Item("Chq_Dt")
                flxBank.TextMatrix(i + 1, enBank.Favouring) = drTemp.Item("Favouring")
                flxBank.TextMatrix(i + 1, enBank.DocAmt) = drTemp.Item("Doc_Amt")
                ' The stored Status goes straight into the Yes/No column, so rows load already
                ' marked "Y" or "N".
                flxBank.TextMatrix(i + 1, enBank.YesNo) = drTemp.Item("Status")
                drTemp = Nothing
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        wsBankReco = Nothing
        dsView = Nothing
    End Sub

    ''' <summary>
    ''' Yes saves, No discards the edits by resetting the form, and Cancel leaves everything as it
    ''' is.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim i, intSelCut As Integer
        Dim dsSave As New DataSet
        Dim wsBankReco As New BusServices.wsBankReco.wsBankReco
        Dim strOutput As String = ""

        Try
            Select Case MsgBox("Save ?", MsgBoxStyle.YesNoCancel, "Message")
                Case MsgBoxResult.No
                    cmdCancel_Click(sender, e)
                Case MsgBoxResult.Cancel
                    Exit Try
                Case MsgBoxResult.Yes
                    If cmbLocation.SelectedItem Is Nothing Then
                        MsgBox("Please enter the location")
                        Exit Try
                    End If
                    If cmbAccount.SelectedItem Is Nothing Then
                        MsgBox("Please enter the Account Name")
                        Exit Try
                    End If
                    '----------------------------------------------------------------------------------------------
                    'to check any "Yes is selected"
                    '----------------------------------------------------------------------------------------------
                    For i = 1 To flxBank.Rows - 1
                        If flxBank.TextMatrix(i, enBank.YesNo) = "Y" Then
                            intSelCut += 1
                        End If
                    Next i
                    ' For an Integer, Nothing is 0, so this is true when no row is marked "Y".
                    If intSelCut = Nothing Then
                        MsgBox("We need atleast one entry to save")
                        Exit Try
                    End If
                    '----------------------------------------------------------------------------------------------

                    dsSave = CreateDatasetToSave()
                    If dsSave Is Nothing Then
                        Exit Try
                    End If

                    wsBankReco.Timeout = -1
                    strOutput = wsBankReco.CmdSave_Click(dsSave)
                    MsgBox(strOutput)

                    '-------------------------------------------------------------------
                    'to check whether the form is to be refreshed after save
                    If strOutput.Contains("sucessfully") Then
                        cmdCancel_Click(sender, e)
                    End If
                    '-------------------------------------------------------------------
            End Select
            ' Reached only after a Select branch that does not Exit Try.
            cmbLocation.Focus()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        dsSave = Nothing
        wsBankReco = Nothing
    End Sub

    Private Sub dtDate_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtDate.Validated
        Try
            Dim OBRATORDate As New Utilities.Utilities

            ' The picker's value is written into the current row's Clearing Date cell, in the text
            ' form given by DateInUIFormat.
            flxBank.TextMatrix(flxBank.Row, enBank.ClearingDate) = OBRATORDate.DateInUIFormat(dtDate.Value)

            OBRATORDate = Nothing
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the "sndpayinslipdata" table with one row per grid row. A grid cell's text is
    ''' converted to the column type when it is assigned: the date text becomes a DateTime, and "Y"
    ''' or "N" becomes a Char. If anything throws, the message is shown and the function returns
    ''' Nothing.
    ''' </summary>
    Private Function CreateDatasetToSave() As DataSet
        Dim dsSave As New DataSet
        Dim drNew As DataRow
        Dim dtTemp As New DataTable
        Dim OBRATORDate As New Utilities.Utilities
        Dim i As Integer
        Try
            dtTemp.TableName = "sndpayinslipdata"
            dtTemp.Columns.Add("LocID", Type.GetType("System.String"))
            dtTemp.Columns.Add("DocID", Type.GetType("System.String"))
            dtTemp.Columns.Add("ClearingDate", Type.GetType("System.DateTime"))
            dtTemp.Columns.Add("Status", Type.GetType("System.Char"))

            dsSave.Tables.Add(dtTemp)
            For i = 1 To flxBank.Rows - 1
                drNew = dsSave.Tables("sndpayinslipdata").NewRow
                ' Only the location ID goes into each row; the account chosen in cmbAccount is not
                ' part of the saved data.
                drNew("LocID") = cmbLocation.SelectedItem.col2

                ' An empty cell leaves ClearingDate as DBNull instead of being converted to a
                ' date.
                If flxBank.TextMatrix(i, enBank.ClearingDate) <> "" Then
                    drNew("ClearingDate") = flxBank.TextMatrix(i, enBank.ClearingDate)
                End If
                drNew("DocID") = flxBank.TextMatrix(i, enBank.DocID)
                drNew("Status") = flxBank.TextMatrix(i, enBank.YesNo)
                dsSave.Tables("sndpayinslipdata").Rows.Add(drNew)
            Next
            CreateDatasetToSave = dsSave
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function

End Class
