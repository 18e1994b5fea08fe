Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports BusServices.WsOrdProcess
Imports Utilities
Imports Microsoft.VisualBasic.DateAndTime
Imports IBISComboBox.IBISComboBox
Partial Public Class FrmOrderProcess
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints the invoices or stock transfer notes ticked in FgrInvoice. The ticked document
    ''' numbers are built into two comma-joined strings: one in quoted SQL-literal form and one
    ''' plain. TranType and gstrSubTranType decide between the invoice printer classes and the STN
    ''' printer classes. gstrPrintingCompCode then picks the class, and a second If chain on the
    ''' same code picks the argument list for its PrintDocument call. The cursor shows busy for the
    ''' whole run and is restored on every exit path, including errors, which are reported in a
    ''' message box and not rethrown.
    ''' </summary>
    Private Sub CmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdPrint.Click
        ' Declared as Object so PrintDocument is bound at run time; this is what lets each printer
        ' class take a different number of arguments. A class or argument-count mismatch only
        ' surfaces as an exception when the call runs.
        Dim VarPrint As Object = Nothing
        Try
            ' Busy cursor for the whole print run; each exit path below sets it back to Default.
            Cursor = System.Windows.Forms.Cursors.AppStarting

            ' StrInvoiceNo is the list in quoted form that goes to PrintDocument as the document
            ' filter; StrPrintInvoiceNo is the same numbers, comma-joined without quotes.
            Dim StrInvoiceNo, StrPrintInvoiceNo As String
            Dim lngCnt As Integer
            Dim ObjWsOrdProcess As WsOrdProcess
            Dim strClassStn As String
            ' Both lists start empty, and an empty StrInvoiceNo after the loop is the only sign
            ' that nothing was ticked.
            StrInvoiceNo = "" : StrPrintInvoiceNo = ""
            ' Starts at row 1, so row 0 is never read; a grid with one row or none runs no
            ' iterations and ends in the "No ... Selected" message.
            For lngCnt = 1 To FgrInvoice.Rows - 1
                ' Column 34 carries the print tick and must be exactly "Y"; column 0 holds the
                ' document number.
                If FgrInvoice.TextMatrix(lngCnt, 34) = "Y" Then
                    ' Each number is prefixed with a comma and wrapped in doubled single quotes;
                    ' ticking A1 and A2 gives ",''A1'',''A2''".
                    StrInvoiceNo = StrInvoiceNo & "," & "''" & FgrInvoice.TextMatrix(lngCnt, 0) & "''"
                    ' Same numbers unquoted, so A1 and A2 give ",A1,A2".
                    StrPrintInvoiceNo = StrPrintInvoiceNo & "," & FgrInvoice.TextMatrix(lngCnt, 0) & ""
                End If
            Next
            ' This is empty only when no row was ticked; a ticked row with a blank number still
            ' adds ",''''", so it passes this test.
            If Trim(StrInvoiceNo) = "" Then
                ' IIf names the document type for the message; any TranType other than "INV" reads
                ' as "STN".
                MsgBox("No " & IIf(TranType = "INV", "Invoice", "STN") & " Selected For Print", MsgBoxStyle.Information, "Message")
                Cursor = System.Windows.Forms.Cursors.Default
                ' Leaves before any printer object is created; the cursor was already reset on the
                ' line above.
                Exit Sub
            Else
                ' Mid from position 2 drops the leading comma; asking for Len characters is more
                ' than remain, so Mid simply returns the rest of the string.
                StrInvoiceNo = Mid(StrInvoiceNo, 2, Len(StrInvoiceNo))
                StrPrintInvoiceNo = Mid(StrPrintInvoiceNo, 2, Len(StrPrintInvoiceNo))
                ' Wraps the whole list in single quotes and parentheses; A1 and A2 end as
                ' "'(''A1'',''A2'')'", a quoted SQL string literal whose content, with each
                ' doubled quote read as one, is ('A1','A2').
                StrInvoiceNo = "'(" & StrInvoiceNo & ")'"
            End If
            ' Plain invoices use the invoice classes; "STN", or "INV" with "G" in gstrSubTranType,
            ' uses the STN classes below. VB's And and Or evaluate both sides, so
            ' gstrSubTranType.Contains runs whatever TranType is. A TranType matching neither
            ' branch prints nothing.
            If (TranType = "INV" And Not gstrSubTranType.Contains("G")) Then
                ' gstrPrintingCompCode is compared as an exact string against each code; the first
                ' match creates the printer class, and unmatched codes reach the Else default.
                If (gstrPrintingCompCode = "WNPL") Then
                    VarPrint = New DosPrinting.bsInvoiceWanbury
                ElseIf (gstrPrintingCompCode = "MCPK") Then
                    VarPrint = New DosPrinting.bsInvoiceMicroPark
                ElseIf (gstrPrintingCompCode = "CHFL") Then
                    VarPrint = New DosPrinting.bsInvoiceMicroCherrishFlorrish
                ElseIf (gstrPrintingCompCode = "MASH") Then
                    VarPrint = New DosPrinting.bsInvoiceMas
                ElseIf (gstrPrintingCompCode = "ELDP") Then
                    VarPrint = New DosPrinting.bsInvoiceElder
                ElseIf (gstrPrintingCompCode = "ZENP") Then
                    ' The test runs on the whole joined list, so a single selected number
                    ' containing "OR10" anywhere sends the entire batch to the generic class.
                    If StrInvoiceNo.Contains("OR10") Then
                        VarPrint = New DosPrinting.bsInvoiceZenGeneric
                    Else
                        VarPrint = New DosPrinting.bsInvoiceZEN
                    End If
                ElseIf (gstrPrintingCompCode = "HEXN") Then
                    VarPrint = New DosPrinting.bsInvoiceHexagon
                ElseIf (gstrPrintingCompCode = "TBLT") Then
                    VarPrint = New DosPrinting.bsInvoiceTablet
                ElseIf (gstrPrintingCompCode = "MOLE") Then
                    VarPrint = New DosPrinting.bsInvoiceMolekule
                ElseIf (gstrPrintingCompCode = "AREX") Then
                    VarPrint = New DosPrinting.bsInvoiceArex
                ElseIf (gstrPrintingCompCode = "TBHP") Then
                    VarPrint = New DosPrinting.bsInvoiceTablet
                ElseIf (gstrPrintingCompCode = "PCIL") Then
                    VarPrint = New DosPrinting.bsInvPCIL
                ElseIf (gstrPrintingCompCode = "BSVL") Then
                    VarPrint = New DosPrinting.bsInvoiceBSV
                ElseIf (gstrPrintingCompCode = "BESN") Then
                    VarPrint = New DosPrinting.bsInvoiceBesins
                ElseIf (gstrPrintingCompCode = "SDMN") Then
                    VarPrint = New DosPrinting.bsInvoiceSted
                ElseIf (gstrPrintingCompCode = "MDMR") Then
                    VarPrint = New DosPrinting.bsInvoiceMedmanor
                ElseIf (gstrPrintingCompCode = "ELAN") Then
                    VarPrint = New DosPrinting.bsInvoiceElan
                ElseIf (gstrPrintingCompCode = "PLTI") Then
                    VarPrint = New DosPrinting.bsInvoicePlethico
                ElseIf (gstrPrintingCompCode = "VSCN") Then
                    VarPrint = New DosPrinting.bsInvoiceWiscon
                ElseIf (gstrPrintingCompCode = "SLPL") Then
                    VarPrint = New DosPrinting.bsInvoiceShreya
                ElseIf (gstrPrintingCompCode = "EMNX") Then
                    VarPrint = New DosPrinting.bsInvoiceEmenox
                ElseIf (gstrPrintingCompCode = "SNPL") Then
                    VarPrint = New DosPrinting.bsInvoiceSunrise
                ElseIf (gstrPrintingCompCode = "GLEN") Then
                    ' For this code the class is chosen per location by asking the WsOrdProcess
                    ' service instead of being fixed here.
                    ObjWsOrdProcess = New WsOrdProcess
                    Dim ObjBTypes As String = ""
                    ObjBTypes = "DosInvDocument"
                    ' Asks for the class name registered for gStrLocCode under the document type
                    ' "DosInvDocument".
                    strClassStn = ObjWsOrdProcess.getClassName(gStrLocCode, ObjBTypes)
                    ' Only a non-empty name from the service leads to a class being chosen here.
                    If Not strClassStn = "" Then
                        ' The exact returned name selects the CnF class; any other non-empty name
                        ' selects the distributor class.
                        If strClassStn = "bsInvoiceGlenmarksCnF" Then
                            VarPrint = New DosPrinting.bsInvoiceGlenmarksCnF
                        Else
                            VarPrint = New DosPrinting.bsInvoiceGlenmarksDist
                        End If
                    Else
                        ' No class name is registered for this location, so there is no printer
                        ' to call; report it and stop here.
                        Cursor = System.Windows.Forms.Cursors.Default
                        MsgBox("No Invoice Print Format Defined For Location " & gStrLocCode, MsgBoxStyle.Information, "Message")
                        Exit Sub
                    End If
                ElseIf (gstrPrintingCompCode = "ADGL") Then
                    VarPrint = New DosPrinting.bsInvoiceAdd
                Else
                    ' Unknown codes get the same class as "WNPL".
                    VarPrint = New DosPrinting.bsInvoiceWanbury
                End If
                ' Second chain on the same code picks the PrintDocument argument list; it is
                ' separate from the class choice, so adding a code means updating both chains.
                If (gstrPrintingCompCode = "ELDP") Then
                    ' Shared shape for invoices: company, location, the col2 value of the selected
                    ' CmbLob item, user, the quoted list, 66, a width-like figure, "B", "D", the
                    ' report name, the parameter file path, the plain list, BlnValue, an empty
                    ' string, the CmbLob text, then the date range. CmbLob must have an item
                    ' selected, or the late-bound col2 read throws and the Catch reports it.
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, CmbLob.SelectedItem.col2, gstrUserId, StrInvoiceNo, 66, 602, "B", "D", "SndRptInvoiceDocument", gstrFilePath_IbisParameter, StrPrintInvoiceNo, BlnValue, "", CmbLob.Text, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "TBLT") Then
                    ' "TBLT", "TBHP" and "GLEN" pass 657 as the seventh argument; every other
                    ' listed invoice code passes 602.
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, CmbLob.SelectedItem.col2, gstrUserId, StrInvoiceNo, 66, 657, "B", "D", "SndRptInvoiceDocument", gstrFilePath_IbisParameter, StrPrintInvoiceNo, BlnValue, "", CmbLob.Text, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "TBHP") Then
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, CmbLob.SelectedItem.col2, gstrUserId, StrInvoiceNo, 66, 657, "B", "D", "SndRptInvoiceDocument", gstrFilePath_IbisParameter, StrPrintInvoiceNo, BlnValue, "", CmbLob.Text, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "GLEN") Then
                    ' 657 is passed here whichever of the two class choices the service produced.
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, CmbLob.SelectedItem.col2, gstrUserId, StrInvoiceNo, 66, 657, "B", "D", "SndRptInvoiceDocument", gstrFilePath_IbisParameter, StrPrintInvoiceNo, BlnValue, "", CmbLob.Text, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "ADGL") Then
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, CmbLob.SelectedItem.col2, gstrUserId, StrInvoiceNo, 66, 602, "B", "D", "SndRptInvoiceDocument", gstrFilePath_IbisParameter, StrPrintInvoiceNo, BlnValue, "", CmbLob.Text, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "PCIL") Then
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, CmbLob.SelectedItem.col2, gstrUserId, StrInvoiceNo, 66, 602, "B", "D", "SndRptInvoiceDocument", gstrFilePath_IbisParameter, StrPrintInvoiceNo, BlnValue, "", CmbLob.Text, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "AREX") Then
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, CmbLob.SelectedItem.col2, gstrUserId, StrInvoiceNo, 66, 602, "B", "D", "SndRptInvoiceDocument", gstrFilePath_IbisParameter, StrPrintInvoiceNo, BlnValue, "", CmbLob.Text, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "MOLE") Then
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, CmbLob.SelectedItem.col2, gstrUserId, StrInvoiceNo, 66, 602, "B", "D", "SndRptInvoiceDocument", gstrFilePath_IbisParameter, StrPrintInvoiceNo, BlnValue, "", CmbLob.Text, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "BSVL") Then
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, CmbLob.SelectedItem.col2, gstrUserId, StrInvoiceNo, 66, 602, "B", "D", "SndRptInvoiceDocument", gstrFilePath_IbisParameter, StrPrintInvoiceNo, BlnValue, "", CmbLob.Text, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "BESN") Then
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, CmbLob.SelectedItem.col2, gstrUserId, StrInvoiceNo, 66, 602, "B", "D", "SndRptInvoiceDocument", gstrFilePath_IbisParameter, StrPrintInvoiceNo, BlnValue, "", CmbLob.Text, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "SDMN") Then
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, CmbLob.SelectedItem.col2, gstrUserId, StrInvoiceNo, 66, 602, "B", "D", "SndRptInvoiceDocument", gstrFilePath_IbisParameter, StrPrintInvoiceNo, BlnValue, "", CmbLob.Text, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "HEXN") Then
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, CmbLob.SelectedItem.col2, gstrUserId, StrInvoiceNo, 66, 602, "B", "D", "SndRptInvoiceDocument", gstrFilePath_IbisParameter, StrPrintInvoiceNo, BlnValue, "", CmbLob.Text, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "MDMR") Then
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, CmbLob.SelectedItem.col2, gstrUserId, StrInvoiceNo, 66, 602, "B", "D", "SndRptInvoiceDocument", gstrFilePath_IbisParameter, StrPrintInvoiceNo, BlnValue, "", CmbLob.Text, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "ELAN") Then
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, CmbLob.SelectedItem.col2, gstrUserId, StrInvoiceNo, 66, 602, "B", "D", "SndRptInvoiceDocument", gstrFilePath_IbisParameter, StrPrintInvoiceNo, BlnValue, "", CmbLob.Text, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "PLTI") Then
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, CmbLob.SelectedItem.col2, gstrUserId, StrInvoiceNo, 66, 602, "B", "D", "SndRptInvoiceDocument", gstrFilePath_IbisParameter, StrPrintInvoiceNo, BlnValue, "", CmbLob.Text, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "VSCN") Then
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, CmbLob.SelectedItem.col2, gstrUserId, StrInvoiceNo, 66, 602, "B", "D", "SndRptInvoiceDocument", gstrFilePath_IbisParameter, StrPrintInvoiceNo, BlnValue, "", CmbLob.Text, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "SLPL") Then
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, CmbLob.SelectedItem.col2, gstrUserId, StrInvoiceNo, 66, 602, "B", "D", "SndRptInvoiceDocument", gstrFilePath_IbisParameter, StrPrintInvoiceNo, BlnValue, "", CmbLob.Text, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "EMNX") Then
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, CmbLob.SelectedItem.col2, gstrUserId, StrInvoiceNo, 66, 602, "B", "D", "SndRptInvoiceDocument", gstrFilePath_IbisParameter, StrPrintInvoiceNo, BlnValue, "", CmbLob.Text, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "MCPK") Then
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, CmbLob.SelectedItem.col2, gstrUserId, StrInvoiceNo, 66, 602, "B", "D", "SndRptInvoiceDocument", gstrFilePath_IbisParameter, StrPrintInvoiceNo, BlnValue, "", CmbLob.Text, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "CHFL") Then
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, CmbLob.SelectedItem.col2, gstrUserId, StrInvoiceNo, 66, 602, "B", "D", "SndRptInvoiceDocument", gstrFilePath_IbisParameter, StrPrintInvoiceNo, BlnValue, "", CmbLob.Text, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "MASH") Then
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, CmbLob.SelectedItem.col2, gstrUserId, StrInvoiceNo, 66, 602, "B", "D", "SndRptInvoiceDocument", gstrFilePath_IbisParameter, StrPrintInvoiceNo, BlnValue, "", CmbLob.Text, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "SNPL") Then
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, CmbLob.SelectedItem.col2, gstrUserId, StrInvoiceNo, 66, 602, "B", "D", "SndRptInvoiceDocument", gstrFilePath_IbisParameter, StrPrintInvoiceNo, BlnValue, "", CmbLob.Text, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                Else
                    ' Reached by "WNPL", "ZENP" and any unlisted code; the call stops after
                    ' CmbLob.Text, so these classes get no date range.
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, CmbLob.SelectedItem.col2, gstrUserId, StrInvoiceNo, 66, 602, "B", "D", "SndRptInvoiceDocument", gstrFilePath_IbisParameter, StrPrintInvoiceNo, BlnValue, "", CmbLob.Text)
                End If
                ' Drops this form's reference to the printer object; nothing here disposes or
                ' closes it.
                VarPrint = Nothing
            ElseIf (TranType = "STN" Or (TranType = "INV" And gstrSubTranType.Contains("G"))) Then
                ' Also reached by "INV" documents whose sub-type contains "G", so those invoices
                ' print through the STN classes and the STN report name.
                If (gstrPrintingCompCode = "WNPL") Then
                    VarPrint = New DosPrinting.bsSTNWanbury
                ElseIf (gstrPrintingCompCode = "MCPK") Then
                    VarPrint = New DosPrinting.bsSTNMicropark
                ElseIf (gstrPrintingCompCode = "CHFL") Then
                    VarPrint = New DosPrinting.bsSTNMicroCherrishFlorrish
                ElseIf (gstrPrintingCompCode = "MASH") Then
                    VarPrint = New DosPrinting.bsSTNMas
                ElseIf (gstrPrintingCompCode = "ELDP") Then
                    VarPrint = New DosPrinting.bsSTNElder
                ElseIf (gstrPrintingCompCode = "ZENP") Then
                    ' Unlike the invoice chain, "ZENP" always uses one STN class; there is no
                    ' "OR10" split here.
                    VarPrint = New DosPrinting.bsSTNZen
                ElseIf (gstrPrintingCompCode = "TBLT") Then
                    VarPrint = New DosPrinting.bsSTNTablet
                ElseIf (gstrPrintingCompCode = "MOLE") Then
                    VarPrint = New DosPrinting.bsSTNMolekule
                ElseIf (gstrPrintingCompCode = "AREX") Then
                    VarPrint = New DosPrinting.bsSTNArex
                ElseIf (gstrPrintingCompCode = "TBHP") Then
                    VarPrint = New DosPrinting.bsSTNTablet
                ElseIf (gstrPrintingCompCode = "HEXN") Then
                    VarPrint = New DosPrinting.bsSTNHexagon
                ElseIf (gstrPrintingCompCode = "GLEN") Then
                    VarPrint = New DosPrinting.bsSTNGlenmarks
                ElseIf (gstrPrintingCompCode = "ADGL") Then
                    VarPrint = New DosPrinting.bsSTNAdd
                ElseIf (gstrPrintingCompCode = "PCIL") Then
                    VarPrint = New DosPrinting.bsSTNPCIL
                ElseIf (gstrPrintingCompCode = "BSVL") Then
                    VarPrint = New DosPrinting.bsSTNBSV
                ElseIf (gstrPrintingCompCode = "BESN") Then
                    VarPrint = New DosPrinting.bsSTNBesins
                ElseIf (gstrPrintingCompCode = "SDMN") Then
                    VarPrint = New DosPrinting.bsSTNstedman
                ElseIf (gstrPrintingCompCode = "MDMR") Then
                    VarPrint = New DosPrinting.bsSTNMedmanor
                ElseIf (gstrPrintingCompCode = "ELAN") Then
                    VarPrint = New DosPrinting.bsSTNElan
                ElseIf (gstrPrintingCompCode = "VSCN") Then
                    VarPrint = New DosPrinting.bsSTNWiscon
                ElseIf (gstrPrintingCompCode = "SLPL") Then
                    VarPrint = New DosPrinting.bsSTNShreya
                ElseIf (gstrPrintingCompCode = "EMNX") Then
                    VarPrint = New DosPrinting.bsSTNEmenox
                ElseIf (gstrPrintingCompCode = "SNPL") Then
                    VarPrint = New DosPrinting.bsSTNSunrise
                Else
                    ' Unlisted codes fall back to the same class as "WNPL"; "PLTI" has no STN
                    ' case, so it lands here as well.
                    VarPrint = New DosPrinting.bsSTNWanbury
                End If

                ' STN calls pass the global gStrLOBCode rather than the CmbLob selection, and use
                ' the report name "SNDRPTSTNDOCUMENT"; the base call has twelve arguments, and
                ' most codes append the date range.
                If (gstrPrintingCompCode = "TBLT") Then
                    ' "TBLT" and "TBHP" pass 652 as the seventh argument and add the dates; the
                    ' other listed STN codes pass 603.
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, StrInvoiceNo, 66, 652, "B", "D", "SNDRPTSTNDOCUMENT", gstrFilePath_IbisParameter, StrPrintInvoiceNo, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "MOLE") Then
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, StrInvoiceNo, 66, 603, "B", "D", "SNDRPTSTNDOCUMENT", gstrFilePath_IbisParameter, StrPrintInvoiceNo, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "AREX") Then
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, StrInvoiceNo, 66, 603, "B", "D", "SNDRPTSTNDOCUMENT", gstrFilePath_IbisParameter, StrPrintInvoiceNo, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "TBHP") Then
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, StrInvoiceNo, 66, 652, "B", "D", "SNDRPTSTNDOCUMENT", gstrFilePath_IbisParameter, StrPrintInvoiceNo, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "ADGL") Then
                    ' "ADGL" is the only STN call that uses the full invoice-style tail: BlnValue,
                    ' an empty string and the CmbLob text before the dates.
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, StrInvoiceNo, 66, 603, "B", "D", "SNDRPTSTNDOCUMENT", gstrFilePath_IbisParameter, StrPrintInvoiceNo, BlnValue, "", CmbLob.Text, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "PCIL") Then
                    ' "PCIL" inserts one empty string between the plain list and the dates; "SDMN"
                    ' below uses the same shape.
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, StrInvoiceNo, 66, 603, "B", "D", "SNDRPTSTNDOCUMENT", gstrFilePath_IbisParameter, StrPrintInvoiceNo, "", Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "BSVL") Then
                    ' "BSVL" gets the bare twelve-argument call with 603 and no date range.
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, StrInvoiceNo, 66, 603, "B", "D", "SNDRPTSTNDOCUMENT", gstrFilePath_IbisParameter, StrPrintInvoiceNo)
                ElseIf (gstrPrintingCompCode = "BESN") Then
                    ' Dates are formatted with "MM/dd/yyyy"; under .NET format rules the "/"
                    ' becomes the current culture's date separator.
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, StrInvoiceNo, 66, 603, "B", "D", "SNDRPTSTNDOCUMENT", gstrFilePath_IbisParameter, StrPrintInvoiceNo, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "SDMN") Then
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, StrInvoiceNo, 66, 603, "B", "D", "SNDRPTSTNDOCUMENT", gstrFilePath_IbisParameter, StrPrintInvoiceNo, "", Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "HEXN") Then
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, StrInvoiceNo, 66, 603, "B", "D", "SNDRPTSTNDOCUMENT", gstrFilePath_IbisParameter, StrPrintInvoiceNo, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "MDMR") Then
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, StrInvoiceNo, 66, 603, "B", "D", "SNDRPTSTNDOCUMENT", gstrFilePath_IbisParameter, StrPrintInvoiceNo, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "ELAN") Then
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, StrInvoiceNo, 66, 603, "B", "D", "SNDRPTSTNDOCUMENT", gstrFilePath_IbisParameter, StrPrintInvoiceNo, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "VSCN") Then
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, StrInvoiceNo, 66, 603, "B", "D", "SNDRPTSTNDOCUMENT", gstrFilePath_IbisParameter, StrPrintInvoiceNo, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "SLPL") Then
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, StrInvoiceNo, 66, 603, "B", "D", "SNDRPTSTNDOCUMENT", gstrFilePath_IbisParameter, StrPrintInvoiceNo, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "EMNX") Then
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, StrInvoiceNo, 66, 603, "B", "D", "SNDRPTSTNDOCUMENT", gstrFilePath_IbisParameter, StrPrintInvoiceNo, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "CHFL") Then
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, StrInvoiceNo, 66, 603, "B", "D", "SNDRPTSTNDOCUMENT", gstrFilePath_IbisParameter, StrPrintInvoiceNo, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "MASH") Then
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, StrInvoiceNo, 66, 603, "B", "D", "SNDRPTSTNDOCUMENT", gstrFilePath_IbisParameter, StrPrintInvoiceNo, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf (gstrPrintingCompCode = "SNPL") Then
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, StrInvoiceNo, 66, 603, "B", "D", "SNDRPTSTNDOCUMENT", gstrFilePath_IbisParameter, StrPrintInvoiceNo, Strings.Format(DtpFrom.Value, "MM/dd/yyyy"), Strings.Format(DtpTo.Value, "MM/dd/yyyy"))
                Else
                    ' Reached by "WNPL", "MCPK", "ELDP", "ZENP", "GLEN", "PLTI" and any unlisted
                    ' code: twelve arguments, 652, no date range.
                    VarPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, StrInvoiceNo, 66, 652, "B", "D", "SNDRPTSTNDOCUMENT", gstrFilePath_IbisParameter, StrPrintInvoiceNo)
                End If
                ' Releases the STN printer reference the same way the invoice branch does.
                VarPrint = Nothing
            End If
            ' Restores the cursor after a completed print and also when TranType matched neither
            ' branch.
            Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            ' Any failure lands here, including late-bound call errors from a wrong argument count
            ' or a printer object that was never created.
            Cursor = System.Windows.Forms.Cursors.Default
            ' The exception ends with this message; nothing is rethrown and no printing already
            ' done is undone.
            MsgBox("Error :" & ex.Message, MsgBoxStyle.Information, "Message")
        End Try
    End Sub
End Class
