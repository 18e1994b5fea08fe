Imports BusServices
Partial Public Class FrmPurchase

    Inherits System.Windows.Forms.Form

    Private Sub FrmPurchase_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Runs once the form has closed, whatever state the entry was left in, and passes the form
        ' itself to EnableMenus.
        EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' The order matters: location settings are read first, because the title, the labels,
    ''' BrowseState and the grid layouts all branch on them. Rights are applied next, because
    ''' ClearForm uses the add and find flags.
    ''' </summary>
    Private Sub FrmPurchase_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Dim gobjMis As bsMiscelleanous = New bsMiscelleanous
            ' Every setting below comes from this one parameter file and is keyed by the current
            ' company, line of business and location.
            Dim gstrxmlfilepath As String = gstrFilePath_IbisParameter & "IbisParameters.xml"

            ' Most of these flags are later tested with UCase(...) = "TRUE", so "true" or "True"
            ' also switch a feature on. Any other text, including an empty result, leaves it off.
            gstrPrintingCompCode = gobjMis.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrPrintingCompCode", gstrxmlfilepath, "")
            gstrCartonsInGRN = gobjMis.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrCartonsInGRN", gstrxmlfilepath, "")
            gstrPONoInGRN = gobjMis.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrPONoInGRN", gstrxmlfilepath, "")
            gstrGRNAcrossTeam = gobjMis.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrGRNAcrossTeam", gstrxmlfilepath, "")
            gstrBatchesFromPO = gobjMis.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrBatchesFromPO", gstrxmlfilepath, "")
            gstrMasterAsPerSYTENIA = gobjMis.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrMasterAsPerADGEL", gstrxmlfilepath, "")
            gstrAllowDecimalInQty = gobjMis.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrAllowDecimalInQty", gstrxmlfilepath, "")
            gstrAllowhundredPercentInFreeQty = gobjMis.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrAllowhundredPercentInFreeQty", gstrxmlfilepath, "")
            gblnRecQtyEditableInGRN = UCase(gobjMis.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnRecQtyEditableInGRN", gstrxmlfilepath, "")) = "TRUE"
            gstrStnOrderToPackListLobWise = gobjMis.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrSTNOrderToPackListLobWise", gstrxmlfilepath, "")
            gblnPurchasegrnforSapImport = gobjMis.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnPurchasegrnviewenableforSapImport", gstrxmlfilepath, "")
            gstrShowInvoiceRefCheckbox = gobjMis.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrShowInvoiceRefCheckbox", gstrxmlfilepath, "")
            gstrAllowExpiredBatchesInFGRN = gobjMis.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrAllowExpiredBatchesInFGRN", gstrxmlfilepath, "")

            Me.Cursor = Cursors.AppStarting

            ' This must run before BrowseState, because ClearForm enables cmdAdd and cmdFind only
            ' when mblnCanAdd and mblnCanFind are set here.
            Call SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)

            ' The title gets a suffix for the four known document types. Any other gDocType leaves
            ' the caption as it is.
            If gDocType = "PGRN" Then
                sender.text = sender.text & " - " & "Purchase Goods"
            ElseIf gDocType = "TGRN" Then
                sender.text = sender.text & " - " & "InterDepot Goods Transaction"
            ElseIf gDocType = "FGRN" Then
                sender.text = sender.text & " - " & "Factory Transaction"
            ElseIf gDocType = "NGRN" Then
                sender.text = sender.text & " - " & "NonSaleable Purchase Goods"
            End If

            ' With PO numbers in GRN and transfer mode "P", the reference and STN fields hold
            ' invoice number/date and invoice value/shippers, so only the labels change here.
            If UCase(gstrPONoInGRN) = "TRUE" And gstrTransferMode = "P" Then

                lblRef.Text = "INV. No./Date:"
                lblStn.Text = "INV Value/Shippers:"

            End If
            ' Clears the screen, then runs the login and team checks and fills the lists. A
            ' failure in either step arrives here as a wrapped ApplicationException and is
            ' reported by the Catch below.
            BrowseState()
            ' The find grid gets nine columns before its width, header and alignment setup runs.
            GrdFind.Cols = 9
            SetColWidth()
            SetColHeader()
            setColAlignment()

            ' Only mode "N" (the non-saleable receipt) uses a reason, so the reason list is
            ' fetched only then. In every other mode both the combo and its label are hidden.
            If gstrTransferMode = "N" Then
                lblReason.Visible = True
                cmbReason.Visible = True
                FillReasonCombo()
            Else
                cmbReason.Visible = False
                lblReason.Visible = False
            End If

            cmdViewProductwiseTax.Visible = False

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ' The message is shown both in the information box and in a dialog. The cursor is
            ' reset here too, because an exception skips the reset at the end of the Try block.
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = Cursors.Default


        End Try

    End Sub

#Region " Property Procedure "

#Region " BarcodeDstGrn"
    ''' <summary>
    ''' Holds whatever DataSet a caller assigns. Nothing in this form reads or fills it.
    ''' </summary>
    Public Property BarcodeDst() As DataSet
        Get
            Return _barcodeDst
        End Get
        Set(ByVal Value As DataSet)
            _barcodeDst = Value
        End Set
    End Property
#End Region

#Region " Msg "

    ''' <summary>
    ''' Plain holder for a message string set and read from outside the form.
    ''' </summary>
    Public Property Msg() As String
        Get
            Return _msg
        End Get
        Set(ByVal Value As String)
            _msg = Value
        End Set
    End Property
#End Region

#End Region


    Public Sub BrowseState()
        Try
            ClearForm()
            LoadForm()
        Catch ex As Exception
            ' The same wrapping is used throughout the form. It keeps the inner message and
            ' appends the form's type name and the failing method, so the Load handler can show
            ' where an error began.
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub

    Public Sub ClearForm()

        ' IsNew is never changed, so cmdAdd and cmdFind end up enabled exactly when mblnCanAdd and
        ' mblnCanFind allow it.
        Dim IsNew As Boolean = True
        Try

            txtGrnNo.Text = ""
            ' All dates reset to the login date rather than the machine date. The login date must
            ' therefore convert to a valid date, or the clear fails.
            dtpGrnDate.Value = gStrLoginDate
            dtpExpDate.Value = gStrLoginDate
            dtpGpDte.Value = gStrLoginDate
            dtpLrDte.Value = gStrLoginDate
            dtpRefDte.Value = gStrLoginDate
            dtpFromDate.Value = gStrLoginDate
            dtpToDate.Value = gStrLoginDate
            txtGrnNo.ReadOnly = False
            ' After these toggles the GRN date ends unchecked but enabled. The same
            ' False/True/False pattern below leaves the reference, gate-pass and LR dates
            ' unchecked too.
            dtpGrnDate.Checked = False
            dtpGrnDate.Enabled = True
            dtpGrnDate.Checked = True
            dtpGrnDate.Checked = False
            txtRefNo.Text = ""
            dtpRefDte.Checked = False
            dtpRefDte.Checked = True
            dtpRefDte.Checked = False
            txtGpNo.Text = ""
            dtpGpDte.Checked = False
            dtpGpDte.Checked = True
            dtpGpDte.Checked = False
            txtLrNo.Text = ""
            dtpLrDte.Checked = False
            dtpLrDte.Checked = True
            dtpLrDte.Checked = False
            txtTransporter.Text = ""
            txtRemark.Text = ""
            txtStnValue.Text = ""
            txtShippers.Text = ""
            txtGrnValue.Text = ""
            txtLooses.Text = ""
            txtCartons.Text = ""
            cmbSource.Text = ""
            txtRate.Text = ""
            cmbSource.SelectedIndex = -1
            ' With MSFlexGrid, setting Rows to 1 drops every data row and keeps only the fixed
            ' header row. Setting it back to 2 gives exactly one empty entry row. The find grid is
            ' reset the same way.
            GrdGrn.Rows = 1
            GrdGrn.Rows = 2

            GrdFind.Rows = 1
            GrdFind.Rows = 2
            txtInformation.Text = ""
            cmdAdd.Enabled = IsNew And mblnCanAdd
            cmdFind.Enabled = IsNew And mblnCanFind
            CmdSave.Enabled = False
            cmdTaxDetails.Enabled = False
            ' The add flag is reset so that later layout code, such as the column 44 width, sees
            ' browse state.
            mblnAddFlag = False

            ' Grid editor controls are hidden and the field properties are set to non-editable
            ' before any new entry starts.
            GridControls(False)
            AssignProperty(False)
            cmbPONo.Items.Clear()
            cmbBatch.Items.Clear()
            ' In PO-based purchase mode the product list belongs to the previously chosen PO, so
            ' it is emptied. LoadForm does not refill it in that mode; FillPOProduct does, once a
            ' PO is picked.
            If UCase(gstrPONoInGRN) = "TRUE" And gstrTransferMode = "P" Then
                cmbProduct.Items.Clear()
            End If
            tbGrn.SelectedTab = tbDetails
            ' Only transfer mode "T" re-enables the view button here. Other modes keep whatever
            ' state it already had.
            If gstrTransferMode = "T" Then
                cmdView.Enabled = True
            End If
            cmdTaxDetails.Enabled = False
            cmdViewProductwiseTax.Visible = False
            ' The invoice-reference box is always cleared. Whether it is visible is decided later
            ' in LoadForm.
            chkWithInvocieRef.Checked = False
            cmbReason.Enabled = True
            cmbReason.Text = ""
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Runs after ClearForm. It either loads the grid layout, the source accounts and the products,
    ''' or stops with a message and leaves the screen empty.
    ''' </summary>
    Public Sub LoadForm()
        Dim gobjmis As BusServices.bsMiscelleanous = New BusServices.bsMiscelleanous
        Dim gstrTableheading, gstrPurchaseAcrossLOB As String
        Try

            ' These calls run before any check, so the editors stay hidden even when the load is
            ' refused.
            GridControls(False)
            GridDate(False)

            ' If the login check fails, nothing is loaded and the user only sees the error
            ' message.
            If gobjmis.CheckLogindata(gStrLocCode, gStrLOBCode, gStrCompCode) Then
                ' Read from xmlfilePath, not from the path the Load handler used. The value is
                ' upper-cased before the comparison.
                gstrPurchaseAcrossLOB = UCase(gobjmis.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrPacklistAcrossLOB", xmlfilePath, ""))
                ' Only a stored FALSE lets entry go on. Any other value, including an empty one,
                ' gives the INSTITUTION Team message and exits.
                If gstrPurchaseAcrossLOB = "FALSE" Then

                    Call flxSettingLoad()
                    Call FillCombo()

                    ' The empty Then branch means the full product list is loaded in every case
                    ' except PO-based purchase. In that case products come from the selected PO
                    ' instead.
                    If UCase(gstrPONoInGRN) = "TRUE" And gstrTransferMode = "P" Then
                    Else
                        FillProduct()
                    End If
                    ' For example, a TRUE setting with mode "P" or "N" shows the invoice-reference
                    ' box; the same setting with mode "T" hides it.
                    If UCase(gstrShowInvoiceRefCheckbox) = "TRUE" And (gstrTransferMode = "P" Or gstrTransferMode = "N") Then
                        chkWithInvocieRef.Visible = True
                    Else
                        chkWithInvocieRef.Visible = False
                    End If
                Else
                    MessageBox.Show("GRN Entry is not allowed for INSTITUTION Team ....")
                    Exit Sub
                End If
            Else
                MessageBox.Show("Login Information is incorrect", "Message", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If


        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
        gobjmis = Nothing
    End Sub

    Public Sub FillCombo()
        Dim objPurchaseGrn As New bsPurchaseGrn
        Dim DstTransCombo As New DataSet
        Dim DstLocCombo As New DataSet
        Dim ArrCombo(1) As String
        Try

            ' The returned DataSet is expected to hold the source accounts as its first table and
            ' a table named Loc with the location's row.
            DstTransCombo = objPurchaseGrn.FillSource(gStrLocCode, gStrCompCode, gstrTransferMode, "1")

            ' The GRN rate basis is stored in a global for the whole location, so it is refreshed
            ' each time the source list is filled.
            gdblGRNRatePer = objPurchaseGrn.GetLocationColumn(gStrCompCode, gStrLocCode, "GRNRATE_PER")
            Dim objCombo As New Utilities.Utilities
            Dim ArrComboFeild(1) As String
            With objCombo
                'Filling ALL source AND DESINATION ACOCUNT NAME

                ArrComboFeild(0) = "ACC_NAME"
                ' ACC_NAME is shown in the combo and ACC_ID is carried as the account's value.
                ArrComboFeild(1) = "ACC_ID"

                .Fill_IBISCombo(cmbSource, DstTransCombo.Tables(0), ArrComboFeild)

            End With

            ' is_retail_loc is taken from the first Loc row only. If that table is empty, it keeps
            ' whatever value it had before.
            If DstTransCombo.Tables("Loc").Rows.Count > 0 Then
                is_retail_loc = DstTransCombo.Tables("Loc").Rows(0)("IS_RETAIL")
            End If

            objPurchaseGrn = Nothing
            DstTransCombo = Nothing
            objCombo = Nothing
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub

    Private Sub FillReasonCombo()
        Dim Dst As New DataSet
        Dim ObjIssueToScrap As New BusServices.wsIssueToScrap.wsIssueToScrap
        Try
            ' Reasons are fetched for the current location, line of business and company, and come
            ' back in the SndHoReason table.
            Dst = ObjIssueToScrap.FillCombo(gStrLocCode, gStrLOBCode, gStrCompCode)
            ' After binding, WinForms selects the first row, so the selection is cleared below to
            ' make the user choose a reason.
            cmbReason.DataSource = Dst.Tables("SndHoReason")
            cmbReason.DisplayMember = "REASON_NAME"
            cmbReason.ValueMember = "REASON_ID"
            cmbReason.SelectedIndex = -1
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub

    Public Sub FillProduct()
        Dim dstProduct As New DataSet
        Dim strComboFeild(3) As String
        Dim ObjPurchaseGrn As New bsPurchaseGrn
        Dim ObjGrn As New bsOrderEntry
        Dim ObjUtil As New Utilities.Utilities
        Dim ObjMis As New bsMiscelleanous

        Try

            ' All products are requested, with "%" passed as the last argument, for the current
            ' location, line of business and company.
            dstProduct = ObjPurchaseGrn.GetGRNProducts(gStrLocCode, gStrLOBCode, gStrCompCode, "%")
            strComboFeild(0) = "PROD_Name"
            strComboFeild(1) = "PROD_CODE"
            strComboFeild(2) = "PROD_ID"
            strComboFeild(3) = "Lob_ID"
            ' The field order matters: the combo shows PROD_Name, and PROD_CODE, PROD_ID and
            ' Lob_ID follow as extra columns.
            ObjUtil.Fill_IBISCombo(cmbProduct, dstProduct, strComboFeild)

            ' Each fill overwrites ProductGRN.xml, so the cache always matches the list last
            ' loaded into cmbProduct.
            CreateProductXmlFile(dstProduct)

            ObjUtil = Nothing
            dstProduct = Nothing
            ObjPurchaseGrn = Nothing
            ObjMis = Nothing

        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub

    Public Sub FillPOProduct()
        Dim dstProduct As New DataSet
        Dim strComboFeild() As String
        Dim ObjPurchaseGrn As New bsPurchaseGrn
        Dim ObjMis As New bsMiscelleanous
        Dim objUtil As New Utilities.Utilities
        Dim ObjMiscRemoval As New bsMiscelleanous

        ' Products load if either a PO item is selected or the index is not -1. Col2 of the
        ' selected item is passed to GetPOProducts as the PO number.
        Try
            'Checked Condiiton For PO Number in Combo
            If cmbPONo.SelectedItem Is Nothing = False Or cmbPONo.SelectedIndex <> -1 Then
                'Filling PO Products into Combo
                dstProduct = ObjPurchaseGrn.GetPOProducts(CStr(cmbPONo.SelectedItem.col2), gStrLocCode, gStrLOBCode, gStrCompCode)
                ' When batches come from the PO, a fifth column BATCH_ID is added and shown 50
                ' wide. The widths "500;0;0;0" show only the name and hide the code, ID and LOB
                ' columns.
                If UCase(gstrBatchesFromPO) = "TRUE" Then
                    cmbProduct.ColumnNum = 5
                    cmbProduct.ColumnWidth = "500;0;0;0;50"
                    ReDim strComboFeild(4)
                    strComboFeild(0) = "PROD_Name"
                    strComboFeild(1) = "PROD_CODE"
                    strComboFeild(2) = "PROD_ID"
                    strComboFeild(3) = "Lob_ID"
                    strComboFeild(4) = "BATCH_ID"
                Else
                    cmbProduct.ColumnNum = 4
                    cmbProduct.ColumnWidth = "500;0;0;0"
                    ReDim strComboFeild(3)
                    strComboFeild(0) = "PROD_Name"
                    strComboFeild(1) = "PROD_CODE"
                    strComboFeild(2) = "PROD_ID"
                    strComboFeild(3) = "Lob_ID"
                End If
                objUtil.Fill_IBISCombo(cmbProduct, dstProduct, strComboFeild)

                ' This replaces the cached full product list with the products of this PO, so
                ' anything reading ProductGRN.xml afterwards sees only these products.
                Call CreateProductXmlFile(dstProduct)

            Else

                'To check PONo selected in Combo box
                MsgBox("Select PO Number", MsgBoxStyle.Information, "Message")
                ' Without a PO, the product combo keeps its previous contents and focus returns to
                ' the PO list.
                cmbPONo.Focus()
            End If


            objUtil = Nothing
            dstProduct = Nothing
            ObjPurchaseGrn = Nothing
            ObjMis = Nothing
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try

    End Sub


    ''' <summary>
    ''' Makes sure the parameter folder exists, then writes the given DataSet to ProductGRN.xml,
    ''' replacing any earlier file.
    ''' </summary>
    Public Sub CreateProductXmlFile(ByVal dstProduct As DataSet)
        Dim startPath, Files() As String, strParameter As String
        Dim getredvalue, getgreenvalue, getbluevalue As String
        Try
            startPath = gstrFilePath_IbisParameter
            ' Creating the folder first stops WriteXml from failing on a fresh machine or profile.
            If Not System.IO.Directory.Exists(startPath) Then
                System.IO.Directory.CreateDirectory(startPath)
            End If

            If Not System.IO.File.Exists(startPath & "\ProductGRN.xml") Then
                Files = System.IO.Directory.GetFiles(startPath, ".xml")
            End If
            ' WriteXml writes the DataSet's tables and rows as XML. Any error is wrapped like
            ' everywhere else in the form.
            dstProduct.WriteXml(startPath & "\ProductGRN.xml")

        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub


    ''' <summary>
    ''' Reads a value back from the cached product file by moving to the first matching node and
    ''' then to its first attribute.
    ''' </summary>
    Public Function ReadXmlFile(ByVal strAttr As String) As String
        Dim xtrResult As System.Xml.XPath.XPathNodeIterator
        Dim xtrExp As System.Xml.XPath.XPathExpression
        Dim xDocument As System.Xml.XmlDocument
        Dim xNavigator As System.Xml.XPath.XPathNavigator
        Dim strVariable As String
        Dim strxmlFilePath As String
        Dim strAttribute As String
        Try

            strxmlFilePath = gstrFilePath_IbisParameter & "ProductGRN.xml"
            xDocument = New System.Xml.XmlDocument
            ' With no resolver, the document loads without fetching any external references named
            ' in the file.
            xDocument.XmlResolver = Nothing
            xDocument.Load(strxmlFilePath)
            xNavigator = xDocument.CreateNavigator()
            xtrExp = xNavigator.Compile("NewDataSet/HO_PROD_MAST/" & strAttr)

            ' Only Boolean and NodeSet results are read. For String or Number results,
            ' strAttribute stays Nothing and Nothing is returned.
            Select Case xtrExp.ReturnType
                Case System.Xml.XPath.XPathResultType.Boolean
                    xtrResult = xNavigator.Select(xtrExp)
                    xtrResult.MoveNext()
                    xtrResult.Current.MoveToFirstAttribute()
                    ' If the matched node has no attribute, the current name is empty and the text
                    ' "Parameter Not Found" is returned instead of a value.
                    If xtrResult.Current.Name = "" Then
                        strAttribute = "Parameter Not Found"
                    Else
                        strAttribute = xtrResult.Current.Value
                    End If

                Case System.Xml.XPath.XPathResultType.String

                Case System.Xml.XPath.XPathResultType.Number

                Case System.Xml.XPath.XPathResultType.NodeSet
                    xtrResult = xNavigator.Select(xtrExp)
                    xtrResult.MoveNext()
                    xtrResult.Current.MoveToFirstAttribute()
                    If xtrResult.Current.Name = "" Then
                        strAttribute = "Parameter Not Found"
                    Else
                        strAttribute = xtrResult.Current.Value
                    End If

            End Select

        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
        Return strAttribute
    End Function

    ''' <summary>
    ''' Sets the receipt grid's column count, then its widths, labels and alignment. The column
    ''' count must be set first, because the later calls address columns up to 45.
    ''' </summary>
    Public Sub flxSettingLoad()
        Try

            GridControls(False)
            GridDate(False)
            With GrdGrn

                ' That gives columns 0 to 45. Setting a width or label on a higher index would
                ' raise a grid error.
                .Cols = 46

                'Setting Column Wifth For Flexigrid by proc
                SetFlxOrdColWidth()
                'Setting Column Labels For Flexigrid by proc
                SetFlxOrdColLabels()
                'Setting Column Allignment - Left- Right 

                SetFlxOrdColAlignment()
            End With


        Catch ex As Exception

            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try


    End Sub

    ''' <summary>
    ''' Widths are in twips, and a width of 0 hides a column that still carries data. Later lines
    ''' overwrite earlier ones, so the final layout depends on the order of the blocks below.
    ''' </summary>
    Public Sub SetFlxOrdColWidth()
        'Setting Column Wifth For Flexigrid
        With GrdGrn
            ' Column 0 is kept narrow as the row marker, while columns such as 1, 2, 6 and 7 are
            ' hidden data columns.
            .set_ColWidth(0, 350)
            .set_ColWidth(1, 0)
            .set_ColWidth(39, 0)
            .set_ColWidth(41, 0)
            .set_ColWidth(18, 0)
            .set_ColWidth(19, 720)
            .set_ColWidth(20, 0)
            .set_ColWidth(21, 0)
            .set_ColWidth(22, 720)
            .set_ColWidth(23, 0)
            .set_ColWidth(24, 0)
            .set_ColWidth(25, 0)
            .set_ColWidth(26, 0)
            .set_ColWidth(27, 0)
            .set_ColWidth(28, 0)
            .set_ColWidth(29, 0)
            .set_ColWidth(30, 0)
            .set_ColWidth(31, 0)
            .set_ColWidth(6, 0)
            .set_ColWidth(8, 3000)
            .set_ColWidth(7, 0)
            .set_ColWidth(10, 1500)
            .set_ColWidth(11, 1000)
            .set_ColWidth(12, 1000)
            ' The ADGEL master setting shows column 15 at 800 and hides columns 13 and 14.
            ' Otherwise the reverse holds: 13 and 14 at 800, 15 hidden.
            If UCase(gstrMasterAsPerSYTENIA) = "TRUE" Then
                .set_ColWidth(15, 800)
                .set_ColWidth(13, 0)
                .set_ColWidth(14, 0)
            Else
                .set_ColWidth(15, 0)
                .set_ColWidth(13, 800)
                .set_ColWidth(14, 800)
            End If

            .set_ColWidth(9, 1500)
            .set_ColWidth(2, 0)
            .set_ColWidth(36, 1000)
            .set_ColWidth(32, 0)
            .set_ColWidth(37, 0)
            .set_ColWidth(38, 0)
            .set_ColWidth(33, 0)
            .set_ColWidth(40, 0)
            .set_ColWidth(42, 0)
            ' Example: with no local SAP and mode "P", columns 16 and 17 show at 600 and 500. With
            ' mode "I" they are hidden, and columns 19 and 22 widen from 720 to 965 to use the
            ' space.
            If gblnLocalsap = False And gstrTransferMode <> "I" Then
                .set_ColWidth(16, 600)
                .set_ColWidth(17, 500)
            Else
                .set_ColWidth(16, 0)
                .set_ColWidth(17, 0)
                .set_ColWidth(19, 965)
                .set_ColWidth(22, 965)
                If UCase(gstrMasterAsPerSYTENIA) = "TRUE" Then
                    .set_ColWidth(15, 950)
                Else
                    .set_ColWidth(13, 950)
                    .set_ColWidth(14, 950)
                End If
            End If
            ' The cartons block comes later, so it wins. With cartons and ADGEL both TRUE, columns
            ' 13 and 14 stay hidden as the ADGEL branch left them, and column 15 keeps its
            ' 800 or 950.
            If UCase(gstrCartonsInGRN) = "TRUE" Then
                .set_ColWidth(34, 700)
                .set_ColWidth(35, 700)
                'Used for correct data display on screen
                .set_ColWidth(9, 1200)
                .set_ColWidth(8, 3000)
                .set_ColWidth(36, 1000)
                .set_ColWidth(11, 1000)
                .set_ColWidth(12, 1000)
                .set_ColWidth(10, 1300)
                If UCase(gstrMasterAsPerSYTENIA) <> "TRUE" Then
                    .set_ColWidth(13, 800)
                    .set_ColWidth(14, 800)
                End If
                .set_ColWidth(19, 800)
                .set_ColWidth(22, 800)
            Else
                .set_ColWidth(34, 0)
                .set_ColWidth(35, 0)
            End If

            .set_ColWidth(3, 0)
            .set_ColWidth(5, 0)
            ' The PO number column shows at 1200 only in PO-based purchase mode.
            If UCase(gstrPONoInGRN) = "TRUE" And gstrTransferMode = "P" Then
                .set_ColWidth(4, 1200)
            Else
                .set_ColWidth(4, 0)
            End If
            .set_ColWidth(43, 0)

            If mblnAddFlag = False Then
                .set_ColWidth(44, 0)

            Else
                .set_ColWidth(44, 0)

            End If
            ' This runs last for column 16, so mode "T" always shows it at 600, even when the
            ' local-SAP branch above had hidden it.
            If gstrTransferMode = "T" Then
                .set_ColWidth(16, 600)
            End If
            ' Column 45, the last of the 46 set in flxSettingLoad, is always hidden.
            .set_ColWidth(45, 0)
        End With
    End Sub
End Class
