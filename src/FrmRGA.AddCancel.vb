Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Web
Imports Microsoft.VisualBasic
Imports DosPrinting
Imports Microsoft.VisualBasic.ControlChars
Imports Microsoft.Office.Interop
Imports System.Drawing.Printing
Imports System.Xml
Imports System.Xml.XPath
Imports Printing = System.Drawing.Printing
Imports Microsoft.Reporting.WinForms
Imports System.collections.generic
Imports CALDEMEX.IBISFingerProxy
Partial Public Class FrmRGA
    Inherits System.Windows.Forms.Form

#Region " Declaration "

#End Region

#Region " Methods "

    ''' <summary>
    ''' Loads the XML rate file and compiles the path "/StrName/strparamid", so StrName "RATES" with
    ''' strparamid "B1" reads "/RATES/B1". Attributes of the first matching node are read by
    ''' position, not by name. The 2nd attribute goes to TxtMrp and the 3rd to TxtPrice. The 4th is
    ''' skipped, and the 5th, 6th and 7th go to grid columns 13, 14 and 10 of the current row.
    ''' Reordering attributes in the file therefore changes which field gets which value.
    ''' </summary>
    Public Sub ReadInvoiceRGABatchRate_XMLFile(ByVal StrFilePath As String, ByVal strparamid As String, ByVal StrName As String, ByVal dstTempInv As DataSet)
        Dim objxmlDoc As XmlDocument
        Dim objXPath As XPathExpression
        Dim objXMLNavigator As XPathNavigator
        Dim objXMLNodes As XPathNodeIterator

        Try

            objxmlDoc = New XmlDocument
            objxmlDoc.Load(StrFilePath)
            objXMLNavigator = objxmlDoc.CreateNavigator
            ' The path is built by plain concatenation, so a name with characters that are not
            ' valid in XPath makes Compile throw, and the Catch below reports it.
            objXPath = objXMLNavigator.Compile("/" & StrName & "/" & strparamid)

            ' Only a node-set result writes anything; the Boolean, Number and String branches are
            ' empty, so such expressions leave the fields unchanged.
            Select Case objXPath.ReturnType
                Case XPathResultType.Boolean

                Case XPathResultType.Number
                Case XPathResultType.String
                Case XPathResultType.NodeSet
                    objXMLNodes = objXMLNavigator.Select(objXPath)
                    ' Only the first node the path matches is read; any further matches are
                    ' ignored.
                    objXMLNodes.MoveNext()
                    ' Moving to the first attribute and then on to the next one skips the first
                    ' attribute, so reading starts at the second.
                    objXMLNodes.Current.MoveToFirstAttribute()
                    objXMLNodes.Current.MoveToNextAttribute()
                    If objXMLNodes.Current.Name <> "" Then
                        Me.TxtMrp.Text = objXMLNodes.Current.Value
                    End If
                    objXMLNodes.Current.MoveToNextAttribute()
                    ' Reads the first row of the first table, so dstTempInv must hold at least one
                    ' table with one row and a SCHEME_TYPE column. For scheme "S000004" the price
                    ' attribute is stepped over but TxtPrice keeps its current text.
                    If dstTempInv.Tables(0).Rows(0)("SCHEME_TYPE") <> "S000004" Then
                        If objXMLNodes.Current.Name <> "" Then
                            Me.TxtPrice.Text = objXMLNodes.Current.Value
                        End If
                    End If

                    ' Two moves skip the 4th attribute and land on the 5th.
                    objXMLNodes.Current.MoveToNextAttribute()
                    objXMLNodes.Current.MoveToNextAttribute()
                    If objXMLNodes.Current.Name <> "" Then
                        Me.fgDet.TextMatrix(Me.fgDet.Row, 13) = objXMLNodes.Current.Value
                    End If
                    objXMLNodes.Current.MoveToNextAttribute()
                    If objXMLNodes.Current.Name <> "" Then
                        Me.fgDet.TextMatrix(Me.fgDet.Row, 14) = objXMLNodes.Current.Value
                    End If
                    objXMLNodes.Current.MoveToNextAttribute()
                    If objXMLNodes.Current.Name <> "" Then
                        Me.fgDet.TextMatrix(Me.fgDet.Row, 10) = objXMLNodes.Current.Value
                    End If
                    objXMLNodes.Current.MoveToParent()
            End Select

            dstTempInv = Nothing

        Catch ex As Exception
            ' The message is shown on the form first, then rethrown with the failing method's name
            ' so the caller's handler sees where it came from.
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New ApplicationException(ex.Message & ControlChars.NewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try


    End Sub
    ''' <summary>
    ''' Places every editor on the current grid row and loads each one from its cell. The column
    ''' index is taken from each control's Tag, which VerticallyAlignAllControlsonGrid sets, so that
    ''' method must run first. In full-invoice-return mode nothing is moved or reloaded.
    ''' </summary>
    Private Sub HorizontallyAlignAllControlsOnGrid()
        Try
            'aligning the controls to its cell
            If blnfullInvReturn = True Then
                Exit Sub
            End If
            ' The batch and invoice lists are emptied on every row change, so no entries from the
            ' previous row are left in them.
            cmbBatchNo.Items.Clear()
            cmbBatchNo.Text = ""

            CmbInvoice.Items.Clear()
            CmbInvoice.Text = ""


            HorizontallyAlignControlOnGrid(CmbProduct, fgDet)
            ' The global flag is compared as the text "TRUE". It picks either the batch combo plus
            ' its button or the plain batch text box, matching the choice made in
            ' VerticallyAlignAllControlsonGrid.
            If gblnIsBatchComboVisible = "TRUE" Then
                HorizontallyAlignControlOnGrid(cmdBatch, fgDet)
                ' cmdBatch is clicked in code only when a product is already selected.
                ' CmdAdd_Click clears the product before calling this, so no click happens when a
                ' new entry starts.
                If CmbProduct.SelectedIndex >= 0 Then
                    cmdBatch.PerformClick()
                End If
                HorizontallyAlignControlOnGrid(cmbBatchNo, fgDet)
            Else
                HorizontallyAlignControlOnGrid(txtBatchNumber, fgDet)
            End If
            HorizontallyAlignControlOnGrid(CmdView, fgDet)
            ' CmbInvoice gets focus first; focus moves on to TxtRetQty only when an invoice item
            ' is selected once the invoice combo has been reloaded from its cell.
            CmbInvoice.Focus()
            HorizontallyAlignControlOnGrid(CmbInvoice, fgDet)
            HorizontallyAlignControlOnGrid(TxtInvFree, fgDet)
            HorizontallyAlignControlOnGrid(TxtInvQty, fgDet)
            HorizontallyAlignControlOnGrid(TxtRetFree, fgDet)
            HorizontallyAlignControlOnGrid(TxtRetQty, fgDet)
            If CmbInvoice.SelectedIndex >= 0 Then
                TxtRetQty.Focus()
            End If
            HorizontallyAlignControlOnGrid(TxtMrp, fgDet)
            HorizontallyAlignControlOnGrid(TxtPrice, fgDet)
            HorizontallyAlignControlOnGrid(TxtTax, fgDet)
            HorizontallyAlignControlOnGrid(TxtValue, fgDet)
            HorizontallyAlignControlOnGrid(CmbReason, fgDet)
            HorizontallyAlignControlOnGrid(txtCashdisc, fgDet)
            HorizontallyAlignControlOnGrid(txtSpDisc, fgDet)
            HorizontallyAlignControlOnGrid(txtProductCartonNo, fgDet)
            HorizontallyAlignControlOnGrid(txtProductCartonRefNo, fgDet)
            HorizontallyAlignControlOnGrid(txtSchemePer, fgDet)
            HorizontallyAlignControlOnGrid(txtDiscRate, fgDet)


        Catch ex As Exception
            Throw New ApplicationException(ex.Message & ControlChars.NewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Flex grid cell positions are in twips, and dividing by 15 turns them into pixels at 15 twips
    ''' per pixel. A CellTop of 600 places the control 40 pixels below the grid's top. Control is
    ''' typed Object, so Top, Tag, Text and the rest are bound late at run time, and the grid column
    ''' comes from the control's Tag.
    ''' </summary>
    Private Sub HorizontallyAlignControlOnGrid(ByVal Control As Object, ByVal flx As AxMSFlexGridLib.AxMSFlexGrid)
        Dim objMisc As New BusServices.bsMiscelleanous
        ' The parameter file is opened and read on every call, so aligning all editors reads it
        ' once per control.
        Dim strIbisParamteresFilePath As String = gstrFilePath_IbisParameter & "IbisParameters.xml"
        Dim blnMasterAsPerSYTENIA As String = objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrMasterAsPerSYTENIA", strIbisParamteresFilePath, "")
        Try
            Control.Top = flx.Top + (flx.CellTop / 15)
            Control.Height = flx.CellHeight / 15
            'to fill grid
            If TypeOf Control Is TextBox Then
                Control.Text = flx.TextMatrix(flx.Row, Control.tag())
            ElseIf TypeOf Control Is ComboBox Then
                ' An empty cell clears the combo's selection. When the parameter is on, the reason
                ' combo instead defaults to the text "Saleable". The parameter string is converted
                ' to Boolean here, so text that is not a Boolean value throws and is rethrown.
                If flx.TextMatrix(flx.Row, Control.tag()) = "" Then
                    Control.SelectedIndex = -1
                    If UCase(blnMasterAsPerSYTENIA) = "TRUE" Then
                        If Control.Name = CmbReason.Name Then
                            Control.Text = "Saleable"
                        End If
                    End If
                Else
                    Control.Text = flx.TextMatrix(flx.Row, Control.tag())
                End If
            ElseIf TypeOf Control Is DateTimePicker Then
                If flx.TextMatrix(flx.Row, Control.tag()) <> "" Then
                    Control.value = flx.TextMatrix(flx.Row, Control.tag())
                Else
                    ' Any error from unchecking the picker is swallowed, so an empty date cell
                    ' never stops the alignment.
                    Try
                        Control.Checked = False
                    Catch ex As Exception
                    End Try
                End If
            End If

        Catch ex As Exception

            Throw New ApplicationException(ex.Message & ControlChars.NewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Sub
    ''' <summary>
    ''' Binds each editor to one grid column by enum value. Each call sets the control's Tag to the
    ''' column index, its width to the cell width and its left edge to the cell's left edge.
    ''' HorizontallyAlignAllControlsOnGrid later reads that Tag, so this must run before it.
    ''' Pairings go by enum value, not by control name.
    ''' </summary>
    Private Sub VerticallyAlignAllControlsonGrid()
        Try

            VerticallyAlignControlOnGrid(fgDet, enumDetGrid_Column.ProductCode, CmbProduct) '3
            VerticallyAlignControlOnGrid(fgDet, enumDetGrid_Column.Description, TxtRetQty)
            VerticallyAlignControlOnGrid(fgDet, enumDetGrid_Column.invoiceNo, CmbInvoice)
            VerticallyAlignControlOnGrid(fgDet, enumDetGrid_Column.Dot, CmdView)
            VerticallyAlignControlOnGrid(fgDet, enumDetGrid_Column.Schm, cmdBatch)
            VerticallyAlignControlOnGrid(fgDet, enumDetGrid_Column.ReturnMode, TxtInvFree)
            VerticallyAlignControlOnGrid(fgDet, enumDetGrid_Column.BDE, TxtInvQty)
            VerticallyAlignControlOnGrid(fgDet, enumDetGrid_Column.Unit, TxtRetFree)
            VerticallyAlignControlOnGrid(fgDet, enumDetGrid_Column.MeasBy, TxtMrp)
            VerticallyAlignControlOnGrid(fgDet, enumDetGrid_Column.RetAfterDisc, TxtPrice)
            VerticallyAlignControlOnGrid(fgDet, enumDetGrid_Column.DAYS, TxtTax)
            VerticallyAlignControlOnGrid(fgDet, enumDetGrid_Column.Weight, TxtValue)
            VerticallyAlignControlOnGrid(fgDet, enumDetGrid_Column.Reason, CmbReason)
            ' Only one of the two batch editors gets the BatchNumber column in its Tag, so this
            ' flag must give the same answer here as in the horizontal pass.
            If gblnIsBatchComboVisible = "TRUE" Then
                VerticallyAlignControlOnGrid(fgDet, enumDetGrid_Column.BatchNumber, cmbBatchNo) '5
            Else
                VerticallyAlignControlOnGrid(fgDet, enumDetGrid_Column.BatchNumber, txtBatchNumber) '5
            End If
            VerticallyAlignControlOnGrid(fgDet, enumDetGrid_Column.CASHDISC, txtCashdisc)
            VerticallyAlignControlOnGrid(fgDet, enumDetGrid_Column.SP_DISC, txtSpDisc)
            VerticallyAlignControlOnGrid(fgDet, enumDetGrid_Column.CASEREF, txtProductCartonRefNo)
            VerticallyAlignControlOnGrid(fgDet, enumDetGrid_Column.CARTON, txtProductCartonNo)
            VerticallyAlignControlOnGrid(fgDet, enumDetGrid_Column.Scheme_Discount_PerApplicable, txtSchemePer)
            VerticallyAlignControlOnGrid(fgDet, enumDetGrid_Column.DiscountRate, txtDiscRate)

        Catch ex As Exception

            Throw New ApplicationException(ex.Message & ControlChars.NewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Setting flx.Col changes the grid's current column, because CellWidth and CellLeft always
    ''' describe the current cell. As a side effect, the grid is left on the last column aligned.
    ''' </summary>
    Private Sub VerticallyAlignControlOnGrid(ByVal flx As AxMSFlexGridLib.AxMSFlexGrid, ByVal EnumValue As Integer, ByVal cntl As Object)
        Try
            flx.Col = EnumValue
            ' The Tag holds the column number, which HorizontallyAlignControlOnGrid later uses as
            ' the TextMatrix column index.
            cntl.Tag = EnumValue
            cntl.Width = flx.CellWidth / 15
            cntl.Left = flx.Left + (flx.CellLeft / 15)
        Catch ex As Exception

            Throw New ApplicationException(ex.Message & ControlChars.NewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Scans every grid row from 1 to the last, skipping row 0 and the row being edited. It returns
    ''' False at the first row whose invoice (column 7), product (column 3) and batch (column 5)
    ''' match the editors after trimming. If row 2 is being edited and row 1 holds the same three
    ''' values, the message names row 1. The batch is always compared with txtBatchNumber.Text.
    ''' </summary>
    Private Function ValidateInvoice() As Boolean
        Dim RowNumber As Integer
        Try
            ValidateInvoice = True
            RowNumber = fgDet.Row
            For IntRows = 1 To fgDet.Rows - 1
                If IntRows <> RowNumber Then
                    ' CmbInvoice and CmbProduct must have a selected item; otherwise the
                    ' late-bound col1 access fails, and the failure is rethrown as an
                    ' ApplicationException.
                    If Trim(fgDet.TextMatrix(IntRows, 7)) = Trim(CmbInvoice.SelectedItem.col1) And Trim(fgDet.TextMatrix(IntRows, 3)) = Trim(CmbProduct.SelectedItem.col1) And Trim(fgDet.TextMatrix(IntRows, 5)) = Trim(txtBatchNumber.Text) Then
                        MsgBox("Duplicate Invoice No. for Batch : " & Trim(txtBatchNumber.Text) & " For Product " & Trim(CmbProduct.SelectedItem.col1) & " In Row No : " & IntRows & " .", MsgBoxStyle.Information, "Message")
                        ValidateInvoice = False
                        Exit Function
                    End If
                End If
            Next
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New ApplicationException(ex.Message & ControlChars.NewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Empties only the editors that sit over the grid; the grid's cells keep their values.
    ''' </summary>
    Private Sub ClearGrdControl()
        Try
            CmbProduct.Text = ""
            CmbProduct.SelectedIndex = -1

            txtBatchNumber.Text = ""
            CmbInvoice.Text = ""
            CmbInvoice.SelectedIndex = -1

            TxtInvFree.Text = ""
            TxtInvQty.Text = ""
            TxtRetFree.Text = ""
            TxtRetQty.Text = ""
            TxtMrp.Text = ""
            TxtPrice.Text = ""
            TxtTax.Text = ""
            TxtValue.Text = ""
            CmbReason.Text = ""
            cmbBatchNo.Text = ""
            cmbBatchNo.SelectedIndex = -1
            txtProductCartonNo.Text = ""
            txtProductCartonRefNo.Text = ""

        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New ApplicationException(ex.Message & ControlChars.NewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Returns False and shows the service's message when bsOrderEntry reports that the login date
    ''' can't be used for a transaction. A non-empty returned string means blocked, and
    ''' strNextWorkingDay is shown after it in UI date format.
    ''' </summary>
    Private Function ValidateLastTransactDate() As Boolean
        Dim objOrderEntry As New BusServices.bsOrderEntry
        Dim objUtility As New Utilities.Utilities
        Dim strValidatTransDate As String
        Dim strNextWorkingDay As Date
        Try
            ValidateLastTransactDate = True

            strValidatTransDate = objOrderEntry.ValidateTransactDate(gStrCompCode, gStrLocCode, gStrLoginDate, strNextWorkingDay, gStrLOBCode)
            If strValidatTransDate <> "" Then
                MsgBox(strValidatTransDate & "" & objUtility.DateInUIFormat(strNextWorkingDay), MsgBoxStyle.Information, "Error Message")
                ValidateLastTransactDate = False
                Exit Function
            End If
            objOrderEntry = Nothing
            objUtility = Nothing
        Catch ex As Exception
            ' The object references are released on both the success and the error path.
            objOrderEntry = Nothing
            objUtility = Nothing
            Throw New ApplicationException(ex.Message & ControlChars.NewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Starts a new entry. It exits silently without add permission or when Add is disabled, then
    ''' stops with a message if the transaction date check fails or the location is head office.
    ''' Only then does it clear the form through AddState and set up header defaults. The grid
    ''' editors are aligned vertically first and horizontally second, because the second pass needs
    ''' the column Tags the first one sets. Errors are shown to the user, not rethrown.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Dim bln As Boolean = True
        If mblnCanAdd = False Or CmdAdd.Enabled = False Then : Exit Sub : End If
        Try

            If ValidateLastTransactDate() = False Then
                Exit Sub
            End If
            ' Location code "HDOF" is refused before any form state changes.
            If gStrLocCode = "HDOF" Then
                MsgBox("Transaction entries are not allowed at Head Office ....", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If

            Me.Cursor = Cursors.AppStarting
            ' The mode is set before AddState, which clears the form.
            _StrMode = "ADD"
            AddState()

            If blnRGARequest Then
                txtInformation.Text = "Adding RGA Request Entry"
            Else
                txtInformation.Text = "Adding RGA Entry"
            End If
            blnIsInEnterCell = True
            GrpMain.Enabled = True
            GrpFooter.Enabled = True
            fgDet.Enabled = True

            ' "<New>" marks an unsaved entry, and the number box is made read-only so it can't be
            ' typed over.
            txtRgaNo.Text = "<New>"
            txtRgaNo.ReadOnly = True
            DtpRGADate.Checked = True
            DtpRGADate.Enabled = False
            DtpRGADate.Value = gStrLoginDate
            DtpRefDate.Value = gStrLoginDate
            DtpLRDate.Value = gStrLoginDate
            ' AddState's ClearForm call enables txtRgaValue again, so it is disabled once more
            ' here.
            txtRgaValue.Enabled = False

            ' bln is always True here, so Save simply follows mblnCanSave.
            CmdSave.Enabled = bln And mblnCanSave
            cmdCreditNote.Enabled = False
            LblStatus.Visible = False
            sstabMain.SelectedTab = sstabDetails
            CmdProdFind.Enabled = True

            ' Clearing the product here keeps HorizontallyAlignAllControlsOnGrid from clicking
            ' cmdBatch.
            CmbProduct.SelectedIndex = -1
            VerticallyAlignAllControlsonGrid()
            HorizontallyAlignAllControlsOnGrid()

            TxtRefNo.Focus()
            Set_ControlVisible(True)
            objScanDoc = Nothing
            Me.Cursor = Cursors.Default

            cmdFullInvReturn.Visible = True

            ' The scan-document button appears only for RGA requests, and only when the setting is
            ' the text "TRUE".
            If blnRGARequest = True And AttachScanDocForRGA = "TRUE" Then
                cmdAttachScanDoc.Visible = True
            End If
            chkIsPreGST.Checked = False

        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Abandons any entry and returns the form to FIND mode. It disables all editing buttons and
    ''' resets every date picker to the login date, unchecked. The grid editors are cleared before
    ''' ClearForm resets the header and grid. Cancel itself stays enabled.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Try
            Me.Cursor = Cursors.AppStarting

            fgDet.Enabled = False
            CmdAdd.Enabled = mblnCanAdd
            cmdFullInvReturn.Visible = False
            cmdAttachScanDoc.Visible = False
            CmdEdit.Enabled = False
            CmdSave.Enabled = False
            CmdFind.Enabled = mblnCanFind
            CmdCancel.Enabled = True
            CmdDelete.Enabled = False
            cmdCreditNote.Enabled = False
            CmdProdFind.Enabled = False
            CmdPrint.Enabled = False
            cmdCreditNoteBulk.Visible = False
            DtpRGADate.Value = gStrLoginDate
            DtpRefDate.Value = gStrLoginDate
            DtpLRDate.Value = gStrLoginDate
            dtpFromDate.Value = gStrLoginDate
            dtpToDate.Value = gStrLoginDate
            DtpReceivedDate.Value = gStrLoginDate
            DtpRGADate.Checked = False
            DtpRefDate.Checked = False
            DtpLRDate.Checked = False
            DtpReceivedDate.Checked = False
            ClearGrdControl()
            ClearForm()
            cmbReasonType.Enabled = True
            Set_ControlVisible(False)
            _StrMode = "FIND"
            ' UCase makes the setting match "TRUE" in any letter case.
            If UCase(gstrViewReasonTypeComboOnRGAHeader) = "TRUE" Then
                lblReasonType.Visible = True
                cmbReasonType.Visible = True
            Else
                lblReasonType.Visible = False
                cmbReasonType.Visible = False
            End If
            chkIsPreGST.Enabled = True
            chkIsPreGST.Checked = False
            ' Resetting this flag lets HorizontallyAlignAllControlsOnGrid move the editors again
            ' on the next entry.
            blnfullInvReturn = False
            objScanDoc = Nothing
            sstabMain.SelectedTab = sstabDetails
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub
    ''' <summary>
    ''' Resets header fields, the grid and the list to empty defaults. Buttons are left unchanged,
    ''' so callers set their own button state. AddState and CmdCancel_Click both call it.
    ''' </summary>
    Private Sub ClearForm()
        Try
            txtInformation.Text = ""
            txtRgaNo.Text = ""
            txtRgaNo.ReadOnly = False
            TxtRefNo.Text = ""
            txtLRNo.Text = ""
            TxtStatus.Text = ""
            GrpMain.Enabled = True
            DtpRGADate.Value = gStrLoginDate
            DtpRefDate.Value = gStrLoginDate
            DtpLRDate.Value = gStrLoginDate
            DtpRGADate.Enabled = True
            DtpRGADate.Checked = False
            DtpRefDate.Checked = False
            DtpLRDate.Checked = False
            LblStatus.Visible = False
            CmbCustName.Text = ""
            CmbCustName.SelectedIndex = -1
            txtRemarks.Text = ""
            txtRgaValue.Text = ""
            TxtFrieght.Text = ""
            txtRgaValue.Enabled = True
            ' Cutting the grid to one row drops every data row. Growing it back to two leaves the
            ' header plus one blank row, so six filled rows become a single empty row 1.
            fgDet.Rows = 1
            fgDet.Rows = 2
            flxList.Rows = 1
            GrpFooter.Enabled = True
            ' lblApproval.Tag is cleared along with the visible fields.
            lblApproval.Tag = ""
            grpBatch.Visible = False
            txtCartonNo.Text = ""
            txtCartonRefNo.Text = ""
            CmbCustCode.Enabled = True
            CmbCustName.Enabled = True
            DtpLRDate.Enabled = True
            txtLRNo.Enabled = True
            txtCartonNo.Text = ""
            txtCartonRefNo.Text = ""
            txtProductCartonNo.Text = ""
            txtProductCartonRefNo.Text = ""
            txtNoofCases.Text = ""
            cmbReasonType.SelectedIndex = -1

        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New ApplicationException(ex.Message & ControlChars.NewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Sets buttons for adding, with only Save and Cancel usable, and then clears the form.
    ''' ClearForm enables txtRgaValue again, so a caller that needs it disabled must disable it
    ''' afterwards, as CmdAdd_Click does.
    ''' </summary>
    Public Sub AddState()
        Dim bln As Boolean = True
        Try
            CmdAdd.Enabled = False
            CmdEdit.Enabled = False
            ' bln is always True, so Save follows mblnCanSave alone.
            CmdSave.Enabled = bln And mblnCanSave
            CmdFind.Enabled = False
            CmdCancel.Enabled = True
            CmdDelete.Enabled = False
            txtRgaValue.Enabled = False
            flxList.Rows = 1
            ClearForm()
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            Throw New ApplicationException(ex.Message & ControlChars.NewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Enter (key value 13) moves focus along the header fields: RGA number, RGA date, reference
    ''' number, reference date.
    ''' </summary>
    Private Sub txtRgaNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRgaNo.KeyDown
        If e.KeyValue = 13 Then
            DtpRGADate.Focus()
        End If
    End Sub
    Private Sub DtpRGADate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpRGADate.KeyDown
        If e.KeyValue = 13 Then
            TxtRefNo.Focus()
        End If
    End Sub
    Private Sub TxtRefNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRefNo.KeyDown
        If e.KeyValue = 13 Then
            DtpRefDate.Focus()
        End If
    End Sub
#End Region


End Class
