Imports System.Data
Imports System.Data.OleDb
Imports System.Runtime.InteropServices.Marshal
Imports System.Math
Imports System.Data.SqlClient
Imports System.Drawing.Color
Imports Microsoft.VisualBasic
Imports BusServices
Imports Utilities
Imports DosPrinting
Partial Public Class FrmOrderProcess
    Inherits System.Windows.Forms.Form

    'this is mult-city



    ''' <summary>
    ''' Builds a padded string by repeating ReplicateChar NoOfTimes and joining it to
    ''' JoinWithString. For example, (3, "0", "12", "LEFT") gives "00012", while any other
    ''' direction, compared case-insensitively, gives "12000". When NoOfTimes is zero or negative
    ''' the loop never runs, stmpR stays Nothing, VB concatenation treats Nothing as empty, and the
    ''' result is just JoinWithString.
    ''' </summary>
    Public Function Replicate(ByVal NoOfTimes As Long, ByVal ReplicateChar As String, ByVal JoinWithString As String, ByVal DirectionLeftRight As String) As String
        Try

            Dim stmpR As String

            For icount As Long = 1 To NoOfTimes
                stmpR += ReplicateChar
            Next

            If UCase(DirectionLeftRight) = "LEFT" Then
                Replicate = stmpR + JoinWithString
            Else
                Replicate = JoinWithString + stmpR
            End If

        Catch ex As Exception
            ' Every method in this form rethrows failures the same way: the message, the form's
            ' type name and the failing method's name are joined into a new ApplicationException
            ' for the caller to show. The original exception is not attached as the inner
            ' exception, so only that text carries over.
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Function


    Public Property TranType() As String
        Get
            Return _strTranType
        End Get
        Set(ByVal value As String)
            _strTranType = value
        End Set
    End Property

    ''' <summary>
    ''' Sets the header row and column layout of FgrInvoice for the current TranType and sub type.
    ''' Columns with width 0 stay in the grid, so they can carry ids, codes and bank details for
    ''' each row without being visible. Call it after TranType, gstrSubTranType and
    ''' gstrHideCashDiscinOrderProcess are set, because every layout branch reads them.
    ''' </summary>
    Private Sub InitializeGrid()
        Try
            Dim fg As AxMSFlexGridLib.AxMSFlexGrid
            fg = Me.FgrInvoice
            ' Columns are indexed 0 to 40. The fixed indexes below are the grid's column layout,
            ' so any code that reads or writes cells must use the same positions.
            fg.Cols = 41
            'set the heading
            fg.set_TextMatrix(0, 0, "InvStn_id")
            ' In the invoice layout, column 1 holds the document number, column 4 the customer
            ' name and column 6 the value. In the STN layout, which includes a "G" invoice, the
            ' same columns hold transfer and location data.
            If TranType = "INV" And gstrSubTranType.Contains("G") = False Then
                fg.set_TextMatrix(0, 1, "Inv No.")
                fg.set_TextMatrix(0, 2, "Inv Date.")
                fg.set_TextMatrix(0, 4, "Customer Name")
                fg.set_TextMatrix(0, 6, "Inv Value")

            ElseIf TranType = "STN" Or (TranType = "INV" And gstrSubTranType.Contains("G") = True) Then
                fg.set_TextMatrix(0, 1, "STN No.")
                fg.set_TextMatrix(0, 2, "STN Date.")
                fg.set_TextMatrix(0, 4, "Location Name")
                fg.set_TextMatrix(0, 6, "STN Value")
            End If

            fg.set_TextMatrix(0, 10, "LR No.")
            fg.set_TextMatrix(0, 7, "Due Date")
            fg.set_TextMatrix(0, 11, "LR Date")
            fg.set_TextMatrix(0, 8, "OrdNo.")
            fg.set_TextMatrix(0, 9, "Order Id")
            fg.set_TextMatrix(0, 5, "Cust_Loc_code")
            fg.set_TextMatrix(0, 3, "Cust_Loc_no")
            fg.set_TextMatrix(0, 12, "Shipers")
            fg.set_TextMatrix(0, 13, "Transporter")

            fg.set_TextMatrix(0, 14, "Transporter_id")
            fg.set_TextMatrix(0, 15, "Transporter_id")
            fg.set_TextMatrix(0, 16, "Freight")


            ' This block swaps which optional columns can be seen. The STN layout shows the road
            ' permit (21) and vehicle number (22) and collapses the cash-discount columns 18 and
            ' 32. The invoice layout does the reverse and adds the CD(%), CashDisc and Tax Disc
            ' headings.
            If TranType = "STN" Or (TranType = "INV" And gstrSubTranType.Contains("G") = True) Then
                fg.set_TextMatrix(0, 21, "RoadPrmt")
                fg.set_ColWidth(18, 0)
                fg.set_ColWidth(21, 1000)
                fg.set_ColWidth(32, 0)
                fg.set_TextMatrix(0, 22, "VehicleNo")
                fg.set_ColWidth(22, 1000)

        Else
            fg.set_TextMatrix(0, 19, "CashDisc")
            fg.set_ColWidth(18, 500)
            fg.set_ColWidth(21, 0)
            fg.set_TextMatrix(0, 18, "CD(%)")
            fg.set_TextMatrix(0, 32, "Tax Disc")
            fg.set_ColWidth(32, 700)
            fg.set_ColWidth(22, 0)


        End If

            fg.set_TextMatrix(0, 23, "BankA/c")
            fg.set_TextMatrix(0, 24, "BankName")
            fg.set_TextMatrix(0, 25, "BranchName")
            fg.set_TextMatrix(0, 26, "InsurranceCovered")
            fg.set_TextMatrix(0, 27, "Insurrance")
            fg.set_TextMatrix(0, 28, "Remarks")
            fg.set_TextMatrix(0, 29, "BNK")
            fg.set_TextMatrix(0, 30, "Rev")
            fg.set_TextMatrix(0, 31, "flag")
            fg.set_TextMatrix(0, 34, "Print")
            fg.set_TextMatrix(0, 35, "IssueDate")
            fg.set_TextMatrix(0, 36, "DispatchDate")

            'set the column width
            fg.set_ColWidth(1, 1400)
            fg.set_ColWidth(0, 0)
            fg.set_ColWidth(2, 900)
            fg.set_ColWidth(3, 0)
            ' The customer or location name column is wider for transfers: 3000 against 2500.
            If TranType = "INV" And gstrSubTranType.Contains("G") = False Then
                fg.set_ColWidth(4, 2500)

            ElseIf TranType = "STN" Or (TranType = "INV" And gstrSubTranType.Contains("G") = True) Then
                fg.set_ColWidth(4, 3000)
            End If
            fg.set_ColWidth(5, 0)

            fg.set_ColWidth(6, 1000)
            ' The due date in column 7 only applies to invoices, so it is collapsed for the STN
            ' layout.
            If TranType = "INV" And gstrSubTranType.Contains("G") = False Then
                fg.set_ColWidth(7, 915)
            ElseIf TranType = "STN" Or (TranType = "INV" And gstrSubTranType.Contains("G") = True) Then
                fg.set_ColWidth(7, 0)
            End If
            fg.set_ColWidth(8, 600)
            fg.set_ColWidth(9, 0)
            fg.set_ColWidth(10, 1100)
            fg.set_ColWidth(11, 1305)
            fg.set_ColWidth(12, 495)
            ' This repeats the invoice/STN split for the transporter width and the discount,
            ' permit and vehicle columns. It must come after the widths set above, because it
            ' overrides columns 21 and 22.
            If TranType = "INV" And gstrSubTranType.Contains("G") = False Then
                fg.set_ColWidth(13, 1600)
                fg.set_ColWidth(19, 700)
                fg.set_ColWidth(21, 0)
                fg.set_ColWidth(22, 0)

            ElseIf TranType = "STN" Or (TranType = "INV" And gstrSubTranType.Contains("G") = True) Then
                fg.set_ColWidth(1, 1500)
                fg.set_ColWidth(13, 1700)
                fg.set_ColWidth(19, 0)
                fg.set_ColWidth(21, 1000)
                ' In the MSFlexGrid alignment values, 1 is left-centre and 7 is right-centre. The
                ' LR number and date columns are therefore left-aligned, and the value column 6 is
                ' right-aligned like a number.
                fg.set_ColAlignment(21, 1)
            End If
            fg.set_ColWidth(14, 0)
            fg.set_ColWidth(15, 0)
            fg.set_ColWidth(16, 550)
            fg.set_ColWidth(39, 0)
            fg.set_ColWidth(20, 0)
            fg.set_ColWidth(23, 0)
            fg.set_ColWidth(24, 0)
            fg.set_ColWidth(25, 0)
            fg.set_ColWidth(26, 0)
            fg.set_ColWidth(27, 0)
            fg.set_ColWidth(28, 0)
            fg.set_ColWidth(29, 0)
            fg.set_ColWidth(30, 0)
            fg.set_ColWidth(31, 0)
            fg.set_ColWidth(34, 400)
            fg.set_ColWidth(17, 0)
            fg.set_ColWidth(37, 0)
            fg.set_ColWidth(40, 0)
            fg.set_ColWidth(33, 0)
            fg.set_ColWidth(38, 0)
            fg.set_ColAlignment(10, 1)
            fg.set_ColAlignment(11, 1)
            fg.set_ColAlignment(6, 7)
            fg.set_ColWidth(35, 0)
            fg.set_ColWidth(36, 0)
            ' Only a setting of "true", in any letter case, collapses columns 16, 18 and 19. This
            ' runs last, so it wins over the widths given to those columns earlier for either
            ' layout.
            If UCase(Me.gstrHideCashDiscinOrderProcess) = "TRUE" Then
                fg.set_ColWidth(16, 0)
                fg.set_ColWidth(18, 0)
                fg.set_ColWidth(19, 0)
            End If

            fg = Nothing
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Fills CmbLob with lines of business from the bank-receipt service. Lob_Name is the shown
    ''' column and LOB_ID is the value.
    ''' </summary>
    Private Sub FillLob()
        Try
            Dim dsLocLob As New DataSet
            Dim ObjBsBank As New bsBankReceipt
            Dim aryLob(3) As String
            aryLob(0) = "Lob_Name" : aryLob(1) = "LOB_ID" : aryLob(2) = "" : aryLob(3) = ""
            Dim Utilities As New Utilities.Utilities

            ' Invoices and transfers each have their own lob-wise setting. When the relevant
            ' setting reads "TRUE", GetLob is called with "Y","N". Otherwise it is called with
            ' "%","Y".
            If TranType = "INV" Then
                ' gstrInvOrderToPackListLobWise is a Boolean, so UCase converts it to "TRUE" or
                ' "FALSE" before the comparison.
                If UCase(gstrInvOrderToPackListLobWise) = "TRUE" Then
                    dsLocLob = ObjBsBank.GetLob(gStrCompCode, "Y", "N")
                Else
                    dsLocLob = ObjBsBank.GetLob(gStrCompCode, "%", "Y")
                End If

            Else
                If UCase(gstrStnOrderToPackListLobWise) = "TRUE" Then
                    dsLocLob = ObjBsBank.GetLob(gStrCompCode, "Y", "N")
                Else
                    dsLocLob = ObjBsBank.GetLob(gStrCompCode, "%", "Y")
                End If

            End If
            Utilities.Fill_IBISCombo(Me.CmbLob, dsLocLob, aryLob)


            ObjBsBank = Nothing
            dsLocLob = Nothing
            Utilities = Nothing

        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub


    ''' <summary>
    ''' Fills cmbReason with reasons from bsCommon.getReasons, using the code "I". Reason_Name is
    ''' shown and Reason_ID is the value.
    ''' </summary>
    Private Sub FillReasons()
        Try
            Dim dsRes As New DataSet
            Dim aryRes(3) As String
            aryRes(0) = "Reason_Name" : aryRes(1) = "Reason_ID" : aryRes(2) = "" : aryRes(3) = ""
            Dim objBscom As New bsCommon
            Dim strRes As String = ""
            Dim Utilities As New Utilities.Utilities
            dsRes = objBscom.getReasons("I", strRes)
            Utilities.Fill_IBISCombo(Me.cmbReason, dsRes, aryRes)
            dsRes = Nothing
            objBscom = Nothing
            Utilities = Nothing
            objBscom = Nothing
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)

        End Try
    End Sub

    ''' <summary>
    ''' Puts the screen back in its starting state. It clears the customer list, the invoice count
    ''' and the grid body, and disables every action button until a view loads data. It also
    ''' re-reads the attach-or-adjust setting on each call.
    ''' </summary>
    Private Sub InitForm()
        Try
            Dim objBsmiscelleanous As BusServices.bsMiscelleanous
            objBsmiscelleanous = New BusServices.bsMiscelleanous

            Dim XmlPath As String
            XmlPath = gstrFilePath_IbisParameter & "IbisParameters.xml"
            ' The setting is read from IbisParameters.xml for the current company, line of
            ' business and location. It is True only when its text is TRUE in any case, so a missing
            ' setting gives False.
            gblnAttachorAdjust = UCase(objBsmiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnAttachorAdjust", XmlPath, "")) = "TRUE"

            Me.CmbCustName.Items.Clear()
            Me.TxtNoOfInv.Text = ""
            Me.CmdView.Enabled = False
            Me.CmdInvDtls.Enabled = False
            Me.CmdInvAdjs.Enabled = False
            Me.CmdAttach.Enabled = False
            Me.BtnSave.Enabled = False
            Me.CmdCommission.Enabled = False
            ' Only one of the two buttons is ever visible. Attach is shown when the setting is
            ' True, and Invoice Adjust is shown otherwise. Both start disabled.
            If gblnAttachorAdjust = True Then
                Me.CmdAttach.Visible = True
                Me.CmdAttach.Enabled = False
                Me.CmdInvAdjs.Visible = False
            Else
                Me.CmdAttach.Visible = False
                Me.CmdInvAdjs.Visible = True
                Me.CmdInvAdjs.Enabled = False
            End If
            ' Keeping one row leaves only the header row written by InitializeGrid, so all earlier
            ' data rows are removed.
            Me.FgrInvoice.Rows = 1
            ' The LR date starts at the login date held in gStrLoginDate.
            Me.DtpLr.Value = gStrLoginDate

        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Fills cmbCustType only for invoices, using the form-level ObjBsOrdProc, so that field must
    ''' already hold an instance. The selected type's col2 is later passed to GetAccCustomers when a
    ''' line of business is set.
    ''' </summary>
    Private Sub FillCustType()
        Try
            Dim dsCustType As New DataSet
            Dim Utilities As New Utilities.Utilities
            If TranType = "INV" Then
                Dim AryCustType(3) As String
                AryCustType(0) = "CUST_TYPE" : AryCustType(1) = "KEY_ID" : AryCustType(2) = "" : AryCustType(3) = ""
                dsCustType = ObjBsOrdProc.GetCustType(gStrLOBCode, gStrCompCode)
                Utilities.Fill_IBISCombo(Me.cmbCustType, dsCustType, AryCustType)
            End If
            Utilities = Nothing
            Utilities = Nothing
            dsCustType = Nothing
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' One FillTransporter call for the current location returns a dataset that feeds both combos.
    ''' The transporter combo gets the whole dataset, and the road-permit combo gets the
    ''' "SndRoadPermit" table from that same dataset.
    ''' </summary>
    Private Sub FillTransporterAndRoadPermit()
        Try
            Dim ObjBsPackList As New bsPackList
            Dim ds As New DataSet
            ds = ObjBsPackList.FillTransporter(gStrLocCode)
            Dim objutil As New Utilities.Utilities
            Dim ArTrans(3) As String
            Dim arPremit(3) As String
            ArTrans(0) = "TRANSPORTER_NAME" : ArTrans(1) = "TRANSPORTER_ID" : ArTrans(2) = "" : ArTrans(3) = ""
            objutil.Fill_IBISCombo(Me.CmbTransport, ds, ArTrans)

            ' PermitNumber is both the shown text and the value, so the permit combo carries no
            ' separate id.
            arPremit(0) = "PermitNumber" : arPremit(1) = "PermitNumber" : arPremit(2) = "" : arPremit(3) = ""
            objutil.Fill_IBISCombo(Me.cmbRoadPermit, ds.Tables("SndRoadPermit"), arPremit)
            objutil = Nothing
            ds = Nothing
            ObjBsPackList = Nothing
            objutil = Nothing
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' For transfers, and for invoices whose sub type contains "G", the customer combos list
    ''' locations from the location master instead of accounts. For any other case both combos are
    ''' left unchanged.
    ''' </summary>
    Private Sub GetStnCustomers()
        Try
            Dim ds As New DataSet
            Dim Utilities As New Utilities.Utilities
            Dim ObjBsOrderEntry As New bsOrderEntry
            If TranType = "STN" Or (TranType = "INV" And gstrSubTranType.Contains("G") = True) Then
                Dim aryStatesdisp(3) As String
                Dim aryStatesvalue(3) As String
                'Desc:We should show aways the code and name,but bind with code
                aryStatesdisp(0) = "LOC_NAME" : aryStatesdisp(1) = "LOC_ID" : aryStatesdisp(2) = "LOC_ACC_ID" : aryStatesdisp(3) = "LOC_STATE"
                aryStatesvalue(0) = "LOC_ID" : aryStatesvalue(1) = "LOC_NAME" : aryStatesvalue(2) = "LOC_ACC_ID" : aryStatesvalue(3) = "LOC_STATE"

                ds = ObjBsOrderEntry.GetLocMaster(gStrLOBCode, gStrLocCode, gStrCompCode)
                Utilities.Fill_IBISCombo(Me.CmbCustName, ds, aryStatesdisp)
                ' ToTable on the sorted view builds a new table ordered by LOC_ID. The code combo
                ' is filled from that table, while the name combo keeps the order the service
                ' returned.
                ds.Tables(0).DefaultView.Sort = "LOC_ID"
                Utilities.Fill_IBISCombo(Me.cmbcustCode, ds.Tables(0).DefaultView.ToTable(), aryStatesvalue)
            End If

            Utilities = Nothing
            Utilities = Nothing
            ds = Nothing
            ObjBsOrderEntry = Nothing
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the customer name and code combos with account customers for the current location. The
    ''' column set depends on TranType and on whether names are shown city-wise. A local
    ''' bsOrderProcess is created, so the form-level field of the same name is neither needed nor
    ''' changed here.
    ''' </summary>
    Private Sub GetAccCustomers()
        Try
            Dim ObjBsOrdProc = New bsOrderProcess
            Dim ds As New Data.DataSet

            Dim objutil As New Utilities.Utilities
            Dim ObjErr As New BusServices.WsOrdProcess.OrdProcPar
            ' With no line of business selected, "%" is passed for both the LOB and the
            ' customer-type arguments. Otherwise the current LOB code and the col2 of the selected
            ' customer type are passed, so cmbCustType must have a selection on that path.
            If gStrLOBCode = "" Then
                If TranType = "INV" Then
                    ' The city-wise layout shows ACC_NAME_CITY in place of ACC_NAME. Codes and
                    ' TAX_BASE travel the same way in both layouts.
                    If gblnCustomerCitywise = False Then
                        Dim aryStates(3) As String
                        Dim aryStates1(3) As String
                        aryStates(0) = "ACC_NAME" : aryStates(1) = "ACC_CODE" : aryStates(2) = "ACC_ID" : aryStates(3) = "TAX_BASE"
                        aryStates1(0) = "ACC_CODE" : aryStates1(1) = "ACC_NAME" : aryStates1(2) = "TAX_BASE" : aryStates1(3) = ""
                        'Desc:We should show aways the code and name,but bind with code
                        ds = ObjBsOrdProc.GetAccCustomers("%", gStrLocCode, gStrCompCode, "%", ObjErr)
                        ' Service errors come back in ObjErr.ErrorMessage instead of as
                        ' exceptions. The message is shown, but filling goes on with whatever
                        ' dataset was returned, so ds.Tables(0) must still exist.
                        If ObjErr.ErrorMessage <> "" Then MsgBox(ObjErr.ErrorMessage, MsgBoxStyle.Exclamation, "MESSAGE")
                        objutil.Fill_IBISCombo(Me.CmbCustName, ds, aryStates)
                        ds.Tables(0).DefaultView.Sort = "ACC_CODE"
                        ' The code combo is filled from a sorted copy, so it lists customers in
                        ' ACC_CODE order, independent of the name combo's order.
                        objutil.Fill_IBISCombo(Me.cmbcustCode, ds.Tables(0).DefaultView.ToTable().Copy(), aryStates1)
                    Else
                        '-------------city wise
                        Dim aryStates(3) As String
                        Dim aryStates1(3) As String
                        aryStates(0) = "ACC_NAME_CITY" : aryStates(1) = "ACC_CODE" : aryStates(2) = "TAX_BASE" : aryStates(3) = ""
                        aryStates1(0) = "ACC_CODE" : aryStates1(1) = "ACC_NAME_CITY" : aryStates1(2) = "TAX_BASE" : aryStates1(3) = ""
                        'Desc:We should show aways the code and name,but bind with code
                        ds = ObjBsOrdProc.GetAccCustomers("%", gStrLocCode, gStrCompCode, "%", ObjErr)
                        If ObjErr.ErrorMessage <> "" Then MsgBox(ObjErr.ErrorMessage, MsgBoxStyle.Exclamation, "MESSAGE")
                        objutil.Fill_IBISCombo(Me.CmbCustName, ds, aryStates)
                        ds.Tables(0).DefaultView.Sort = "ACC_CODE"
                        objutil.Fill_IBISCombo(Me.cmbcustCode, ds.Tables(0).DefaultView.ToTable().Copy(), aryStates1)

                    End If
                ElseIf TranType = "STN" Then
                    Dim aryStates(3) As String
                    Dim aryStates1(3) As String
                    aryStates(0) = "ACC_NAME" : aryStates(1) = "ACC_CODE" : aryStates(2) = "ACC_ID" : aryStates(3) = ""
                    aryStates1(0) = "ACC_CODE" : aryStates1(1) = "ACC_NAME" : aryStates1(2) = "TAX_BASE" : aryStates1(3) = ""
                    'Desc:We should show aways the code and name,but bind with code
                    ds = ObjBsOrdProc.GetAccCustomers("%", gStrLocCode, gStrCompCode, "%", ObjErr)
                    If ObjErr.ErrorMessage <> "" Then MsgBox(ObjErr.ErrorMessage, MsgBoxStyle.Exclamation, "MESSAGE")
                    objutil.Fill_IBISCombo(Me.CmbCustName, ds, aryStates)
                    ds.Tables(0).DefaultView.Sort = "ACC_CODE"
                    objutil.Fill_IBISCombo(Me.cmbcustCode, ds.Tables(0).DefaultView.ToTable().Copy(), aryStates1)
                End If

            Else

                If TranType = "INV" Then
                    'Desc:We should show aways the code and name,but bind with code
                    If gblnCustomerCitywise = False Then
                        Dim aryStates(3) As String
                        Dim aryStates1(3) As String
                        aryStates(0) = "ACC_NAME" : aryStates(1) = "ACC_CODE" : aryStates(2) = "ACC_ID" : aryStates(3) = "TAX_BASE"
                        aryStates1(0) = "ACC_CODE" : aryStates1(1) = "ACC_NAME" : aryStates1(2) = "TAX_BASE" : aryStates1(3) = ""
                        ds = ObjBsOrdProc.GetAccCustomers(gStrLOBCode, gStrLocCode, gStrCompCode, Me.cmbCustType.SelectedItem.col2, ObjErr)
                        If ObjErr.ErrorMessage <> "" Then MsgBox(ObjErr.ErrorMessage, MsgBoxStyle.Exclamation, "MESSAGE")
                        objutil.Fill_IBISCombo(Me.CmbCustName, ds, aryStates)
                        ds.Tables(0).DefaultView.Sort = "ACC_CODE"
                        objutil.Fill_IBISCombo(Me.cmbcustCode, ds.Tables(0).DefaultView.ToTable(), aryStates1)

                    Else
                        Dim aryStates(3) As String
                        Dim aryStates1(3) As String
                        aryStates(0) = "ACC_NAME_CITY" : aryStates(1) = "ACC_CODE" : aryStates(2) = "ACC_ID" : aryStates(3) = "TAX_BASE"
                        aryStates1(0) = "ACC_CODE" : aryStates1(1) = "ACC_NAME_CITY" : aryStates1(2) = "TAX_BASE" : aryStates1(3) = ""
                        ds = ObjBsOrdProc.GetAccCustomers(gStrLOBCode, gStrLocCode, gStrCompCode, Me.cmbCustType.SelectedItem.col2, ObjErr)
                        If ObjErr.ErrorMessage <> "" Then MsgBox(ObjErr.ErrorMessage, MsgBoxStyle.Exclamation, "MESSAGE")
                        ' On this path an empty result clears both combos directly instead of
                        ' filling them from an empty table.
                        If ds.Tables(0).Rows.Count > 0 Then
                            objutil.Fill_IBISCombo(Me.CmbCustName, ds, aryStates)
                            ds.Tables(0).DefaultView.Sort = "ACC_CODE"
                            objutil.Fill_IBISCombo(Me.cmbcustCode, ds.Tables(0).DefaultView.ToTable(), aryStates1)
                        Else
                            Me.CmbCustName.Items.Clear()
                            Me.cmbcustCode.Items.Clear()
                        End If
                    End If
                ElseIf TranType = "STN" Then
                    Dim aryStates(3) As String
                    Dim aryStates1(3) As String
                    aryStates(0) = "ACC_NAME" : aryStates(1) = "ACC_CODE" : aryStates(2) = "" : aryStates(3) = ""
                    aryStates1(0) = "ACC_CODE" : aryStates1(1) = "ACC_NAME" : aryStates1(2) = "" : aryStates1(3) = ""
                    ds = ObjBsOrdProc.GetAccCustomers(gStrLOBCode, gStrLocCode, gStrCompCode, "%", ObjErr)
                    If ObjErr.ErrorMessage <> "" Then MsgBox(ObjErr.ErrorMessage, MsgBoxStyle.Exclamation, "MESSAGE")
                    objutil.Fill_IBISCombo(Me.CmbCustName, ds, aryStates)
                    ds.Tables(0).DefaultView.Sort = "ACC_CODE"
                    objutil.Fill_IBISCombo(Me.cmbcustCode, ds.Tables(0).DefaultView.ToTable(), aryStates1)

                End If

            End If
            objutil = Nothing
            objutil = Nothing
            ds = Nothing


        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Works out an invoice due date by adding the customer credit days and then the order credit
    ''' days to the LR date. For example, with 30 and 5 credit days the due date is 35 days after
    ''' LrDate. Negative day counts move the date earlier. The call fails if a sum passes the
    ''' DateTime range, and the error is rethrown like every other failure in this form.
    ''' </summary>
    Public Function GetInvDueDate(ByVal StrDocId As String, ByVal CreditDays As Integer, ByVal OrderCreditDays As Integer, ByVal LrDate As Date) As DateTime

        Dim [Cdate] As DateTime
        Dim i As Integer
        Dim ObjErr As New BusServices.WsOrdProcess.OrdProcPar
        Dim strLrDate As String
        Try

            Dim objBsMisCel As New BusServices.bsMiscelleanous

            ' DateAdd with the "d" interval adds whole days and keeps the time of day from LrDate.
            [Cdate] = DateAdd("d", CreditDays, LrDate)

            [Cdate] = DateAdd("d", OrderCreditDays, [Cdate])
            GetInvDueDate = DateAdd("d", i, [Cdate])
            objBsMisCel = Nothing
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try

    End Function

End Class
