Partial Public Class FrmBankPayments
    Inherits System.Windows.Forms.Form

    Private Sub MainFgColName()
        Try
            With FlxBRBP
                ' The grid gets 17 columns with widths in twips. A later set_ColWidth on the same
                ' column wins, so only columns 0, 1, 4, 5, 8 and 14 stay visible, at 250, 3000,
                ' 1150, 6000, 2000 and 1200 twips. Columns 9 and 13 are hidden by their second
                ' setting.
                .Cols = 17
                .set_ColWidth(0, 250)
                .set_ColWidth(13, 750)
                .set_ColWidth(1, 3000)
                .set_ColWidth(4, 1150)
                .set_ColWidth(3, 0)
                .set_ColWidth(14, 1200)
                .set_ColWidth(8, 2000)
                .set_ColWidth(9, 2000)
                .set_ColWidth(9, 0)
                .set_ColWidth(5, 6000)

                .set_ColWidth(0, 250)
                .set_ColWidth(2, 0)
                .set_ColWidth(6, 0)
                .set_ColWidth(7, 0)
                .set_ColWidth(12, 0)
                .set_ColWidth(10, 0)
                .set_ColWidth(11, 0)
                .set_ColWidth(15, 0)
                .set_ColWidth(16, 0)
                .set_ColWidth(13, 0)

                .set_ColWidth(12, 0)

                ' Alignment 1 is the grid's left-centre constant and 7 its right-centre constant,
                ' so only the amount columns 8 to 10 are right-aligned.
                .set_ColAlignment(2, 1)
                .set_ColAlignment(1, 1)
                .set_ColAlignment(4, 1)
                .set_ColAlignment(5, 1)
                .set_ColAlignment(3, 1)
                .set_ColAlignment(12, 1)
                .set_ColAlignment(6, 1)
                .set_ColAlignment(7, 1)
                .set_ColAlignment(8, 7)
                .set_ColAlignment(9, 7)
                .set_ColAlignment(10, 7)
                .set_ColAlignment(11, 1)
                .set_ColAlignment(13, 1)
                .set_ColAlignment(14, 1)
                ' Row 0 is the fixed header row. Columns 3 and 4 both read Acc Code, but column 3
                ' has zero width.
                .set_TextMatrix(0, 2, "LobID")
                ' One specific company name switches the column 1 header to Sub LOB; every other
                ' company sees Team.
                If gstrISCompanyName = "Evtaren" Then
                    .set_TextMatrix(0, 1, "Sub LOB")
                Else
                    .set_TextMatrix(0, 1, "Team")

                End If

                .set_TextMatrix(0, 4, "Acc Code")
                .set_TextMatrix(0, 5, "Account Name")
                .set_TextMatrix(0, 3, "Acc Code")
                .set_TextMatrix(0, 6, "AccountID")
                .set_TextMatrix(0, 7, "Description")
                .set_TextMatrix(0, 8, "Debit Amt (Rs)")
                .set_TextMatrix(0, 9, "Credit Amt (Rs)")
                .set_TextMatrix(0, 10, "ForexDebitAmt")
                .set_TextMatrix(0, 11, "ForexCreditAmt")

                ' Both branches label column 13 ARAP, so the flag only changes the column 14
                ' header.
                If gblnAttachorAdjust = False Then
                    .set_TextMatrix(0, 13, "ARAP")
                    .set_TextMatrix(0, 14, "Adjustment")
                Else
                    .set_TextMatrix(0, 13, "ARAP")
                    .set_TextMatrix(0, 14, "Adj")

                End If

                .set_TextMatrix(0, 12, "Inv No")
            End With
        Catch ex As Exception
            ' The caller receives the original message plus this form's type name and the failing
            ' method's name, the same wrapping used throughout this form.
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub


    Private Sub Fill_Combo()
        Try
            Dim BSBR As New BusServices.bsBankReceipt
            Dim ds As New DataSet
            Dim UTIL As New Utilities.Utilities

            Dim strColNAme() As String
            With UTIL


                ' Each Fill_IBISCombo call takes a dataset and four column names, with empty
                ' strings for unused positions. This first call fills the bank-book combo.
                ds = BSBR.GetBankBook(gStrCompCode, gStrLocCode, gStrLocCode)
                strColNAme = {"BANKBOOK", "Acc_ID", "BankCode", ""}
                .Fill_IBISCombo(CType(cmbAccount, Object), ds, strColNAme)


                ds = BSBR.GetLob(gStrCompCode, "Y", "N")
                strColNAme = {"Lob_Name", "Lob_ID", "", ""}
                .Fill_IBISCombo(CType(CmbLob, Object), ds, strColNAme)

                ' The same account query feeds cmbAccountName. When gblnCustomerCitywise is set,
                ' the city-qualified name column is used in place of the plain name.
                ds = BSBR.GetAccounts(gStrCompCode, gStrLocCode, gStrLOBCode, "", "3", "")

                If gblnCustomerCitywise = False Then
                    strColNAme = {"Acc_name", "Acc_ID", "Tax_Base", ""}
                Else
                    strColNAme = {"Acc_name_City", "Acc_ID", "Tax_Base", "ACC_CODE"}
                End If
                .Fill_IBISCombo(CType(cmbAccountName, Object), ds, strColNAme)

                ' The extra argument is a condition text that limits the accounts to acc_type D.
                ' This one dataset fills both the party combo and the code combo.
                ds = BSBR.GetAccounts(gStrCompCode, gStrLocCode, gStrLOBCode, " and acc_type='D'", "3", "")
                ''Fill the CreditAccount COMBO 
                If gblnCustomerCitywise = False Then
                    strColNAme = {"Acc_name", "Acc_ID", "Tax_Base", "ACC_CODE"}
                    .Fill_IBISCombo(CType(cmbReceivedFrom, Object), ds, strColNAme)


                    strColNAme = {"ACC_CODE", "Acc_ID", "Tax_Base", "Acc_name"}
                    ' In both branches the sort is set only after cmbReceivedFrom is filled, so
                    ' that combo keeps the query order. cmbCustcode gets a new table from ToTable
                    ' with codes in ascending order.
                    ds.Tables(0).DefaultView.Sort = "ACC_CODE"
                    .Fill_IBISCombo(CType(cmbCustcode, Object), ds.Tables(0).DefaultView.ToTable(), strColNAme)
                Else
                    strColNAme = {"Acc_name_City", "Acc_ID", "Tax_Base", "ACC_CODE"}
                    .Fill_IBISCombo(CType(cmbReceivedFrom, Object), ds, strColNAme)


                    strColNAme = {"ACC_CODE", "Acc_ID", "Tax_Base", "Acc_name_City"}
                    ds.Tables(0).DefaultView.Sort = "ACC_CODE"
                    .Fill_IBISCombo(CType(cmbCustcode, Object), ds.Tables(0).DefaultView.ToTable(), strColNAme)
                End If
                BSBR = Nothing
                ds = Nothing
                UTIL = Nothing
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Dim flg As Boolean = True
        Try
            Me.Cursor = System.Windows.Forms.Cursors.AppStarting
            ' Clearing the mode stops FlxBRBP_EnterCell from moving the cell editors, and the grid
            ' stays disabled until the next Add.
            _StrMode = ""
            FlxBRBP.Enabled = False
            ' Add and Find come back only as far as the user's permission flags allow, while Edit,
            ' Save and Delete are switched off.
            CmdAdd.Enabled = flg And mblnCanAdd
            CmdEdit.Enabled = False
            CmdSave.Enabled = False
            CmdFind.Enabled = flg And mblnCanFind
            CmdCancel.Enabled = True
            CmdDelete.Enabled = False
            CmdPrint.Enabled = mblnCanPrint
            DtpDocReversalDate.Visible = False
            lblChequeReversal.Visible = False

            ' ClearForm runs before ClearGrdControl clears cmbAccountName's selection, so on this
            ' path Delete_XmlFile inside ClearForm can still delete the All and Adjusted files
            ' along with the per-row files.
            ClearForm()
            ClearGrdControl()
            Set_ControlVisible(False)

            ssTabMain.SelectedTab = ssTabDetails
            DtpChequeDate.Checked = False
            DtpDocReversalDate.Checked = False
            DtpDocumentDate.Checked = False
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            ' Errors are shown to the user here rather than rethrown, since this handler is the
            ' top of the call chain.
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Empties the in-grid editors, and SelectedIndex -1 makes sure no account item stays selected.
    ''' </summary>
    Private Sub ClearGrdControl()
        CmbLob.Text = ""
        cmbAccountName.Text = ""
        cmbAccountName.SelectedIndex = -1
        txtDeductions.Text = ""
        txtAmount.Text = ""
    End Sub
    ''' <summary>
    ''' Hides the editors while EnterCell moves them. cmdArap is not hidden here, and
    ''' ShowGrdControls in turn leaves txtDeductions hidden.
    ''' </summary>
    Private Sub HideGrdControls()
        CmbLob.Visible = False
        cmbAccountName.Visible = False
        txtDeductions.Visible = False
        txtAmount.Visible = False
    End Sub
    Private Sub ShowGrdControls()
        CmbLob.Visible = True
        cmbAccountName.Visible = True
        cmdArap.Visible = True
        txtAmount.Visible = True
    End Sub

    Private Sub ClearForm()
        Try

            'Deleting Xml file while Cancel

            Delete_XmlFile()
            ' The file cleanup must come first because it reads the grid rows, the document number
            ' and the combo selections that the lines below clear.
            txtInformation.Text = ""
            txtDocumentNumber.Text = ""
            txtAmount.Text = ""
            txtChequeNo.Text = ""
            txtInformation.Text = ""
            txtRemarks.Text = ""
            txtTotalAmount.Text = ""
            txtRemarks.Text = ""
            txtDocumentAmount.Text = ""
            txtDocumentAmount.Enabled = True
            txtDocumentNumber.ReadOnly = False
            txtDocumentNumber.Enabled = True
            cmbAccount.Text = ""
            cmbReceivedFrom.Text = ""
            cmbReceivedFrom.SelectedIndex = -1
            GrpMain.Enabled = True

            DtpDocumentDate.Enabled = True
            ' All three date pickers fall back to the login date.
            DtpChequeDate.Value = gStrLoginDate
            DtpDocReversalDate.Value = gStrLoginDate
            DtpDocumentDate.Value = gStrLoginDate
            DtpChequeDate.Value = gStrLoginDate
            cmbAccount.Text = ""
            ' Rows = 1 leaves only the header row in each grid, so a later Delete_XmlFile finds no
            ' rows until new ones are added.
            FlxBRBP.Rows = 1
            FlxBRBPList.Rows = 1
            GrpFooter.Enabled = True
            txtDocumentAmount.Enabled = True
            CmdEdit.Enabled = False
            cmdArap.Visible = False
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Removes this document's temporary XML files under gstrFilePath_IbisParameter. File.Delete
    ''' raises no error when a file is already absent.
    ''' </summary>
    Private Sub Delete_XmlFile()
        Try
            ''Delete the Files Before clearing the control
            For IntRowNo = 1 To FlxBRBP.Rows - 1
                ' For each data row (row 0 is the header), the first name is the AccountID in
                ' column 6 followed by Val of column 9, so A12 and 250 give A12250.xml. The second
                ' is the AccountID, an underscore and Val of the document number, so <New> gives
                ' A12_0.xml.
                System.IO.File.Delete(gstrFilePath_IbisParameter & FlxBRBP.get_TextMatrix(IntRowNo, 6) & Val(FlxBRBP.get_TextMatrix(IntRowNo, 9)) & ".xml")
                System.IO.File.Delete(gstrFilePath_IbisParameter & FlxBRBP.get_TextMatrix(IntRowNo, 6) & "_" & Val(txtDocumentNumber.Text) & ".xml")
            Next
            ' The All and Adjusted files are deleted only when a LOB, an account name and a bank
            ' account are selected, with names built from col2 of the selected bank account and LOB. Each loop
            ' pass uses the current selections, not the loop index.
            If CmbLob.SelectedItem IsNot Nothing And cmbAccountName.SelectedItem IsNot Nothing And cmbAccount.SelectedItem IsNot Nothing Then

                For intloop As Integer = 1 To CmbLob.Items.Count

                    System.IO.File.Delete(gstrFilePath_IbisParameter & "BankReciepts" & cmbAccount.SelectedItem.col2 & CmbLob.SelectedItem.col2 & "All.xml")
                    System.IO.File.Delete(gstrFilePath_IbisParameter & "BankReciepts" & cmbAccount.SelectedItem.col2 & CmbLob.SelectedItem.col2 & "Adjusted.xml")

                Next
            End If
        Catch ex As Exception

            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''Used to make a button invisible and make it's related control visible
    ''depending on who's class it is
    Private Sub Set_ControlVisible(ByVal BlnValue As Boolean)
        Try
            ' Shows or hides all five in-grid editors together, including txtDeductions and
            ' cmdArap, which the separate Hide and Show helpers treat differently.
            CmbLob.Visible = BlnValue
            cmbAccountName.Visible = BlnValue

            txtAmount.Visible = BlnValue

            txtDeductions.Visible = BlnValue

            cmdArap.Visible = BlnValue

        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ' MODULE NAME   : VerticallyAlignControlOnGrid
    ' MODULE TYPE   : Private
    ' OBJECTIVE     : To vertically align after we select the new cell
    '   
    ' INPUT         :   1) FLEX GRID (Object)
    '                   2) Column Position (Integer)
    '                   3) Control (Object)
    Private Sub VerticallyAlignControlOnGrid(ByVal flx As AxMSFlexGridLib.AxMSFlexGrid, ByVal EnumValue As Integer, ByVal cntl As Object)
        Try
            ' A column index past the grid's last column leaves the control untouched.
            If flx.Cols - 1 < EnumValue Then
                Exit Sub
            End If
            ' Tag stores the grid column so HorizontallyAlignControlOnGrid knows which cell text
            ' to load. This routine sets only the horizontal size and position.
            cntl.Tag = EnumValue
            ' Grid sizes are in twips and form sizes in pixels, at 15 twips per pixel for 96 DPI.
            ' For example, column 5 at 6000 twips gives (6000 - 15) / 15 = 399 pixels.
            cntl.Width = (flx.get_ColWidth(EnumValue) - 15) / 15
            ' The left edge is 4 plus the grid's Left plus the column offset in pixels. A column
            ' starting at 4400 twips on a grid at Left 10 gives 4 + 10 + 292.3, stored as 306.
            cntl.Left = 4 + flx.Left + (flx.get_ColPos(EnumValue) - 15) / 15
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ' MODULE NAME   : HorizontallyAlignControlOnGrid
    ' MODULE TYPE   : Private
    ' OBJECTIVE     : To get the text from grid and put it to particular control
    '   
    ' INPUT         :  1) Grid Column (Object)
    '                  2) FLEX GRID (Object)
    Private Sub HorizontallyAlignControlOnGrid(ByVal Control As Object, ByVal flx As AxMSFlexGridLib.AxMSFlexGrid)
        Try
            ' CellTop and CellHeight give the current cell in twips, so dividing by 15 places the
            ' control over the current row. This routine handles the vertical placement.
            Control.Top = flx.Top + flx.CellTop / 15
            Control.Height = flx.CellHeight / 15
            ' The text comes from the current row in the column saved in Tag, so
            ' VerticallyAlignControlOnGrid must have run for this control first. A control that is
            ' not a TextBox, ComboBox or DateTimePicker is only positioned.
            If TypeOf Control Is TextBox Then
                Control.Text = flx.get_TextMatrix(flx.Row, Control.tag)
            ElseIf TypeOf Control Is ComboBox Then
                ' An empty cell clears the combo selection instead of assigning empty Text.
                If flx.get_TextMatrix(flx.Row, Control.tag) = "" Then
                    Control.SelectedIndex = -1
                Else
                    Control.Text = flx.get_TextMatrix(flx.Row, Control.tag)
                End If

            ElseIf TypeOf Control Is System.Windows.Forms.DateTimePicker Then

                ' A filled cell is assigned to the picker's value by late binding. An empty one
                ' unchecks the picker, and any error from that is ignored.
                If flx.get_TextMatrix(flx.Row, Control.tag) <> "" Then
                    Control.value = (flx.get_TextMatrix(flx.Row, Control.tag))
                Else
                    Try
                        Control.Checked = False
                    Catch ex As Exception

                    End Try
                End If

            End If
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ' MODULE NAME   : VerticallyAlignAllControlsonGrid
    ' MODULE TYPE   : Private
    ' OBJECTIVE     : To vertically align ALL CONTROLS
    Private Sub VerticallyAlignAllControlsonGrid()

        Try
            ' Maps CmbLob to column 1 (Team), cmbAccountName to 5 (Account Name), txtAmount to 8
            ' (Debit Amt) and cmdArap to 14. Any error ends the routine silently, leaving the
            ' remaining controls where they were.
            VerticallyAlignControlOnGrid(FlxBRBP, 1, CmbLob)
            VerticallyAlignControlOnGrid(FlxBRBP, 5, cmbAccountName)
            VerticallyAlignControlOnGrid(FlxBRBP, 8, txtAmount)
            VerticallyAlignControlOnGrid(FlxBRBP, 14, cmdArap)
        Catch ex As Exception
            Exit Sub
        End Try


    End Sub

    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        ' Both the permission flag and the button state are checked, so the handler does nothing
        ' while Add is not offered.
        If mblnCanAdd = False Or CmdAdd.Enabled = False Then Exit Sub
        Try
            ' The location code HDOF is rejected before any state changes.
            If gStrLocCode = "HDOF" Then
                MsgBox("Transaction entries are not allowed at Head Office ....", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If

            Me.Cursor = System.Windows.Forms.Cursors.AppStarting
            Dim Dtcheck As Date
            Dim BSOBJ As New BusServices.bsOrderEntry
            Dim objUtil As New Utilities.Utilities
            Dim Dtmsg As String
            ' A non-empty message means the login date is not open for entries. It is shown
            ' followed by Dtcheck in UI date format, and the add stops before the mode is set
            ' to ADD.
            Dtmsg = BSOBJ.ValidateTransactDate(gStrCompCode, gStrLocCode, gStrLoginDate, Dtcheck, gStrLOBCode)
            If Dtmsg <> "" Then
                MsgBox(Dtmsg & "" & objUtil.DateInUIFormat(Dtcheck), MsgBoxStyle.Information, "Error Message")
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Exit Sub
            End If
            _StrMode = "ADD"
            BSOBJ = Nothing
            objUtil = Nothing
            ' AddState clears the form, deleting the temporary files, and aligns the editors to
            ' their columns before the new entry is set up.
            AddState()
            txtInformation.Text = "Adding New Bank Payment"
            blnIsInEnterCell = True
            ssTabMain.SelectedTab = ssTabDetails

            Me.Cursor = System.Windows.Forms.Cursors.AppStarting

            ''Setting Default Dates to Controls

            DtpDocumentDate.Checked = True

            DtpDocumentDate.Enabled = False
            DtpDocumentDate.Value = gStrLoginDate

            DtpChequeDate.Value = gStrLoginDate

            DtpDocReversalDate.Value = gStrLoginDate
            DtpDocReversalDate.Visible = False
            lblChequeReversal.Visible = False
            txtDocumentAmount.Enabled = False

            ' When the flag reads True, the document number is assigned by the system and shown as
            ' <New>. Otherwise the user types it into the highlighted box and may change the
            ' document date.
            If gBlnSystemDocDate = "True" Then
                txtDocumentNumber.Text = "<New>"
                txtDocumentNumber.ReadOnly = True
                txtDocumentNumber.TabStop = False
                DtpDocumentDate.Enabled = False
                If cmbAccount.Visible And cmbAccount.Enabled Then
                    cmbAccount.Focus()
                End If
            Else

                txtDocumentNumber.ReadOnly = False
                txtDocumentNumber.TabStop = True
                txtDocumentNumber.BackColor = Color.Bisque
                If txtDocumentNumber.Visible And txtDocumentNumber.Enabled Then
                    txtDocumentNumber.Focus()
                End If
                DtpDocumentDate.Enabled = True

            End If
            ' The amount box ends disabled after its colour change. The later cmbAccount.Focus
            ' leaves focus on the bank account in both branches.
            txtDocumentAmount.Enabled = True


            txtDocumentAmount.BackColor = Color.Bisque

            txtDocumentAmount.Enabled = False
            cmbAccount.Focus()
            FlxBRBP.Enabled = True
            ' This gives the header row plus one empty row for the first entry line.
            FlxBRBP.Rows = 2

            Me.Cursor = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try

    End Sub

    Private Sub AddState()
        Dim flg As Boolean = True

        Try
            ' While adding, only Save (when permitted) and Cancel stay available.
            CmdAdd.Enabled = False
            CmdEdit.Enabled = False
            CmdSave.Enabled = flg And mblnCanSave
            CmdFind.Enabled = False
            CmdCancel.Enabled = True
            CmdDelete.Enabled = False
            txtDocumentAmount.Enabled = False

            ' ClearForm must run before the alignment. It also cuts the grid to its header row,
            ' which CmdAdd_Click then extends.
            ClearForm()
            VerticallyAlignAllControlsonGrid()

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    Private Sub FlxBRBP_EnterCell(ByVal sender As Object, ByVal e As EventArgs) Handles FlxBRBP.EnterCell
        Try

            ' The editors follow the selected cell only while adding and after a party is chosen
            ' in cmbReceivedFrom. They are hidden, moved and loaded with the cell's values, then
            ' shown again.
            If _StrMode = "ADD" And cmbReceivedFrom.SelectedItem IsNot Nothing Then
                HideGrdControls()

                HorizontallyAlignControlOnGrid(CmbLob, FlxBRBP)

                HorizontallyAlignControlOnGrid(cmbAccountName, FlxBRBP)
                HorizontallyAlignControlOnGrid(txtAmount, FlxBRBP)
                HorizontallyAlignControlOnGrid(cmdArap, FlxBRBP)

                ShowGrdControls()
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            txtInformation.Text = "ERROR : " & ex.Message
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub


    Private Sub cmbReceivedFrom_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbReceivedFrom.KeyDown
        ' Delete empties the party selection, which stops EnterCell from placing the grid editors
        ' until a party is chosen again.
        If e.KeyCode = Keys.Delete Then
            cmbReceivedFrom.Text = ""
            cmbReceivedFrom.SelectedIndex = -1
        End If
    End Sub
End Class
