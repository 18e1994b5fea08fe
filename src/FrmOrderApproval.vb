''' <summary>
''' Behaviour depends on mstrDocType. "RGAN" and "CNDN" get their own captions, filters and back-end
''' calls, and any other value is treated as a sales-order type. The caller must set mstrDocType and
''' strMnuItem before the form loads. Load applies rights and parameters and fills locations.
''' Location, customer and order choices narrow the filter, and View fills FlxOrderApp.
''' Double-clicks mark rows "Y", and overlay editors write approval details into the grid. Approve,
''' Reject or Save turn grid rows into a DataSet through GetData and pass it to bsOrderApproval.
''' </summary>
Public Class FrmOrderApproval
    ''' <summary>
    ''' Shared lookup data set. FillCombo fills it with the "Location" and "Reason" tables.
    ''' CmbLocation_Validated then replaces it with the "Customer" and "Order" tables that
    ''' CmbCustomer_Validated filters, so its contents depend on which of those ran last.
    ''' </summary>
    Private DsData As New DataSet
    Private Util As New Utilities.Utilities
    Private Objbs As New BusServices.bsOrderApproval
    Dim ObjbsMisc As New BusServices.bsMiscelleanous
    ''' <summary>
    ''' Result of the last View query; CmdView_Click hands its first table to Fillflx only when it
    ''' exists and has rows.
    ''' </summary>
    Private DsOpen As New DataSet
    ''' <summary>
    ''' These four values are read from the parameter file in FillCombo and passed unchanged to
    ''' OpenOrderApproval on every View. gblnRgaApproval also decides whether CmbReason is filled
    ''' from the location data or from a fixed three-row list.
    ''' </summary>
    Private gblnRgaApproval As Boolean
    Private gstrApprovalForAllRGA As String
    Private gstrApprovalForSaleableRGA As String
    Private gstrApprovalForNonSaleableRGA As String
    ''' <summary>
    ''' Re-entry guard for FlxOrderApp_EnterCell. SetControl clears it before moving the grid's
    ''' current cell, and EnterCell repositions the overlay editors only while it is True. It starts
    ''' False, so no editor is placed before the first View sets it.
    ''' </summary>
    Private blnEnter_Cell As Boolean
    ''' <summary>
    ''' Document type set by the caller. "RGAN" and "CNDN" are matched explicitly, and "SOIN" adds
    ''' the credit columns and stricter checks. Any other non-empty value is matched in BuildString
    ''' against characters 13 to 16 of the document ID. An empty value makes Load stop early.
    ''' </summary>
    Public mstrDocType As String
    ' ''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Variable Declarations FOR RIGHTS
    ' ''''''''''''''''''''''''''''''''''''''''''''''''''
    Private mblnCanAdd As Boolean
    ''' <summary>
    ''' Filled through SetRightsAndlabels1 in Load. Afterwards this form reads only mblnCanAdd,
    ''' which enables Approve and, through that button's state, grid editing, and mblnCanDelete,
    ''' which enables Reject.
    ''' </summary>
    Private mblnCanEdit As Boolean
    Private mblnCanSave As Boolean
    Private mblnCanFind As Boolean
    Private mblnCanDelete As Boolean
    Private mblnCanRefresh As Boolean
    ''' <summary>
    ''' Menu item key handed to SetRightsAndlabels1 in Load to look up rights, so it must be set
    ''' before the form loads.
    ''' </summary>
    Public strMnuItem As String
    ''' <summary>
    ''' Parameter read in Load. Only the exact text "TRUE" shows Reject for sales orders and turns
    ''' the Close button into Save, which stores details for all rows. Any other value leaves the
    ''' button closing the form.
    ''' </summary>
    Private gstrOrderRejection As String
    ''' <summary>
    ''' Parameter read in Load; only the exact text "TRUE" shows the Excel button, and only for
    ''' sales-order types.
    ''' </summary>
    Private gstrExportApprovalData As String
    Private mblnCanPrint As Boolean

    ''' <summary>
    ''' Column indices of the RGA line grid FlxDetails, starting at 1 because column 0 is the fixed
    ''' header column. cmdDetails_Click writes cells by the same numbers as literals, so reordering
    ''' members means changing those numbers too. SetGridTitle sets 16 columns to cover indices 0 to
    ''' 15.
    ''' </summary>
    Private Enum EnumFlxDetails
        Doc_id = 1
        Prod_id
        Prod_code
        Prod_name
        Batch_id
        Inv_no
        Inv_Qty
        Inv_FQty
        RGA_Qty
        RGA_FQty
        Price
        MRP
        Tax
        Value
        Reason
    End Enum
    ''' <summary>
    ''' Column indices of FlxOrderApp, starting at 1 beside the fixed column 0. LastColumn is not a
    ''' real column: its value, 23, is used as the column count, giving columns 0 to 22 with Doc_ID
    ''' last. A new column must go before LastColumn. The Excel export copies columns 2 up to Cols -
    ''' 2, so Doc_ID stays out of the sheet only while it is the last column.
    ''' </summary>
    Private Enum FlxOrderCols
        CustID = 1
        SrNo
        CustCode
        CustName
        OrderNo
        SentDate
        Reason
        ReasonID
        AppBy
        AppNo
        AppDate
        Approve
        Remarks
        OSAmt
        InvVal
        TotalOut
        CreditLimit
        CreditLimitInr
        TotalCredit
        Details
        CmdDetails
        Doc_ID
        LastColumn
    End Enum

    ''' <summary>
    ''' Sets column count, widths, captions and alignment of both grids according to mstrDocType,
    ''' and must run before any data row is added. Widths are in twips, and a width of 0 hides a
    ''' column that still holds data. CustID, ReasonID and Doc_ID are hidden this way for every
    ''' type, while the credit columns are shown only for "SOIN".
    ''' </summary>
    Private Sub SetGridTitle()
        Try
            With FlxOrderApp
                .Cols = FlxOrderCols.LastColumn
                .set_ColWidth(0, 255)
                .set_ColWidth(FlxOrderCols.SrNo, 500)
                .set_ColWidth(FlxOrderCols.CustCode, 1300)
                .set_ColWidth(FlxOrderCols.SentDate, 1100)
                .set_ColWidth(FlxOrderCols.CustID, 0)
                .set_ColWidth(FlxOrderCols.CustName, 2500)
                .set_ColWidth(FlxOrderCols.OrderNo, 1200)
                .set_ColWidth(FlxOrderCols.AppBy, 1500)
                .set_ColWidth(FlxOrderCols.AppNo, 1500)
                .set_ColWidth(FlxOrderCols.AppDate, 1500)
                .set_ColWidth(FlxOrderCols.Approve, 800)
                .set_ColWidth(FlxOrderCols.Doc_ID, 0)
                .set_TextMatrix(0, FlxOrderCols.InvVal, "Invoice Value")
                ' Only "SOIN" shows reason and credit figures; for other types these columns get
                ' zero width, though Fillflx still fills them.
                If mstrDocType = "SOIN" Then
                    .set_ColWidth(FlxOrderCols.Reason, 1500)
                    .set_ColWidth(FlxOrderCols.ReasonID, 0)
                    .set_ColWidth(FlxOrderCols.OSAmt, 1200)
                    .set_ColWidth(FlxOrderCols.InvVal, 1200)
                    .set_ColWidth(FlxOrderCols.TotalOut, 1200)
                    .set_ColWidth(FlxOrderCols.CreditLimit, 1200)
                    .set_ColWidth(FlxOrderCols.CreditLimitInr, 1200)
                    .set_ColWidth(FlxOrderCols.TotalCredit, 1200)

                Else

                    .set_ColWidth(FlxOrderCols.Reason, 0)
                    .set_ColWidth(FlxOrderCols.ReasonID, 0)
                    .set_ColWidth(FlxOrderCols.OSAmt, 0)
                    .set_ColWidth(FlxOrderCols.InvVal, 0)
                    .set_ColWidth(FlxOrderCols.TotalOut, 0)
                    .set_ColWidth(FlxOrderCols.CreditLimit, 0)
                    .set_ColWidth(FlxOrderCols.CreditLimitInr, 0)
                    .set_ColWidth(FlxOrderCols.TotalCredit, 0)

                End If


                .set_ColWidth(FlxOrderCols.Remarks, 3000)

                .set_ColWidth(FlxOrderCols.Details, 3000)
                .set_ColWidth(FlxOrderCols.CmdDetails, 0)
                .set_TextMatrix(0, FlxOrderCols.SrNo, "Sr No.")
                .set_TextMatrix(0, FlxOrderCols.CustCode, "Customer Code")
                .set_TextMatrix(0, FlxOrderCols.SentDate, "Sent Date")
                .set_TextMatrix(0, FlxOrderCols.CustID, "Customer ID")
                .set_TextMatrix(0, FlxOrderCols.CustName, "Customer Name")

                ' RGA rows hide the Details text and open a narrow CmdDetails column for the
                ' details button. For RGA and CN/DN the Approve column is captioned "Status", but
                ' it holds the same "Y" mark used by approval and rejection. CN/DN reuses InvVal
                ' as the document amount and makes it visible again after the branch above hid it.
                If mstrDocType = "RGAN" Then
                    .set_TextMatrix(0, FlxOrderCols.OrderNo, "RGA/Request No")
                    .set_ColWidth(FlxOrderCols.Details, 0)
                    .set_ColWidth(FlxOrderCols.CmdDetails, 400)
                    .set_TextMatrix(0, FlxOrderCols.Approve, "Status")
                ElseIf mstrDocType = "CNDN" Then
                    .set_TextMatrix(0, FlxOrderCols.OrderNo, "CN/DN No")
                    .set_ColWidth(FlxOrderCols.CmdDetails, 0)
                    .set_TextMatrix(0, FlxOrderCols.Approve, "Status")
                    .set_ColWidth(FlxOrderCols.InvVal, 1200)
                    .set_TextMatrix(0, FlxOrderCols.InvVal, "Doc Amt")
                Else
                    .set_TextMatrix(0, FlxOrderCols.OrderNo, "Order No")
                    .set_TextMatrix(0, FlxOrderCols.Approve, "Approve")
                End If


                .set_TextMatrix(0, FlxOrderCols.Reason, "Reason")
                .set_TextMatrix(0, FlxOrderCols.ReasonID, "Reason ID")
                .set_TextMatrix(0, FlxOrderCols.AppBy, "Approved By")
                .set_TextMatrix(0, FlxOrderCols.AppNo, "Approved No")
                .set_TextMatrix(0, FlxOrderCols.AppDate, "Approved Date")

                .set_TextMatrix(0, FlxOrderCols.OSAmt, "OutStn.Amt")
                .set_TextMatrix(0, FlxOrderCols.TotalOut, "Total OutStn.")
                .set_TextMatrix(0, FlxOrderCols.CreditLimit, "Credit Limit")
                .set_TextMatrix(0, FlxOrderCols.CreditLimitInr, "Credit Limit Inc.")
                .set_TextMatrix(0, FlxOrderCols.TotalCredit, "Total Credit Limit")
                .set_TextMatrix(0, FlxOrderCols.Remarks, "Remarks")
                .set_TextMatrix(0, FlxOrderCols.Details, "Details")
                .set_ColAlignment(FlxOrderCols.SrNo, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)

                .set_ColAlignment(FlxOrderCols.CustID, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_ColAlignment(FlxOrderCols.CustCode, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_ColAlignment(FlxOrderCols.CustName, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_ColAlignment(FlxOrderCols.SentDate, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_ColAlignment(FlxOrderCols.OrderNo, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_ColAlignment(FlxOrderCols.Reason, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_ColAlignment(FlxOrderCols.ReasonID, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)

                .set_ColAlignment(FlxOrderCols.AppBy, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_ColAlignment(FlxOrderCols.AppNo, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_ColAlignment(FlxOrderCols.AppDate, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_ColAlignment(FlxOrderCols.Approve, MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
                .set_ColAlignment(FlxOrderCols.OSAmt, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_ColAlignment(FlxOrderCols.InvVal, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_ColAlignment(FlxOrderCols.TotalOut, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_ColAlignment(FlxOrderCols.CreditLimit, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_ColAlignment(FlxOrderCols.CreditLimitInr, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_ColAlignment(FlxOrderCols.TotalCredit, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_ColAlignment(FlxOrderCols.Remarks, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_ColAlignment(FlxOrderCols.Details, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_ColAlignment(FlxOrderCols.Doc_ID, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
            End With

            ' The detail grid follows the numeric layout of EnumFlxDetails, with Doc_id and
            ' Prod_id kept at zero width.
            With Me.FlxDetails
                .Cols = 16
                .set_ColWidth(0, 255)
                .set_ColWidth(EnumFlxDetails.Doc_id, 0)
                .set_ColWidth(EnumFlxDetails.Prod_id, 0)
                .set_ColWidth(EnumFlxDetails.Prod_code, 1000)
                .set_ColWidth(EnumFlxDetails.Prod_name, 2500)
                .set_ColWidth(EnumFlxDetails.Batch_id, 1500)
                .set_ColWidth(EnumFlxDetails.Inv_no, 1000)
                .set_ColWidth(EnumFlxDetails.Inv_Qty, 700)
                .set_ColWidth(EnumFlxDetails.Inv_FQty, 750)
                .set_ColWidth(EnumFlxDetails.RGA_Qty, 750)
                .set_ColWidth(EnumFlxDetails.RGA_FQty, 750)
                .set_ColWidth(EnumFlxDetails.Price, 900)
                .set_ColWidth(EnumFlxDetails.MRP, 900)
                .set_ColWidth(EnumFlxDetails.Value, 1000)
                .set_ColWidth(EnumFlxDetails.Reason, 1400)
                .set_ColWidth(EnumFlxDetails.Tax, 500)
                .set_ColAlignment(EnumFlxDetails.Prod_code, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_ColAlignment(EnumFlxDetails.Prod_name, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_ColAlignment(EnumFlxDetails.Batch_id, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_ColAlignment(EnumFlxDetails.Reason, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_ColAlignment(EnumFlxDetails.Inv_no, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_ColAlignment(EnumFlxDetails.Inv_Qty, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_ColAlignment(EnumFlxDetails.RGA_FQty, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_ColAlignment(EnumFlxDetails.RGA_Qty, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_ColAlignment(EnumFlxDetails.Inv_FQty, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_ColAlignment(EnumFlxDetails.Tax, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_ColAlignment(EnumFlxDetails.Value, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_ColAlignment(EnumFlxDetails.MRP, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_ColAlignment(EnumFlxDetails.Price, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_TextMatrix(0, EnumFlxDetails.Prod_code, "Product Code")
                .set_TextMatrix(0, EnumFlxDetails.Prod_name, "Product Name")
                .set_TextMatrix(0, EnumFlxDetails.Batch_id, "Batch No.")
                .set_TextMatrix(0, EnumFlxDetails.Inv_no, "Inv No.")
                .set_TextMatrix(0, EnumFlxDetails.Inv_Qty, "Inv Qty")
                .set_TextMatrix(0, EnumFlxDetails.Inv_FQty, "Inv FQty")
                .set_TextMatrix(0, EnumFlxDetails.RGA_Qty, "RGA Qty")
                .set_TextMatrix(0, EnumFlxDetails.RGA_FQty, "RGA FQty")
                .set_TextMatrix(0, EnumFlxDetails.Price, "Price")
                .set_TextMatrix(0, EnumFlxDetails.MRP, "MRP")
                .set_TextMatrix(0, EnumFlxDetails.Tax, "Tax %")
                .set_TextMatrix(0, EnumFlxDetails.Value, "Value")
                .set_TextMatrix(0, EnumFlxDetails.Reason, "Reason")

            End With
        Catch ex As Exception
            ' Wraps any failure with the form's type name and the name of the method where the
            ' original exception was raised, then rethrows. The event handlers that call such
            ' helpers catch the result and show it in a message box, so the helpers show no
            ' dialogs themselves.
            Throw New ApplicationException(ex.Message & vbCrLf & Me.GetType.Name & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    Private Sub FrmOrderApproval_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' Runs rights first so button states can use them. Next come the two parameters that decide
    ''' which buttons show, then the document-type check, captions, grid layout and location list.
    ''' If mstrDocType is empty it shows a message and leaves the form without grid layout or combo
    ''' contents.
    ''' </summary>
    Private Sub FrmOrderApproval_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim mstrFormType As String = ""
        Dim obj As New BusServices.WsCommon.WsCommon
        Dim strMessage As String = ""
        ' Rights come back through the ByRef flags. cmdApproveOK.Enabled is later set from
        ' mblnCanAdd, and the grid handlers test that button state rather than the flag.
        SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
        gstrOrderRejection = ObjbsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrOrderRejection", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
        gstrExportApprovalData = ObjbsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrExportApprovalData", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
        If mstrDocType = "" Then
            MsgBox("error DocType Rga or sales order not provided: FrmOrderApproval.BuildString", MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        ' Picks the caption of the third filter box and which action buttons appear. Reject is
        ' enabled from the delete right for every type, but for sales orders it is visible only
        ' when gstrOrderRejection is "TRUE".
        If mstrDocType = "RGAN" Then
            mstrFormType = "FrmRgaApproval"
            Label3.Text = "RGA No:"
            cmdExpotToExcel.Visible = False
            cmdReject.Enabled = mblnCanDelete
        ElseIf mstrDocType = "CNDN" Then
            mstrFormType = "FrmCNDNApproval"
            Label3.Text = "Doc No:"
            cmdExpotToExcel.Visible = False
            cmdReject.Visible = True
            cmdReject.Enabled = mblnCanDelete
        Else
            mstrFormType = "FrmOrderApproval"
            Label3.Text = "Order No:"
            If gstrOrderRejection = "TRUE" Then
                cmdReject.Visible = True
                cmdApproveCancel.Text = "Save"
            Else
                cmdReject.Visible = False
                ' With Reject hidden, the button group is narrowed to hold only Approve and Close.
                GroupBox1.Width = 170
            End If
            If gstrExportApprovalData = "TRUE" Then
                cmdExpotToExcel.Visible = True
            Else
                cmdExpotToExcel.Visible = False
            End If
            cmdReject.Enabled = mblnCanDelete

        End If
        ' The login date text is converted to the picker's date; Fillflx later writes the same
        ' text into each row's approval date.
        DtpAppDate.Value = gStrLoginDate
        Try
            cmdApproveOK.Enabled = mblnCanAdd
            If strMessage <> "" Then
                MsgBox(strMessage)
                Exit Sub
            End If
            SetGridTitle()
            ' One row leaves only the header, which the rest of the form treats as an empty
            ' result; ValidateForm tests Rows = 1.
            FlxOrderApp.Rows = 1
            FillCombo()

            CmbLocation.Focus()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Requires a location, hides the overlay editors and empties the grid. It then queries pending
    ''' documents with the clause from BuildString and the stored approval parameters. An empty or
    ''' missing result leaves only the header row. blnEnter_Cell is set to True afterwards so that
    ''' later cell entries position the editors.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim strWhere As String
        Try
            If CmbLocation.Text = "" Then
                MsgBox("Please Select Location.", MsgBoxStyle.Information, "Message")
                CmbLocation.Focus()
                Exit Sub
            End If
            txtAppBy.Visible = False
            txtAppNo.Visible = False
            txtRemarks.Visible = False
            DtpAppDate.Visible = False
            ' Unchecking makes the picker report no date until a row is entered and its approval
            ' date copied in.
            DtpAppDate.Checked = False
            FlxOrderApp.Rows = 1
            strWhere = BuildString()
            DsOpen = Objbs.OpenOrderApproval(strWhere, gblnRgaApproval, mstrDocType, gstrApprovalForAllRGA, gstrApprovalForSaleableRGA, gstrApprovalForNonSaleableRGA)
            If Not IsNothing(DsOpen) Then
                If DsOpen.Tables(0).Rows.Count > 0 Then
                    Fillflx(DsOpen)
                End If
            End If
            blnEnter_Cell = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Places an editor control exactly over one grid cell. It makes that cell current, then
    ''' converts the cell's position and size from twips to pixels by dividing by 15, the ratio at
    ''' 96 DPI, and offsets them by the grid's own position. The editor must share the grid's parent
    ''' container for the offsets to line up. It clears blnEnter_Cell and leaves it False for the
    ''' caller to restore. Example: CellLeft 3000 twips on a grid at Left 16 puts the editor at 16 +
    ''' 200 = 216 pixels.
    ''' </summary>
    Public Sub SetControl(ByVal Control As Object, ByVal iRow As Integer, ByVal iCol As Integer, ByRef flx As Object)
        Try

            blnEnter_Cell = False
            flx.Row = iRow
            flx.Col = iCol
            Control.Top = flx.top + flx.CellTop / 15
            Control.Left = flx.left + flx.CellLeft / 15
            Control.Width = flx.CellWidth / 15
            Control.Height = flx.CellHeight / 15
            Control.visible = True
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & Me.GetType.Name & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Appends to whatever rows are already present, so the caller must reduce the grid to its
    ''' header first, as CmdView_Click does. Nulls become empty cells and amounts get two decimals.
    ''' Approved-by is pre-filled with the logged-in user, approval number with the order number and
    ''' approval date with the login date. A marked non-"SOIN" row with customer and order data
    ''' therefore already has every field ValidateForm requires.
    ''' </summary>
    Private Sub Fillflx(ByVal DsOpen As System.Data.DataSet)

        Dim aRow As DataRow
        Dim OSAmt As Double

        Try
            ' adds rows to the flex grid
            With FlxOrderApp

                Dim intIndx As Integer

                For intIndx = 0 To DsOpen.Tables(0).Rows.Count - 1
                    ' Growing Rows by one and moving Row to the new last row makes .Row the target
                    ' of every set_TextMatrix call below.
                    .Rows = .Rows + 1
                    .Row = .Rows - 1

                    aRow = DsOpen.Tables(0).Rows(intIndx)
                    ' Serial number is the position within the result, starting at 1, so it equals
                    ' the grid row number that the validation messages report.
                    .set_TextMatrix(.Row, FlxOrderCols.SrNo, intIndx + 1)
                    .set_TextMatrix(.Row, FlxOrderCols.Doc_ID, IIf(IsDBNull(aRow.Item("SND_DOC_ID")) = True, "", aRow.Item("SND_DOC_ID")))
                    .set_TextMatrix(.Row, FlxOrderCols.CustID, IIf(IsDBNull(aRow.Item("ACC_ID")) = True, "", aRow.Item("ACC_ID")))
                    .set_TextMatrix(.Row, FlxOrderCols.CustName, IIf(IsDBNull(aRow.Item("ACC_NAME")) = True, "", aRow.Item("ACC_NAME")))
                    .set_TextMatrix(.Row, FlxOrderCols.CustCode, IIf(IsDBNull(aRow.Item("ACC_CODE")) = True, "", aRow.Item("ACC_CODE")))
                    .set_TextMatrix(.Row, FlxOrderCols.OrderNo, IIf(IsDBNull(aRow.Item("SND_ORDER_NO")) = True, "", aRow.Item("SND_ORDER_NO")))
                    .set_TextMatrix(.Row, FlxOrderCols.Reason, IIf(IsDBNull(aRow.Item("STOPSUPPLY_REASON_DESC")) = True, "", aRow.Item("STOPSUPPLY_REASON_DESC")))
                    .set_TextMatrix(.Row, FlxOrderCols.ReasonID, IIf(IsDBNull(aRow.Item("STOPSUPPLY_REASON")) = True, "", aRow.Item("STOPSUPPLY_REASON")))
                    ' Format with ".00" gives two decimals and no leading zero below one: 1234.5
                    ' becomes "1234.50" and 0.5 becomes ".50". Val reads both back as numbers.
                    .set_TextMatrix(.Row, FlxOrderCols.OSAmt, IIf(IsDBNull(aRow.Item("OUTSTANDING_AMOUNT")) = True, "", Format(aRow.Item("OUTSTANDING_AMOUNT"), ".00")))
                    .set_TextMatrix(.Row, FlxOrderCols.InvVal, IIf(IsDBNull(aRow.Item("ORDER_AMOUNT")) = True, "", Format(aRow.Item("ORDER_AMOUNT"), ".00")))
                    .set_TextMatrix(.Row, FlxOrderCols.CreditLimit, IIf(IsDBNull(aRow.Item("ACTUAL_CREDIT_LIMIT")) = True, "", Format(aRow.Item("ACTUAL_CREDIT_LIMIT"), ".00")))
                    ' Invoice value plus outstanding amount minus credit limit, read back from the
                    ' formatted cells. Example: InvVal 1500.00, OSAmt 800.00 and CreditLimit
                    ' 2000.00 give 300.00, which becomes the CreditLimitInr cell below. The result
                    ' is negative when the limit exceeds the two amounts together.
                    OSAmt = Format(Val(.get_TextMatrix(.Row, FlxOrderCols.InvVal)) + Val(.get_TextMatrix(.Row, FlxOrderCols.OSAmt)) - Val(.get_TextMatrix(.Row, FlxOrderCols.CreditLimit)), ".00")
                    ' For reason ID "5" the three derived columns are written as "0" instead of
                    ' being computed; the test compares the text of the hidden ReasonID cell.
                    If .get_TextMatrix(.Row, FlxOrderCols.ReasonID) = "5" Then
                        .set_TextMatrix(.Row, FlxOrderCols.TotalOut, "0")
                        .set_TextMatrix(.Row, FlxOrderCols.TotalCredit, "0")
                        .set_TextMatrix(.Row, FlxOrderCols.CreditLimitInr, "0")
                    Else
                        ' For the example above, TotalOut is 800 + 1500 = 2300, stored unformatted
                        ' as "2300" rather than "2300.00".
                        .set_TextMatrix(.Row, FlxOrderCols.TotalOut, Val(.get_TextMatrix(.Row, FlxOrderCols.OSAmt)) + Val(.get_TextMatrix(.Row, FlxOrderCols.InvVal)))
                        .set_TextMatrix(.Row, FlxOrderCols.CreditLimitInr, OSAmt)
                        .set_TextMatrix(.Row, FlxOrderCols.TotalCredit, Val(.get_TextMatrix(.Row, FlxOrderCols.CreditLimit)) + Val(.get_TextMatrix(.Row, FlxOrderCols.CreditLimitInr)))
                    End If

                    .set_TextMatrix(.Row, FlxOrderCols.Details, IIf(IsDBNull(aRow.Item("DETAILS")) = True, "", aRow.Item("DETAILS")))

                    .set_TextMatrix(.Row, FlxOrderCols.Remarks, IIf(IsDBNull(aRow.Item("REMARKS")) = True, "", aRow.Item("REMARKS")))
                    ' Sent date is shown as day/month/year text. The approve, reject and save
                    ' handlers first call Main.isSystemDateFormatDDMMYYYY and stop when it returns
                    ' False.
                    .set_TextMatrix(.Row, FlxOrderCols.SentDate, IIf(IsDBNull(aRow.Item("SENT_DATE")) = True, "", Format(aRow.Item("SENT_DATE"), "dd/MM/yyyy")))
                    .set_TextMatrix(.Row, FlxOrderCols.AppNo, IIf(IsDBNull(aRow.Item("SND_ORDER_NO")) = True, "", aRow.Item("SND_ORDER_NO")))
                    .set_TextMatrix(.Row, FlxOrderCols.AppBy, gstrUserName)
                    .set_TextMatrix(.Row, FlxOrderCols.AppDate, gStrLoginDate)
                Next
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & Me.GetType.Name & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Turns any value into text and doubles each single quote so it can sit inside a quoted SQL
    ''' literal; for example, AB'C becomes AB''C. Convert.ToString gives an empty string for
    ''' Nothing. Every session or combo value in BuildString passes through it.
    ''' </summary>
    Private Function SqlText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function
    ''' <summary>
    ''' Returns the condition text passed to OpenOrderApproval. Fixed status conditions come first,
    ''' so the string is already non-empty when the optional filters are appended. LOB and location
    ''' are filtered only when the session code is not the wildcard "%", and customer and order only
    ''' when their combos have a selected item.
    ''' </summary>
    Private Function BuildString() As String

        Dim strWhere As String

        Try

            ' CN/DN documents are picked by APPROVAL_STATUS = 'N' in their own approval table and
            ' filtered by company, while the order branch below combines three status flags.
            If mstrDocType = "CNDN" Then

                strWhere = "SndCNDNApprovalData.APPROVAL_STATUS = 'N' "
                strWhere = strWhere & " And SndCNDNApprovalData.COM_ID =  '" & SqlText(gStrCompCode) & "' "
                strWhere = strWhere & " And SndAccounts.Com_Id  =  '" & SqlText(gStrCompCode) & "'"

                If gStrLOBCode <> "%" Then
                    strWhere = strWhere & "AND SndDocument.LOB_ID = '" & SqlText(gStrLOBCode) & "' "
                End If
                If gStrLocCode <> "%" Then
                    ' The location condition uses col2 of the selected location, which FillCombo
                    ' loads from LOC_ID. With no location selected the condition is left out, even
                    ' when the session has a specific location code.
                    If Not IsNothing(CmbLocation.SelectedItem) Then
                        strWhere = strWhere & "AND SndCNDNApprovalData.LOC_ID = '" & SqlText(CmbLocation.SelectedItem.col2) & "' "
                    End If
                End If

                If Not IsNothing(CmbCustomer.SelectedItem) Then
                    If strWhere <> "" Then
                        strWhere = strWhere & "AND SndCNDNApprovalData.ACC_ID = '" & SqlText(CmbCustomer.SelectedItem.col2) & "' "
                    Else
                        strWhere = strWhere & "SndCNDNApprovalData.ACC_ID = '" & SqlText(CmbCustomer.SelectedItem.col2) & "' "
                    End If
                End If

                ' An order chosen in CmbOrder narrows CN/DN by its col1 text compared with
                ' USER_DOC_NO; the order branch compares the same col1 with SND_ORDER_NO. col1
                ' holds SND_ORDER_NO as loaded in CmbCustomer_Validated.
                If Not IsNothing(CmbOrder.SelectedItem) Then
                    If strWhere <> "" Then
                        strWhere = strWhere & "AND SndDocument.USER_DOC_NO  = '" & SqlText(CmbOrder.SelectedItem.col1) & "' "
                    Else
                        strWhere = strWhere & "SndDocument.USER_DOC_NO  = '" & SqlText(CmbOrder.SelectedItem.col1) & "' "
                    End If
                End If


            Else
                ' Orders qualify when pending is 'Y' and processed and sent are both 'N'. The
                ' company condition compares the first four characters of the document ID with the
                ' company code.
                strWhere = "SndOrderApproval.PENDING_STATUS = 'Y' "
                strWhere = strWhere & " And SndOrderApproval.PROCESS_STATUS = 'N' "
                strWhere = strWhere & " And SndOrderApproval.SENT_STATUS='N'"
                strWhere = strWhere & " And Substring(snd_doc_id,1," & Len(gStrCompCode) & ") =  '" & SqlText(gStrCompCode) & "' "
                strWhere = strWhere & " And SndAccounts.Com_Id  =  '" & SqlText(gStrCompCode) & "'"

                If gStrLOBCode <> "%" Then
                    strWhere = strWhere & "AND SndOrderApproval.LOB_ID = '" & SqlText(gStrLOBCode) & "' "
                End If
                If gStrLocCode <> "%" Then
                    If Not IsNothing(CmbLocation.SelectedItem) Then
                        strWhere = strWhere & "AND SndOrderApproval.LOC_ID = '" & SqlText(CmbLocation.SelectedItem.col2) & "' "
                    End If
                End If

                If Not IsNothing(CmbCustomer.SelectedItem) Then
                    If strWhere <> "" Then
                        strWhere = strWhere & "AND SndOrderApproval.ACC_ID = '" & SqlText(CmbCustomer.SelectedItem.col2) & "' "
                    Else
                        strWhere = strWhere & "SndOrderApproval.ACC_ID = '" & SqlText(CmbCustomer.SelectedItem.col2) & "' "
                    End If
                End If
                ' Characters 13 to 16 of the document ID are compared with the type. "SOIN" also
                ' admits "SOCM", while any other type matches itself only. For "SOIN" the clause
                ' gains: AND (substring(SndOrderApproval.SND_DOC_ID,13,4)='SOIN' or
                ' substring(SndOrderApproval.SND_DOC_ID,13,4)='SOCM').
                If mstrDocType = "SOIN" Then
                    strWhere = strWhere & " AND (substring(SndOrderApproval.SND_DOC_ID,13,4)='" & SqlText(mstrDocType) & "' or substring(SndOrderApproval.SND_DOC_ID,13,4)='SOCM' ) "
                Else
                    strWhere = strWhere & " AND substring(SndOrderApproval.SND_DOC_ID,13,4)='" & SqlText(mstrDocType) & "' "
                End If

                If Not IsNothing(CmbOrder.SelectedItem) Then
                    If strWhere <> "" Then
                        strWhere = strWhere & "AND SndOrderApproval.SND_ORDER_NO  = '" & SqlText(CmbOrder.SelectedItem.col1) & "' "
                    Else
                        strWhere = strWhere & "SndOrderApproval.SND_ORDER_NO  = '" & SqlText(CmbOrder.SelectedItem.col1) & "' "
                    End If
                End If

            End If
            Return strWhere
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & Me.GetType.Name & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Loads the location list for the current LOB and company, reads four approval parameters,
    ''' then fills CmbReason. Load calls it, and so does each approve, reject or save after
    ''' ClearForm. It replaces DsData, so customer and order lists must be reloaded through
    ''' CmbLocation_Validated afterwards.
    ''' </summary>
    Private Sub FillCombo()
        Dim TblOtherReason As New DataTable
        Dim dsotherReason As New DataSet
        Dim aRow As DataRow
        Dim bRow As DataRow
        Dim cRow As DataRow

        Dim ArrColName(), ArrColName1() As String
        Dim ary1() As String
        Try
            ' When the session location code is "HDOF", the wildcard "%" is passed in its place;
            ' otherwise the session code itself is passed.
            If gStrLocCode = "HDOF" Then
                DsData = Objbs.FillLocations(gStrLOBCode, "%", gStrCompCode, mstrDocType)
            Else
                DsData = Objbs.FillLocations(gStrLOBCode, gStrLocCode, gStrCompCode, mstrDocType)
            End If
            If DsData.Tables.Count > 0 Then
                ' The "Location" table is shown by LOC_NAME with LOC_ID as col2, which
                ' BuildString, FillCustNOrd, cmdDetails_Click and the reject calls read.
                If DsData.Tables("Location").Rows.Count > 0 Then
                    ReDim ArrColName(1)
                    ArrColName(0) = "LOC_NAME"
                    ArrColName(1) = "LOC_ID"
                    With Util
                        .Fill_IBISCombo(CmbLocation, DsData.Tables("Location"), ArrColName)
                    End With
                End If
            End If

            ' The flag is True only when its text is TRUE in any case, so a missing one gives False.
            gblnRgaApproval = UCase(ObjbsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnRgaApproval", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
            gstrApprovalForAllRGA = ObjbsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrApprovalForAllRGA ", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrApprovalForNonSaleableRGA = ObjbsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrApprovalForNonSaleableRGA ", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gstrApprovalForSaleableRGA = ObjbsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrApprovalForSaleableRGA ", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            ' With the RGA approval flag on, reasons come from the "Reason" table returned with
            ' the locations. Otherwise a fixed three-row table is built here, with IDs "1" to "3"
            ' and Index values "0" to "2".
            If gblnRgaApproval = True Then
                If Not IsNothing(DsData) Then

                    If DsData.Tables("Reason").Rows.Count > 0 Then
                        ReDim ArrColName1(2)
                        ArrColName1(0) = "REASON_NAME"
                        ArrColName1(1) = "REASON_ID"
                        ArrColName1(2) = "SOURCE_ID"
                        With Util
                            .Fill_IBISCombo(CmbReason, DsData.Tables("Reason"), ArrColName1)
                        End With
                    End If
                End If
            Else
                With TblOtherReason
                    .Columns.Add("Reason_Name", Type.GetType("System.String"))
                    .Columns.Add("Reason_ID", Type.GetType("System.String"))
                    .Columns.Add("Index", Type.GetType("System.String"))
                End With
                dsotherReason.Tables.Add(TblOtherReason)
                aRow = dsotherReason.Tables(0).NewRow
                aRow.Item("Reason_Name") = "Overdue"
                aRow.Item("Reason_ID") = "1"
                aRow.Item("Index") = "0"
                dsotherReason.Tables(0).Rows.Add(aRow)
                bRow = dsotherReason.Tables(0).NewRow
                bRow.Item("Reason_Name") = "Credit Limit"
                bRow.Item("Reason_ID") = "2"
                bRow.Item("Index") = "1"
                dsotherReason.Tables(0).Rows.Add(bRow)
                cRow = dsotherReason.Tables(0).NewRow
                cRow.Item("Reason_Name") = "Bounce Cheque"
                cRow.Item("Reason_ID") = "3"
                cRow.Item("Index") = "2"
                dsotherReason.Tables(0).Rows.Add(cRow)
                If dsotherReason.Tables(0).Rows.Count > 0 Then
                    ReDim ary1(2)
                    ary1(0) = "REASON_NAME"
                    ary1(1) = "REASON_ID"
                    ary1(2) = "Index"
                    With Util
                        .Fill_IBISCombo(CmbReason, dsotherReason.Tables(0), ary1)
                    End With
                End If
            End If
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & Me.GetType.Name & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Changing location drops the customer choice and empties the grid and editors, so rows from
    ''' the previous location cannot be approved under the new one. Customer and order lists are
    ''' reloaded only when the location box is validated.
    ''' </summary>
    Private Sub CmbLocation_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbLocation.SelectedIndexChanged
        CmbCustomer.SelectedIndex = -1
        CmbCustomer.Text = ""
        FlxOrderApp.Rows = 2
        FlxOrderApp.Rows = 1
        txtAppBy.Visible = False
        txtAppNo.Visible = False
        txtRemarks.Visible = False
        DtpAppDate.Visible = False
        DtpAppDate.Checked = False
        cmdDetails.Visible = False
    End Sub
    ''' <summary>
    ''' Fetches customers and orders for the chosen location into DsData, replacing the tables
    ''' FillCombo put there. Both customer boxes come from the same "Customer" table. CmbCustomer
    ''' keeps the returned order, with ACC_ID as col2 and ACC_CODE as col3. cmbCustcode is sorted by
    ''' ACC_CODE, with ACC_NAME as col3, which lets each box set the other's text.
    ''' </summary>
    Private Sub CmbLocation_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbLocation.Validated
        Dim ArrColName(), ArrColName1() As String
        Try
            If Not IsNothing(CmbLocation.SelectedItem) Then
                DsData = Objbs.FillCustNOrd(CmbLocation.SelectedItem.col2, gStrLOBCode, gStrCompCode, mstrDocType)
                If Not IsNothing(DsData) Then
                    If DsData.Tables("Customer").Rows.Count > 0 Then
                        ReDim ArrColName(2)
                        ArrColName(0) = "ACC_NAME"
                        ArrColName(1) = "ACC_ID"
                        ArrColName(2) = "ACC_CODE"

                        ReDim ArrColName1(2)
                        ArrColName1(0) = "ACC_CODE"
                        ArrColName1(1) = "ACC_ID"
                        ArrColName1(2) = "ACC_NAME"
                        With Util
                            .Fill_IBISCombo(CmbCustomer, DsData.Tables("Customer"), ArrColName)
                            ' Sorting the default view and copying it with ToTable gives
                            ' cmbCustcode its own table in code order.
                            DsData.Tables("Customer").DefaultView.Sort = "ACC_CODE"
                            .Fill_IBISCombo(cmbCustcode, DsData.Tables("Customer").DefaultView.ToTable, ArrColName1)
                        End With
                    End If
                End If

            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Resets the order choice, empties grid and editors, then copies ACC_CODE from col3 into
    ''' cmbCustcode's text so both boxes show the same customer.
    ''' </summary>
    Private Sub CmbCustomer_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCustomer.SelectedIndexChanged
        CmbOrder.SelectedIndex = -1
        CmbOrder.Text = ""
        FlxOrderApp.Rows = 2
        FlxOrderApp.Rows = 1
        txtAppBy.Visible = False
        txtAppNo.Visible = False
        txtRemarks.Visible = False
        DtpAppDate.Visible = False
        DtpAppDate.Checked = False
        cmdDetails.Visible = False
        If CmbCustomer.SelectedItem IsNot Nothing Then
            cmbCustcode.Text = CmbCustomer.SelectedItem.col3
        Else
            cmbCustcode.Text = ""
            cmbCustcode.SelectedIndex = -1
        End If
    End Sub
    ''' <summary>
    ''' Builds the order list for the selected customer from the "Order" table that
    ''' CmbLocation_Validated left in DsData. Select returns the matching rows, and Merge copies
    ''' them into a fresh DataSet; the count checks leave CmbOrder untouched when nothing matches.
    ''' CmbOrder receives SND_ORDER_NO as col1, SND_DOC_ID as col2 and STOPSUPPLY_REASON as col3,
    ''' the positions that BuildString, GetData and CmbOrder_Validated read.
    ''' </summary>
    Private Sub CmbCustomer_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCustomer.Validated
        Dim Ds As New DataSet
        Dim dr() As DataRow
        Dim ArrColName() As String
        Try
            If Not IsNothing(CmbCustomer.SelectedItem) Then
                ' DsData holds no "Order" table when FillCombo filled it last; the Tables lookup
                ' then returns Nothing, which this check covers.
                If Not IsNothing(DsData.Tables("Order")) Then
                    If DsData.Tables("Order").Rows.Count > 0 Then
                        dr = DsData.Tables("Order").Select("ACC_ID='" & CmbCustomer.SelectedItem.Col2 & "'")
                        Ds.Merge(dr)
                        If Not IsNothing(Ds) Then
                            If Ds.Tables.Count > 0 Then
                                If Ds.Tables(0).Rows.Count > 0 Then
                                    ReDim ArrColName(3)
                                    ArrColName(0) = "SND_ORDER_NO"
                                    ArrColName(1) = "SND_DOC_ID"
                                    ArrColName(2) = "STOPSUPPLY_REASON"
                                    ArrColName(3) = "COMP_DOC_ID"
                                    With Util
                                        .Fill_IBISCombo(CmbOrder, Ds.Tables(0), ArrColName)
                                    End With
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            Ds = Nothing
        Catch ex As Exception
            Ds = Nothing
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Any order change empties the grid, so View must be run again before approving.
    ''' </summary>
    Private Sub CmbOrder_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbOrder.SelectedIndexChanged
        FlxOrderApp.Rows = 2
        FlxOrderApp.Rows = 1
        txtAppBy.Visible = False
        txtAppNo.Visible = False
        txtRemarks.Visible = False
        DtpAppDate.Visible = False
        DtpAppDate.Checked = False
    End Sub
    ''' <summary>
    ''' Locks CmbReason and picks a reason entry from the length of the order's col3 value,
    ''' STOPSUPPLY_REASON. A length of 26 selects index 2, and any other length selects index 1. The
    ''' chosen item's col2 is then overwritten with that col3 text. ClearForm unlocks CmbReason
    ''' again.
    ''' </summary>
    Private Sub CmbOrder_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbOrder.Validated
        Try
            If Not IsNothing(CmbOrder.SelectedItem) Then
                CmbReason.Enabled = False
                If Len(CmbOrder.SelectedItem.col3) = 26 Then
                    CmbReason.SelectedIndex = 2
                    CmbReason.SelectedItem.col2 = CmbOrder.SelectedItem.col3
                Else
                    CmbReason.SelectedIndex = 1
                    CmbReason.SelectedItem.col2 = CmbOrder.SelectedItem.col3
                End If

                FlxOrderApp.Rows = 2
                FlxOrderApp.Rows = 1
                txtAppBy.Visible = False
                txtAppNo.Visible = False
                txtRemarks.Visible = False
                DtpAppDate.Visible = False
                DtpAppDate.Checked = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing while Approve is disabled, so users without the add right get no editors.
    ''' Otherwise it hides the detail panel, lays the four editors, plus the details button for RGA,
    ''' over the current row, and loads them from that row's cells. The date picker is checked only
    ''' when the row has an approval date, whose text is converted to a date.
    ''' </summary>
    Private Sub FlxOrderApp_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlxOrderApp.EnterCell
        If cmdApproveOK.Enabled = False Then
            Exit Sub
        End If
        Try
            Panel1.Visible = False
            ' The guard is lowered while SetControl moves the current cell to each editor's
            ' column, which can raise EnterCell again. Nested calls skip repositioning and only
            ' reload the editors.
            If blnEnter_Cell Then
                blnEnter_Cell = False
                SetControl(txtAppBy, FlxOrderApp.Row, FlxOrderCols.AppBy, FlxOrderApp)
                SetControl(txtAppNo, FlxOrderApp.Row, FlxOrderCols.AppNo, FlxOrderApp)
                SetControl(DtpAppDate, FlxOrderApp.Row, FlxOrderCols.AppDate, FlxOrderApp)
                SetControl(txtRemarks, FlxOrderApp.Row, FlxOrderCols.Remarks, FlxOrderApp)


                If mstrDocType = "RGAN" Then
                    SetControl(cmdDetails, FlxOrderApp.Row, FlxOrderCols.CmdDetails, FlxOrderApp)
                End If
                blnEnter_Cell = True
            End If
            ' After SetControl the current column is the last one placed, but only the row is read
            ' here, so each editor loads from its own column of the current row.
            If sender.get_TextMatrix(sender.Row, FlxOrderCols.AppBy) <> "" Then
                txtAppBy.Text = sender.get_TextMatrix(sender.Row, FlxOrderCols.AppBy)
            Else
                txtAppBy.Text = ""
            End If
            If sender.get_TextMatrix(sender.Row, FlxOrderCols.AppNo) <> "" Then
                txtAppNo.Text = sender.get_TextMatrix(sender.Row, FlxOrderCols.AppNo)
            Else
                txtAppNo.Text = ""
            End If
            If sender.get_TextMatrix(sender.Row, FlxOrderCols.Remarks) <> "" Then
                txtRemarks.Text = sender.get_TextMatrix(sender.Row, FlxOrderCols.Remarks)
            Else
                txtRemarks.Text = ""
            End If
            If Trim(sender.get_TextMatrix(sender.Row, FlxOrderCols.AppDate)) <> "" Then
                DtpAppDate.Value = sender.get_TextMatrix(sender.Row, FlxOrderCols.AppDate)
                DtpAppDate.Checked = True
            Else
                DtpAppDate.Checked = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' The editors sit at fixed pixel positions over a cell and would cover another cell once the
    ''' grid scrolls, so they are hidden until the next cell entry places them again.
    ''' </summary>
    Private Sub FlxOrderApp_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlxOrderApp.Scroll
        Try
            txtAppBy.Visible = False
            txtAppNo.Visible = False
            DtpAppDate.Visible = False
            txtRemarks.Visible = False
            cmdDetails.Visible = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' This and the next two handlers copy an editor's text into its column of the grid's current
    ''' row, where GetData and both validation functions read it; an empty editor clears the cell.
    ''' </summary>
    Private Sub txtAppBy_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAppBy.Validated
        Try
            If txtAppBy.Text <> "" Then
                FlxOrderApp.set_TextMatrix(FlxOrderApp.Row, FlxOrderCols.AppBy, txtAppBy.Text)
            Else
                FlxOrderApp.set_TextMatrix(FlxOrderApp.Row, FlxOrderCols.AppBy, "")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    Private Sub txtAppNo_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAppNo.Validated
        Try
            If txtAppNo.Text <> "" Then
                FlxOrderApp.set_TextMatrix(FlxOrderApp.Row, FlxOrderCols.AppNo, txtAppNo.Text)
            Else
                FlxOrderApp.set_TextMatrix(FlxOrderApp.Row, FlxOrderCols.AppNo, "")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' An unchecked picker clears the row's approval date, which both validation functions then
    ''' report as incomplete; a checked one stores its displayed text.
    ''' </summary>
    Private Sub DtpAppDate_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpAppDate.Validated
        Try
            If DtpAppDate.Checked = True Then
                FlxOrderApp.set_TextMatrix(FlxOrderApp.Row, FlxOrderCols.AppDate, DtpAppDate.Text)
            Else
                FlxOrderApp.set_TextMatrix(FlxOrderApp.Row, FlxOrderCols.AppDate, "")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Acts as Save only when gstrOrderRejection is "TRUE"; otherwise it closes the form. Save
    ''' calls GetData with IsApprove False and UpdateRemarks to store approval details and remarks
    ''' for every grid row, marked or not. It then clears the form and reloads locations. No just
    ''' clears, and Cancel does nothing. The system date format check runs first and ends the click
    ''' when it fails.
    ''' </summary>
    Private Sub cmdApproveCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApproveCancel.Click
        Dim DsUpdate As DataSet
        Dim strMessage As String

        Dim Result As MsgBoxResult

        Try
            If gstrOrderRejection = "TRUE" Then
                If Main.isSystemDateFormatDDMMYYYY(False) = False Then
                    Exit Sub
                End If
                DsUpdate = New DataSet

                Result = MsgBox("Do You Want Save Other Details?", MsgBoxStyle.YesNoCancel, "Message")
                Select Case Result
                    Case MsgBoxResult.Cancel
                        Exit Sub
                    Case MsgBoxResult.No
                        ClearForm()
                    Case MsgBoxResult.Yes
                        DsUpdate = GetData(DsUpdate, False)
                        ' With no grid rows the update is skipped, but the form is still cleared
                        ' and reloaded.
                        If DsUpdate.Tables(0).Rows.Count > 0 Then
                            strMessage = Objbs.UpdateRemarks(DsUpdate, gStrLOBCode)

                            MsgBox(strMessage, MsgBoxStyle.Information, "Message")
                        End If
                        ClearForm()
                        FillCombo()

                        CmbLocation.Focus()
                End Select
            Else
                Close()
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Returns the screen to its state before a location is chosen. Filters are emptied, customer
    ''' and order items removed, CmbReason unlocked, editors hidden and the grid reduced to its
    ''' header. Location items stay, so callers that need a fresh list call FillCombo next.
    ''' </summary>
    Private Sub ClearForm()
        Try
            CmbLocation.Text = ""
            CmbLocation.SelectedIndex = -1
            CmbCustomer.Text = ""
            CmbCustomer.SelectedIndex = -1
            CmbCustomer.Items.Clear()
            CmbOrder.Text = ""
            CmbOrder.SelectedIndex = -1
            CmbOrder.Items.Clear()
            CmbReason.Enabled = True
            txtAppBy.Visible = False
            txtAppNo.Visible = False
            DtpAppDate.Visible = False
            txtRemarks.Text = ""
            txtRemarks.Visible = False
            FlxOrderApp.Rows = 1
            cmdDetails.Visible = False
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & Me.GetType.Name & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Asks for confirmation in wording that matches the document type, then validates the marked
    ''' rows and builds the update set from rows marked "Y". CN/DN goes to ApproveCNDN and every
    ''' other type to UpdateData. The returned message is shown, the form cleared and locations
    ''' reloaded. The system date format check runs before the Try block, and No clears without
    ''' saving.
    ''' </summary>
    Private Sub cmdApproveOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApproveOK.Click
        Dim DsUpdate As DataSet
        Dim strMessage, strMessage1 As String

        Dim Result As MsgBoxResult
        If Main.isSystemDateFormatDDMMYYYY(False) = False Then
            Exit Sub
        End If
        DsUpdate = New DataSet

        Try
            If mstrDocType = "RGAN" Then
                strMessage1 = "Do You Want To Approve RGA(s)?"
            ElseIf mstrDocType = "CNDN" Then
                strMessage1 = "Do You Want To Approve Credit/Debit Note(s)?"
            Else
                strMessage1 = "Do You Want To Approve Order(s)?"
            End If

            Result = MsgBox(strMessage1, MsgBoxStyle.YesNoCancel, "Message")
            Select Case Result
                Case MsgBoxResult.Cancel
                    Exit Sub
                Case MsgBoxResult.No
                    ClearForm()
                Case MsgBoxResult.Yes
                    ' Validation runs only after Yes, so an incomplete row stops the approval
                    ' while keeping the user's marks and edits.
                    If Not ValidateForm() Then
                        Exit Sub
                    End If
                    DsUpdate = GetData(DsUpdate)
                    If mstrDocType = "CNDN" Then
                        strMessage = Objbs.ApproveCNDN(DsUpdate, gStrCompCode, gStrLOBCode, mstrDocType, gStrLOBYear, gStrLoginDate, "", gstrUserId, gstrCurrency, gstrExchangeRate)
                    Else
                        strMessage = Objbs.UpdateData(DsUpdate, gStrLOBCode, mstrDocType, gstrUserId, gstrSystemIPAddress, gstrSystemName, gStrLOBYear, gstrCurrency, gstrExchangeRate)
                    End If

                    MsgBox(strMessage, MsgBoxStyle.Information, "Message")
                    ClearForm()
                    FillCombo()

                    CmbLocation.Focus()
            End Select

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when the grid has data rows, at least one row is marked "Y", and every
    ''' marked row has its required cells filled after trimming. Other types need customer name and
    ''' ID, order number and the three approval fields. "SOIN" also needs remarks, reason and all
    ''' credit figures. It reports only the first incomplete row, by grid row number.
    ''' </summary>
    Private Function ValidateForm() As Boolean
        Dim intCounter As Integer
        Dim blnSelect As Boolean
        Try
            ValidateForm = False

            If FlxOrderApp.Rows = 1 Then
                MsgBox("There is nothing to approve", MsgBoxStyle.Information, "Message")
                Exit Function
            End If
            blnSelect = False
            For intCounter = 1 To FlxOrderApp.Rows - 1
                If Trim(FlxOrderApp.get_TextMatrix(intCounter, FlxOrderCols.Approve)) = "Y" Then
                    blnSelect = True
                    Exit For
                End If
            Next
            If blnSelect = False Then
                MsgBox("Please Select Atleast One Row For Order Approval.", MsgBoxStyle.Information, "Message")
                Exit Function
            End If

            For intCounter = 1 To FlxOrderApp.Rows - 1

                If Trim(FlxOrderApp.get_TextMatrix(intCounter, FlxOrderCols.Approve)) = "Y" Then
                    ' Of these cells only remarks and the approval fields have editors. The others
                    ' come from Fillflx, which leaves OSAmt, InvVal, CreditLimit and Reason empty
                    ' when their source value is null.
                    If mstrDocType = "SOIN" Then
                        If Trim(FlxOrderApp.get_TextMatrix(intCounter, FlxOrderCols.CustName)) = "" Or _
                        Trim(FlxOrderApp.get_TextMatrix(intCounter, FlxOrderCols.CustID)) = "" Or _
                        Trim(FlxOrderApp.get_TextMatrix(intCounter, FlxOrderCols.OrderNo)) = "" Or _
                        Trim(FlxOrderApp.get_TextMatrix(intCounter, FlxOrderCols.AppBy)) = "" Or _
                        Trim(FlxOrderApp.get_TextMatrix(intCounter, FlxOrderCols.AppNo)) = "" Or _
                        Trim(FlxOrderApp.get_TextMatrix(intCounter, FlxOrderCols.AppDate)) = "" Or _
                        Trim(FlxOrderApp.get_TextMatrix(intCounter, FlxOrderCols.CreditLimit)) = "" Or _
                        Trim(FlxOrderApp.get_TextMatrix(intCounter, FlxOrderCols.CreditLimitInr)) = "" Or _
                        Trim(FlxOrderApp.get_TextMatrix(intCounter, FlxOrderCols.OSAmt)) = "" Or _
                        Trim(FlxOrderApp.get_TextMatrix(intCounter, FlxOrderCols.InvVal)) = "" Or _
                        Trim(FlxOrderApp.get_TextMatrix(intCounter, FlxOrderCols.Reason)) = "" Or _
                        Trim(FlxOrderApp.get_TextMatrix(intCounter, FlxOrderCols.TotalCredit)) = "" Or _
                        Trim(FlxOrderApp.get_TextMatrix(intCounter, FlxOrderCols.Remarks)) = "" Or _
                        Trim(FlxOrderApp.get_TextMatrix(intCounter, FlxOrderCols.TotalOut)) = "" Then
                            MsgBox("Incomplete Details in Row  " & intCounter, MsgBoxStyle.Information, "Message")
                            Exit Function
                        End If
                    Else
                        If Trim(FlxOrderApp.get_TextMatrix(intCounter, FlxOrderCols.CustName)) = "" Or _
                        Trim(FlxOrderApp.get_TextMatrix(intCounter, FlxOrderCols.CustID)) = "" Or _
                        Trim(FlxOrderApp.get_TextMatrix(intCounter, FlxOrderCols.OrderNo)) = "" Or _
                        Trim(FlxOrderApp.get_TextMatrix(intCounter, FlxOrderCols.AppBy)) = "" Or _
                        Trim(FlxOrderApp.get_TextMatrix(intCounter, FlxOrderCols.AppNo)) = "" Or _
                        Trim(FlxOrderApp.get_TextMatrix(intCounter, FlxOrderCols.AppDate)) = "" Then
                            MsgBox("Incomplete Details in Row  " & intCounter, MsgBoxStyle.Information, "Message")
                            Exit Function
                        End If
                    End If

                End If
            Next
            ValidateForm = True

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & Me.GetType.Name & ":" & ex.TargetSite.Name)
        End Try

    End Function
    ''' <summary>
    ''' Same structure as ValidateForm with lighter row rules. A selected location is required
    ''' because the reject calls pass its ID. Marked rows need customer name and ID, order number,
    ''' approved-by and approval date, but no approval number. Rows to reject are chosen by the same
    ''' "Y" marks used for approval.
    ''' </summary>
    Private Function ValidateFormForRejection() As Boolean
        Dim intCounter As Integer
        Dim blnSelect As Boolean
        Try
            ValidateFormForRejection = False

            If FlxOrderApp.Rows = 1 Then
                MsgBox("There is Nothing to Reject", MsgBoxStyle.Information, "Message")
                Exit Function
            End If
            If IsNothing(CmbLocation.SelectedItem) Then
                MsgBox("Please Select Location", MsgBoxStyle.Information, "Message")
                Exit Function
            End If
            blnSelect = False
            For intCounter = 1 To FlxOrderApp.Rows - 1
                If Trim(FlxOrderApp.get_TextMatrix(intCounter, FlxOrderCols.Approve)) = "Y" Then
                    blnSelect = True
                    Exit For
                End If
            Next
            If blnSelect = False Then
                MsgBox("Please Select Atleast One Row For Rejection.", MsgBoxStyle.Information, "Message")
                Exit Function
            End If

            For intCounter = 1 To FlxOrderApp.Rows - 1

                If Trim(FlxOrderApp.get_TextMatrix(intCounter, FlxOrderCols.Approve)) = "Y" Then
                    If Trim(FlxOrderApp.get_TextMatrix(intCounter, FlxOrderCols.CustName)) = "" Or _
                    Trim(FlxOrderApp.get_TextMatrix(intCounter, FlxOrderCols.CustID)) = "" Or _
                    Trim(FlxOrderApp.get_TextMatrix(intCounter, FlxOrderCols.OrderNo)) = "" Or _
                    Trim(FlxOrderApp.get_TextMatrix(intCounter, FlxOrderCols.AppBy)) = "" Or _
                    Trim(FlxOrderApp.get_TextMatrix(intCounter, FlxOrderCols.AppDate)) = "" Then
                        MsgBox("Incomplete Details in Row  " & intCounter, MsgBoxStyle.Information, "Message")
                        Exit Function
                    End If

                End If
            Next
            ValidateFormForRejection = True

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & Me.GetType.Name & ":" & ex.TargetSite.Name)
        End Try

    End Function
    ''' <summary>
    ''' Adds an "Order" table to the passed DataSet and writes one row per grid row: only rows
    ''' marked "Y" when IsApprove is True, or every data row when False. Empty cells become the
    ''' literal text "Null" rather than DBNull, except CreditLimitInc, which becomes 0. Adding a
    ''' second "Order" table to the same DataSet throws, so each caller passes a new DataSet.
    ''' </summary>
    Private Function GetData(ByVal DsUpdate As System.Data.DataSet, Optional ByVal IsApprove As Boolean = True) As System.Data.DataSet

        Dim TblUpDate As New DataTable
        Dim aRow, bRow As DataRow
        Dim intIndx As Integer
        Try
            With TblUpDate
                .Columns.Add("Approval_No", Type.GetType("System.String"))
                .Columns.Add("Approval_Date", Type.GetType("System.String"))
                .Columns.Add("Approval_By", Type.GetType("System.String"))
                .Columns.Add("Remarks", Type.GetType("System.String"))
                .Columns.Add("CreditLimitInc", Type.GetType("System.String"))
                .Columns.Add("SND_DOC_ID", Type.GetType("System.String"))
                .Columns.Add("Reason", Type.GetType("System.String"))
                .Columns.Add("ACC_ID", Type.GetType("System.String"))
            End With
            TblUpDate.TableName = "Order"
            DsUpdate.Tables.Add(TblUpDate)

            If IsApprove = True Then

                For intIndx = 1 To FlxOrderApp.Rows - 1
                    If FlxOrderApp.get_TextMatrix(intIndx, FlxOrderCols.Approve) = "Y" Then
                        aRow = DsUpdate.Tables("Order").NewRow
                        aRow.Item("Approval_No") = IIf(FlxOrderApp.get_TextMatrix(intIndx, FlxOrderCols.AppNo) <> "", FlxOrderApp.get_TextMatrix(intIndx, FlxOrderCols.AppNo), "Null")
                        aRow.Item("Approval_Date") = IIf(FlxOrderApp.get_TextMatrix(intIndx, FlxOrderCols.AppDate) <> "", FlxOrderApp.get_TextMatrix(intIndx, FlxOrderCols.AppDate), "Null")
                        aRow.Item("Approval_By") = IIf(FlxOrderApp.get_TextMatrix(intIndx, FlxOrderCols.AppBy) <> "", FlxOrderApp.get_TextMatrix(intIndx, FlxOrderCols.AppBy), "Null")
                        aRow.Item("Remarks") = IIf(FlxOrderApp.get_TextMatrix(intIndx, FlxOrderCols.Remarks) <> "", FlxOrderApp.get_TextMatrix(intIndx, FlxOrderCols.Remarks), "Null")
                        aRow.Item("CreditLimitInc") = IIf(FlxOrderApp.get_TextMatrix(intIndx, FlxOrderCols.CreditLimitInr) <> "", FlxOrderApp.get_TextMatrix(intIndx, FlxOrderCols.CreditLimitInr), 0)
                        aRow.Item("Reason") = IIf(FlxOrderApp.get_TextMatrix(intIndx, FlxOrderCols.ReasonID) <> "", FlxOrderApp.get_TextMatrix(intIndx, FlxOrderCols.ReasonID), "Null")
                        ' When an order is selected in CmbOrder, its SND_DOC_ID from col2 is
                        ' written for every row; otherwise each row's hidden Doc_ID cell is used.
                        If Not IsNothing(CmbOrder.SelectedItem) Then
                            aRow.Item("SND_DOC_ID") = CmbOrder.SelectedItem.col2
                        Else
                            aRow.Item("SND_DOC_ID") = FlxOrderApp.get_TextMatrix(intIndx, FlxOrderCols.Doc_ID)
                        End If

                        aRow.Item("ACC_ID") = IIf(FlxOrderApp.get_TextMatrix(intIndx, FlxOrderCols.CustID) <> "", FlxOrderApp.get_TextMatrix(intIndx, FlxOrderCols.CustID), "Null")
                        DsUpdate.Tables("Order").Rows.Add(aRow)
                    End If
                Next
            Else
                For intIndx = 1 To FlxOrderApp.Rows - 1
                    bRow = DsUpdate.Tables("Order").NewRow
                    bRow.Item("Approval_No") = IIf(FlxOrderApp.get_TextMatrix(intIndx, FlxOrderCols.AppNo) <> "", FlxOrderApp.get_TextMatrix(intIndx, FlxOrderCols.AppNo), "Null")
                    bRow.Item("Approval_Date") = IIf(FlxOrderApp.get_TextMatrix(intIndx, FlxOrderCols.AppDate) <> "", FlxOrderApp.get_TextMatrix(intIndx, FlxOrderCols.AppDate), "Null")
                    bRow.Item("Approval_By") = IIf(FlxOrderApp.get_TextMatrix(intIndx, FlxOrderCols.AppBy) <> "", FlxOrderApp.get_TextMatrix(intIndx, FlxOrderCols.AppBy), "Null")
                    bRow.Item("Remarks") = IIf(FlxOrderApp.get_TextMatrix(intIndx, FlxOrderCols.Remarks) <> "", FlxOrderApp.get_TextMatrix(intIndx, FlxOrderCols.Remarks), "Null")
                    bRow.Item("CreditLimitInc") = IIf(FlxOrderApp.get_TextMatrix(intIndx, FlxOrderCols.CreditLimitInr) <> "", FlxOrderApp.get_TextMatrix(intIndx, FlxOrderCols.CreditLimitInr), 0)
                    bRow.Item("Reason") = IIf(FlxOrderApp.get_TextMatrix(intIndx, FlxOrderCols.ReasonID) <> "", FlxOrderApp.get_TextMatrix(intIndx, FlxOrderCols.ReasonID), "Null")
                    If Not IsNothing(CmbOrder.SelectedItem) Then
                        bRow.Item("SND_DOC_ID") = CmbOrder.SelectedItem.col2
                    Else
                        bRow.Item("SND_DOC_ID") = FlxOrderApp.get_TextMatrix(intIndx, FlxOrderCols.Doc_ID)
                    End If
                    bRow.Item("ACC_ID") = IIf(FlxOrderApp.get_TextMatrix(intIndx, FlxOrderCols.CustID) <> "", FlxOrderApp.get_TextMatrix(intIndx, FlxOrderCols.CustID), "Null")
                    DsUpdate.Tables("Order").Rows.Add(bRow)
                Next

            End If
            GetData = DsUpdate
            DsUpdate = Nothing
        Catch ex As Exception
            DsUpdate = Nothing
            Throw New ApplicationException(ex.Message & vbCrLf & Me.GetType.Name & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Toggles the current row's Approve cell between empty and "Y", and any other text there is
    ''' also cleared. It is ignored without the add right or when the grid holds only its header,
    ''' and it hides the detail panel.
    ''' </summary>
    Private Sub FlxOrderApp_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlxOrderApp.DblClick
        If cmdApproveOK.Enabled = False Then
            Exit Sub
        End If
        Try
            If FlxOrderApp.Rows > 1 Then
                If FlxOrderApp.get_TextMatrix(FlxOrderApp.Row, FlxOrderCols.Approve) = "" Then
                    FlxOrderApp.set_TextMatrix(FlxOrderApp.Row, FlxOrderCols.Approve, "Y")
                Else
                    FlxOrderApp.set_TextMatrix(FlxOrderApp.Row, FlxOrderCols.Approve, "")
                End If
            End If
            Panel1.Visible = False

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    Private Sub txtAppNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAppNo.TextChanged

    End Sub
    ''' <summary>
    ''' Remarks are required by ValidateForm for "SOIN" only, and GetData sends them as "Null" when
    ''' empty.
    ''' </summary>
    Private Sub txtRemarks_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRemarks.Validated
        Try
            If txtRemarks.Text <> "" Then
                FlxOrderApp.set_TextMatrix(FlxOrderApp.Row, FlxOrderCols.Remarks, txtRemarks.Text)
            Else
                FlxOrderApp.set_TextMatrix(FlxOrderApp.Row, FlxOrderCols.Remarks, "")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Loads the return lines of the current row's document into FlxDetails and shows the panel
    ''' over the grid. The ID comes from the hidden Doc_ID cell and the location from col2 of
    ''' CmbLocation, so a location must be selected. Numeric columns pass through Val, so
    ''' non-numeric text shows as 0, while text columns take the value as returned.
    ''' </summary>
    Private Sub cmdDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDetails.Click
        Dim DsRGAProduct As DataSet
        Dim aRow As Integer

        Dim strRGAID As String
        Try
            FlxDetails.Rows = 1
            strRGAID = FlxOrderApp.get_TextMatrix(FlxOrderApp.Row, FlxOrderCols.Doc_ID)
            DsRGAProduct = Objbs.GetOpenRGADetails(strRGAID, gStrLOBCode, gStrCompCode, CmbLocation.SelectedItem.col2)
            If DsRGAProduct.Tables(0).Rows.Count > 0 Then
                For aRow = 1 To DsRGAProduct.Tables(0).Rows.Count
                    With FlxDetails
                        .Rows = FlxDetails.Rows + 1
                        ' Each pass adds a grid row before writing, so grid row aRow holds result
                        ' row aRow - 1. The literal columns follow EnumFlxDetails, from 2 for
                        ' Prod_id to 15 for Reason, and column 1, Doc_id, stays empty.
                        .set_TextMatrix(aRow, 2, DsRGAProduct.Tables(0).Rows(aRow - 1).Item("Prod_id"))
                        .set_TextMatrix(aRow, 3, DsRGAProduct.Tables(0).Rows(aRow - 1).Item("Prod_Code"))
                        .set_TextMatrix(aRow, 4, DsRGAProduct.Tables(0).Rows(aRow - 1).Item("Prod_name"))
                        .set_TextMatrix(aRow, 5, DsRGAProduct.Tables(0).Rows(aRow - 1).Item("Batch_Id"))
                        .set_TextMatrix(aRow, 8, Val(DsRGAProduct.Tables(0).Rows(aRow - 1).Item("FQTY")))
                        .set_TextMatrix(aRow, 6, DsRGAProduct.Tables(0).Rows(aRow - 1).Item("old_inv_no"))
                        .set_TextMatrix(aRow, 7, Val(DsRGAProduct.Tables(0).Rows(aRow - 1).Item("inv_qty")))
                        .set_TextMatrix(aRow, 12, Val(DsRGAProduct.Tables(0).Rows(aRow - 1).Item("MRP")))
                        .set_TextMatrix(aRow, 11, Val(DsRGAProduct.Tables(0).Rows(aRow - 1).Item("Price")))
                        .set_TextMatrix(aRow, 15, DsRGAProduct.Tables(0).Rows(aRow - 1).Item("Reason_name"))
                        .set_TextMatrix(aRow, 10, Val(DsRGAProduct.Tables(0).Rows(aRow - 1).Item("FQty")))
                        .set_TextMatrix(aRow, 9, Val(DsRGAProduct.Tables(0).Rows(aRow - 1).Item("Qty")))
                        .set_TextMatrix(aRow, 13, Val(DsRGAProduct.Tables(0).Rows(aRow - 1).Item("STAX_RATE")))
                        .set_TextMatrix(aRow, 14, Val(DsRGAProduct.Tables(0).Rows(aRow - 1).Item("PROD_VALUE")))
                    End With
                Next
            End If
            ' The panel is shown even when there are no lines, leaving only the header. cmdOk, a
            ' double-click or entering a grid cell hides it again.
            Panel1.Visible = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Empties the detail grid before hiding it, so the next details request starts from the header
    ''' row.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        FlxDetails.Rows = 1
        Panel1.Visible = False
    End Sub
    ''' <summary>
    ''' Follows the same confirm, validate and reload sequence as approval, using
    ''' ValidateFormForRejection. RejectRGA, RejectCNDN or RejectOrder is chosen by document type,
    ''' and each receives the selected location's ID. GetData runs with its default, so only rows
    ''' marked "Y" are sent.
    ''' </summary>
    Private Sub cmdReject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReject.Click

        Dim DsUpdate As DataSet
        Dim strMessage, strMessage1 As String

        Dim Result As MsgBoxResult
        If Main.isSystemDateFormatDDMMYYYY(False) = False Then
            Exit Sub
        End If
        DsUpdate = New DataSet

        Try
            If mstrDocType = "RGAN" Then
                strMessage1 = "Do You Want To Reject RGA(s)?"
            ElseIf mstrDocType = "CNDN" Then
                strMessage1 = "Do You Want To Reject Credit/Debit Note(s)?"
            Else
                strMessage1 = "Do You Want To Reject Order(s)?"
            End If

            Result = MsgBox(strMessage1, MsgBoxStyle.YesNoCancel, "Message")
            Select Case Result
                Case MsgBoxResult.Cancel
                    Exit Sub
                Case MsgBoxResult.No
                    ClearForm()
                Case MsgBoxResult.Yes
                    If Not ValidateFormForRejection() Then
                        Exit Sub
                    End If
                    DsUpdate = GetData(DsUpdate)
                    If mstrDocType = "RGAN" Then
                        strMessage = Objbs.RejectRGA(DsUpdate, "", gStrCompCode, CmbLocation.SelectedItem.col2, gstrUserId, gstrSystemIPAddress, gstrSystemName)
                    ElseIf mstrDocType = "CNDN" Then
                        strMessage = Objbs.RejectCNDN(DsUpdate, gStrCompCode, CmbLocation.SelectedItem.col2, gstrUserId, gstrSystemIPAddress, gstrSystemName)
                    Else
                        strMessage = Objbs.RejectOrder(DsUpdate, "", gStrCompCode, CmbLocation.SelectedItem.col2, gstrUserId, gstrSystemIPAddress, gstrSystemName)
                    End If

                    MsgBox(strMessage, MsgBoxStyle.Information, "Message")
                    ClearForm()
                    FillCombo()

                    CmbLocation.Focus()
            End Select

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of the customer-name handler: it resets order choice, grid and editors, then writes
    ''' ACC_NAME from col3 into CmbCustomer's text.
    ''' </summary>
    Private Sub cmbCustcode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCustcode.SelectedIndexChanged
        CmbOrder.SelectedIndex = -1
        CmbOrder.Text = ""
        FlxOrderApp.Rows = 2
        FlxOrderApp.Rows = 1
        txtAppBy.Visible = False
        txtAppNo.Visible = False
        txtRemarks.Visible = False
        DtpAppDate.Visible = False
        DtpAppDate.Checked = False
        cmdDetails.Visible = False
        If cmbCustcode.SelectedItem IsNot Nothing Then
            CmbCustomer.Text = cmbCustcode.SelectedItem.col3
        Else
            CmbCustomer.Text = ""
            CmbCustomer.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Delegates to CmbCustomer_Validated, which reads CmbCustomer's selected item. Choosing by
    ''' code therefore fills the order list only when CmbCustomer has a selected item.
    ''' </summary>
    Private Sub cmbCustcode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCustcode.Validated
        CmbCustomer_Validated(sender, e)
    End Sub

    ''' <summary>
    ''' Copies the grid, header row included, into a string array and writes it to a new hidden
    ''' Excel workbook in one range assignment. The company name and a location title go into the
    ''' first two rows. It then asks for a file name: an existing file stops the export without
    ''' saving, and otherwise the sheet is saved and the user chooses whether to see Excel.
    ''' </summary>
    Private Sub cmdExpotToExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExpotToExcel.Click
        Dim ExcelApp As Excel.Application
        Dim ExcelWorkBook As Excel.Workbook
        Dim ExcelWorkSheet As Excel.Worksheet
        Dim ColA1Z1 As Excel.Range
        Dim i As Integer
        Dim j As Integer
        Dim intRow As Integer
        Dim intCol As Integer
        Dim a(,) As String
        Dim ExcelFile As String
        Try
            ExcelApp = New Excel.ApplicationClass
            ExcelWorkBook = ExcelApp.Workbooks.Add
            ExcelWorkSheet = ExcelWorkBook.Worksheets(1)
            ExcelApp.Visible = False
            ColA1Z1 = ExcelWorkSheet.Range("A1", "Z1")
            intCol = FlxOrderApp.Cols
            intRow = FlxOrderApp.Rows
            ' VB array bounds are inclusive, so the array has one more entry than the grid in each
            ' direction. With 23 columns and 11 rows it is 12 by 24.
            ReDim a(intRow, intCol)
            For i = 0 To FlxOrderApp.Rows - 1
                ' Grid columns 2 to 21, SrNo through CmdDetails, fill array columns 0 to 19, which
                ' leaves out the hidden CustID and Doc_ID.
                For j = 2 To FlxOrderApp.Cols - 2
                    If Not IsDBNull(FlxOrderApp.get_TextMatrix(i, j)) Then
                        a(i, j - 2) = FlxOrderApp.get_TextMatrix(i, j)
                    Else
                        a(i, j - 2) = ""
                    End If
                Next
            Next

            ExcelWorkSheet.Cells(1, 1).Font.Bold = True
            ExcelWorkSheet.Cells(1, 1) = gstrISCompanyName
            ExcelWorkSheet.Cells(2, 1) = "Order Approval Data for :" & CmbLocation.Text
            ExcelWorkSheet.Cells(2, 1).Font.Bold = True
            For j = 1 To FlxOrderApp.Cols - 1
                ExcelWorkSheet.Cells(4, j).Font.Bold = True
            Next
            Dim No_ColumnCharecter, NoCol As Integer
            If intCol > 25 Then
                NoCol = intCol - 25
                NoCol = NoCol - 3
                ExcelWorkSheet.Range("A6", "A" & Chr(Asc("A") + NoCol) & intRow + 6).Value = a
            Else
                ' For the usual 23 columns the block ends at column Chr(65 + 23) = "X", on row
                ' Rows + 6. Because + binds tighter than &, 11 rows give "X17", a 12-by-24 block
                ' that matches the array, with the grid header on sheet row 6.
                ExcelWorkSheet.Range("A6", Chr(Asc("A") + intCol) & intRow + 6).Value = a
            End If
            SaveDialog.Filter = "(*.xls)|*.xls|All files (*.*)|*.*"
            SaveDialog.ShowDialog()
            ExcelFile = SaveDialog.FileName
            If System.IO.File.Exists(ExcelFile) Then
                MsgBox("File Already Exsist ! Rename / Delete / Move the File", MsgBoxStyle.Information, "Message")
                ExcelApp.Visible = False
                Me.Cursor = Cursors.Default
                Exit Sub
            Else
                ExcelWorkSheet.SaveAs(ExcelFile)
                If MsgBox("Excel File SuccessFully Generated in " & ExcelFile & ".", MsgBoxStyle.YesNo, "Message") = MsgBoxResult.Yes Then
                    ExcelApp.Visible = True
                Else
                    ExcelApp.Visible = False
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

End Class
