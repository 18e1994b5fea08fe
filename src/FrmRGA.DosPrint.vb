#Region "Imports"
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlTypes
Imports System.Windows.Forms.CheckState
Imports System.Data.SqlClient
Imports Microsoft.Reporting.WinForms


#End Region
Partial Public Class FrmRGA
    Inherits System.Windows.Forms.Form


#Region "Dos Print"

    ''' <summary>
    ''' Prints return-goods documents through a late-bound text-mode printer object. It builds two
    ''' key lists, one quoted and one plain, from either the ticked list rows or the open document.
    ''' It then picks a printer class by the printing company code and the request flag, and calls
    ''' PrintDocument with an argument set that also depends on the company code. Because objRGA is
    ''' declared As Object, the class choice and the argument count (13 or 15) are only matched up
    ''' at run time.
    ''' </summary>
    Private Sub CmdDosPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdDosPrint.Click
        Dim objRGA As Object
        Dim strWhere As String
        Dim intCtr As Integer
        Dim blnDateFlag As Boolean
        Dim strDosWhere As String
        Dim strMsg As String

        ' Any failure in building keys, creating the printer object or printing jumps to ErrHand,
        ' which resets the cursor before reporting, so the busy cursor is not left showing after
        ' an error.
        On Error GoTo ErrHand

        ' Set before the confirmation prompt, so the busy cursor shows even while the question is
        ' open; both exits below set it back to Default.
        Me.Cursor = System.Windows.Forms.Cursors.AppStarting

        ' Answering No skips all work and falls through to the cursor reset at the end.
        If MsgBox("Do You Wish To Dos Print...", MsgBoxStyle.YesNo, "Message") = MsgBoxResult.Yes Then
            strDosWhere = ""
            blnDateFlag = False

            ' The list tab prints every ticked row and uses the date range typed in the from/to
            ' pickers; any other tab prints only the document currently open.
            If sstabMain.SelectedTab Is sstabList Then
                ' Row 0 is the header row, so scanning starts at 1; column 18 holds the tick flag
                ' "Y" and column 1 the document number.
                For intCtr = 1 To flxList.Rows - 1
                    If flxList.get_TextMatrix(intCtr, 18) = "Y" Then
                        ' strWhere starts as Nothing, which concatenates as an empty string. Each
                        ' key is wrapped in doubled single quotes so the whole list can later sit
                        ' inside a quoted SQL literal, while strDosWhere gets the bare key.
                        strWhere = strWhere & ",''" & flxList.get_TextMatrix(intCtr, 1) & "''"
                        strDosWhere = strDosWhere & "," & flxList.get_TextMatrix(intCtr, 1) & ""

                    End If
                Next intCtr
                ' Mid from position 2 drops the leading comma, and on an empty string it returns
                ' an empty string. Example: ticked keys R1 and R2 give ",''R1'',''R2''", which
                ' becomes "''R1'',''R2''", and strDosWhere becomes "R1,R2".
                strWhere = Mid(strWhere, 2, Len(strWhere))
                strDosWhere = Mid(strDosWhere, 2, Len(strDosWhere))
                ' Wraps the list as a quoted, parenthesised literal, e.g. "'(''R1'',''R2'')'".
                ' With no rows ticked the result is "'()'" and strDosWhere stays empty; nothing
                ' here stops the print call from going ahead.
                strWhere = "'(" & strWhere & ")'"
                ' Marks that the from/to pickers hold a user-chosen range, so the block below must
                ' not overwrite them.
                blnDateFlag = True
            Else
                ' Same literal shape as the list case, built from the key kept in the Tag of
                ' txtRgaNo rather than its visible text; e.g. a Tag of R7 gives "'(''R7'')'" and a
                ' plain "R7".
                strWhere = "'(''" & txtRgaNo.Tag & "'')'"
                strDosWhere = txtRgaNo.Tag
            End If

            ' Chooses the printer class. Each company code maps to one class for requests
            ' (blnRGARequest) and one for documents. Several codes share the common bsRGARequest
            ' class for requests, and TBLT and TBHP share bsRGATablet for documents.
            If gstrPrintingCompCode = "WNPL" Then
                If blnRGARequest Then
                    objRGA = New DosPrinting.bsRGARequestElderia
                Else
                    objRGA = New DosPrinting.bsRGAPrintElderia
                End If
            ElseIf gstrPrintingCompCode = "ELDP" Then
                If blnRGARequest Then
                    objRGA = New DosPrinting.bsRGARequestElder
                Else
                    objRGA = New DosPrinting.bsRGAElder
                End If
            ElseIf gstrPrintingCompCode = "ZENP" Then
                If blnRGARequest Then
                    objRGA = New DosPrinting.bsRGARequestZen
                Else
                    objRGA = New DosPrinting.bsRGAZen
                End If
            ElseIf gstrPrintingCompCode = "NORNEREN" Then
                If blnRGARequest Then
                    objRGA = New DosPrinting.bsRGARequestNorneren
                Else
                    objRGA = New DosPrinting.bsRGANorneren
                End If
            ElseIf gstrPrintingCompCode = "HEXN" Then
                If blnRGARequest Then
                    objRGA = New DosPrinting.bsRGARequest
                Else
                    objRGA = New DosPrinting.bsRGAHexagon
                End If
            ElseIf gstrPrintingCompCode = "TBLT" Then
                If blnRGARequest Then
                    objRGA = New DosPrinting.bsRGARequest
                Else
                    objRGA = New DosPrinting.bsRGATablet
                End If
            ElseIf gstrPrintingCompCode = "TBHP" Then
                If blnRGARequest Then
                    objRGA = New DosPrinting.bsRGARequest
                Else
                    objRGA = New DosPrinting.bsRGATablet
                End If
            ElseIf gstrPrintingCompCode = "GLEN" Then
                If blnRGARequest Then
                    objRGA = New DosPrinting.bsRGARequest
                Else
                    objRGA = New DosPrinting.bsRGAFentafen
                End If
            ElseIf gstrPrintingCompCode = "ADGL" Then
                If blnRGARequest Then
                    objRGA = New DosPrinting.bsRGARequest
                Else
                    objRGA = New DosPrinting.bsRGAAdd
                End If

            ElseIf gstrPrintingCompCode = "BSVL" Then
                If blnRGARequest Then
                    objRGA = New DosPrinting.bsRGARequest
                Else
                    objRGA = New DosPrinting.bsRGAbsv
                End If

            ElseIf gstrPrintingCompCode = "BESN" Then
                If blnRGARequest Then
                    objRGA = New DosPrinting.bsRGARequestAlmerix
                Else
                    objRGA = New DosPrinting.bsRGAAlmerix
                End If
            ElseIf gstrPrintingCompCode = "SDMN" Then
                If blnRGARequest Then
                    objRGA = New DosPrinting.bsRGARequest
                Else
                    objRGA = New DosPrinting.bsRGASted
                End If
            ElseIf gstrPrintingCompCode = "MDMR" Then
                If blnRGARequest Then
                    objRGA = New DosPrinting.bsRGARequest
                Else
                    objRGA = New DosPrinting.bsRGAGarvoro
                End If
            ElseIf gstrPrintingCompCode = "ELAN" Then
                If blnRGARequest Then
                    objRGA = New DosPrinting.bsRGARequest
                Else
                    objRGA = New DosPrinting.bsRGAElan
                End If
            ElseIf gstrPrintingCompCode = "SLPL" Then
                If blnRGARequest Then
                    objRGA = New DosPrinting.bsRGARequest
                Else
                    objRGA = New DosPrinting.bsRGANorbenia
                End If
            ElseIf gstrPrintingCompCode = "PLTI" Then
                If blnRGARequest Then
                    objRGA = New DosPrinting.bsRGARequest
                Else
                    objRGA = New DosPrinting.bsRGAElrito
                End If
            ElseIf gstrPrintingCompCode = "EMNX" Then
                If blnRGARequest Then
                    objRGA = New DosPrinting.bsRGARequest
                Else
                    objRGA = New DosPrinting.bsRGADorrilio
                End If
            ElseIf gstrPrintingCompCode = "FDLT" Then
                If blnRGARequest Then
                    objRGA = New DosPrinting.bsRGARequest
                Else
                    objRGA = New DosPrinting.bsRGAFidelity
                End If
            ElseIf gstrPrintingCompCode = "SNPL" Then
                If blnRGARequest Then
                    objRGA = New DosPrinting.bsRGARequest
                Else
                    objRGA = New DosPrinting.bsRGASunrise
                End If
            Else
                ' Any company code not listed above gets the generic request or document class.
                If blnRGARequest Then
                    objRGA = New DosPrinting.bsRGARequest
                Else
                    objRGA = New DosPrinting.bsRGAPrint
                End If
            End If


            ' For a single open document, the from/to pickers on the form are set to that
            ' document's date. Branches below that pass the picker range then print exactly that
            ' one day.
            If Not blnDateFlag Then
                dtpFromDate.Value = DtpRGADate.Value
                dtpToDate.Value = DtpRGADate.Value
            End If

            ' The PrintDocument call must match the chosen class. Some branches pass a date range
            ' as two extra arguments in MM/dd/yyyy form, while others pass only 13 arguments.
            ' Request layouts pass 630 and the request report name, where document layouts pass
            ' 624 and the document report name.
            If gstrPrintingCompCode = "TBLT" Then

                ' TBLT always passes the open document's date as both ends of the range, even when
                ' printing ticked rows from the list.
                objRGA.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strDosWhere, 66, 624, _
                "B", "D", "Dos Print Doc", "SndRptRgaDocument", gstrFilePath_IbisParameter, strWhere, _
                VB.Format(DtpRGADate.Value, "MM/dd/yyyy"), VB.Format(DtpRGADate.Value, "MM/dd/yyyy"))
                objRGA = Nothing
            ElseIf gstrPrintingCompCode = "TBHP" Then

                ' TBHP uses the same class and report as TBLT but passes the picker range, so list
                ' printing follows the user's dates.
                objRGA.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strDosWhere, 66, 624, _
                "B", "D", "Dos Print Doc", "SndRptRgaDocument", gstrFilePath_IbisParameter, strWhere, _
                VB.Format(dtpFromDate.Value, "MM/dd/yyyy"), VB.Format(dtpToDate.Value, "MM/dd/yyyy"))
                objRGA = Nothing
            ElseIf gstrPrintingCompCode = "ELDP" Then
                ' ELDP passes the picker range only for requests; its document print takes no
                ' dates.
                If blnRGARequest Then
                    objRGA.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strDosWhere, 66, 630, _
                    "B", "D", "Dos Print Doc", "SndRptRGARequestDocument", gstrFilePath_IbisParameter, strWhere, _
                    VB.Format(dtpFromDate.Value, "MM/dd/yyyy"), VB.Format(dtpToDate.Value, "MM/dd/yyyy"))
                Else
                    objRGA.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strDosWhere, 66, 624, _
                    "B", "D", "Dos Print Doc", "SndRptRgaDocument", gstrFilePath_IbisParameter, strWhere)
                End If
            ElseIf gstrPrintingCompCode = "BSVL" Then
                If blnRGARequest Then
                    ' BSVL, BESN, ZENP and NORNEREN follow the same pattern: request or document
                    ' report chosen by the flag, and never a date range.
                    objRGA.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strDosWhere, 66, 630, _
                    "B", "D", "Dos Print Doc", "SndRptRGARequestDocument", gstrFilePath_IbisParameter, strWhere)
                Else
                    objRGA.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strDosWhere, 66, 624, _
                    "B", "D", "Dos Print Doc", "SndRptRgaDocument", gstrFilePath_IbisParameter, strWhere)
                End If
            ElseIf gstrPrintingCompCode = "WNPL" Then
                If blnRGARequest Then
                    objRGA.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strDosWhere, 66, 630, _
                    "B", "D", "Dos Print Doc", "SndRptRGARequestDocument", gstrFilePath_IbisParameter, strWhere, _
                    VB.Format(dtpFromDate.Value, "MM/dd/yyyy"), VB.Format(dtpToDate.Value, "MM/dd/yyyy"))
                Else
                    ' WNPL documents, like TBLT, always pass the open document's date, while WNPL
                    ' requests use the picker range.
                    objRGA.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strDosWhere, 66, 624, _
                    "B", "D", "Dos Print Doc", "SndRptRgaDocument", gstrFilePath_IbisParameter, strWhere, _
                    VB.Format(DtpRGADate.Value, "MM/dd/yyyy"), VB.Format(DtpRGADate.Value, "MM/dd/yyyy"))
                End If
                objRGA = Nothing
            ElseIf gstrPrintingCompCode = "BESN" Then
                If blnRGARequest Then
                    objRGA.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strDosWhere, 66, 630, _
                    "B", "D", "Dos Print Doc", "SndRptRGARequestDocument", gstrFilePath_IbisParameter, strWhere)
                Else
                    objRGA.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strDosWhere, 66, 624, _
                    "B", "D", "Dos Print Doc", "SndRptRgaDocument", gstrFilePath_IbisParameter, strWhere)
                End If
            ElseIf gstrPrintingCompCode = "ZENP" Then
                If blnRGARequest Then
                    objRGA.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strDosWhere, 66, 630, _
                    "B", "D", "Dos Print Doc", "SndRptRGARequestDocument", gstrFilePath_IbisParameter, strWhere)
                Else
                    objRGA.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strDosWhere, 66, 624, _
                    "B", "D", "Dos Print Doc", "SndRptRgaDocument", gstrFilePath_IbisParameter, strWhere)
                End If

            ElseIf gstrPrintingCompCode = "PLTI" Then
                If blnRGARequest Then
                    ' PLTI and EMNX pass the picker range for both requests and documents,
                    ' differing only in the layout value and report name.
                    objRGA.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strDosWhere, 66, 630, _
                    "B", "D", "Dos Print Doc", "SndRptRGARequestDocument", gstrFilePath_IbisParameter, strWhere, _
                    VB.Format(dtpFromDate.Value, "MM/dd/yyyy"), VB.Format(dtpToDate.Value, "MM/dd/yyyy"))
                Else
                    objRGA.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strDosWhere, 66, 624, _
                    "B", "D", "Dos Print Doc", "SndRptRgaDocument", gstrFilePath_IbisParameter, strWhere, _
                    VB.Format(dtpFromDate.Value, "MM/dd/yyyy"), VB.Format(dtpToDate.Value, "MM/dd/yyyy"))
                End If
            ElseIf gstrPrintingCompCode = "HEXN" Then
                ' HEXN makes the same document-report call whether the object built above was
                ' bsRGARequest or bsRGAHexagon.
                objRGA.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strDosWhere, 66, 624, _
                "B", "D", "Dos Print Doc", "SndRptRgaDocument", gstrFilePath_IbisParameter, strWhere, _
                VB.Format(dtpFromDate.Value, "MM/dd/yyyy"), VB.Format(dtpToDate.Value, "MM/dd/yyyy"))
                objRGA = Nothing
            ElseIf gstrPrintingCompCode = "NORNEREN" Then

                If blnRGARequest Then
                    objRGA.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strDosWhere, 66, 630, _
                    "B", "D", "Dos Print Doc", "SndRptRGARequestDocument", gstrFilePath_IbisParameter, strWhere)
                Else
                    objRGA.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strDosWhere, 66, 624, _
                    "B", "D", "Dos Print Doc", "SndRptRgaDocument", gstrFilePath_IbisParameter, strWhere)
                End If
            ElseIf gstrPrintingCompCode = "EMNX" Then

                If blnRGARequest Then
                    objRGA.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strDosWhere, 66, 630, _
                    "B", "D", "Dos Print Doc", "SndRptRGARequestDocument", gstrFilePath_IbisParameter, strWhere, _
                    VB.Format(dtpFromDate.Value, "MM/dd/yyyy"), VB.Format(dtpToDate.Value, "MM/dd/yyyy"))
                Else
                    objRGA.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strDosWhere, 66, 624, _
                    "B", "D", "Dos Print Doc", "SndRptRgaDocument", gstrFilePath_IbisParameter, strWhere, _
                    VB.Format(dtpFromDate.Value, "MM/dd/yyyy"), VB.Format(dtpToDate.Value, "MM/dd/yyyy"))
                End If

            Else

                ' Reached by GLEN, ADGL, SDMN, MDMR, ELAN, SLPL, FDLT, SNPL and any unlisted code,
                ' whatever the request flag: a 13-argument call with the document report name and
                ' no dates.
                objRGA.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strDosWhere, 66, 624, _
                "B", "D", "Dos Print Doc", "SndRptRgaDocument", gstrFilePath_IbisParameter, strWhere)

                objRGA = Nothing
            End If
        End If
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ' Exit Sub keeps the normal path from running into the error handler.
        Exit Sub

ErrHand:

        Me.Cursor = System.Windows.Forms.Cursors.Default
        ' Reports the captured error through ShowErrors after the cursor is restored; nothing is
        ' retried.
        Call ShowErrors(Err)
    End Sub

#End Region
End Class
