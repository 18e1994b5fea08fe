Option Strict Off
Option Explicit On
Imports System.Data

''' <summary>
''' Lets the user pick filters and loads matching FRC rows into FgrDetails. Four editors (TxtLrNo,
''' DtpLr, CmbTransp, txtCaseNo) float over the current row and copy what is typed straight into the
''' grid cells. On Ok the edited rows become a flat DataSet for bsFRCLRUpdate.UpdateLR. The grid is
''' the only store of edited values, and every filter change empties it and hides the editors, so
''' unsaved edits are dropped.
''' </summary>
Public Class FrmFRCLrUpdate
    Inherits System.Windows.Forms.Form
#Region "************Grid Column*************"
    ''' <summary>
    ''' Grid column indices. They all stay 0 until ColumnName runs in Load, and every grid read and
    ''' write in the form goes through them, so ColumnName has to run before any editor alignment or
    ''' grid fill.
    ''' </summary>
    Public pintcolDC_ID As Integer      'FRC ID
    Public pintcolDC_No As Integer      'FRC No
    Public pintcolDC_Date As Integer    'FRC Date
    Public pintcolAcc_no As Integer     'Customer Number
    Public pintcolAcc_Name As Integer   'Customer Name
    Public pintcolAcc_Code As Integer   'Customer Code
    Public pintcolLR_no As Integer      'LR No
    Public pintcolLR_Date As Integer    'LR Date
    ''' <summary>
    ''' FillFRCs writes the loaded LR number into both this column and pintcolLR_no. Only
    ''' pintcolLR_no is changed by typing, so this column keeps the value as loaded.
    ''' </summary>
    Public pintOldLR_NO As Integer      'This column is added only to identify (by storing a blank value in it ) 
    ' Which row is pending for LR updation ,Since both Pending for LR and all DCs will display LR no ,LR date , Transporter 
    ' and No. of Cases even before updation so to differentiate between pending and all DCs its a must one.
    Public pintcolDoc_Value As Integer  'FRC Item Value
    Public pintcolTRNS_ID As Integer    'Transporter Id 
    Public pintcolTRNS_Name As Integer  'Transporter Name
    Public pintcolCases_No As Integer   'No. of Cases
#End Region
    ''' <summary>
    ''' Read from the parameter file in Load; GetAccCustomers uses it to show ACC_NAME_CITY instead
    ''' of ACC_NAME in the customer combo.
    ''' </summary>
    Dim gblnCustomerCitywise As Boolean       'This variable is used to decide combo width depending on parameter
    ''' <summary>
    ''' Upper limit that TxtNoOfFRC_TextChanged enforces on the number of FRCs to fetch.
    ''' </summary>
    Dim gintMaxNoInvoice As Integer           'This variable stores maximun different invoices that can be created against saame pickling
    ''' <summary>
    ''' These flags are all passed together to SetRightsAndlabels1 in Load, and nothing else in the
    ''' form assigns them. Of them only mblnCanSave is read, to show cmdOK and to allow the editors
    ''' on pending rows.
    ''' </summary>
    Dim mblnCanAdd As Boolean                             'Right flag
    Dim mblnCanEdit As Boolean      'Right flag
    Dim mblnCanSave As Boolean     'Right flag
    Dim mblnCanFind As Boolean     'Right flag
    Dim mblnCanDelete As Boolean    'Right flag
    Dim mblnCanRefresh As Boolean   'Right flag
    Dim mblnCanPrint As Boolean     'Right flag
    ''' <summary>
    ''' Menu item key handed to SetRightsAndlabels1 in Load, so it has to be set before the form is
    ''' shown.
    ''' </summary>
    Public strMnuItem As String
#Region "********Form Level Settings***********"
    ''' <summary>
    ''' Hands this form to EnableMenus and then disposes it; any error is only shown in a message
    ''' box.
    ''' </summary>
    Private Sub FrmFRCLrUpdate_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            EnableMenus(Me)
            Me.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Order matters here: rights first, then parameter values, then ColumnName so the column
    ''' indices exist before the editors are sized and placed over their columns, then the FRC type,
    ''' LOB and customer type combos. The customer combo is not filled here; it waits for a customer
    ''' type choice.
    ''' </summary>
    Private Sub FrmFRCLrUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim objUtilities As New Utilities.Utilities
            Dim objMisc As New BusServices.bsMiscelleanous
            Dim objBs As New BusServices.bsFRCLRUpdate
            Dim strParFilePath As String            'This variable is used to store Path of parameter file
            Dim dstnew As New DataSet
            SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            'Get value of parameters in variables
            strParFilePath = gstrFilePath_IbisParameter & "IbisParameters.xml"
            ' The flag is True only when its text is TRUE in any case, and the number is the Val of
            ' its text, so a missing parameter gives False or 0 and the remaining load steps still
            ' run.
            gblnCustomerCitywise = UCase(objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnCustomerCitywise", strParFilePath, "")) = "TRUE"
            gintMaxNoInvoice = Val(objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gintMaxNoInvoice", strParFilePath, ""))

            Call ColumnName()   ' Used to define names of columns in flxgrd.
            'Align Anyother control over Grid cell on which we want to enter values like Textbox , combox                
            VerticallyAlignControlOnGrid(FgrDetails, pintcolLR_no, TxtLrNo)
            VerticallyAlignControlOnGrid(FgrDetails, pintcolLR_Date, DtpLr)
            VerticallyAlignControlOnGrid(FgrDetails, pintcolTRNS_Name, CmbTransp)
            VerticallyAlignControlOnGrid(FgrDetails, pintcolCases_No, txtCaseNo)
            Call FillType()
            ' The company's LOB list is requested with '%' as the second argument. GetGridData
            ' reads col2 of the selected item as the LOB id.
            dstnew = objBs.GetLOB(gStrCompCode, "%")
            If Not dstnew Is Nothing Then
                If dstnew.Tables(0).Rows.Count > 0 Then 'Fill LOB combo with actual LOB records
                    Dim strColumns(1) As String
                    strColumns(0) = "LOB_NAME"
                    strColumns(1) = "LOB_ID"
                    objUtilities.Fill_IBISCombo(CmbLob, dstnew, strColumns)
                    CmbLob.ColumnWidth = "200;0;0;0"
                    CmbLob.DropDownWidth = "100"
                End If
            End If
            dstnew = Nothing
            ' Customer types for the current gStrLOBCode. KEY_ID is the second listed column, and
            ' col2 of the selected item is what GetAccCustomers and GetGridData pass on.
            dstnew = objBs.GetCustomerType(gStrCompCode, gStrLOBCode)
            If Not dstnew Is Nothing Then
                If dstnew.Tables(0).Rows.Count > 0 Then 'Fill Customer Type combo
                    Dim strColumns(1) As String
                    strColumns(0) = "CUST_TYPE"
                    strColumns(1) = "KEY_ID"
                    objUtilities.Fill_IBISCombo(cmbCustType, dstnew, strColumns)
                    cmbCustType.ColumnWidth = "200;0;0;0"
                    cmbCustType.DropDownWidth = "100"
                End If
            End If
            dstnew = Nothing
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region
#Region "********** Column Name Of Grid *********"
    ''' <summary>
    ''' Numbers the columns consecutively from 1, leaving column 0 as the grid's fixed column:
    ''' DC_ID=1, DC_No=2, DC_Date=3, Acc_no=4, Acc_Name=5, LR_no=6, LR_Date=7, OldLR_NO=8,
    ''' Doc_Value=9, TRNS_ID=10, TRNS_Name=11, Cases_No=12, so Cols becomes 13. Everything else
    ''' reads these fields, so reordering columns only needs this chain of assignments changed.
    ''' </summary>
    Private Sub ColumnName()
        pintcolDC_ID = 1
        pintcolDC_No = pintcolDC_ID + 1
        pintcolDC_Date = pintcolDC_No + 1
        pintcolAcc_no = pintcolDC_Date + 1
        pintcolAcc_Name = pintcolAcc_no + 1
        pintcolLR_no = pintcolAcc_Name + 1
        pintcolLR_Date = pintcolLR_no + 1
        pintOldLR_NO = pintcolLR_Date + 1     'This column is added only to identify (by storing a blank value in it ) 
        ' Which row is pending for LR updation ,Since both Pending for LR and all DCs will display LR no ,LR date , Transporter 
        ' and No. of Cases even before updation so to differentiate between pending and all DCs its a must one.
        pintcolDoc_Value = pintOldLR_NO + 1
        pintcolTRNS_ID = pintcolDoc_Value + 1
        pintcolTRNS_Name = pintcolTRNS_ID + 1
        pintcolCases_No = pintcolTRNS_Name + 1
        With Me.FgrDetails
            .Cols = pintcolCases_No + 1
            ' Widths are in twips, as MSFlexGrid measures them. A zero width hides a column while
            ' its value stays readable, which is how the document id, customer number, old LR copy
            ' and transporter id travel with each row.
            .set_ColWidth(0, 250)
            .set_ColWidth(pintcolDC_ID, 0)
            .set_ColWidth(pintcolDC_No, 1200)
            .set_ColWidth(pintcolDC_Date, 1150)
            .set_ColWidth(pintcolAcc_no, 0)
            .set_ColWidth(pintcolAcc_Name, 3500)
            .set_ColWidth(pintcolAcc_Code, 0)
            .set_ColWidth(pintcolLR_no, 1500)
            .set_ColWidth(pintcolLR_Date, 1305)
            .set_ColWidth(pintcolDoc_Value, 1000)
            .set_ColWidth(pintOldLR_NO, 0)
            .set_ColWidth(pintcolTRNS_ID, 0)
            .set_ColWidth(pintcolTRNS_Name, 3400)
            .set_ColWidth(pintcolCases_No, 1250)

            .set_TextMatrix(0, pintcolDC_ID, "DOCID")
            .set_TextMatrix(0, pintcolDC_No, "FRC No.")
            .set_TextMatrix(0, pintcolDC_Date, "Date")
            .set_TextMatrix(0, pintcolAcc_no, "Customer No.")
            .set_TextMatrix(0, pintcolAcc_Name, "Customer Name")
            .set_TextMatrix(0, pintcolAcc_Code, "Cust Code")
            .set_TextMatrix(0, pintcolLR_no, "LR No.")
            .set_TextMatrix(0, pintcolLR_Date, "LR Date")
            .set_TextMatrix(0, pintcolDoc_Value, "Doc. Value")
            .set_TextMatrix(0, pintcolTRNS_ID, "TransID")
            .set_TextMatrix(0, pintcolTRNS_Name, "Transporter Name")
            .set_TextMatrix(0, pintcolCases_No, "No. Of Cases")
            'Set Alignment of Columns
            .set_ColAlignment(pintcolDC_ID, 1)
            .set_ColAlignment(pintcolDC_No, 1)
            .set_ColAlignment(pintcolDC_Date, 1)
            .set_ColAlignment(pintcolAcc_no, 1)
            .set_ColAlignment(pintcolAcc_Name, 1)
            .set_ColAlignment(pintcolAcc_Code, 1)
            .set_ColAlignment(pintcolLR_no, 1)
            .set_ColAlignment(pintcolLR_Date, 1)
            .set_ColAlignment(pintcolDoc_Value, 7)
            .set_ColAlignment(pintcolTRNS_ID, 1)
            .set_ColAlignment(pintcolTRNS_Name, 1)
            .set_ColAlignment(pintcolCases_No, 7)

        End With
    End Sub
#End Region
    ''' <summary>
    ''' Builds a two-row in-memory table instead of querying. The display name goes into TYPENAME
    ''' and the code into TYPE, the second listed column, which FillFRCs sends to GetFRC as
    ''' cmbType.SelectedItem.col2. Adding a type means adding a row here.
    ''' </summary>
    Private Sub FillType()
        Dim objUtilities As New Utilities.Utilities
        Dim dstnew As New DataSet
        Dim dtrType As DataRow
        If Not dstnew Is Nothing Then
            Dim dttType As DataTable
            'Now add columns in datatable
            dttType = New DataTable
            With dttType.Columns
                .Add("TYPENAME", System.Type.GetType("System.String"))
                .Add("TYPE", System.Type.GetType("System.String"))
            End With
            'Now add datatable to dataset
            dstnew.Tables.Add(dttType)

            dtrType = dstnew.Tables(0).NewRow()
            dtrType.Item("TYPENAME") = "Stand Alone FRC"
            dtrType.Item("TYPE") = "SAMF"
            dstnew.Tables(0).Rows.Add(dtrType)
            dtrType = Nothing
            dtrType = dstnew.Tables(0).NewRow()
            dtrType.Item("TYPENAME") = "RGA FRC"
            dtrType.Item("TYPE") = "SAMR"
            dstnew.Tables(0).Rows.Add(dtrType)
            dtrType = Nothing
            If dstnew.Tables(0).Rows.Count > 0 Then 'Fill FRC Type combo
                Dim strColumns(1) As String
                strColumns(0) = "TYPENAME"
                strColumns(1) = "TYPE"
                objUtilities.Fill_IBISCombo(cmbType, dstnew, strColumns)
                cmbType.ColumnWidth = "200;0;0;0"
                cmbType.DropDownWidth = "100"
            End If
        End If
    End Sub
#Region "***************Get Customers function************"
    ''' <summary>
    ''' Refills CmbCustName for the chosen customer type. With no gStrLOBCode the query uses '%' for
    ''' both LOB and customer type and ignores cmbCustType; otherwise it passes gStrLOBCode and the
    ''' selected type's col2. gblnCustomerCitywise changes which name column is shown and, in the
    ''' LOB branch, also the column list and how an empty result is handled.
    ''' </summary>
    Private Sub GetAccCustomers()
        Try
            Dim objBs As New BusServices.bsOrderProcess
            Dim dstnew As New DataSet
            Dim objUtilities As New Utilities.Utilities
            Dim objOrdProcPar As New BusServices.WsOrdProcess.OrdProcPar
            Dim strColumns() As String = Nothing
            With objUtilities
                If gStrLOBCode = "" Then
                    CmbCustName.DropDownWidth = "360"
                    CmbCustName.ColumnWidth = "280;80;0;0"
                    If gblnCustomerCitywise = False Then
                        ReDim strColumns(3)
                        strColumns(0) = "ACC_NAME"
                        strColumns(1) = "ACC_CODE"
                        strColumns(2) = "ACC_ID"
                        strColumns(3) = "TAX_BASE"
                        dstnew = objBs.GetAccCustomers("%", gStrLocCode, gStrCompCode, "%", objOrdProcPar)
                        ' A business-layer error message is only shown; the combo is still filled
                        ' from whatever dataset came back.
                        If objOrdProcPar.ErrorMessage <> "" Then
                            MsgBox(objOrdProcPar.ErrorMessage, MsgBoxStyle.Exclamation, "MESSAGE")
                        End If
                        .Fill_IBISCombo(CmbCustName, dstnew, strColumns)
                    Else
                        ReDim strColumns(3)
                        strColumns(0) = "ACC_NAME_CITY"
                        strColumns(1) = "ACC_CODE"
                        strColumns(2) = "ACC_ID"
                        strColumns(3) = "TAX_BASE"
                        dstnew = objBs.GetAccCustomers("%", gStrLocCode, gStrCompCode, "%", objOrdProcPar)
                        If objOrdProcPar.ErrorMessage <> "" Then
                            MsgBox(objOrdProcPar.ErrorMessage, MsgBoxStyle.Exclamation, "MESSAGE")
                        End If
                        .Fill_IBISCombo(CmbCustName, dstnew, strColumns)
                    End If
                Else
                    CmbCustName.DropDownWidth = "360"
                    CmbCustName.ColumnWidth = "280;80;0;0"
                    If gblnCustomerCitywise = False Then
                        ReDim strColumns(3)
                        strColumns(0) = "ACC_NAME"
                        strColumns(1) = "ACC_CODE"
                        strColumns(2) = "ACC_ID"
                        strColumns(3) = "TAX_BASE"
                        dstnew = objBs.GetAccCustomers(gStrLOBCode, gStrLocCode, gStrCompCode, cmbCustType.SelectedItem.col2, objOrdProcPar)
                        If objOrdProcPar.ErrorMessage <> "" Then
                            MsgBox(objOrdProcPar.ErrorMessage, MsgBoxStyle.Exclamation, "MESSAGE")
                        End If
                        .Fill_IBISCombo(CmbCustName, dstnew, strColumns)
                    Else
                        ReDim strColumns(3)
                        strColumns(0) = "ACC_NAME_CITY"
                        strColumns(1) = "ACC_CODE"
                        strColumns(2) = "ACC_ID"
                        strColumns(3) = "TAX_BASE"
                        dstnew = objBs.GetAccCustomers(gStrLOBCode, gStrLocCode, gStrCompCode, cmbCustType.SelectedItem.col2, objOrdProcPar)
                        If objOrdProcPar.ErrorMessage <> "" Then
                            MsgBox(objOrdProcPar.ErrorMessage, MsgBoxStyle.Exclamation, "MESSAGE")
                        End If

                        ' Only this branch checks for an empty result, clearing the list instead
                        ' of filling it.
                        If dstnew.Tables(0).Rows.Count > 0 Then
                            .Fill_IBISCombo(CmbCustName, dstnew, strColumns)
                        Else
                            CmbCustName.Items.Clear()
                        End If
                    End If
                End If

            End With
            objUtilities = Nothing
            dstnew = Nothing
        Catch ex As Exception
            ' Any failure is rethrown with the message, the form type and the name of the method
            ' that threw. cmbCustType_SelectedIndexChanged, the only caller, discards it.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & _
                          ":" & ex.TargetSite.Name)
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Reads the filters, fills the grid through FillFRCs, reloads the transporter list into
    ''' CmbTransp on every call, and finally shows cmdOK only when the user has save rights. Called
    ''' from the View button and again after a save.
    ''' </summary>
    Private Sub GetGridData()
        Try
            Dim dstnew As DataSet               'This DataSet is used to get information from business layer
            Dim MaxRecords As Integer           'This variable stores Max No of records to be fetch
            Dim strAddress As String            'This variable is used to store Customer's address
            Dim strCommission As String         'This variable is used to store Commission percent
            Dim StrLobId As String
            Dim objBs As BusServices.bsFRCLRUpdate
            Dim objUtil As Utilities.Utilities
            Me.Cursor = Cursors.AppStarting
            'Validate if FRC Type is selected
            If cmbType.Text = "" Then
                MsgBox("Please Select FRC Type", MsgBoxStyle.Information, "Message")
                cmbType.Focus()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            ' A blank LOB sends '%' in place of an id.
            If Trim(CmbLob.Text) <> "" Then  ' For Combox LOB = "All"
                StrLobId = CmbLob.SelectedItem.col2
            Else
                StrLobId = "%"
            End If
            'Validate if Customer Saelec or not 
            If Trim(CmbCustName.Text) <> "" Then    'Customer has to be selected
                strAddress = CmbCustName.SelectedItem.col3
            Else
                strAddress = "" 'Make blank to get records for all Customers
            End If
            ' MaxRecords stays 0 when the box is blank; Val turns the digits into a number, so
            ' "25" becomes 25.
            If Trim(TxtNoOfFRC.Text) <> "" Then
                MaxRecords = Val(Trim(TxtNoOfFRC.Text))
            End If
            If Trim(cmbCustType.Text) <> "" Then
                strCommission = cmbCustType.SelectedItem.col2
            Else
                strCommission = ""
            End If
            ' The editors are hidden before the grid is rebuilt, since the row they were placed
            ' over is about to disappear.
            TxtLrNo.Visible = False
            DtpLr.Visible = False
            CmbTransp.Visible = False
            txtCaseNo.Visible = False
            ' The pending option becomes the pending flag for GetFRC; with All selected the flag
            ' is False.
            Call FillFRCs(FgrDetails, strAddress, MaxRecords, IIf(optPendingDC.Checked = True, True, False), StrLobId, strCommission)
            objUtil = New Utilities.Utilities
            objBs = New BusServices.bsFRCLRUpdate
            dstnew = New DataSet
            'Bind Combobox for Transporter Id and transporter Name
            dstnew = objBs.GetTranspData(gStrLocCode)
            Dim strColumns(1) As String

            ' The transporter name is the shown column and TRANSPORTER_ID the second.
            ' CmbTransp_SelectedIndexChanged writes that second value into the hidden id column.
            CmbTransp.ColumnWidth = "200;0;0;0"
            strColumns(0) = "TRANSPORTER_NAME"
            strColumns(1) = "TRANSPORTER_ID"
            objUtil.Fill_IBISCombo(CmbTransp, dstnew, strColumns)
            Me.Cursor = Cursors.Default
            cmdOK.Visible = mblnCanSave

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Entry point for loading the grid; TxtNoOfFRC_TextChanged decides whether the button is
    ''' enabled.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Try
            Call GetGridData()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Sizes and places an editor over a grid column and stores the column index in the editor's
    ''' Tag, which HorizontallyAlignControlOnGrid reads to know which cell to copy. MSFlexGrid
    ''' measures in twips and the form in pixels, so twips are divided by 15. For example, a
    ''' 1500-twip LR No column gives (1500 - 15) / 15 = 99 pixels, and a column starting at 3000
    ''' twips on a grid at Left 13 gives 4 + 13 + 199 = 216.
    ''' </summary>
    Private Sub VerticallyAlignControlOnGrid(ByVal flx As AxMSFlexGridLib.AxMSFlexGrid, ByVal EnumValue As Integer, ByVal cntl As Object)
        Try
            'Set Width Zero
            If flx.Cols - 1 < EnumValue Then Exit Sub
            cntl.Tag = EnumValue

            cntl.Width = CInt((flx.get_ColWidth(EnumValue) - 15) / 15)
            cntl.Left = CInt(4 + flx.Left + (flx.get_ColPos(EnumValue) - 15) / 15)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & Me.GetType.Name & _
                          ":" & System.Reflection.MethodInfo.GetCurrentMethod.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Moves one editor to the current row and loads it with that row's cell value. Nothing happens
    ''' on the header row or on rows without a document id, such as the blank last row FillFRCs
    ''' leaves. The vertical position uses the same twips-to-pixels division as the column
    ''' placement.
    ''' </summary>
    Private Sub HorizontallyAlignControlOnGrid(ByVal Control As Object, ByVal flx As AxMSFlexGridLib.AxMSFlexGrid)
        Try
            If flx.Row > 0 And Trim(flx.get_TextMatrix(flx.Row, pintcolDC_ID)) <> "" Then
                Control.Top = flx.Top + (flx.CellTop + 15) / 15
                Control.Height = (flx.CellHeight) / 15
                If TypeOf Control Is TextBox Then
                    ' Setting Text raises the editor's TextChanged, which writes the same value
                    ' back into the current row. The grid row has already moved by then, so that
                    ' echo lands on the row just loaded.
                    Control.Text = flx.get_TextMatrix(flx.Row, Control.tag)
                ElseIf TypeOf Control Is ComboBox Then
                    ' An empty transporter cell clears the selection rather than matching text, so
                    ' a transporter from an earlier row does not stay shown.
                    If flx.get_TextMatrix(flx.Row, CType(Control.tag, Integer)) = "" Then
                        Control.SelectedIndex = -1
                    Else
                        Control.Text = flx.get_TextMatrix(flx.Row, CType(Control.tag, Integer))
                    End If
                ElseIf TypeOf Control Is DateTimePicker Then
                    If flx.get_TextMatrix(flx.Row, CType(Control.tag, Integer)) <> "" Then
                        ' Under Option Strict Off the cell text is converted to a date at run
                        ' time, so it has to be in a format the current culture can parse.
                        Control.value = flx.get_TextMatrix(flx.Row, CType(Control.tag, Integer))
                    Else
                        ' An empty date cell unchecks the picker; any error from that is ignored.
                        Try
                            Control.Checked = False
                        Catch ex As Exception
                        End Try
                    End If
                End If
            End If
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & Me.GetType.Name & ":" & System.Reflection.MethodInfo.GetCurrentMethod.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Runs on every cell change. It realigns all four editors to the new row, then shows them only
    ''' when the row holds a document, had no LR number when loaded, and the user may save. Rows
    ''' loaded with an LR number stay read-only, and the blank last row hides them.
    ''' </summary>
    Private Sub FgrDetails_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles FgrDetails.EnterCell
        Try
            Call HorizontallyAlignControlOnGrid(TxtLrNo, FgrDetails)
            Call HorizontallyAlignControlOnGrid(DtpLr, FgrDetails)
            Call HorizontallyAlignControlOnGrid(CmbTransp, FgrDetails)
            Call HorizontallyAlignControlOnGrid(txtCaseNo, FgrDetails)
            If FgrDetails.get_TextMatrix(FgrDetails.Row, pintcolDC_ID) <> "" And FgrDetails.get_TextMatrix(FgrDetails.Row, pintOldLR_NO) = "" And mblnCanSave Then
                TxtLrNo.Visible = True
                DtpLr.Visible = True
                CmbTransp.Visible = True
                txtCaseNo.Visible = True
            Else
                TxtLrNo.Visible = False
                DtpLr.Visible = False
                CmbTransp.Visible = False
                txtCaseNo.Visible = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Empties the grid to the header row and refills it from GetFRC, one grid row per record,
    ''' turning DBNull LR, transporter and case fields into blanks. Rows is set to 2 before the loop
    ''' and grown after each record, so n records leave Rows = n + 2 with a blank last row. For 3
    ''' records, rows 1 to 3 hold data and row 4 is empty; cmdOK and PopulateDS rely on that layout.
    ''' </summary>
    Private Sub FillFRCs(ByVal FGRDetails As Object, ByVal mstrAcc_ID As String, ByVal mintNoPkl As Integer, ByVal mblnPendDC As Boolean, Optional ByVal StrLobId As String = "%", Optional ByVal strCustType As String = "%")
        Try
            'This sub (function) displays FRCs on grid
            'It is user defined call by value function, so parameters are declared with ByVal keyword
            'FGRDetails = Object variable to be used for grid cntrol name as parameter
            'StrLobId = this is only for storing Lob_Id, user has given blank parameter value.
            'strCustType = this is only for storing Customer Type, user has given blank parameter value.
            Dim i As Integer
            Dim dstnew As New DataSet
            Dim objBs As New BusServices.bsFRCLRUpdate
            Dim objUtilities As New Utilities.Utilities
            FGRDetails.Rows = 1
            ' With neither a customer nor a count, no query runs and the grid stays empty.
            If Trim(mstrAcc_ID) = "" And ((mintNoPkl = 0)) Then Exit Sub
            dstnew = objBs.GetFRC(gStrCompCode, gStrLocCode, mstrAcc_ID, mintNoPkl, mblnPendDC, cmbType.SelectedItem.col2, StrLobId, strCustType)
            ' An empty result shows a message and leaves only the header row.
            If dstnew.Tables(0).Rows.Count = 0 Then
                MsgBox("No FRCs available to Display.", MsgBoxStyle.Information, "Message")
                Exit Sub
            Else
                If dstnew.Tables(0).Rows.Count > 0 Then
                    FGRDetails.Rows = 2
                    For i = 0 To dstnew.Tables(0).Rows.Count - 1
                        FGRDetails.set_TextMatrix(FGRDetails.Rows - 1, pintcolDC_ID, Trim(dstnew.Tables(0).Rows(i)("doc_id")))
                        FGRDetails.set_TextMatrix(FGRDetails.Rows - 1, pintcolDC_No, Trim(dstnew.Tables(0).Rows(i)("doc_no")))
                        ' Dates go through DateInUIFormat. DtpLr_Validated reads this column back
                        ' with returnAsDateType to compare it with the LR date.
                        FGRDetails.set_TextMatrix(FGRDetails.Rows - 1, pintcolDC_Date, objUtilities.DateInUIFormat(dstnew.Tables(0).Rows(i)("doc_date")))
                        FGRDetails.set_TextMatrix(FGRDetails.Rows - 1, pintcolAcc_no, Trim(dstnew.Tables(0).Rows(i)("acc_id")))
                        FGRDetails.set_TextMatrix(FGRDetails.Rows - 1, pintcolAcc_Name, Trim(dstnew.Tables(0).Rows(i)("acc_name")))
                        FGRDetails.set_TextMatrix(FGRDetails.Rows - 1, pintcolAcc_Code, Trim(dstnew.Tables(0).Rows(i)("acc_code")))
                        ' Both columns get the loaded LR number, or both get a blank. A blank in
                        ' pintOldLR_NO is what marks the row as editable in FgrDetails_EnterCell.
                        If Not IsDBNull(dstnew.Tables(0).Rows(i)("LR_NO")) Then
                            FGRDetails.set_TextMatrix(FGRDetails.Rows - 1, pintcolLR_no, Trim(dstnew.Tables(0).Rows(i)("lr_no")))
                            FGRDetails.set_TextMatrix(FGRDetails.Rows - 1, pintOldLR_NO, Trim(dstnew.Tables(0).Rows(i)("lr_no")))
                        Else
                            FGRDetails.set_TextMatrix(FGRDetails.Rows - 1, pintcolLR_no, "")
                            FGRDetails.set_TextMatrix(FGRDetails.Rows - 1, pintOldLR_NO, "")
                        End If
                        If Not IsDBNull(dstnew.Tables(0).Rows(i)("LR_DATE")) Then
                            FGRDetails.set_TextMatrix(FGRDetails.Rows - 1, pintcolLR_Date, objUtilities.DateInUIFormat(dstnew.Tables(0).Rows(i)("LR_DATE")))
                        Else
                            FGRDetails.set_TextMatrix(FGRDetails.Rows - 1, pintcolLR_Date, "")
                        End If
                        ' Rounded to two decimals, so 125.456 shows as 125.46.
                        FGRDetails.set_TextMatrix(FGRDetails.Rows - 1, pintcolDoc_Value, System.Math.Round(dstnew.Tables(0).Rows(i)("DOC_VALUE"), 2))
                        If Not IsDBNull(dstnew.Tables(0).Rows(i)("TRANSPORTER_ID")) Then
                            FGRDetails.set_TextMatrix(FGRDetails.Rows - 1, pintcolTRNS_ID, Trim(dstnew.Tables(0).Rows(i)("TRANSPORTER_ID")))
                        Else
                            FGRDetails.set_TextMatrix(FGRDetails.Rows - 1, pintcolTRNS_ID, "")
                        End If
                        If Not IsDBNull(dstnew.Tables(0).Rows(i)("TRANSPORTER_NAME")) Then
                            FGRDetails.set_TextMatrix(FGRDetails.Rows - 1, pintcolTRNS_Name, Trim(dstnew.Tables(0).Rows(i)("TRANSPORTER_NAME")))
                        Else
                            FGRDetails.set_TextMatrix(FGRDetails.Rows - 1, pintcolTRNS_Name, "")
                        End If
                        If Not IsDBNull(dstnew.Tables(0).Rows(i)("CASES")) Then
                            FGRDetails.set_TextMatrix(FGRDetails.Rows - 1, pintcolCases_No, Trim(dstnew.Tables(0).Rows(i)("CASES")))
                        Else
                            FGRDetails.set_TextMatrix(FGRDetails.Rows - 1, pintcolCases_No, "")
                        End If
                        FGRDetails.Rows = FGRDetails.Rows + 1
                    Next
                End If
            End If
            dstnew = Nothing
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' A new customer type invalidates both the customer list and the grid, so both are reset
    ''' before GetAccCustomers reloads the customers. Errors from the reload are dropped.
    ''' </summary>
    Private Sub cmbCustType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCustType.SelectedIndexChanged
        Try
            ' Clearing the selection, as cmdCancel does, raises this event with no item, and it is
            ' ignored.
            If cmbCustType.SelectedItem Is Nothing Then
                Exit Sub
            End If
            FgrDetails.Rows = 1
            TxtLrNo.Visible = False
            DtpLr.Visible = False
            CmbTransp.Visible = False
            txtCaseNo.Visible = False
            Call GetAccCustomers()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TxtNoOfFRC_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtNoOfFRC.KeyPress
        AllowNumbersOnly(e)
    End Sub

    Private Sub TxtNoOfFRC_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNoOfFRC.TextChanged
        ' View is enabled when either a count above 0 or a customer is given. A count above
        ' gintMaxNoInvoice is refused: with a limit of 50, typing 51 shows "Number should be less
        ' than 51." and clears the box, which raises this event again with a blank count.
        If Val(Trim(TxtNoOfFRC.Text)) = 0 And Trim(CmbCustName.Text) = "" Then
            CmdView.Enabled = False
        ElseIf Val(Trim(TxtNoOfFRC.Text)) > gintMaxNoInvoice Then
            MsgBox("Number should be less than " & gintMaxNoInvoice + 1 & ".", MsgBoxStyle.Information, "Message")
            TxtNoOfFRC.Text = ""
        Else
            CmdView.Enabled = True
        End If
    End Sub
#Region "Create Dataset with No Relation for updation "
    ''' <summary>
    ''' Adds a single "Details" table of string columns to the given dataset, each defaulting to an
    ''' empty string. cmdOK passes a new empty dataset, so this table becomes Tables(0), which is
    ''' where PopulateDS writes.
    ''' </summary>
    Public Function CreateDS(ByVal dstGrid As DataSet) As DataSet
        Dim dttCreateDS As DataTable
        dttCreateDS = dstGrid.Tables.Add("Details")
        Dim DC As DataColumn
        Try
            DC = dttCreateDS.Columns.Add("doc_id", System.Type.GetType("System.String"))
            DC.DefaultValue = ""
            DC = dttCreateDS.Columns.Add("lr_no", System.Type.GetType("System.String"))
            DC.DefaultValue = ""
            DC = dttCreateDS.Columns.Add("lr_date", System.Type.GetType("System.String"))
            DC.DefaultValue = ""
            DC = dttCreateDS.Columns.Add("TRANS_ID", System.Type.GetType("System.String"))
            DC.DefaultValue = ""
            DC = dttCreateDS.Columns.Add("CASES", System.Type.GetType("System.String"))
            DC.DefaultValue = ""
            CreateDS = dstGrid
            dttCreateDS = Nothing
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & _
                                  ":" & ex.TargetSite.Name)
        End Try
    End Function
#End Region
#Region " Populate Dataset with No Relation "
    ''' <summary>
    ''' Copies each grid row from 1 to Rows - 1 into Tables(0) of MyDS, taking the document id, LR
    ''' number, LR date, transporter id and cases from their columns. Rows whose LR number and LR
    ''' date are both blank are left out, which also drops the blank last row. A row with only one
    ''' of the two filled is still sent.
    ''' </summary>
    Public Function PopulateDS(ByVal MyDS As DataSet) As DataSet
        Dim dtrMyDR As DataRow
        Dim objUtilities As New Utilities.Utilities
        Try
            With Me.FgrDetails
                Dim lngCount As Long
                For lngCount = 1 To CInt(.Rows - 1)
                    If .get_TextMatrix(lngCount, pintcolLR_no) = "" And .get_TextMatrix(lngCount, pintcolLR_Date) = "" Then
                    Else
                        dtrMyDR = MyDS.Tables(0).NewRow()
                        dtrMyDR.Item("doc_id") = .get_TextMatrix(lngCount, pintcolDC_ID)
                        dtrMyDR.Item("lr_no") = .get_TextMatrix(lngCount, pintcolLR_no)
                        dtrMyDR.Item("lr_date") = .get_TextMatrix(lngCount, pintcolLR_Date)
                        dtrMyDR.Item("TRANS_ID") = .get_TextMatrix(lngCount, pintcolTRNS_ID)
                        dtrMyDR.Item("CASES") = .get_TextMatrix(lngCount, pintcolCases_No)
                        MyDS.Tables(0).Rows.Add(dtrMyDR)
                    End If
                Next
            End With
            Return MyDS
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & Me.GetType.Name & _
                          ":" & System.Reflection.MethodInfo.GetCurrentMethod.Name)
        Finally
            objUtilities = Nothing
        End Try
    End Function
#End Region
    ''' <summary>
    ''' Rows above 2 means there is at least one FRC besides the header and the blank last row. The
    ''' dataset is built with CreateDS and then PopulateDS and sent to UpdateLR, and the returned
    ''' message is shown. GetGridData then reloads the grid so the stored values show and the
    ''' editors are hidden again.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim dstGrid As New DataSet
        Dim objBs As New BusServices.bsFRCLRUpdate
        Dim strMesssage As String
        Try
            If Me.FgrDetails.Rows > 2 Then
                dstGrid = CreateDS(dstGrid)
                dstGrid = PopulateDS(dstGrid)
                If dstGrid Is Nothing Then
                    Exit Sub
                End If
                strMesssage = objBs.UpdateLR(dstGrid)
                MsgBox(strMesssage, MsgBoxStyle.Information, "Message")
                objBs = Nothing
                dstGrid = Nothing
                Call GetGridData()
            Else
                MsgBox("No FRCs Available To Update.", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
        Catch ex As Exception
            objBs = Nothing
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Up and Down move the grid row while focus stays in TxtLrNo, then realign the editors and
    ''' show them only if the new row had no LR number when loaded. Up stops at row 1 and Down at
    ''' the last FRC row, Rows - 2, above the blank last row.
    ''' </summary>
    Private Sub TxtLrNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtLrNo.KeyDown
        If e.KeyValue = Keys.Up Then
            If FgrDetails.Row <> 1 Then
                FgrDetails.Row = FgrDetails.Row - 1
                Call HorizontallyAlignControlOnGrid(TxtLrNo, FgrDetails)
                Call HorizontallyAlignControlOnGrid(DtpLr, FgrDetails)
                Call HorizontallyAlignControlOnGrid(CmbTransp, FgrDetails)
                Call HorizontallyAlignControlOnGrid(txtCaseNo, FgrDetails)
                If FgrDetails.get_TextMatrix(FgrDetails.Row, pintOldLR_NO) = "" Then
                    TxtLrNo.Visible = True
                    DtpLr.Visible = True
                    CmbTransp.Visible = True
                    txtCaseNo.Visible = True
                Else
                    TxtLrNo.Visible = False
                    DtpLr.Visible = False
                    CmbTransp.Visible = False
                    txtCaseNo.Visible = False
                End If
            End If
        ElseIf e.KeyValue = Keys.Down Then
            If FgrDetails.Row < FgrDetails.Rows - 2 Then
                FgrDetails.Row = FgrDetails.Row + 1
                Call HorizontallyAlignControlOnGrid(TxtLrNo, FgrDetails)
                Call HorizontallyAlignControlOnGrid(DtpLr, FgrDetails)
                Call HorizontallyAlignControlOnGrid(CmbTransp, FgrDetails)
                Call HorizontallyAlignControlOnGrid(txtCaseNo, FgrDetails)
                If FgrDetails.get_TextMatrix(FgrDetails.Row, pintOldLR_NO) = "" Then
                    TxtLrNo.Visible = True
                    DtpLr.Visible = True
                    CmbTransp.Visible = True
                    txtCaseNo.Visible = True
                Else
                    TxtLrNo.Visible = False
                    DtpLr.Visible = False
                    CmbTransp.Visible = False
                    txtCaseNo.Visible = False
                End If
            End If
        End If
    End Sub

    Private Sub TxtLrNo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtLrNo.KeyPress
    End Sub

    ''' <summary>
    ''' Each keystroke is written straight into the LR No cell of the current row; PopulateDS reads
    ''' the grid, not the textbox.
    ''' </summary>
    Private Sub TxtLrNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLrNo.TextChanged
        FgrDetails.set_TextMatrix(FgrDetails.Row, pintcolLR_no, TxtLrNo.Text)
    End Sub
    ''' <summary>
    ''' Each keystroke goes straight into the cases cell of the current row, which is what
    ''' PopulateDS sends.
    ''' </summary>
    Private Sub txtCaseNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCaseNo.TextChanged
        FgrDetails.set_TextMatrix(FgrDetails.Row, pintcolCases_No, txtCaseNo.Text)
    End Sub
    ''' <summary>
    ''' The LR date reaches the grid only when the picker loses focus while checked. A date earlier
    ''' than the row's FRC date is refused by unchecking the picker and blanking the cell; an
    ''' unchecked picker also blanks the cell.
    ''' </summary>
    Private Sub DtpLr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpLr.Validated
        Dim objUtil As New Utilities.Utilities
        Try
            If DtpLr.Checked Then
                FgrDetails.set_TextMatrix(FgrDetails.Row, pintcolLR_Date, DtpLr.Text)
                Dim DtpDocDate As Date
                ' The grid holds the FRC date as UI-format text, so it is turned back into a Date
                ' before comparing.
                DtpDocDate = objUtil.returnAsDateType(FgrDetails.get_TextMatrix(FgrDetails.Row, pintcolDC_Date))
                If DtpLr.Value < DtpDocDate Then
                    MsgBox("LR date Can not  be less than Invoice Date.", MsgBoxStyle.Information, "MESSAGE")
                    DtpLr.Checked = False
                    FgrDetails.set_TextMatrix(FgrDetails.Row, pintcolLR_Date, "")
                End If
            Else
                FgrDetails.set_TextMatrix(FgrDetails.Row, pintcolLR_Date, "")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        objUtil = Nothing
    End Sub
    ''' <summary>
    ''' Changing the FRC type empties the grid and hides the editors; nothing reloads until View is
    ''' pressed.
    ''' </summary>
    Private Sub cmbType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbType.SelectedIndexChanged
        If cmbType.SelectedItem Is Nothing Then
            Exit Sub
        End If
        FgrDetails.Rows = 1
        TxtLrNo.Visible = False
        DtpLr.Visible = False
        CmbTransp.Visible = False
        txtCaseNo.Visible = False
    End Sub
    ''' <summary>
    ''' Changing the customer empties the grid and hides the editors; nothing reloads until View is
    ''' pressed.
    ''' </summary>
    Private Sub CmbCustName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCustName.SelectedIndexChanged
        If CmbCustName.SelectedItem Is Nothing Then
            Exit Sub
        End If
        FgrDetails.Rows = 1
        TxtLrNo.Visible = False
        DtpLr.Visible = False
        Me.CmbTransp.Visible = False
        Me.txtCaseNo.Visible = False
    End Sub

    ''' <summary>
    ''' Resets every filter and the grid and empties the customer list, so a customer type has to be
    ''' chosen again before customers reappear. Clearing the selections raises the combos' change
    ''' events with no item selected, and those handlers ignore it.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.FgrDetails.Rows = 1
        Me.cmbType.Text = ""
        Me.cmbType.SelectedIndex = -1
        Me.CmbLob.Text = ""
        Me.CmbLob.SelectedIndex = -1
        Me.cmbCustType.Text = ""
        Me.cmbCustType.SelectedIndex = -1
        Me.CmbCustName.Text = ""
        Me.CmbCustName.SelectedIndex = -1
        ' Clearing the count raises TxtNoOfFRC_TextChanged, which disables View because the
        ' customer was already cleared above.
        Me.TxtNoOfFRC.Text = ""
        Me.TxtLrNo.Visible = False
        Me.DtpLr.Visible = False
        Me.CmbTransp.Visible = False
        Me.txtCaseNo.Visible = False
        Me.CmbCustName.Items.Clear()
    End Sub
    Private Sub CmbLob_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbLob.SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' Keeps the hidden transporter id and the shown name of the current row in step with the
    ''' combo. col2 goes to the id column and col1 to the name column, and no selection blanks both;
    ''' PopulateDS sends only the id.
    ''' </summary>
    Private Sub CmbTransp_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbTransp.SelectedIndexChanged
        If CmbTransp.SelectedItem Is Nothing Then
            FgrDetails.set_TextMatrix(FgrDetails.Row, pintcolTRNS_ID, "")
            FgrDetails.set_TextMatrix(FgrDetails.Row, pintcolTRNS_Name, "")
        Else

            FgrDetails.set_TextMatrix(FgrDetails.Row, pintcolTRNS_ID, CmbTransp.SelectedItem.col2)
            FgrDetails.set_TextMatrix(FgrDetails.Row, pintcolTRNS_Name, CmbTransp.SelectedItem.col1)
        End If
    End Sub
    ''' <summary>
    ''' Cases take digits only, with the same keystroke filter as the FRC count box.
    ''' </summary>
    Private Sub txtCaseNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCaseNo.KeyPress
        AllowNumbersOnly(e)
    End Sub

End Class
