#Region "Imports"
Imports Utilities
Imports System.Data.Sql
Imports System.Data.SqlTypes
Imports BusServices.WsAttach

#End Region
Partial Public Class FrmAttach
    Inherits System.Windows.Forms.Form


#Region "Set flexgrid Column Names (MainFgColName)"

    ''' <summary>
    ''' Sets column count, widths, alignments and header text for flxArap. It reads ViewArap,
    ''' CallArapTrasaction and gstrISCompanyName, so those must be set before this runs. Call it
    ''' before ShowArapDetails fills rows, because setting Cols after that would reshape the grid.
    ''' </summary>
    Private Sub MainFgColName()
        Try
            With flxArap
                ' Column indexes 0 to 28 used here and in ShowArapDetails depend on this count.
                ' Writing to column 29 or higher would fail.
                .Cols = 29
                .set_ColWidth(0, 250)
                ' These zero widths hide the ID and balance columns in every mode: 3, 4, 5, 6, 12,
                ' 13, 15, 16, 23 to 28. Their cells still receive data from ShowArapDetails.
                .set_ColWidth(3, 0)
                .set_ColWidth(27, 0)
                .set_ColWidth(4, 0)
                .set_ColWidth(5, 0)
                .set_ColWidth(6, 0)
                .set_ColWidth(8, 975)
                .set_ColWidth(9, 975)
                .set_ColWidth(12, 0)
                .set_ColWidth(13, 0)
                .set_ColWidth(15, 0)
                .set_ColWidth(16, 0)
                .set_ColWidth(23, 0)
                .set_ColWidth(25, 0)
                .set_ColWidth(26, 0)
                .set_ColWidth(28, 0)

                .set_ColWidth(24, 0)

                ' Three layouts follow. The ViewArap layout, the normal editable layout, and the
                ' CallArapTrasaction "View" layout, which sits inside the normal branch and
                ' overrides some of its widths.
                If ViewArap Then 'Enhancement VCD_006
                    .set_ColWidth(7, 1500)
                    ' Column 22 (Y/N) and column 14 (adjusted amount) are hidden here. Column 10
                    ' and the Adjusted Dr/Cr columns 20 and 21 are widened instead.
                    .set_ColWidth(22, 0)
                    .set_ColWidth(14, 0)
                    .set_TextMatrix(0, 14, "T.Adjusted Amt")
                    .set_ColWidth(17, 0)
                    .set_ColWidth(19, 0)
                    .set_ColWidth(11, 250)
                    .set_ColWidth(2, 0)
                    .set_ColWidth(1, 1200)
                    .set_ColWidth(10, 1825)
                    .set_ColWidth(18, 0)
                    .set_ColWidth(21, 1825)
                    .set_ColWidth(20, 1525)
                    .set_TextMatrix(0, 10, "Document Amt")
                    .set_TextMatrix(0, 18, "UnAdjusted Balance")
                    .set_TextMatrix(0, 20, "Adjusted DrAmt")
                    .set_TextMatrix(0, 21, "Adjusted CrAmt")

                Else

                    .set_ColWidth(7, 1500)
                    .set_ColWidth(14, 1000)
                    .set_TextMatrix(0, 14, "Adj Amount")
                    .set_ColWidth(17, 0)
                    ' Columns 11 and 19 are narrow 250-wide cells that ShowArapDetails fills with
                    ' "Dr" or "Cr" to mark each row's side.
                    .set_ColWidth(19, 250)      'VCD_006 for N/Y column
                    .set_ColWidth(11, 250)
                    .set_ColWidth(2, 0)
                    .set_ColWidth(1, 1200)
                    .set_ColWidth(10, 1200)      'VCD_006 for N/Y column
                    .set_ColWidth(18, 1200)      'VCD_006 for N/Y column
                    ' Outside "View" mode, the Dr/Cr amount columns 20 and 21 and the Y/N column
                    ' 22 stay visible.
                    If CallArapTrasaction <> "View" Then
                        .set_ColWidth(21, 1200)      'VCD_006 for N/Y column
                        .set_ColWidth(20, 1200)      'VCD_006 for N/Y column
                        .set_ColWidth(22, 500)      'VCD_006 for N/Y column
                    Else
                        ' In "View" mode these hide the Dr/Cr and Y/N columns. They also widen the
                        ' remaining columns to use the freed space and show column 2.
                        .set_ColWidth(21, 0)
                        .set_ColWidth(20, 0)
                        .set_ColWidth(22, 0)
                        .set_ColWidth(7, 1400)
                        .set_ColWidth(14, 1500)
                        .set_ColWidth(1, 1300)
                        .set_ColWidth(10, 1500)
                        .set_ColWidth(18, 1500)
                        .set_TextMatrix(0, 2, "Sales Org.")
                        .set_ColWidth(2, 1000)
                        .set_ColWidth(8, 1200)
                        .set_ColWidth(9, 1200)
                        .set_ColWidth(11, 250)
                    End If
                    ' These header texts apply to both non-ViewArap layouts. The ViewArap branch
                    ' sets its own text for the same columns.
                    .set_TextMatrix(0, 10, "Doc.Amount")
                    .set_TextMatrix(0, 18, "UnAdj.Balance")
                    .set_TextMatrix(0, 20, "Dr Amount")     'VCD_006
                    .set_TextMatrix(0, 21, "Cr Amount")
                End If
                .set_ColAlignment(27, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_ColAlignment(3, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_ColAlignment(5, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_ColAlignment(4, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_ColAlignment(2, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_ColAlignment(1, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_ColAlignment(7, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_ColAlignment(8, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_ColAlignment(9, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_ColAlignment(10, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_ColAlignment(12, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_ColAlignment(13, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_ColAlignment(14, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_ColAlignment(18, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_ColAlignment(16, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_ColAlignment(15, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_ColAlignment(11, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)    'VCD_006 for N/Y column
                .set_ColAlignment(20, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_ColAlignment(21, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                .set_ColAlignment(22, MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
                .set_ColAlignment(23, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_ColAlignment(24, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                ' These headers are written after the mode branches, so for each column they name,
                ' this text is what shows in every mode. That includes column 2, which is set to
                ' "LOB" here after the branch above.
                .set_TextMatrix(0, 4, "DocID")
                .set_TextMatrix(0, 2, "LOB")
                .set_TextMatrix(0, 1, "Document Type")
                .set_TextMatrix(0, 7, "DocNo")
                .set_TextMatrix(0, 8, "Doc.Date")
                .set_TextMatrix(0, 9, "Due Date")                'VCD_006
                .set_TextMatrix(0, 12, "Debit Amt")
                .set_TextMatrix(0, 13, "Credit Amt")
                .set_TextMatrix(0, 16, "UnAdj.DebitBalance")
                .set_TextMatrix(0, 15, "UnAdj.CreditBalance")
                .set_TextMatrix(0, 17, "")
                .set_TextMatrix(0, 19, "")
                .set_TextMatrix(0, 11, "")
                .set_TextMatrix(0, 22, "Y/N")
                .set_TextMatrix(0, 3, "TransactID")
                .set_TextMatrix(0, 5, "TranAccountID")
                .set_TextMatrix(0, 23, "ArapTransactID")
                .set_TextMatrix(0, 24, "ArapSeqID")
                .set_TextMatrix(0, 27, "SeqID")

                ' Only for one specific value of gstrISCompanyName combined with
                ' CallArapTrasaction "IN". It resets columns 10, 18, 20 and 21 to 1200. In the
                ' ViewArap layout this changes 10 and 21 from 1825, 20 from 1525, and shows 18
                ' instead of hiding it.
                If gstrISCompanyName = "Evtaren" And CallArapTrasaction = "IN" Then
                    .set_ColWidth(10, 1200)      'VCD_006 for N/Y column
                    .set_ColWidth(18, 1200)      'VCD_006 for N/Y column
                    .set_ColWidth(21, 1200)      'VCD_006 for N/Y column
                    .set_ColWidth(20, 1200)      'VCD_006 for N/Y column
                End If
            End With

        Catch ex As Exception
            ' Rethrows as ApplicationException with the form's type name and the failing method's
            ' name appended to the message. Callers therefore see which form and step failed.
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
#End Region
#Region "Hides all controls due to Reversal"
    ''' <summary>
    ''' Shows or hides every total label and textbox together. Passing False switches the form to
    ''' read-only: totals and OK/Cancel disappear, Close appears, and the grid is disabled and
    ''' enlarged.
    ''' </summary>
    Private Sub VisibleControls(ByVal blnVisible As Boolean)
        Try
            Dim objfrm As System.Windows.Forms.Form
            objfrm = Me.ParentForm
            lblTotDebitBal.Visible = blnVisible
            txtTotDebitBal.Visible = blnVisible
            lblTotCreditBal.Visible = blnVisible
            txtTotCreditBal.Visible = blnVisible
            lblAdjustableAmt.Visible = blnVisible
            txtTotAdjustableAmt.Visible = blnVisible
            lblTotAdjustedAmt.Visible = blnVisible
            txtAdjustedAmt.Visible = blnVisible
            lblTotDebitAmt.Visible = blnVisible
            txtTotBalanceAmt.Visible = blnVisible
            lblTotalsdr.Visible = blnVisible
            txtTotalAdjustDebits.Visible = blnVisible
            lblTotalscr.Visible = blnVisible
            txtTotalAdjustCredits.Visible = blnVisible

            ' Hiding the totals frees space below the grid. The grid grows from 372 to 434 to use
            ' it, and shrinks back when the totals are shown again.
            If blnVisible = False Then
                flxArap.Height = 434
            Else
                flxArap.Height = 372
            End If

            ' OK/Cancel and Close are always opposite, so exactly one way of leaving the form is
            ' visible.
            CmdOK.Visible = blnVisible
            CmdCancel.Visible = blnVisible
            CmdClose.Visible = Not (blnVisible)
            ' Disabling the grid blocks clicks and edits while the totals are hidden.
            flxArap.Enabled = blnVisible
            objfrm = Nothing
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Fetches the account's documents through objbsAttach and writes each into a grid row. From
    ''' the Dr or Cr amount it derives the side markers, the document amount, the adjusted amount
    ''' and the unadjusted balance. Nothing changes when the query returns no rows, so earlier grid
    ''' contents stay.
    ''' </summary>
    Public Sub ShowArapDetails()
        Dim objDs As New DataSet
        Dim objWsParam As New BusServices.WsAttach.WsParam
        Dim objfrm As System.Windows.Forms.Form
        Dim K As Integer
        Try
            '#Region "Fill Arap Details"

            objDs = objbsAttach.ViewArapDocuments(AccountID, ViewTransactID, ViewSeqID,
                                        CallArapTrasaction, objWsParam)

            ' Only the first table of the returned DataSet is read.
            If objDs.Tables(0).Rows.Count > 0 Then
                objfrm = Me.ParentForm

                ' One extra row is added so that row 0 stays the header and the documents occupy
                ' rows 1 and up.
                flxArap.Rows = objDs.Tables(0).Rows.Count + 1
                For K = 1 To flxArap.Rows - 1

                    flxArap.set_TextMatrix(K, 23, objDs.Tables(0).Rows(K - 1).Item("ArapTransactID"))
                    flxArap.set_TextMatrix(K, 24, objDs.Tables(0).Rows(K - 1).Item("ArapSeqID"))
                    ' Columns 3, 23 and 27 all receive ArapTransactID.
                    flxArap.set_TextMatrix(K, 3, objDs.Tables(0).Rows(K - 1).Item("ArapTransactID"))
                    flxArap.set_TextMatrix(K, 27, objDs.Tables(0).Rows(K - 1).Item("ArapTransactID"))
                    flxArap.set_TextMatrix(K, 4, objDs.Tables(0).Rows(K - 1).Item("Doc_ID"))
                    flxArap.set_TextMatrix(K, 5, objDs.Tables(0).Rows(K - 1).Item("Acc_ID"))
                    flxArap.set_TextMatrix(K, 2, objDs.Tables(0).Rows(K - 1).Item("Lob_Id"))
                    flxArap.set_TextMatrix(K, 6, objDs.Tables(0).Rows(K - 1).Item("TransactLobID"))

                    flxArap.set_TextMatrix(K, 1, objDs.Tables(0).Rows(K - 1).Item("Doc_Type"))
                    flxArap.set_TextMatrix(K, 8, objDs.Tables(0).Rows(K - 1).Item("Doc_Date"))            'VCD_006
                    ' A DBNull due date becomes an empty cell rather than failing the string
                    ' assignment.
                    flxArap.set_TextMatrix(K, 9, IIf(IsDBNull(objDs.Tables(0).Rows(K - 1).Item("Due_Date")), "", objDs.Tables(0).Rows(K - 1).Item("Due_Date")))             'VCD_006
                    ' Bank Receipt rows and rows whose doc_sub_type is "OB" keep User_Doc_No as
                    ' stored. Every other row gets a prefix built from gStrLocCode and Lob_Id.
                    If (flxArap.get_TextMatrix(K, 1) <> "Bank Receipt") And objDs.Tables(0).Rows(K - 1).Item("doc_sub_type") <> "OB" Then
                        ' The prefix joins four parts: the character at index 1 of gStrLocCode,
                        ' the last character of Lob_Id, the last two characters of gStrLocCode,
                        ' then User_Doc_No. For example, gStrLocCode "ABCDE", Lob_Id "L12" and
                        ' User_Doc_No "900" give "B2DE900". gStrLocCode needs at least two
                        ' characters for both Substring calls.
                        flxArap.set_TextMatrix(K, 7, gStrLocCode.Substring(1, 1) & Mid(objDs.Tables(0).Rows(K - 1).Item("Lob_Id"), Len(objDs.Tables(0).Rows(K - 1).Item("Lob_Id")), 1) & gStrLocCode.Substring(gStrLocCode.Length - 2, 2) & objDs.Tables(0).Rows(K - 1).Item("User_Doc_No"))
                    Else
                        flxArap.set_TextMatrix(K, 7, objDs.Tables(0).Rows(K - 1).Item("User_Doc_No"))
                    End If
                    ' A zero amount is written as an empty cell and any other amount as "0.00"
                    ' text. The checks below rely on Val("") being 0 to tell which side a row is
                    ' on.
                    flxArap.set_TextMatrix(K, 12, IIf(objDs.Tables(0).Rows(K - 1).Item("DAmount") = 0, "", Format(objDs.Tables(0).Rows(K - 1).Item("DAmount"), "0.00")))
                    flxArap.set_TextMatrix(K, 13, IIf(objDs.Tables(0).Rows(K - 1).Item("CAmount") = 0, "", Format(objDs.Tables(0).Rows(K - 1).Item("CAmount"), "0.00")))
                    ' Debit rows: the adjusted amount comes from ArapCreditAmt, and both balances
                    ' are debit minus adjusted. For example, a debit of 500 with ArapCreditAmt 200
                    ' gives column 14 "200.00", column 10 "500.00", column 16 "300.00", column 18
                    ' "300.00" and column 20 "200.00".
                    If Not (Val(flxArap.get_TextMatrix(K, 12)) = 0) Then ' Enhancement VCD_006 
                        flxArap.set_TextMatrix(K, 17, "Dr")
                        flxArap.set_TextMatrix(K, 19, "Dr")
                        flxArap.set_TextMatrix(K, 11, "Dr")
                        flxArap.set_TextMatrix(K, 14, IIf(objDs.Tables(0).Rows(K - 1).Item("ArapCreditAmt") = 0, 0, Format(objDs.Tables(0).Rows(K - 1).Item("ArapCreditAmt"), "0.00")))
                        flxArap.set_TextMatrix(K, 10, Format(flxArap.get_TextMatrix(K, 12), "0.00"))
                        flxArap.set_TextMatrix(K, 16, Format(CDbl(flxArap.get_TextMatrix(K, 12)) - CDbl(flxArap.get_TextMatrix(K, 14)), "0.00"))
                        ' A zero balance is written as 0. Otherwise the ".00" format gives no
                        ' leading zero below 1, so 0.5 shows as ".50".
                        flxArap.set_TextMatrix(K, 18, IIf(CDbl(flxArap.get_TextMatrix(K, 12)) - CDbl(flxArap.get_TextMatrix(K, 14)) = 0, 0, Format(CDbl(flxArap.get_TextMatrix(K, 12)) - CDbl(flxArap.get_TextMatrix(K, 14)), ".00")))
                        flxArap.set_TextMatrix(K, 20, IIf(objDs.Tables(0).Rows(K - 1).Item("ArapCreditAmt") = 0, 0, Format(objDs.Tables(0).Rows(K - 1).Item("ArapCreditAmt"), "0.00")))
                    End If
                    ' Credit rows mirror the debit case using ArapDebitAmt. If a row had both
                    ' amounts, this block runs second and its values replace the shared columns
                    ' 10, 11, 14, 17 and 19.
                    If Not (Val(flxArap.get_TextMatrix(K, 13)) = 0) Then
                        flxArap.set_TextMatrix(K, 17, "Cr")
                        flxArap.set_TextMatrix(K, 19, "Cr")
                        flxArap.set_TextMatrix(K, 11, "Cr")
                        flxArap.set_TextMatrix(K, 14, IIf(objDs.Tables(0).Rows(K - 1).Item("ArapDebitAmt") = 0, 0, Format(objDs.Tables(0).Rows(K - 1).Item("ArapDebitAmt"), "0.00")))
                        flxArap.set_TextMatrix(K, 10, Format(flxArap.get_TextMatrix(K, 13), "0.00"))
                        flxArap.set_TextMatrix(K, 15, Format(CDbl(flxArap.get_TextMatrix(K, 13)) - CDbl(flxArap.get_TextMatrix(K, 14)), "0.00"))
                        flxArap.set_TextMatrix(K, 18, IIf(CDbl(flxArap.get_TextMatrix(K, 13)) - CDbl(flxArap.get_TextMatrix(K, 14)) = 0, 0, Format(CDbl(flxArap.get_TextMatrix(K, 13)) - CDbl(flxArap.get_TextMatrix(K, 14)), ".00")))
                        flxArap.set_TextMatrix(K, 21, IIf(objDs.Tables(0).Rows(K - 1).Item("ArapDebitAmt") = 0, 0, Format(objDs.Tables(0).Rows(K - 1).Item("ArapDebitAmt"), "0.00")))
                    End If
                Next
                ' Leaves one empty row below the last document.
                flxArap.Rows = flxArap.Rows + 1
                objfrm = Nothing
                '#End Region
            End If
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
End Class
