Imports System.Xml
Imports System.IO.StringWriter
Imports System.Data.SqlClient
Imports System.Math
''' <summary>
''' Lets staff pick received customer documents and stamp them with a pay-in slip date. Load fills
''' three filter combos (customers, bank books, slip types), sets rights and resets the screen
''' through cmdCancel_Click. CmdView fetches matching documents into the checkbox list with every
''' row ticked. cmdOk checks that a row is ticked and the date is valid, turns the ticked rows into
''' a DataSet through AddGridTodataset and sends it with the session data from setLoginProperties to
''' UpdatePayinSlipNo. Changing any combo empties the list, so Ok only ever saves rows fetched under
''' the current filters.
''' </summary>
Public Class FrmGeneratePayinslipNo
    ''' <summary>
    ''' Read from the parameter file at load; when True, the customer combo and the list show the
    ''' city-qualified name instead of the plain one.
    ''' </summary>
    Dim gblnCustomerCitywise As Boolean
    ''' <summary>
    ''' Members after DOC_ID take consecutive values, so DOC_NO is 3 and LASTCOLUMN is 13.
    ''' </summary>
    Private Enum EnumList
        FirstCol = 1
        DOC_ID = 2
        DOC_NO
        DOC_DATE
        ACC_ID
        ACC_CODE
        ACC_NAME
        CHQ_NO
        CHQ_DT
        DOC_AMT
        BANK
        BRANCH
        LASTCOLUMN
    End Enum
    'Variables declared for Rights Checking Purpose 
    Dim mblnCanAdd As Boolean
    ''' <summary>
    ''' SetRightsAndlabels1 fills these at load; within this class only mblnCanAdd is read, to
    ''' enable Ok.
    ''' </summary>
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean
    ''' <summary>
    ''' Must be set before the form loads, because Load passes it to SetRightsAndlabels1.
    ''' </summary>
    Public strMnuItem As String

    Private Sub FrmGeneratePayinslipNo_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' KeyPreview is on in the designer, so these shortcuts reach the form whichever control has
    ''' focus; Ctrl+A gives character 1 and Ctrl+R character 18.
    ''' </summary>
    Private Sub FrmGeneratePayinslipNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If Asc(e.KeyChar) = 1 Then  '^A'
            If cmdOk.Enabled Then cmdOk_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 18 Then  '^R'
            cmdCancel_Click(sender, e)
        End If
    End Sub

    Private Sub FrmGeneratePayinslipNo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim strCOLSToBeDisplayed() As String
        Dim strCOLSToBeDisplayed1() As String
        Dim dsBankBook As DataSet
        Dim strFilePath As String
        'Checking Rights For Form
        Try
            Dim objBR As New BusServices.bsBankReceipt
            Dim dsAcc As New DataSet
            Dim objmisc As New BusServices.bsMiscelleanous
            Dim objUti As New Utilities.Utilities
            strFilePath = gstrFilePath_IbisParameter & "IbisParameters.xml"
            ' Must run before the cmdCancel_Click call at the end of Load, which enables Ok from
            ' mblnCanAdd.
            SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)

            gblnCustomerCitywise = UCase(objmisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnCustomerCitywise", strFilePath, "")) = "TRUE"
            ' Only accounts of type 'D' are offered as customers.
            dsAcc = objBR.GetAccounts(gStrCompCode, gStrLocCode, gStrLOBCode, "and acc_type='D'", "3", "")
            cmbReceivedFrom.DropDownWidth = 400
            ' Overrides the designer widths so the second column (Acc_ID) is hidden and the third
            ' (ACC_CODE) shows; CmdView reads Acc_ID back from col2.
            cmbReceivedFrom.ColumnWidth = "300;0;100;0"
            If gblnCustomerCitywise = False Then
                strCOLSToBeDisplayed1 = New String() {"Acc_name", "Acc_ID", "ACC_CODE", ""}
                objUti.Fill_IBISCombo(cmbReceivedFrom, dsAcc, strCOLSToBeDisplayed1)
            Else
                strCOLSToBeDisplayed1 = New String() {"Acc_name_City", "Acc_ID", "ACC_CODE", ""}
                objUti.Fill_IBISCombo(cmbReceivedFrom, dsAcc, strCOLSToBeDisplayed1)
            End If
            dsAcc = Nothing
            dsBankBook = objBR.GetBankBook(gStrCompCode, gStrLocCode, gStrLocCode)
            ' BankCode sits in col3, and that is the value CmdView sends as the bank filter, not
            ' Acc_ID.
            strCOLSToBeDisplayed1 = New String() {"BANKBOOK", "Acc_ID", "BankCode", ""}
            objUti.Fill_IBISCombo(cmbBankBook, dsBankBook, strCOLSToBeDisplayed1)
            dsBankBook = Nothing

            dsBankBook = objBR.GetPayInSlip()
            ' PayInSlipID sits in col2, which CmdView sends as the slip filter.
            strCOLSToBeDisplayed = New String() {"SlipName", "PayInSlipID", "", ""}
            objUti.Fill_IBISCombo(cmbPayinSlip, dsBankBook, strCOLSToBeDisplayed)
            dsBankBook = Nothing
            ' Leaves the screen in its reset state: empty list, Ok enabled by rights, date set to
            ' the login date.
            cmdCancel_Click(sender, e)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Clears only the customer, the list and the date; the bank book and slip combos keep their
    ''' picks.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Dim FirstTime As Boolean = True
        Try

            Me.Cursor = System.Windows.Forms.Cursors.AppStarting
            ' FirstTime is always True here, so Ok is enabled exactly when the user has add
            ' rights.
            cmdOk.Enabled = FirstTime And mblnCanAdd
            cmbReceivedFrom.Text = ""
            cmbReceivedFrom.SelectedIndex = -1
            Lstdetails.Items.Clear()
            dtpPayinslipDate.Value = ModGlobal.gStrLoginDate
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Each combo with no pick sends '%' in place of its id to GetBRDocumentsForPayinSlip.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim ds As DataSet
        Dim intloopRow As Integer
        Dim objBR As BusServices.bsBankReceipt
        Dim strACID, strBankAccID, strSlipId As String
        Dim lstI As System.Windows.Forms.ListViewItem
        Try
            objBR = New BusServices.bsBankReceipt
            ds = New DataSet
            Lstdetails.Items.Clear()
            If Not cmbReceivedFrom.SelectedItem Is Nothing Then
                strACID = CStr(cmbReceivedFrom.SelectedItem.col2)
            Else
                strACID = "%"
            End If
            If Not cmbBankBook.SelectedItem Is Nothing Then
                strBankAccID = CStr(cmbBankBook.SelectedItem.col3)
            Else
                strBankAccID = "%"
            End If
            If Not cmbPayinSlip.SelectedItem Is Nothing Then
                strSlipId = CStr(cmbPayinSlip.SelectedItem.col2)
            Else
                strSlipId = "%"
            End If

            ds = objBR.GetBRDocumentsForPayinSlip(gStrCompCode, gStrLocCode, strACID, strBankAccID, strSlipId)
            Lstdetails.CheckBoxes = True

            If ds.Tables(0).Rows.Count > 0 Then
                For intloopRow = 0 To ds.Tables(0).Rows.Count - 1
                    lstI = New ListViewItem
                    ' Sub-item 0 is the item's own empty text under the checkbox column, so the
                    ' Adds below fill sub-items 1 onward in order.
                    Lstdetails.Items.AddRange(New ListViewItem() {lstI})
                    lstI.SubItems.Add(ds.Tables(0).Rows(intloopRow).Item("ACC_CODE"))
                    If gblnCustomerCitywise = False Then
                        lstI.SubItems.Add(ds.Tables(0).Rows(intloopRow).Item("FAVOURING"))
                    Else
                        lstI.SubItems.Add(ds.Tables(0).Rows(intloopRow).Item("ACC_NAME_CITY"))
                    End If
                    ' DOC_ID lands in sub-item 3 and ACC_ID in 4; both columns have width 0.
                    ' AddGridTodataset reads sub-item 3, so this order must not change.
                    lstI.SubItems.Add(ds.Tables(0).Rows(intloopRow).Item("DOC_ID"))
                    lstI.SubItems.Add(ds.Tables(0).Rows(intloopRow).Item("ACC_ID"))
                    ' Maps the document kind code to a label, for example "P" shows as Post Dated
                    ' Cheque; any other code is shown as stored.
                    If ds.Tables(0).Rows(intloopRow).Item("BC_PD_DD") = "B" Then
                        lstI.SubItems.Add("Blank Cheque")
                    ElseIf ds.Tables(0).Rows(intloopRow).Item("BC_PD_DD") = "C" Then
                        lstI.SubItems.Add("Proper Cheque")
                    ElseIf ds.Tables(0).Rows(intloopRow).Item("BC_PD_DD") = "P" Then
                        lstI.SubItems.Add("Post Dated Cheque")
                    ElseIf ds.Tables(0).Rows(intloopRow).Item("BC_PD_DD") = "D" Then
                        lstI.SubItems.Add("Demand Draft")
                    Else
                        lstI.SubItems.Add(ds.Tables(0).Rows(intloopRow).Item("BC_PD_DD"))
                    End If
                    lstI.SubItems.Add(ds.Tables(0).Rows(intloopRow).Item("User_Doc_No"))
                    lstI.SubItems.Add(ds.Tables(0).Rows(intloopRow).Item("Doc_Date"))
                    lstI.SubItems.Add(ds.Tables(0).Rows(intloopRow).Item("CHQ_NO"))
                    lstI.SubItems.Add(ds.Tables(0).Rows(intloopRow).Item("CHQ_DT"))
                    lstI.SubItems.Add(ds.Tables(0).Rows(intloopRow).Item("Doc_Amt"))
                    lstI.ImageIndex = intloopRow
                    ' Every fetched row starts ticked; setting Checked raises ItemChecked, which
                    ' paints the row blue.
                    lstI.Checked = True
                    lstI = Nothing
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The hidden slip number and the list are cleared, so the user must press View again before Ok
    ''' has anything to save.
    ''' </summary>
    Private Sub cmbReceivedFrom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbReceivedFrom.SelectedIndexChanged
        Try
            txtPayinSlipNo.Text = ""
            Lstdetails.Items.Clear()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Checks run in order: at least one ticked row, then the date rule, and each failure stops
    ''' before anything is saved.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Dim chkVar As Boolean
        Dim ds As DataSet
        Dim intLoop As Integer
        Dim objBankReceipt As BusServices.bsBankReceipt
        Dim objLog As BusServices.WsBankReceipt.LogData
        Dim strmsg As String
        Try
            objBankReceipt = New BusServices.bsBankReceipt
            objLog = New BusServices.WsBankReceipt.LogData
            ds = New DataSet

            For intLoop = 0 To Lstdetails.Items.Count - 1
                If Lstdetails.Items(intLoop).Checked = True Then
                    chkVar = True
                End If
            Next
            If chkVar <> True Then
                MsgBox("Please Select atleast One Document...", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            ' With a login date of 15/03, a slip date of 10/03 stops here.
            If dtpPayinslipDate.Value < ModGlobal.gStrLoginDate Then
                MsgBox("Payinslip Date Can't be less than Login Date", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            ' Both the month and the year are compared; with a login date of 15/03, a slip
            ' date of 02/04 stops here because 4 is not 3.
            If Month(dtpPayinslipDate.Value) <> Month(ModGlobal.gStrLoginDate) Or Year(dtpPayinslipDate.Value) <> Year(ModGlobal.gStrLoginDate) Then
                MsgBox("Payinslip Date should be Current Month Date", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            strmsg = ""
            ' Fills ds in place with one row per ticked document.
            strmsg = AddGridTodataset(ds)
            objLog = setLoginProperties()

            ' On success AddGridTodataset returns Nothing, and VB treats Nothing and "" as equal,
            ' so the update runs whenever the grid builds without throwing.
            If strmsg <> "" Or strmsg = Nothing Then
                'Calling function to insert the data in the database
                strmsg = objBankReceipt.UpdatePayinSlipNo(ds, objLog)
            End If
            ' Shows whatever message the update returned, then resets the screen whatever the
            ' result, emptying the list.
            MsgBox(strmsg)
            cmdCancel_Click(sender, e)
            objLog = Nothing
            objBankReceipt = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Copies the session globals (company, line of business, location, login date, year, user)
    ''' into the log object the update needs.
    ''' </summary>
    Private Function setLoginProperties() As BusServices.WsBankReceipt.LogData
        Dim objlog As BusServices.WsBankReceipt.LogData
        Try
            objlog = New BusServices.WsBankReceipt.LogData
            objlog.CompCode = gStrCompCode
            objlog.LOB = gStrLOBCode
            objlog.LocCode = gStrLocCode
            objlog.LogDate = gStrLoginDate
            objlog.LogYear = gStrLOBYear
            objlog.UserId = gstrUserId
            setLoginProperties = objlog
            objlog = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            ' Shows the error and then rethrows it, so a caller's own handler can show a second
            ' box.
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Adds a table named Data to the passed DataSet and writes rows into Tables(0), so the caller
    ''' must pass an empty DataSet for the rows to land in Data.
    ''' </summary>
    Private Function AddGridTodataset(ByVal DsGridData As DataSet) As String
        Dim DtbItemData As DataTable
        Dim num As Integer
        Dim DrItemrow As DataRow
        Try
            DtbItemData = DsGridData.Tables.Add("Data")
            DtbItemData.Columns.Add("DOC_ID", System.Type.GetType("System.String"))
            DtbItemData.Columns("DOC_ID").DefaultValue = ""
            DtbItemData.Columns.Add("PAYINSLIP_DATE", System.Type.GetType("System.String"))
            DtbItemData.Columns("PAYINSLIP_DATE").DefaultValue = ""

            For num = 0 To Lstdetails.Items.Count - 1
                If Lstdetails.Items(num).Checked = True Then
                    DrItemrow = DsGridData.Tables(0).NewRow
                    ' Sub-item 3 holds DOC_ID because of the order CmdView adds sub-items.
                    DrItemrow.Item("DOC_ID") = Lstdetails.Items(num).SubItems(3).Text
                    ' ToShortDateString formats by the current culture, not the picker's
                    ' dd/MM/yyyy, and every row gets the same date.
                    DrItemrow.Item("PAYINSLIP_DATE") = dtpPayinslipDate.Value.ToShortDateString
                    DsGridData.Tables(0).Rows.Add(DrItemrow)
                End If
            Next
        Catch ex As Exception
            AddGridTodataset = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Ticked rows end up blue and unticked rows black, which also covers the ticks CmdView sets
    ''' while it fills the list.
    ''' </summary>
    Private Sub Lstdetails_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles Lstdetails.ItemChecked
        Dim lstV As System.Windows.Forms.ListViewItem
        Dim intCounter As Integer
        If e.Item.Checked = True Then
            lstV = e.Item
            intCounter = lstV.Index
            Lstdetails.Items(intCounter).ForeColor = System.Drawing.Color.DeepSkyBlue
            e.Item.ForeColor = System.Drawing.Color.Blue
        Else
            e.Item.ForeColor = System.Drawing.Color.Black
        End If
    End Sub

    Private Sub Lstdetails_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles Lstdetails.ItemSelectionChanged

    End Sub

    ''' <summary>
    ''' Like a customer change, a new bank book empties the list so rows from the old filter cannot
    ''' be saved.
    ''' </summary>
    Private Sub cmbBankBook_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBankBook.SelectedIndexChanged
        Try
            txtPayinSlipNo.Text = ""
            Lstdetails.Items.Clear()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' A new slip type also empties the list, so the user must View again before Ok.
    ''' </summary>
    Private Sub cmbPayinSlip_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPayinSlip.SelectedIndexChanged
        Try
            txtPayinSlipNo.Text = ""
            Lstdetails.Items.Clear()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub
End Class
