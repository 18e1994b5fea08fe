Imports BusServices
Imports System.Data
Imports Utilities
Imports Microsoft.Reporting.WinForms
Imports System.IO
Partial Public Class FrmRGA
    Inherits System.Windows.Forms.Form

#Region "Variable Declaration"

    'TO SET PERMISSION
#End Region

#Region "Controls"
#End Region

    ''' <summary>
    ''' First tries to remove the whole ProductData folder under the parameter path. Only if that
    ''' throws does it delete per-row files, whose names are built from fgDet columns 2 and 5.
    ''' </summary>
    Public Function Delete_XMLFile()

        Try
            Dim gXmlPath As String = gstrFilePath_IbisParameter & "ProductData"
            If (Directory.Exists(gXmlPath)) Then
                Directory.Delete(gXmlPath, True)
            End If
        Catch ex As Exception
            ' Starts at row 1 to skip the header row; for example, with column 2 "A" and column 5
            ' "B", the files deleted are ABRGA.xml and ABRGAINVTAX.xml under the parameter path.
            For IntRows = 1 To fgDet.Rows - 1
                File.Delete(gstrFilePath_IbisParameter & fgDet.TextMatrix(IntRows, 2) & fgDet.TextMatrix(IntRows, 5) & "RGA.xml")
                File.Delete(gstrFilePath_IbisParameter & fgDet.TextMatrix(IntRows, 2) & fgDet.TextMatrix(IntRows, 5) & "RGAINVTAX.xml")
            Next
        End Try
    End Function

    ''' <summary>
    ''' With Ctrl held, a letter arrives as its alphabet position (A=1, F=6, R=18, S=19), so these
    ''' codes map the shortcuts onto the button handlers, with Ctrl+R acting as Cancel.
    ''' </summary>
    Private Sub FrmRGA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If Asc(e.KeyChar) = 1 Then ' ctrl + A
            Call CmdAdd_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 19 Then ' ctrl + S
            Call CmdSave_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 6 Then ' ctrl + F
            Call CmdFind_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 18 Then ' ctrl + R
            Call CmdCancel_Click(sender, e)
        End If
    End Sub


#Region "Find"
    Private Sub CmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFind.Click

        Dim blnFnaref As Boolean = True
        Dim dtConvdec As Double
        ' Because the handler itself checks the button's Enabled state, the Ctrl+F shortcut is
        ' ignored whenever the Find button is disabled.
        If Not mblnCanFind Or Not CmdFind.Enabled = True Then Exit Sub

        Try
            Me.Cursor = Cursors.AppStarting

            txtInformation.Text = "Finding Records... Please Wait"
            '---Set control properties---
            _StrMode = "FIND"
            Dim objBsRGA As New bsRGA
            Dim ObjClsFunc As New Utilities.Utilities

            Dim Ds As New DataSet
            Dim strRGADate As DateTime
            Dim StrCustCode As String
            Dim StrRefNo As String
            Dim StrRGANo As String
            Dim StrRemarks As String
            Dim StrLRNo As String
            Dim DtRefDate As DateTime
            Dim DtLRDate As DateTime
            Dim DblFrieght As Double
            Dim dtRGADate As DateTime

            StrRGANo = If(Not Trim(txtRgaNo.Text) = "", Trim(txtRgaNo.Text), "")

            ' Every unchecked date picker is replaced by the same 01/01/1899 value, so the search
            ' layer never receives the picker's leftover date; the RGA date is also ignored when
            ' its picker is disabled.
            If DtpRGADate.Checked = True And DtpRGADate.Enabled = True Then
                dtRGADate = DtpRGADate.Value
                strRGADate = DtpRGADate.Value
            Else
                dtRGADate = CDate("01/01/1899")
                strRGADate = CDate("01/01/1899")
            End If
            ' The customer code is taken from col2 of CmbCustCode's selection, but only when
            ' CmbCustName has a selection with a non-empty col1; otherwise an empty code is sent.
            If CmbCustName.SelectedItem IsNot Nothing Then
                StrCustCode = If(CmbCustName.SelectedItem.col1 <> "", CmbCustCode.SelectedItem.col2, "")
            Else
                StrCustCode = ""
            End If
            StrRefNo = If(Not Trim(TxtRefNo.Text) = "", Trim(TxtRefNo.Text), "")
            DtRefDate = If(DtpRefDate.Checked = True, DtpRefDate.Value, CDate("01/01/1899"))
            StrLRNo = If(Not Trim(txtLRNo.Text) = "", Trim(txtLRNo.Text), "")
            DtLRDate = If(DtpLRDate.Checked = True, DtpLRDate.Value, CDate("01/01/1899"))
            StrRemarks = If(Not Trim(txtRemarks.Text) = "", Trim(txtRemarks.Text), "")
            ' Non-numeric or negative freight becomes 0; for example "abc" and "-5" both give 0,
            ' while "12.5" stays 12.5.
            DblFrieght = If(Val(TxtFrieght.Text) > 0, Val(TxtFrieght.Text), 0)
            ' Location, LOB and company come from globals, and "RG"/"RGAN" are fixed document
            ' codes, so the search is always scoped to this site and document type.
            Ds = objBsRGA.CmdFind_Click(gStrLocCode, gStrLOBCode, gStrCompCode, "RG", "RGAN", StrRGANo, dtRGADate, StrCustCode, StrRefNo, DtRefDate, dtConvdec, strRGADate, StrRemarks, StrLRNo, DtLRDate, DblFrieght, "", blnRGARequest)

            ' A Nothing result means no match; the list is cut back to its header row.
            If Not Ds Is Nothing Then
                Call Fill_Grd(Ds)
                ' Fill_Grd leaves the current row on the last record added, so that record is
                ' opened. If the mouse last rested on the header row, this call sorts the grid
                ' instead, and with no data rows it does nothing.
                Call flxList_DblClick(sender, e)
                If strMnuItem = "mnuRGA" Then
                    cmdCreditNoteBulk.Visible = True
                End If
            Else
                MsgBox("No Data Available", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                flxList.Rows = 1
            End If


            ' blnFnaref is always True here, so Delete and Find follow only the permission flags.
            CmdAdd.Enabled = mblnCanAdd
            CmdSave.Enabled = False
            CmdDelete.Enabled = blnFnaref And mblnCanDelete
            CmdFind.Enabled = blnFnaref And mblnCanFind

            CmdPrint.Enabled = True
            CmdCancel.Enabled = True
            txtInformation.Text = "RGA Details..."

            ' Overrides the details tab chosen by flxList_DblClick, so the list is what the user
            ' sees after a search.
            sstabMain.SelectedTab = sstabList

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
#End Region

#Region "Fill Grid"
    ''' <summary>
    ''' Rebuilds flxList from the first table of the DataSet: grid row i holds table row i-1, and
    ''' row 0 stays as the header. Column 18 is never written here; the double-click handler uses it
    ''' as a Y/N toggle.
    ''' </summary>
    Private Function Fill_Grd(ByVal DSTemp As DataSet)
        Dim objclsFunction As Utilities.Utilities
        Try
            objclsFunction = New Utilities.Utilities
            'Set grid properties
            flxList.Rows = 1

            ' An empty table skips the loop and leaves only the header row.
            For IntRows = 1 To DSTemp.Tables(0).Rows.Count
                blnIsInEnterCell = False
                flxList.Rows = flxList.Rows + 1
                flxList.Row = flxList.Rows - 1

                Dim drow As DataRow
                drow = DSTemp.Tables(0).Rows(IntRows - 1)
                'Fill RGA details
                flxList.TextMatrix(IntRows, 1) = drow("DOC_ID").ToString
                flxList.TextMatrix(IntRows, 2) = drow("DOC_NO").ToString
                flxList.TextMatrix(IntRows, 3) = drow("USER_DOC_NO").ToString
                flxList.TextMatrix(IntRows, 4) = CDate(objclsFunction.DateInUIFormat(drow("DOC_DATE")))
                flxList.TextMatrix(IntRows, 5) = IIf(IsDBNull(drow("REF_NO").ToString), "", drow("REF_NO").ToString)
                ' DBNull.ToString returns an empty string, so this test also catches a null
                ' REF_DATE and leaves the cell blank.
                If Not drow("REF_DATE").ToString = "" Then
                    flxList.TextMatrix(IntRows, 6) = IIf(IsDBNull(drow("REF_DATE")), "", objclsFunction.DateInUIFormat(drow("REF_DATE")))
                Else
                    flxList.TextMatrix(IntRows, 6) = ""
                End If

                flxList.TextMatrix(IntRows, 7) = drow("CUST_LR_NO").ToString
                If drow("CUST_LR_DATE").ToString = "" Then
                    flxList.TextMatrix(IntRows, 8) = ""
                Else
                    flxList.TextMatrix(IntRows, 8) = CDate(objclsFunction.DateInUIFormat(drow("CUST_LR_DATE")))
                End If
                flxList.TextMatrix(IntRows, 9) = drow("ACC_ID").ToString
                If gblnCustomerCitywise = False Then
                    flxList.TextMatrix(IntRows, 10) = drow("ACC_name").ToString
                Else
                    flxList.TextMatrix(IntRows, 10) = drow("ACC_NAME_CITY").ToString
                End If
                flxList.TextMatrix(IntRows, 12) = drow("REMARKS").ToString
                ' Rounds to two decimals with the current culture's grouping; for example, 1234.5
                ' becomes "1,234.50" under comma grouping.
                flxList.TextMatrix(IntRows, 11) = FormatNumber(drow("RGA_FRC_VALUE").ToString(), 2)
                flxList.TextMatrix(IntRows, 13) = drow("CN_DOC_ID").ToString
                flxList.TextMatrix(IntRows, 14) = drow("Status")
                ' Column 17 gets readable status text. In request mode, APPROVAL_STATUS "N"
                ' combined with STATUS "Y" gives "Pending", while "N" with STATUS "N" gives
                ' "Cancelled".
                If blnRGARequest = True Then

                    If IsDBNull(drow("APPROVAL_STATUS")) Then

                        flxList.TextMatrix(IntRows, 17) = ""

                    ElseIf drow("APPROVAL_STATUS") = "Y" Then

                        flxList.TextMatrix(IntRows, 17) = "Approved"

                    ElseIf drow("APPROVAL_STATUS") = "N" And drow("STATUS") = "N" Then

                        flxList.TextMatrix(IntRows, 17) = "Cancelled"

                    ElseIf drow("APPROVAL_STATUS") = "N" And drow("STATUS") = "Y" Then

                        flxList.TextMatrix(IntRows, 17) = "Pending"

                    ElseIf drow("APPROVAL_STATUS") = "R" Then

                        flxList.TextMatrix(IntRows, 17) = "Rejected"

                    End If


                Else

                    ' Checks run in order. "Converted" needs both ADJ_STATUS and STATUS to be "Y";
                    ' any STATUS of "N" then reads "Cancelled". ADJ_STATUS "N" with IS_CONVERTED
                    ' "Y" and STATUS "Y" matches no branch and sets no text.
                    If drow("ADJ_STATUS") = "Y" And drow("STATUS") = "Y" Then
                        flxList.TextMatrix(IntRows, 17) = "Converted"
                    ElseIf drow("STATUS") = "N" Then
                        flxList.TextMatrix(IntRows, 17) = "Cancelled"
                    ElseIf drow("ADJ_STATUS") = "N" And drow("IS_CONVERTED") = "N" And drow("STATUS") = "Y" Then
                        flxList.TextMatrix(IntRows, 17) = "App Not Converted"
                    End If

                End If

                If Not drow("FRIEGHT").ToString = "" Then
                    flxList.TextMatrix(IntRows, 15) = FormatNumber(drow("FRIEGHT").ToString(), 2)
                Else
                    flxList.TextMatrix(IntRows, 15) = ""
                End If
                ' Column 16 is later copied into TxtRefNo.Tag, where "Y" blocks deletion.
                flxList.TextMatrix(IntRows, 16) = drow("IS_CONVERTED")

                ' Nullable columns 19 to 23 are written as empty strings when the database value
                ' is null, so the double-click handler can copy them straight into text boxes.
                If IsDBNull(drow("IS_PRE_GST")) Then
                    flxList.TextMatrix(IntRows, 23) = ""
                Else
                    flxList.TextMatrix(IntRows, 23) = drow("IS_PRE_GST")
                End If

                If IsDBNull(drow("CARTON_REF_NO")) Then
                    flxList.TextMatrix(IntRows, 19) = ""
                Else
                    flxList.TextMatrix(IntRows, 19) = drow("CARTON_REF_NO")
                End If

                If IsDBNull(drow("NO_OF_CARTONS")) Then
                    flxList.TextMatrix(IntRows, 20) = ""
                Else
                    flxList.TextMatrix(IntRows, 20) = drow("NO_OF_CARTONS")
                End If

                If IsDBNull(drow("NO_OF_CASES")) Then
                    flxList.TextMatrix(IntRows, 21) = ""
                Else
                    flxList.TextMatrix(IntRows, 21) = drow("NO_OF_CASES")
                End If

                If IsDBNull(drow("RECEIVED_DATE")) Then
                    flxList.TextMatrix(IntRows, 22) = ""
                Else
                    flxList.TextMatrix(IntRows, 22) = drow("RECEIVED_DATE")
                End If


                drow = Nothing


            Next

        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            ' Rethrows with the form type and the failing method name added, so Find's handler
            ' shows where the error came from.
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
#End Region

#Region "DoubleClick"
    Private Sub flxList_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxList.DblClick
        Try


            ' A double-click on the header row, outside column 0, sorts the list and does not open
            ' a record.
            If flxList.MouseRow = 0 And Not flxList.MouseCol = 0 Then
                flxList.Visible = False
                FlexSort(flxList)
                flxList.Visible = True
                Exit Sub
            End If

            If flxList.Rows <= 1 Then Exit Sub
            ' Column 18 works as a Y/N toggle: a double-click flips it and returns without loading
            ' the record.
            If flxList.Col = 18 Then
                If flxList.TextMatrix(flxList.Row, 18) = "Y" Then
                    flxList.TextMatrix(flxList.Row, 18) = "N"
                Else
                    flxList.TextMatrix(flxList.Row, 18) = "Y"
                End If
                Exit Sub
            End If

            Me.Cursor = Cursors.AppStarting

            Dim objBsRga As New bsRGA
            Dim dsTemp As New DataSet
            ' The Tag properties carry hidden row values: txtRgaNo.Tag holds DOC_ID, TxtStatus.Tag
            ' holds CN_DOC_ID and TxtRefNo.Tag holds IS_CONVERTED, which the delete check below
            ' reads.
            txtRgaNo.Text = flxList.TextMatrix(flxList.Row, 3)
            txtRgaNo.Tag = flxList.TextMatrix(flxList.Row, 1)
            TxtStatus.Text = flxList.TextMatrix(flxList.Row, 14)
            TxtStatus.Tag = flxList.TextMatrix(flxList.Row, 13)
            DtpRGADate.Value = CDate(flxList.TextMatrix(flxList.Row, 4))
            TxtRefNo.Text = flxList.TextMatrix(flxList.Row, 5)
            TxtRefNo.Tag = flxList.TextMatrix(flxList.Row, 16)
            ' A blank grid date unchecks its picker instead of parsing the empty text, which CDate
            ' would reject.
            If Not Trim(flxList.TextMatrix(flxList.Row, 6)) = "" Then
                DtpRefDate.Checked = True
                DtpRefDate.Value = CDate(flxList.TextMatrix(flxList.Row, 6))
            Else
                DtpRefDate.Checked = False
            End If
            txtLRNo.Text = flxList.TextMatrix(flxList.Row, 7)
            If Not Trim(flxList.TextMatrix(flxList.Row, 8)) = "" Then
                DtpLRDate.Value = CDate(flxList.TextMatrix(flxList.Row, 8))
            Else
                DtpLRDate.Checked = False
            End If
            CmbCustName.Text = flxList.TextMatrix(flxList.Row, 10)
            txtRgaValue.Text = flxList.TextMatrix(flxList.Row, 11)
            txtRemarks.Text = flxList.TextMatrix(flxList.Row, 12)
            TxtFrieght.Text = flxList.TextMatrix(flxList.Row, 15)
            txtCartonNo.Text = flxList.TextMatrix(flxList.Row, 20)
            txtCartonRefNo.Text = flxList.TextMatrix(flxList.Row, 19)
            txtNoofCases.Text = flxList.TextMatrix(flxList.Row, 21)
            DtpReceivedDate.Value = If(flxList.TextMatrix(flxList.Row, 22) = "", Now, CDate(flxList.TextMatrix(flxList.Row, 22)))
            If flxList.TextMatrix(flxList.Row, 23) = "Y" Then
                chkIsPreGST.Checked = True
            Else
                chkIsPreGST.Checked = False
            End If
            ' The detail lookup uses the same location, LOB and company globals as the search,
            ' keyed by the row's DOC_ID from column 1.
            Dim Inf As New WsRetGoodAdv.fnaLoginInf
            Dim ObjRGA As New WsRetGoodAdv.ObjRetGoodAdv
            With Inf
                .CompCode = gStrCompCode
                .LOB = gStrLOBCode
                .LocCode = gStrLocCode
            End With
            With ObjRGA
                .DocType = "RGAN"
                .COM_DOC_ID = flxList.TextMatrix(flxList.Row, 1)
            End With

            ' When no dataset comes back, the detail fields keep whatever values they held before.
            dsTemp = objBsRga.GetOpenRGADetials(ObjRGA, Inf, blnRGARequest)
            If Not dsTemp Is Nothing Then
                Call Fill_RGADetailInformation(dsTemp)
            End If

            objBsRga = Nothing
            Inf = Nothing
            dsTemp = Nothing
            If blnRGARequest = True Then
                txtInformation.Text = "View RGA Request Entry...."
            Else
                txtInformation.Text = "View RGA Entry...."
            End If
            ' The record opens read-only: the header group is disabled while the detail grid stays
            ' usable.
            GrpMain.Enabled = False
            fgDet.Enabled = True
            CmdDelete.Enabled = mblnCanDelete
            LblStatus.Visible = False
            ' A STATUS of "N" marks a cancelled record, so the status label is shown and a credit
            ' note cannot be raised.
            If TxtStatus.Text = "N" Then
                LblStatus.Visible = True
                cmdCreditNote.Enabled = False
            End If
            ' In request mode the label is always shown, but its text is changed only for
            ' cancelled requests; otherwise it keeps its previous text.
            If blnRGARequest = True Then
                If TxtStatus.Text = "N" Then
                    LblStatus.Text = "This RGA Request has been cancelled."
                End If
                LblStatus.Visible = True

            End If
            ' A non-empty CN_DOC_ID means a credit note already exists, so the button is disabled;
            ' this method only ever disables it.
            If Not flxList.TextMatrix(flxList.Row, 13) = "" Then
                cmdCreditNote.Enabled = False
            End If
            ' A converted record (IS_CONVERTED "Y") cannot be deleted, overriding the
            ' permission-based setting a few lines above.
            If TxtRefNo.Tag = "Y" Then
                CmdDelete.Enabled = False
            Else
                CmdDelete.Enabled = mblnCanDelete
            End If

            CmdEdit.Enabled = mblnCanEdit
            sstabMain.SelectedTab = sstabDetails
            Call Set_ControlVisible(False)
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
#End Region
End Class
