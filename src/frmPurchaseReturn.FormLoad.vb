Option Strict Off
Option Explicit On

Imports BusServices
Imports BusServices.bsOrderEntry
Imports BusServices.bsMiscelleanous
Imports BusServices.bsPurchaseGrn
Imports BusServices.bsPurchaseReturn
Imports Utilities.Utilities
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data

Partial Public Class FrmPurchaseReturn
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Builds FgDet's 37 columns. Hidden IDs, dates and lookup values keep width 0, so they are
	''' stored in the row but never shown. Alignment 1 is left-center and 7 is right-center, so
	''' quantities and money are right-aligned.
	''' </summary>
	Private Sub setFlxfgDet()

        'purchase return
        With FgDet
            ' Widths are in twips, and VerticallyAlignControlOnGrid turns them into pixels to size
            ' the editors.
            .Cols = 37
            .set_ColWidth(0, 250)
            .set_ColWidth(12, 0) 'grnid

            .set_ColWidth(11, 1000)
            .set_ColWidth(13, 0) 'grndate

            .set_ColWidth(1, 0) 'main seqid
            .set_ColWidth(2, 0) 'seq_id
            .set_ColWidth(3, 0) 'prod_id
            .set_ColWidth(4, 1100)
            .set_ColWidth(5, 2500)
            .set_ColWidth(6, 0) 'uom
            .set_ColWidth(7, 1200) 'Prod_batch
            .set_ColWidth(14, 800) 'billqty
            .set_ColWidth(15, 800) 'billfqty
            .set_ColWidth(16, 800) 'retqty
            .set_ColWidth(17, 800) 'retfqty
            .set_ColWidth(18, 600) 'mrp
            .set_ColWidth(19, 0) 'nrp
            .set_ColWidth(20, 0) 'uep
            .set_ColWidth(8, 300) 'viewbtn
            .set_ColWidth(33, 0) 'lob_id
            .set_ColWidth(21, 700) 'rate : price
            .set_ColAlignment(21, 7)
            .set_TextMatrix(0, 21, "  Price ")
            .set_ColWidth(22, 500) 'tax
            .set_ColWidth(23, 0) 'SC
            ' SC and TOT start hidden here, but ClearForm widens both to 700, so they are visible
            ' once the form has been cleared.
            .set_ColWidth(24, 0) 'TOT
            .set_ColWidth(25, 0)
            .set_ColWidth(26, 800) 'value
            .set_ColWidth(28, 0) ' reason id
            .set_ColWidth(30, 0) ' update stock
            .set_ColWidth(29, 1500) 'reason name
            .set_ColWidth(27, 0) 'Disc.Amt
            .set_ColWidth(9, 0) 'mfg date
            .set_ColWidth(10, 0) 'Exp date

            .set_ColWidth(31, 0) ' ucp
            .set_ColWidth(34, 0) 'lkup tax
            .set_ColWidth(35, 0) 'lkup service
            .set_ColWidth(36, 0) 'free_qty_flag
            .set_ColWidth(32, 0) 'mrp

            .set_ColAlignment(12, 1)
            .set_ColAlignment(11, 1)
            .set_TextMatrix(0, 13, "GRN Date")
            .set_ColAlignment(4, 1)

            .set_ColAlignment(1, 7)
            .set_ColAlignment(2, 7)
            .set_ColAlignment(3, 1)
            .set_ColAlignment(4, 1)

            .set_ColAlignment(6, 1)
            .set_ColAlignment(32, 1)

            .set_ColAlignment(5, 1)
            .set_ColAlignment(7, 1)
            .set_ColAlignment(15, 7)
            .set_ColAlignment(14, 7)
            .set_ColAlignment(17, 7)
            .set_ColAlignment(16, 7)
            .set_ColAlignment(18, 7)
            .set_ColAlignment(19, 7)
            .set_ColAlignment(20, 7)
            .set_ColAlignment(28, 1)
            .set_ColAlignment(30, 7)
            .set_ColAlignment(29, 1)
            .set_ColAlignment(27, 7)
            .set_ColAlignment(9, 1)
            .set_ColAlignment(10, 1)

            .set_ColAlignment(31, 1)
            .set_ColAlignment(22, 7)
            .set_ColAlignment(23, 1)
            .set_ColAlignment(24, 1)
            .set_ColAlignment(25, 7)
            .set_ColAlignment(26, 7)

            .set_TextMatrix(0, 3, "Prod ID")
            .set_TextMatrix(0, 4, "Prod No")
            .set_TextMatrix(0, 6, "UOM")
            .set_TextMatrix(0, 11, "GRN No.")
            ' Replaces the "Prod No" header set a few lines above, so column 4 shows "Mat. Code".
            .set_TextMatrix(0, 4, "Mat. Code")

            .set_TextMatrix(0, 1, "Main Seq ID.")
            .set_TextMatrix(0, 2, "Sequence ID.")

            .set_TextMatrix(0, 5, "Product Name")
            .set_TextMatrix(0, 7, "Batch No.")
            ' The headers decide the quantity layout: 15 is billed quantity, 14 billed free, 17
            ' returned quantity and 16 returned free. The editors in
            ' VerticallyAlignAllControlsonGrid use the same mapping.
            .set_TextMatrix(0, 15, "Bill.Qty.")
            .set_TextMatrix(0, 14, "Bill.FQty.")
            .set_TextMatrix(0, 17, "Ret.Qty.")
            .set_TextMatrix(0, 16, "Ret.FQty.")
            .set_TextMatrix(0, 18, "MRP")
            .set_TextMatrix(0, 19, "NRP")
            .set_TextMatrix(0, 20, "UED")
            .set_TextMatrix(0, 31, "UCP")
            .set_TextMatrix(0, 22, "T(%)")
            .set_TextMatrix(0, 26, "Value")
            .set_TextMatrix(0, 28, "Reason Code")
            .set_TextMatrix(0, 30, "Update Stock")
            .set_TextMatrix(0, 29, "Reason")
            .set_TextMatrix(0, 12, "GRN ID.")
            .set_TextMatrix(0, 27, "Disc. Rate")
            .set_TextMatrix(0, 9, "MfgDate")
            .set_TextMatrix(0, 10, "ExpDate")
            .set_TextMatrix(0, 23, "SC")
            .set_TextMatrix(0, 24, "Tot")
            .set_TextMatrix(0, 25, "ProdValue")
            .set_TextMatrix(0, 32, "Lob_Id")
        End With
    End Sub

    ''' <summary>
    ''' Lays out FlxList, the list of past returns. Setting Rows to 1 leaves only the header, so
    ''' calling it again also empties the list. Only the supplier, return number, return date, LR
    ''' number, LR date and approval columns get a width. Value and status keep headers but stay
    ''' hidden, and columns 6, 7 and 11 to 16 have neither.
    ''' </summary>
    Public Sub SetFlxGrid()
        With FlxList
            .Cols = 19
            .Rows = 1
            .set_ColWidth(0, 255)
            .set_ColWidth(3, 1600)
            .set_ColWidth(4, 0)
            .set_ColWidth(5, 1100)
            .set_ColWidth(2, 0)
            .set_ColWidth(1, 3800)
            .set_ColWidth(8, 1600) 'lr no
            .set_ColWidth(9, 1100) 'lr date
            .set_ColWidth(10, 0) 'damaged
            .set_ColWidth(15, 0)
            .set_ColWidth(13, 0)
            .set_ColWidth(14, 0)
            .set_ColWidth(11, 0)
            .set_ColWidth(12, 0)
            .set_ColWidth(7, 0)
            .set_ColWidth(6, 0)
            .set_ColWidth(16, 0)
            .set_ColWidth(17, 0)
            .set_ColWidth(18, 1000)
            .set_TextMatrix(0, 3, "PurRet No.")
            .set_TextMatrix(0, 4, "PurRet_ID")
            .set_TextMatrix(0, 5, "PurRet Date")
            .set_TextMatrix(0, 2, "Supp_ID")
            .set_TextMatrix(0, 1, "Supplier")
            .set_TextMatrix(0, 8, "LR. No.")
            .set_TextMatrix(0, 9, "LR. Date")
            .set_TextMatrix(0, 10, "PurRet Value.")
            .set_TextMatrix(0, 17, "Status")
            .set_TextMatrix(0, 18, "Approval")
            .set_ColAlignment(3, 7)
            .set_ColAlignment(4, 1)
            .set_ColAlignment(5, 1)
            .set_ColAlignment(2, 1)
            .set_ColAlignment(1, 1)
            .set_ColAlignment(8, 1)
            .set_ColAlignment(9, 1)
            .set_ColAlignment(10, 7)
            .set_ColAlignment(17, 1)
            .set_ColAlignment(18, 1)
            .CellFontBold = False
        End With
    End Sub
    ''' <summary>
    ''' Runs however the form is closed, handing the form to EnableMenus.
    ''' </summary>
    Private Sub FrmPurchaseReturn_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' Maps control characters to the toolbar: code 1 is Ctrl+A (Add), 19 is Ctrl+S (Save), 6 is
    ''' Ctrl+F (Find) and 18 is Ctrl+R (Cancel). The handlers are called directly, so CmdAdd_Click
    ''' rechecks rights and button state itself.
    ''' </summary>
    Private Sub FrmPurchaseReturn_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If Asc(e.KeyChar) = 1 Then
            CmdAdd_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 19 Then
            CmdSave_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 6 Then
            CmdFind_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 18 Then
            CmdCancel_Click(sender, e)
        End If
    End Sub

    Private Sub FrmPurchaseReturn_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Try
            Dim bsMisc As New bsMiscelleanous
            Dim strfilename As String = gstrFilePath_IbisParameter & "IbisParameters.xml"
            ' The rights call must come first, because the flags it fills decide each button's
            ' starting Enabled state below.
            SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            CmdAdd.Enabled = mblnCanAdd : CmdEdit.Enabled = mblnCanEdit : CmdDelete.Enabled = mblnCanDelete : CmdFind.Enabled = mblnCanFind
            CmdCancel.Enabled = mblnCanRefresh : CmdPrint.Enabled = mblnCanPrint : CmdSave.Enabled = mblnCanSave
            ' The grids are set up and the combos filled before mblnIsLoaded turns True, so no
            ' editor alignment runs against an unbuilt grid.
            setFlxfgDet()
            Call SetFlxGrid()
            Call FillCombo()
            Set_ControlVisible(False)
            mblnIsLoaded = True
            ' Each value is looked up by parameter name in IbisParameters.xml for the current
            ' company, line of business and location.
            gStrPurchaseReturnRate = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gStrPurchaseReturnRate", strfilename, "")
            gstrAllowDecimalInQty = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrAllowDecimalInQty", strfilename, "")
            gstrNoTaxForExpiredPurchaseReturn = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrNoTaxForExpiredPurchaseReturn", strfilename, "")
            ' ClearForm also leaves FgDet with one empty data row and widens the SC and TOT
            ' columns.
            ClearForm()

        Catch ex As Exception
            ' Any failure during load is reported in the information box and a message box, and
            ' the form stays open.
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")

        End Try

    End Sub

    ''' <summary>
    ''' Fills the supplier, second supplier, product and reason combos from the business services,
    ''' and reads the GRN rate setting. Errors are reported on screen but not rethrown, so Load
    ''' carries on with whatever was filled.
    ''' </summary>
    Private Sub FillCombo()
        Try
            Dim objService As New bsPurchaseReturn
            Dim objGrn As New bsPurchaseGrn
            Dim objUTIL As New Utilities.Utilities()
            Dim BusObjects As New bsMiscelleanous
            Dim dsCustDetl As New DataSet
            Dim dsProductDetl As New DataSet
            Dim dsReasons As New DataSet
            gdblGRNRatePer = objGrn.GetLocationColumn(gStrCompCode, gStrLocCode, "GRNRATE_PER")

            ' One supplier dataset feeds both CmbCustName and cmbLocName, so the two lists always
            ' hold the same suppliers.
            dsCustDetl = objService.OpenSupplier(gStrLocCode, "%", "C", "Y", gStrCompCode)
            dsProductDetl = BusObjects.FillProducts("%", gStrLocCode, "F", "Y", "%", gStrLOBCode, gStrCompCode, "", "")
            dsReasons = objService.OpenReasons()
            CmbCustName.Items.Clear()
            cmbLocName.Items.Clear()

            cmbProduct.Items.Clear()
            cmbReason.Items.Clear()

            With objUTIL

                ' A ColumnWidth of "300;100;0;0" shows name and code and hides the ID and state
                ' columns, which stay in the item for later lookups.
                CmbCustName.ColumnWidth = "300;100;0;0"
                CmbCustName.DropDownWidth = "400"
                .Fill_IBISCombo(CmbCustName, dsCustDetl, "SUPP_NAME", "SUPP_CODE", "SUPP_ID", "STATE_ID")

                cmbLocName.ColumnWidth = "300;100;0;0"
                cmbLocName.DropDownWidth = "400"
                .Fill_IBISCombo(cmbLocName, dsCustDetl, "SUPP_NAME", "SUPP_CODE", "SUPP_ID", "STATE_ID")

                cmbProduct.ColumnWidth = "200;150;0;0"
                cmbProduct.DropDownWidth = "350"
                .Fill_IBISCombo(cmbProduct, dsProductDetl, "PROD_NAME", "PROD_CODE", "PROD_ID", "PROD_NEAR_EXP_MONTH")

                ' Only the reason name is shown; REASON_ID and UPDATE_STOCK are kept as hidden
                ' columns of each item.
                cmbReason.ColumnWidth = "200;0;0;0"
                cmbReason.DropDownWidth = "100"
                .Fill_IBISCombo(cmbReason, dsReasons, "REASON_NAME", "REASON_ID", "UPDATE_STOCK")

                dsCustDetl = Nothing
                dsProductDetl = Nothing
                dsReasons = Nothing
                objService = Nothing
                objUTIL = Nothing
                BusObjects = Nothing
            End With
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides all fifteen editors that float over FgDet together. Load passes False, so
    ''' none is visible until other code turns them on.
    ''' </summary>
    Private Sub Set_ControlVisible(ByVal BlnValue As Boolean)
        Try
            cmbProduct.Visible = BlnValue
            cmbBatch.Visible = BlnValue
            CmbGRN.Visible = BlnValue
            CmdView.Visible = BlnValue
            TxtGRNFree.Visible = BlnValue
            TxtGRNQty.Visible = BlnValue

            TxtRetQty.Visible = BlnValue
            TxtRetFree.Visible = BlnValue
            TxtMrp.Visible = BlnValue
            TxtPrice.Visible = BlnValue
            TxtTax.Visible = BlnValue
            TxtValue.Visible = BlnValue
            cmbReason.Visible = BlnValue
            txtTOT.Visible = BlnValue
            txtSurcharge.Visible = BlnValue
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            ' The rethrown message adds the form type and failing method, so the caller can see
            ' where the error came from.
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub


    ''' <summary>
    ''' The rights and Enabled checks come first because the keyboard shortcut can reach this
    ''' handler even when the button is disabled.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdAdd.Click
        If Not mblnCanAdd Or Not CmdAdd.Enabled Then Exit Sub
        Try
            ' Both refusals happen before anything changes, so a rejected Add leaves the form and
            ' buttons as they were. An exception from the date check is caught below and discarded
            ' silently.
            If Not ValidateLastTransactDate() Then
                Exit Sub
            End If
            If gStrLocCode = "HDOF" Then
                MsgBox("Transaction entries are not allowed at Head Office ....", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If

            Me.Cursor = Cursors.AppStarting
            _StrMode = "ADD"
            ' AddState ends in ClearForm, which empties txtDocNo and re-enables the return date.
            ' That is why "<New>" and the date lock are set after this call.
            AddState()
            txtDocNo.Text = "<New>"
            txtDocNo.Enabled = False
            DtpPurReturnDate.Enabled = False

            ' After ClearForm, FgDet has a header plus one empty row, so Row is normally 1 and the
            ' editors get fitted to their columns.
            If FgDet.Row > 0 Then
                VerticallyAlignAllControlsonGrid()
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Returns True unless the order-entry service returns a message for this company, location,
    ''' login date and line of business. In that case the message is shown together with
    ''' LastTransact_Date in display format, and False is returned.
    ''' </summary>
    Private Function ValidateLastTransactDate() As Boolean
        'validate last transact date
        Dim objService As New bsOrderEntry
        Dim objUTIL As New Utilities.Utilities
        Dim strMsg As String
        Dim LastTransact_Date As DateTime
        Try
            ValidateLastTransactDate = True

            ' Only an empty string counts as a pass; any text, even a single space, blocks the
            ' Add.
            strMsg = objService.ValidateTransactDate(gStrCompCode, gStrLocCode, gStrLoginDate, LastTransact_Date, gStrLOBCode)
            If strMsg <> "" Then
                MsgBox(strMsg & "" & objUTIL.DateInUIFormat(LastTransact_Date), MsgBoxStyle.Information, "Error Message")
                ValidateLastTransactDate = False
            End If
            objService = Nothing
            objUTIL = Nothing
        Catch ex As Exception
            objService = Nothing
            objUTIL = Nothing
            ' Service failures are wrapped and rethrown, not turned into False, so the caller
            ' decides what happens.
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Puts the toolbar in entry mode: only Save, if the user may save, and Cancel stay usable.
    ''' </summary>
    Public Sub AddState()
        Dim mblnState As Boolean = True
        Try
            CmdAdd.Enabled = False
            CmdEdit.Enabled = False
            ' mblnState is always True, so Save here depends only on mblnCanSave.
            CmdSave.Enabled = mblnState And mblnCanSave
            CmdFind.Enabled = False
            CmdCancel.Enabled = True

            CmdDelete.Enabled = False

            txtPurchaseReturnValue.Enabled = False
            FgDet.Enabled = True

            ' ClearForm runs after these settings and itself re-enables the return-value box and
            ' the return date. Callers that want them disabled must set them afterwards, as
            ' CmdAdd_Click does for the date.
            Call Me.ClearForm()

        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Resets every header field, the dates and FgDet to a blank state. Both Load and AddState use
    ''' it.
    ''' </summary>
    Private Sub ClearForm()
        Try
            txtInformation.Text = ""
            txtDocNo.Text = ""
            txtDocNo.ReadOnly = False
            txtRefNo.Text = ""
            txtLRNo.Text = ""
            txtDBNTNo.Text = ""
            ' The three pickers get the login date but are unchecked, so they show a date without
            ' holding a chosen value.
            DtpPurReturnDate.Value = gStrLoginDate
            DtpRefDate.Value = gStrLoginDate
            DtpLRDate.Value = gStrLoginDate

            DtpPurReturnDate.Enabled = True
            DtpPurReturnDate.Checked = False
            DtpRefDate.Checked = False
            DtpLRDate.Checked = False

            CmbCustName.Text = ""
            CmbCustName.SelectedIndex = -1


            cmbLocName.Text = ""
            cmbLocName.SelectedIndex = -1

            txtTransporter.Text = ""
            txtRemarks.Text = ""
            txtPurchaseReturnValue.Text = ""
            txtPurchaseReturnValue.Enabled = True


            ' Dropping to 1 row discards every detail line, and going back to 2 gives one fresh
            ' empty line for entry.
            FgDet.Rows = 1
            FgDet.Rows = 2

            GrpFooter.Enabled = True

            FgDet.set_ColWidth(23, 700) 'SC
            FgDet.set_ColWidth(24, 700) 'TOT
            cmdTaxDetails.Enabled = False
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub


    ''' <summary>
    ''' Fits an overlay control to a grid column, working in twips and writing pixels (15 twips per
    ''' pixel). For example, column 5 at 2500 twips gives (2500-15)/15 ≈ 166 pixels wide. With
    ''' columns 0 to 4 at 250+0+0+0+1100, ColPos(5) is about 1350, so Left is about flx.Left + 4 +
    ''' 89. The column number is saved in Tag.
    ''' </summary>
    Private Sub VerticallyAlignControlOnGrid(ByVal flx As AxMSFlexGridLib.AxMSFlexGrid, ByVal EnumValue As Integer, ByVal cntl As Object)
        Try

            ' A column past the grid's last one is skipped quietly, leaving the control where it
            ' was.
            If flx.Cols - 1 < EnumValue Then Exit Sub
            cntl.Tag = EnumValue
            cntl.Width = (flx.get_ColWidth(EnumValue) - 15) / 15
            cntl.Left = 4 + flx.Left + ((flx.get_ColPos(EnumValue) - 15) / 15)


        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Places each editor over its FgDet column: product 5, batch 7, view 8, GRN 11, quantities 14
    ''' to 17, MRP 18, price 21, tax 22, surcharge 23, TOT 24, value 26 and reason name 29. It does
    ''' nothing before Load has finished.
    ''' </summary>
    Private Sub VerticallyAlignAllControlsonGrid()

        If Not mblnIsLoaded Then Exit Sub
        mblnAligningControlsOnGrid = True
        Try

            VerticallyAlignControlOnGrid(FgDet, 5, cmbProduct)

            VerticallyAlignControlOnGrid(FgDet, 7, cmbBatch)
            VerticallyAlignControlOnGrid(FgDet, 8, CmdView)
            VerticallyAlignControlOnGrid(FgDet, 11, CmbGRN)
            VerticallyAlignControlOnGrid(FgDet, 15, TxtGRNQty)
            VerticallyAlignControlOnGrid(FgDet, 14, TxtGRNFree)
            VerticallyAlignControlOnGrid(FgDet, 17, TxtRetQty)
            VerticallyAlignControlOnGrid(FgDet, 16, TxtRetFree)
            VerticallyAlignControlOnGrid(FgDet, 18, TxtMrp)
            VerticallyAlignControlOnGrid(FgDet, 21, TxtPrice)

            VerticallyAlignControlOnGrid(FgDet, 24, txtTOT)
            VerticallyAlignControlOnGrid(FgDet, 23, txtSurcharge)


            VerticallyAlignControlOnGrid(FgDet, 22, TxtTax)
            VerticallyAlignControlOnGrid(FgDet, 29, cmbReason)
            VerticallyAlignControlOnGrid(FgDet, 26, TxtValue)
        Catch ex As Exception
            ' On failure the error is rethrown before the flag below is reset, so
            ' mblnAligningControlsOnGrid stays True after an exception.
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
        mblnAligningControlsOnGrid = False
    End Sub

    ''' <summary>
    ''' Passes the same fifteen editors, with FgDet, to HorizontallyAlignControlOnGrid one by one,
    ''' wrapping any failure with the form and method name.
    ''' </summary>
    Private Sub HorizontallyAlignAllControlsOnGrid()
        Try

            HorizontallyAlignControlOnGrid(cmbProduct, FgDet)

            HorizontallyAlignControlOnGrid(cmbBatch, FgDet)
            HorizontallyAlignControlOnGrid(CmdView, FgDet)
            HorizontallyAlignControlOnGrid(CmbGRN, FgDet)
            HorizontallyAlignControlOnGrid(TxtGRNQty, FgDet)
            HorizontallyAlignControlOnGrid(TxtGRNFree, FgDet)
            HorizontallyAlignControlOnGrid(TxtRetQty, FgDet)
            HorizontallyAlignControlOnGrid(TxtRetFree, FgDet)
            HorizontallyAlignControlOnGrid(TxtMrp, FgDet)
            HorizontallyAlignControlOnGrid(TxtPrice, FgDet)
            HorizontallyAlignControlOnGrid(txtTOT, FgDet)
            HorizontallyAlignControlOnGrid(txtSurcharge, FgDet)
            HorizontallyAlignControlOnGrid(TxtTax, FgDet)
            HorizontallyAlignControlOnGrid(cmbReason, FgDet)
            HorizontallyAlignControlOnGrid(TxtValue, FgDet)
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

End Class
