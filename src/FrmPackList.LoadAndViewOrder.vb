Imports System.IO
Imports Microsoft.Office.Interop

Imports BusServices
Imports BusServices.WsPackList
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports DosPrinting
Imports System.Xml
Partial Public Class FrmPackList


    Inherits System.Windows.Forms.Form

    Private gstrMasterAsPerADGEL As String

    ''' <summary>
    ''' Asks for confirmation, then prints the contents of flxOrd through Utilities.PrintReport
    ''' under a title built from the selected order and party. PrintReport returns an empty string
    ''' on success and an error text otherwise. CmdPrint is enabled only at the end of a successful
    ''' cmdViewOrder, so both combos are expected to have a selected item. If either is Nothing, the
    ''' title line throws, the catch shows the message, and the cursor is reset there.
    ''' </summary>
    Private Sub CmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPrint.Click

        If MsgBox("Do You Wish To Dos Print..", MsgBoxStyle.YesNo, "Message") = MsgBoxResult.Yes Then


            Try
                Dim objLR As New Utilities.Utilities
                Dim strErrorMsg As String = ""
                Dim strTitle As String
                Me.Cursor = Cursors.AppStarting
                ' For example, order "ORD1" and customer "ABC" give "Packlist Details For : Order
                ' No : - ORD1 Customer Name : ABC."
                strTitle = "Packlist Details For : Order No : - " & Trim(CmbOrderNo.SelectedItem.col1) & " Customer Name : " & CmbOrdCustName.SelectedItem.col1 & "."
                strErrorMsg = objLR.PrintReport(flxOrd, strTitle, "", gstrLOBName, gstrLocationName, "", "", gstrISCompanyName, 66, gstrFilePath_IbisParameter)
                If strErrorMsg <> "" Then
                    MsgBox(strErrorMsg, MsgBoxStyle.Critical, "Message")
                End If
                objLR = Nothing
                Me.Cursor = Cursors.Default
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Must be set before the form loads. Load copies it into the business object and uses it to
    ''' pick captions. Any value other than "INV" or "STN" leaves the tab caption, the party label
    ''' and the CmdInvoice text unchanged.
    ''' </summary>
    Public Property TranType() As String
        Get
            Return _strTranType
        End Get
        Set(ByVal Value As String)

            _strTranType = Value
        End Set

    End Property

    ''' <summary>
    ''' File.Delete does not throw when Invoice.xml is absent, though it does throw if the folder
    ''' itself is missing. EnableMenus runs before Dispose.
    ''' </summary>
    Private Sub FrmPackList_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        File.Delete(gstrFilePath_IbisParameter & "Invoice.xml")
        EnableMenus(Me)
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Sets up rights, parameter values, the location list, transporters, captions and grid layout,
    ''' then leaves every action button disabled. The business object's TRANTYPE is taken from
    ''' TranType, so the caller's settings must already be in place.
    ''' </summary>
    Private Sub FrmPackList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim ods As New DataSet
        Dim obj As New BusServices.bsPackList
        Dim objadpt As New BusServices.bsPackList
        Dim objLRef As New Utilities.Utilities
        Dim objCom As New BusServices.bsMiscelleanous
        Dim strExtraStr() As String
        Dim strParamterfilePath As String
        Try

            strParamterfilePath = gstrFilePath_IbisParameter & "IbisParameters.xml"
            ' Fills the mblnCan* flags by reference from strMnuItem.
            Call SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            obj.TRANTYPE = Me.TranType
            obj.StrTranSubType = Me.gstrSubTranType
            gblnAllowAllocationEdit = objCom.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnAllowAllocationEdit", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrPrintingCompCode = objCom.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrPrintingCompCode", strParamterfilePath, "")
            gstrMasterAsPerADGEL = objCom.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrMasterAsPerADGEL", strParamterfilePath, "")
            gstrAllowDecimalInQty = objCom.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrAllowDecimalInQty", strParamterfilePath, "")
            gblnPopupforDD = UCase(objCom.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnPopupforDD", strParamterfilePath, "")) = "TRUE"
            gstrExciseInvoice = objCom.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrExciseInvoice", strParamterfilePath, "")

            gstrShowPacklistValueBtn = objCom.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrShowPacklistValueBtn", strParamterfilePath, "")

            gblnCheckDLNoExpired = UCase(objCom.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblncheckDLNoExpired", strParamterfilePath, "")) = "TRUE"

            Call Fill_LocationName()

            ' Transporters come from the current location. The combo is filled with the
            ' Transporter_name and transporter_id columns.
            ods = obj.FillTransporter(gStrLocCode)
            strExtraStr = New String() {"Transporter_name", "transporter_id"}
            Call objLRef.Fill_IBISCombo(CmbTransport, ods, strExtraStr)
            ' TabPages(1) is the second tab, so sstab must have at least two pages.
            If TranType = "STN" Then
                sstab.TabPages(1).Text = "Packlist - STN"

                ' The widths "392;0;0;0" show only the first column. The other three stay hidden
                ' but still carry values the form reads later.
                CmbOrdCustName.ColumnWidth = "392;0;0;0"
            ElseIf TranType = "INV" Then
                sstab.TabPages(1).Text = "Packlist - Invoice"

                CmbOrdCustName.ColumnWidth = "392;0;0;0"
            End If
            obj = Nothing
            objLRef = Nothing


            obj = Nothing
            ods = Nothing

            ' Any failure in flxSettingLoad arrives here wrapped as an ApplicationException and is
            ' shown by the catch below.
            flxSettingLoad()

            If TranType = "STN" Then
                LbLName.Text = "Location Code / Name "
            ElseIf TranType = "INV" Then
                LbLName.Text = "Customer Code / Name "
            End If

            ' These buttons stay off until cmdViewOrder loads an order with at least one line.
            cmdViewOrder.Enabled = False
            CmdRefresh.Enabled = False
            CmdAllocate.Enabled = False
            CmdCancel.Enabled = False
            ' TxtValue is given a fixed position here and is hidden again whenever the party
            ' changes.
            TxtValue.Left = 865
            TxtValue.Top = 85
            If TranType = "INV" Then
                CmdInvoice.Text = "Invoice"
            ElseIf TranType = "STN" Then
                CmdInvoice.Text = "STN"
            End If
            ' At location "HDOF" the pack list number combo is disabled.
            If gStrLocCode = "HDOF" Then
                CmbPklNo.Enabled = False
            End If

            CmdPrint.Enabled = False

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    
    Private Sub CmbOrdCustName_RightToLeftChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbOrdCustName.RightToLeftChanged

    End Sub

    
    ''' <summary>
    ''' A change of party clears flxOrd down to its header row, hides TxtValue and reloads the order
    ''' list for the new party.
    ''' </summary>
    Private Sub CmbOrdCustName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbOrdCustName.SelectedIndexChanged

        Try
            flxOrd.Rows = 1
            TxtValue.Visible = False

            Dim objbs As New BusServices.bsPackList
            Dim objLRef As New Utilities.Utilities
            Dim objfnalbus As New BusServices.WsPackList.fnaLoginData
            Dim objOrdCustNo As DataSet
            Dim strExtraStr() As String

            With objfnalbus
                .CompCode = gStrCompCode
                .LocCode = gStrLocCode
                .LOB = gStrLOBCode
                .LogDate = gStrLoginDate
                .UserId = gstrUserId
                .LogYear = gStrLOBYear
            End With


            If CmbOrdCustName.SelectedItem IsNot Nothing Then
                If CmbOrdCustName.SelectedItem.col1 <> "" Then
                    ' Takes ACC_CODE from SourceDataTable at the selected index, so the table rows
                    ' must be in the same order as the combo items. Setting this text must also
                    ' select a matching item in cmbOrdCustCode, because the next call reads its
                    ' SelectedItem.col2. If no item matches, that read throws and the catch shows
                    ' the message.
                    cmbOrdCustCode.Text = CmbOrdCustName.SourceDataTable.Rows(CmbOrdCustName.SelectedIndex).Item("ACC_CODE")
                    ' The login date is converted with DateInUIFormat before the pending orders
                    ' are fetched for this party, transaction type, document type and sub type.
                    objOrdCustNo = objbs.FillCmbOrderNo(objfnalbus.CompCode, objfnalbus.LocCode, _
                                                      objLRef.DateInUIFormat(objfnalbus.LogDate), _
                                                      cmbOrdCustCode.SelectedItem.col2, Me.TranType, gstrDocType, gstrSubTranType)
                    ' The list is cleared before refilling so orders of the previous party do not
                    ' remain. The items are filled with the DOC_NO, DOC_DATE, DOCUMENTID and
                    ' INST_ID columns.
                    CmbOrderNo.Items.Clear()
                    strExtraStr = New String() {"DOC_NO", "DOC_DATE", "DOCUMENTID", "INST_ID"}
                    Call objLRef.Fill_IBISCombo(CmbOrderNo, objOrdCustNo, strExtraStr)
                End If


            Else
                ' With no party selected, the code combo, order list and grid are all reset.
                cmbOrdCustCode.Text = ""
                cmbOrdCustCode.SelectedIndex = -1
                CmbOrderNo.Items.Clear()
                CmbOrderNo.Text = ""
                flxOrd.Rows = 1
            End If
            objfnalbus = Nothing
            objLRef = Nothing
            objbs = Nothing


            objOrdCustNo = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    
    ''' <summary>
    ''' View is enabled only when the chosen order has a non-empty col1. The grid is cleared so
    ''' lines of an earlier order are never shown against the new one.
    ''' </summary>
    Private Sub CmbOrderNo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbOrderNo.SelectedIndexChanged
        If CmbOrderNo.SelectedItem IsNot Nothing Then
            If CmbOrderNo.SelectedItem.col1 <> "" Then
                cmdViewOrder.Enabled = True
            Else
                cmdViewOrder.Enabled = False
            End If
        Else
            cmdViewOrder.Enabled = False
        End If
        flxOrd.Rows = 1
    End Sub

    ''' <summary>
    ''' Checks the party combo first, then the order combo. It shows a message and returns False at
    ''' the first failure, and returns True otherwise. For example, with a party chosen but an order
    ''' item whose col1 is "", the result is "Order No Cannot Be Blank" and focus moves to the order
    ''' combo. A blank location under STN is the only failure that does not move focus. Exceptions
    ''' are rethrown with the form type and method name attached.
    ''' </summary>
    Private Function ValidateCombo() As Boolean
        ValidateCombo = True
        Try
            If CmbOrdCustName.SelectedItem IsNot Nothing Then
                If CmbOrdCustName.SelectedItem.col1 = "" Then
                    If Me.TranType = "INV" Then
                        MsgBox("Customer Cannot Be Blank", MsgBoxStyle.Information, "Message")
                        ValidateCombo = False
                        CmbOrdCustName.Focus()
                        Exit Function
                    ElseIf Me.TranType = "STN" Then
                        MsgBox("Location Cannot Be Blank", MsgBoxStyle.Information, "Message")
                        ValidateCombo = False
                        Exit Function
                    End If

                End If
            Else
                If Me.TranType = "INV" Then
                    MsgBox("Customer Does Not Exsist In the List", MsgBoxStyle.Information, "Message")
                    ValidateCombo = False
                    CmbOrdCustName.Focus()
                    Exit Function
                ElseIf Me.TranType = "STN" Then
                    MsgBox("Location Does Not Exsist In the List", MsgBoxStyle.Information, "Message")
                    ValidateCombo = False
                    CmbOrdCustName.Focus()
                    Exit Function
                End If
            End If
            If CmbOrderNo.SelectedItem IsNot Nothing Then
                If CmbOrderNo.SelectedItem.col1 = "" Then
                    MsgBox("Order No Cannot Be Blank", MsgBoxStyle.Information, "Message")
                    ValidateCombo = False
                    CmbOrderNo.Focus()
                    Exit Function
                End If
            Else
                MsgBox("Order No Does Not Exsit In The List", MsgBoxStyle.Information, "Message")
                ValidateCombo = False
                CmbOrderNo.Focus()
                Exit Function
            End If

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    

    
    ''' <summary>
    ''' Validates the selections, then builds the pack list request from the order and party combos
    ''' and has OpenOrderDetails fill it. It shows the cheque amount, agency flag and transporter,
    ''' then checks for errors, missing stock and zero rates before enabling Refresh, Allocate and
    ''' Print.
    ''' </summary>
    Private Sub cmdViewOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdViewOrder.Click
        Try
            Dim objPlBus As BusServices.bsPackList
            Dim objfnalbus As BusServices.WsPackList.fnaLoginData
            Dim objPackList As BusServices.WsPackList.fnaPackList
            Dim Str_IntRowNo As String
            Dim DateTimeObj, strItemsNotAvailable As String
            Dim objLR As BusServices.fnaLoginData
            Dim blnIsAllocationReq As Boolean = True

            If ValidateCombo() = False Then
                Exit Sub
            End If
            Me.Cursor = Cursors.AppStarting
            objPackList = New BusServices.WsPackList.fnaPackList
            objfnalbus = New BusServices.WsPackList.fnaLoginData
            objPlBus = New BusServices.bsPackList
            objLR = New BusServices.fnaLoginData
            ' Login data for the business layer. It is a separate type from the WsPackList login
            ' data.
            With objLR
                .CompCode = gStrCompCode
                .LocCode = gStrLocCode
                .LOB = gStrLOBCode
                .LogYear = gStrLOBYear
                .LogDate = gStrLoginDate
            End With
            ' GetDataSet prepares the FlxOrd dataset that OpenOrderDetails fills. DocId and
            ' INST_ID come from the order combo's col3 and col4.
            With objPackList
                .TRANSTYPE = Me.TranType
                .SUBTRANSTYPE = gstrSubTranType
                objPackList.FlxOrd = New DataSet
                GetDataSet(.FlxOrd)
                .DocId = CmbOrderNo.SelectedItem.col3
                .INST_ID = CmbOrderNo.SelectedItem.col4

                .OrdCustId = CmbOrderNo.SelectedItem.col1
                .DocDate = CmbOrderNo.SelectedItem.col2
                .ErrorMessage = ""
            End With
            ' This second block overwrites DocDate with the login date, so OpenOrderDetails
            ' receives the login date rather than the order's col2. It also sets the party fields
            ' from the code combo's col2 to col4.
            With objPackList
                .ACC_ID = cmbOrdCustCode.SelectedItem.col2
                .TRANSTYPE = Me.TranType
                .SUBTRANSTYPE = gstrSubTranType
                .CUSTID = cmbOrdCustCode.SelectedItem.col2
                .CUSTTYPE = cmbOrdCustCode.SelectedItem.col3
                .OrdCustId = CmbOrderNo.SelectedItem.col1
                .DocDate = gStrLoginDate
                .COMDOCID = CmbOrderNo.SelectedItem.col3
                .INST_ID = CmbOrderNo.SelectedItem.col4
                .StrTaxBase = cmbOrdCustCode.SelectedItem.col4

            End With
            ' Fills objPackList in place: FlxOrd, ReasonCodeTag, BillToAgency, StrRateType and
            ' ErrorMessage. It also sets gdblChqAmt on objPlBus, which is shown straight away.
            objPlBus.OpenOrderDetails(objPackList, objPackList.DocId, objPackList.DocDate, objPackList.TRANSTYPE, objLR, gstrFilePath_IbisParameter & "IbisParameters.xml")
            strReasonCodeTag = objPackList.ReasonCodeTag
            lblChqAmt.Text = objPlBus.gdblChqAmt
            chkBilltoAgency.Checked = False

            If objPackList.BillToAgency = True Then
                chkBilltoAgency.Checked = True
            Else
                chkBilltoAgency.Checked = False

            End If
            ' For invoices only, the transporter is looked up by account. SelectedIndex is reset
            ' to -1 so the name appears only as text, with no selected item. An empty code clears
            ' the text.
            If TranType = "INV" Then
                Dim objCust As New BusServices.WsPackList.WsPackList
                Dim strTransCode As String = ""
                Dim strTransName As String = ""

                objCust.GetTransporter(objPackList.ACC_ID, strTransName, strTransCode, objLR.LocCode, objLR.CompCode)


                If strTransCode <> "" Then
                    CmbTransport.SelectedIndex = -1
                    CmbTransport.Text = strTransName
                Else
                    CmbTransport.SelectedIndex = -1
                    CmbTransport.Text = ""
                End If
                objCust = Nothing
            End If

            
            ' The error check comes after the cheque amount, agency flag and transporter are
            ' shown, so those still change when the load fails. The grid is not filled and the
            ' buttons keep their state.
            If objPackList.ErrorMessage <> "" Then
                MsgBox(objPackList.ErrorMessage, MsgBoxStyle.Critical, "Error Message")
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            StrRateType = objPackList.StrRateType

            ' Returns the text for items that are not available. A non-empty result stops the
            ' buttons and Print from being enabled further down.
            strItemsNotAvailable = UpdateFlxOrd_DS(objPackList.FlxOrd)

            ' The count comes from DefaultView of Tables(0), while the rows are read from
            ' Tables("Details"). Details must therefore be table 0 with an unfiltered view. The
            ' rows are walked backward, so products are listed last row first. For example, a
            ' single zero-rate row adds a new line such as "P01 : Name For Batch : B1".
            IntRowNo = objPackList.FlxOrd.Tables(0).DefaultView.Count - 1
            While IntRowNo >= 0
                With objPackList.FlxOrd.Tables("Details")
                    If .Rows(IntRowNo).Item("RATE") = 0 Then
                        Str_IntRowNo = Str_IntRowNo + (vbCrLf & .Rows(IntRowNo).Item("PRODCODE") & " : " & .Rows(IntRowNo).Item("PRODNAME") & " For Batch : " & .Rows(IntRowNo).Item("BatchID"))
                    End If
                End With
                IntRowNo = IntRowNo - 1
            End While
            ' Zero rates take precedence. The method returns before flxOrd_EnterCell runs and
            ' before any button is enabled.
            If Str_IntRowNo <> "" Then
                MsgBox("Rates not Availble Following Products :" & vbCrLf & Str_IntRowNo, MsgBoxStyle.Information, "Message")
                Me.Cursor = Cursors.Default
                Exit Sub
            ElseIf strItemsNotAvailable <> "" Then
                objPackList = Nothing
                objPlBus = Nothing
                flxOrd.Redraw = True
                blnEnter_Cell = True
                flxOrd_EnterCell(flxOrd, e)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            With objPackList
                ' blnIsAllocationReq is never changed in this method, so Allocate follows
                ' mblnCanSave alone. CmdPacklistValue is only ever shown here, never hidden.
                If .FlxOrd.Tables(0).Rows.Count > 0 Then

                    CmdRefresh.Enabled = True
                    CmdAllocate.Enabled = blnIsAllocationReq And mblnCanSave

                    If UCase(gstrShowPacklistValueBtn) = "TRUE" Then
                        CmdPacklistValue.Visible = True
                    End If


                Else

                End If
            End With
            objPackList = Nothing
            objPlBus = Nothing
            ' On success the grid is redrawn and the entry cell is handled before Print is enabled
            ' and focus moves to Refresh.
            flxOrd.Redraw = True
            blnEnter_Cell = True
            flxOrd_EnterCell(flxOrd, e)
            CmdPrint.Enabled = True
            CmdRefresh.Focus()
            Me.Cursor = Cursors.Default


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = Cursors.Default
        End Try

    End Sub



    ''' <summary>
    ''' Enter moves to the order combo. Delete clears both the text and the selection, so a later
    ''' View reports that the party does not exist in the list.
    ''' </summary>
    Private Sub CmbOrdCustName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbOrdCustName.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmbOrderNo.Focus()
        End If

        If e.KeyCode = Keys.Delete Then
            CmbOrdCustName.Text = ""
            CmbOrdCustName.SelectedIndex = -1
        End If

    End Sub

    
    ''' <summary>
    ''' Enter moves focus to View only when an order has enabled it.
    ''' </summary>
    Private Sub CmbOrderNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbOrderNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            If cmdViewOrder.Enabled = True Then
                cmdViewOrder.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fixes the column counts, widths, labels and alignment of both grids.
    ''' flexMergeRestrictColumns merges equal neighbouring cells in the listed flxOrd columns only
    ''' where the columns to their left are merged too. The order of the set_MergeCol calls does not
    ''' matter. Errors are rethrown with the form type and method name attached.
    ''' </summary>
    Sub flxSettingLoad()
        Try
            With flxOrd
                .Cols = 53
                Call SetFlxOrdColWidth(flxOrd)
                Call SetFlxOrdColLabels(flxOrd)
                Call SetFlxOrdColAlignment(flxOrd)

                .MergeCells = MSFlexGridLib.MergeCellsSettings.flexMergeRestrictColumns
                .set_MergeCol(3, True)
                .set_MergeCol(4, True)
                .set_MergeCol(5, True)
                .set_MergeCol(8, True)
                .set_MergeCol(7, True)
                .set_MergeCol(10, True)
                .set_MergeCol(18, True)
                .set_MergeCol(19, True)
                .set_MergeCol(24, True)


            End With
            With flxPendingOrders
                .Cols = 13
                Call SetFlxPendOrdColWidth(flxPendingOrders)
                Call SetFlxPendOrdColLabels(flxPendingOrders)
                Call SetFlxPendOrdColAlignment(flxPendingOrders)

            End With

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub


End Class
