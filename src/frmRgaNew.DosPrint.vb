Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Public Class frmRgaNew
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Asks the user to confirm, then builds two forms of the same document list and hands them to
    ''' a plain-text print layout picked by the printing company code. On the list tab the list is
    ''' every row whose PRINT cell is "Y". On any other tab it is only the open document, whose ID
    ''' is held in txtRgaNo.Tag. The layout object is chosen first by mblnRgaRequest (request
    ''' layouts or ordinary layouts) and then by gstrPrintingCompCode, with a default layout when no
    ''' code matches. Each layout's PrintDocument receives the quoted list as strMsgLocation and the
    ''' plain comma list as strMsgVariable, and some layouts also take the From and To dates as
    ''' MM/dd/yyyy strings.
    ''' </summary>
    Private Sub CmdDosPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDosPrint.Click

        Try
            Dim strMsgVariable As String
            Dim strMsgLocation As String
            ' The busy cursor is set before the prompt appears, so it is showing while the user
            ' decides.
            Me.Cursor = Cursors.AppStarting

            ' Answering No skips all printing and goes straight to the end of the method.
            If MsgBox("Do You Wish To Dos Print...", MsgBoxStyle.YesNo, "Message") = MsgBoxResult.Yes Then
                Dim lintInd As Integer
                Dim lblnSelected As Boolean

                ' The tab the user is on decides what gets printed, not which rows happen to be
                ' selected in the grid.
                If sstabMain.SelectedTab Is sstabList Then
                    For lintInd = 0 To dgrdList.Rows.Count - 1
                        With dgrdList.Rows(lintInd)
                            ' Only an exact "Y" in the PRINT column counts as ticked. With Option
                            ' Strict Off this comparison is late-bound.
                            If .Cells("PRINT").Value = "Y" Then
                                ' For each ticked row, both strings gain a leading comma plus the
                                ' ID. strMsgLocation wraps each ID in doubled single quotes, and
                                ' strMsgVariable adds the bare ID.
                                strMsgLocation = strMsgLocation & ",''" & .Cells("DOC_ID").Value & "''"
                                strMsgVariable = strMsgVariable & "," & .Cells("DOC_ID").Value & ""
                            End If
                        End With
                    Next
                    If strMsgVariable = "" Then
                        MsgBox("Select at least one document to print.", MsgBoxStyle.Information, "Message")
                        Exit Sub
                    End If
                    ' Mid starting at position 2 drops the leading comma added for the first
                    ' ticked row. A length of Len past the end just returns the rest of the
                    ' string. For example, ",101,102" becomes "101,102".
                    strMsgVariable = VB.Mid(strMsgVariable, 2, Len(strMsgVariable))
                    strMsgLocation = VB.Mid(strMsgLocation, 2, Len(strMsgLocation))
                    ' Continuing the example for IDs 101 and 102, ",''101'',''102''" is trimmed to
                    ' "''101'',''102''" and then wrapped as "'(''101'',''102'')'".
                    strMsgLocation = "'(" & strMsgLocation & ")'"
                    lblnSelected = True
                Else
                    ' For a single document the same quoted shape is built by hand, so layouts
                    ' receive the same format from both paths.
                    strMsgLocation = "'(''" & txtRgaNo.Tag & "'')'"
                    strMsgVariable = txtRgaNo.Tag
                    ' Setting both pickers to the document's own date makes the layouts that take
                    ' dates use a one-day range. On the list tab, the pickers keep whatever dates
                    ' the user chose.
                    dtpFromDate.Value = DtpRGADate.Value
                    dtpToDate.Value = DtpRGADate.Value

                End If

                ' Request documents use their own layouts with report name
                ' SndRptRGARequestDocument and the value 630. The ordinary branch uses
                ' SndRptRgaDocument and 624.
                If mblnRgaRequest = True Then
                    If gstrPrintingCompCode = "WNPL" Then

                        ' The layout is declared As Object, so PrintDocument is bound at run time.
                        ' This is what lets different layouts accept different argument counts,
                        ' and an argument mismatch would only show up as an exception when the
                        ' call runs.
                        Dim objDOSPrint As Object = New DosPrinting.bsRGARequestElderia

                        ' WNPL and ELDP request layouts get two extra arguments after
                        ' strMsgVariable, the From and To dates.
                        objDOSPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, _
                                         strMsgLocation, 66, 630, "B", "D", _
                                         "Dos Print Doc", "SndRptRGARequestDocument", gstrFilePath_IbisParameter, strMsgVariable, Format(dtpFromDate.Value, "MM/dd/yyyy"), Format(dtpToDate.Value, "MM/dd/yyyy"))
                    ElseIf gstrPrintingCompCode = "ELDP" Then

                        Dim objDOSPrint As Object = New DosPrinting.bsRGARequestElder

                        objDOSPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, _
                                         strMsgLocation, 66, 630, "B", "D", _
                                         "Dos Print Doc", "SndRptRGARequestDocument", gstrFilePath_IbisParameter, strMsgVariable, Format(dtpFromDate.Value, "MM/dd/yyyy"), Format(dtpToDate.Value, "MM/dd/yyyy"))
                    ElseIf gstrPrintingCompCode = "BESN" Then

                        ' BESN request layouts take no date arguments, unlike WNPL and ELDP.
                        Dim objDOSPrint As Object = New DosPrinting.bsRGARequestAlmerix

                        objDOSPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, _
                                         strMsgLocation, 66, 630, "B", "D", _
                                         "Dos Print Doc", "SndRptRGARequestDocument", gstrFilePath_IbisParameter, strMsgVariable)
                    Else
                        ' Any printing company code not matched above falls back to the generic
                        ' request layout, which takes no dates.
                        Dim objDOSPrint As Object = New DosPrinting.bsRGARequest

                        objDOSPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, _
                                         strMsgLocation, 66, 630, "B", "D", _
                                         "Dos Print Doc", "SndRptRGARequestDocument", gstrFilePath_IbisParameter, strMsgVariable)
                    End If


                Else
                    ' In the ordinary branch, only WNPL, HEXN and the TBLT/TBHP pair are given the
                    ' date range. Every other layout receives only the document lists.
                    If gstrPrintingCompCode = "WNPL" Then
                        Dim objDOSPrint As Object = New DosPrinting.bsRGAPrintElderia

                        objDOSPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, _
                                         strMsgLocation, 66, 624, "B", "D", _
                                         "Dos Print Doc", "SndRptRgaDocument", gstrFilePath_IbisParameter, strMsgVariable, Format(dtpFromDate.Value, "MM/dd/yyyy"), Format(dtpToDate.Value, "MM/dd/yyyy"))

                    ElseIf gstrPrintingCompCode = "ELDP" Then

                        Dim objDOSPrint As Object = New DosPrinting.bsRGAElder

                        objDOSPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, _
                                         strMsgLocation, 66, 624, "B", "D", _
                                         "Dos Print Doc", "SndRptRgaDocument", gstrFilePath_IbisParameter, strMsgVariable)
                    ElseIf gstrPrintingCompCode = "ZENP" Then

                        Dim objDOSPrint As Object = New DosPrinting.bsRGAZen

                        objDOSPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, _
                                         strMsgLocation, 66, 624, "B", "D", _
                                         "Dos Print Doc", "SndRptRgaDocument", gstrFilePath_IbisParameter, strMsgVariable)

                    ElseIf gstrPrintingCompCode = "NORNEREN" Then

                        Dim objDOSPrint As Object = New DosPrinting.bsRGANorneren

                        objDOSPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, _
                                         strMsgLocation, 66, 624, "B", "D", _
                                         "Dos Print Doc", "SndRptRgaDocument", gstrFilePath_IbisParameter, strMsgVariable)

                    ElseIf gstrPrintingCompCode = "HEXN" Then

                        Dim objDOSPrint As Object = New DosPrinting.bsRGAHexagon

                        objDOSPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, _
                                         strMsgLocation, 66, 624, "B", "D", _
                                         "Dos Print Doc", "SndRptRgaDocument", gstrFilePath_IbisParameter, strMsgVariable, Format(dtpFromDate.Value, "MM/dd/yyyy"), Format(dtpToDate.Value, "MM/dd/yyyy"))
                    ElseIf gstrPrintingCompCode = "TBLT" Or gstrPrintingCompCode = "TBHP" Then

                        ' TBLT and TBHP are two codes sent to the same layout.
                        Dim objDOSPrint As Object = New DosPrinting.bsRGATablet

                        objDOSPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, _
                                         strMsgLocation, 66, 624, "B", "D", _
                                         "Dos Print Doc", "SndRptRgaDocument", gstrFilePath_IbisParameter, strMsgVariable, Format(dtpFromDate.Value, "MM/dd/yyyy"), Format(dtpToDate.Value, "MM/dd/yyyy"))

                    ElseIf gstrPrintingCompCode = "GLEN" Then

                        Dim objDOSPrint As Object = New DosPrinting.bsRGAFentafen

                        objDOSPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, _
                                         strMsgLocation, 66, 624, "B", "D", _
                                         "Dos Print Doc", "SndRptRgaDocument", gstrFilePath_IbisParameter, strMsgVariable)
                    ElseIf gstrPrintingCompCode = "ADGL" Then

                        Dim objDOSPrint As Object = New DosPrinting.bsRGAAdd

                        objDOSPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, _
                                         strMsgLocation, 66, 624, "B", "D", _
                                         "Dos Print Doc", "SndRptRgaDocument", gstrFilePath_IbisParameter, strMsgVariable)

                    ElseIf gstrPrintingCompCode = "BSVL" Then

                        Dim objDOSPrint As Object = New DosPrinting.bsRGAbsv
                        objDOSPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, _
                                         strMsgLocation, 66, 624, "B", "D", _
                                         "Dos Print Doc", "SndRptRgaDocument", gstrFilePath_IbisParameter, strMsgVariable)


                    ElseIf gstrPrintingCompCode = "BESN" Then

                        Dim objDOSPrint As Object = New DosPrinting.bsRGAAlmerix

                        objDOSPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, _
                                         strMsgLocation, 66, 624, "B", "D", _
                                         "Dos Print Doc", "SndRptRgaDocument", gstrFilePath_IbisParameter, strMsgVariable)
                    ElseIf gstrPrintingCompCode = "SDMN" Then

                        Dim objDOSPrint As Object = New DosPrinting.bsRGASted

                        objDOSPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, _
                                         strMsgLocation, 66, 624, "B", "D", _
                                         "Dos Print Doc", "SndRptRgaDocument", gstrFilePath_IbisParameter, strMsgVariable)

                    ElseIf gstrPrintingCompCode = "MDMR" Then

                        Dim objDOSPrint As Object = New DosPrinting.bsRGAGarvoro

                        objDOSPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, _
                                         strMsgLocation, 66, 624, "B", "D", _
                                         "Dos Print Doc", "SndRptRgaDocument", gstrFilePath_IbisParameter, strMsgVariable)

                    ElseIf gstrPrintingCompCode = "ELAN" Then

                        Dim objDOSPrint As Object = New DosPrinting.bsRGAElan

                        objDOSPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, _
                                         strMsgLocation, 66, 624, "B", "D", _
                                         "Dos Print Doc", "SndRptRgaDocument", gstrFilePath_IbisParameter, strMsgVariable)

                    ElseIf gstrPrintingCompCode = "FDLT" Then

                        Dim objDOSPrint As Object = New DosPrinting.bsRGAFidelity

                        objDOSPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, _
                                         strMsgLocation, 66, 624, "B", "D", _
                                         "Dos Print Doc", "SndRptRgaDocument", gstrFilePath_IbisParameter, strMsgVariable)
                    Else
                        ' Any printing company code not listed in the ordinary branch falls back
                        ' to the generic layout, which takes no dates.
                        Dim objDOSPrint As Object = New DosPrinting.bsRGAPrint

                        objDOSPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, _
                                         strMsgLocation, 66, 624, "B", "D", _
                                         "Dos Print Doc", "SndRptRgaDocument", gstrFilePath_IbisParameter, strMsgVariable)
                    End If
                End If


                ' The default cursor is restored after the chosen layout's PrintDocument has
                ' returned, and again in Finally on every path.
                Me.Cursor = Cursors.Default
            End If

        Catch ex As Exception
            ' Any exception raised while building the lists or inside the layout's PrintDocument,
            ' including a late-bound call failure, ends the print at that point and is shown as a
            ' critical message box.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class
