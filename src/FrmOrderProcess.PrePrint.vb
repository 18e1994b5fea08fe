Imports Microsoft.VisualBasic.ControlChars
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Math

Partial Public Class FrmOrderProcess
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds two comma-separated lists of document IDs from the rows ticked in FgrInvoice, then
    ''' creates the printing component that matches gstrPrintingCompCode and the transaction type
    ''' and passes it the lists with company, location, business line, user and date range. Invoices
    ''' take the first branch unless gstrSubTranType contains "G"; such invoices and all STNs take
    ''' the second. objStk is declared As Object, so every PrintDocument call is late-bound and its
    ''' member name and argument count are checked only at run time. Any failure, including a
    ''' late-binding mismatch, ends in the single Catch, which restores the cursor and shows the
    ''' message.
    ''' </summary>
    Private Sub cmdPrePrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrePrint.Click
        Dim i As Integer
        Dim objStk As Object
        Dim strDocIDs As String
        Dim strPayfileIDs As String

        Try
            Cursor = Cursors.AppStarting
            strDocIDs = ""
            strPayfileIDs = ""
            ' Starts at row 1, so row 0 is never read; column 34 holding "Y" marks a ticked row
            ' and column 0 supplies its ID.
            For i = 1 To FgrInvoice.Rows - 1
                If FgrInvoice.TextMatrix(i, 34) = "Y" Then
                    ' Each ID is wrapped in doubled single quotes, so ticked IDs A1 and B2 build
                    ' ",''A1'',''B2''".
                    strDocIDs = strDocIDs & "," & "''" & FgrInvoice.TextMatrix(i, 0) & "''"
                    ' The same IDs without quotes give ",A1,B2", the second list passed to every
                    ' component.
                    strPayfileIDs = strPayfileIDs & "," & (FgrInvoice.TextMatrix(i, 0)) & ""
                End If
            Next i
            ' strDocIDs stays empty only when no row was ticked; the cursor is reset here because
            ' the Exit Sub skips the reset at the end of the Try.
            If Trim(strDocIDs) = "" Then
                ' The message says "Invoice" for INV and "STN" for any other TranType.
                MsgBox("No " & IIf(TranType = "INV", "Invoice", "STN") & " Selected For Print", MsgBoxStyle.Information, "Message")
                Cursor = Cursors.Default
                Exit Sub
            End If

            ' Starting at position 2 drops the leading comma, turning ",''A1'',''B2''" into
            ' "''A1'',''B2''"; a length past the end just returns the rest of the string.
            strDocIDs = Mid(strDocIDs, 2, Len(strDocIDs))
            strPayfileIDs = Mid(strPayfileIDs, 2, Len(strPayfileIDs))
            ' The result is "'(''A1'',''B2'')'", a parenthesised list inside single quotes with
            ' the inner quotes doubled, which is how a SQL string literal holds a quoted IN list.
            strDocIDs = "'(" & strDocIDs & ")'"

            ' An invoice whose gstrSubTranType contains "G" skips this branch and is printed
            ' through the STN branch below.
            If TranType = "INV" And Not gstrSubTranType.Contains("G") Then
                ' Any code not listed here, including an empty one, falls through to the same
                ' class as "WNPL".
                If gstrPrintingCompCode = "WNPL" Then
                    objStk = New DosPrinting.bsInvoicePrePrintedEldeRia
                ElseIf gstrPrintingCompCode = "ELDP" Then
                    objStk = New DosPrinting.bsInvoicePrePrintedElder
                ElseIf gstrPrintingCompCode = "ZENP" Then
                    objStk = New DosPrinting.bsInvoiceZEN
                ElseIf gstrPrintingCompCode = "TBLT" Then
                    objStk = New DosPrinting.bsInvoicePrePrintedTablet
                ElseIf gstrPrintingCompCode = "NORNEREN" Then
                    objStk = New DosPrinting.bsInvoicePrePrintNorneren
                ElseIf gstrPrintingCompCode = "ELAN" Then
                    objStk = New DosPrinting.bsInvoicePrePrintedElan
                ElseIf gstrPrintingCompCode = "TBHP" Then
                    objStk = New DosPrinting.bsInvoicePrePrintedHospitalTablet
                ElseIf gstrPrintingCompCode = "ADGL" Then
                    objStk = New DosPrinting.bsInvoicePrePrintedAdd
                ElseIf gstrPrintingCompCode = "BSVL" Then
                    objStk = New DosPrinting.bsPrePrintedInvoiceBSV
                ElseIf gstrPrintingCompCode = "PCIL" Then
                    objStk = New DosPrinting.bsExciseInvoicePCIL
                ElseIf gstrPrintingCompCode = "BESN" Then
                    objStk = New DosPrinting.bsInvoicetext
                ElseIf gstrPrintingCompCode = "CHFL" Then
                    objStk = New DosPrinting.bsInvoiceMicroMivivioDalravotext
                Else
                    objStk = New DosPrinting.bsInvoicePrePrintedEldeRia
                End If
                ' Only "ELDP" calls PrintDocument1; every other code calls PrintDocument, and the
                ' branches differ only in the numeric argument after 66 and, for "PCIL", the
                ' report name.
                If gstrPrintingCompCode = "ELDP" Then
                    ' CmbLob.SelectedItem.col2 is read late-bound, so with no business line
                    ' selected SelectedItem is Nothing and the call throws into the Catch before
                    ' anything prints.
                    objStk.PrintDocument1(gStrCompCode, gStrLocCode, CmbLob.SelectedItem.col2, gstrUserId, strDocIDs, 66, 602, "B", "D", "SndRptInvoiceDocument",
                                        gstrFilePath_IbisParameter, strPayfileIDs, BlnValue, "", CmbLob.Text, Format(DtpFrom.Value, "MM/dd/yyyy"), Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf gstrPrintingCompCode = "TBLT" Then
                    objStk.PrintDocument(gStrCompCode, gStrLocCode, CmbLob.SelectedItem.col2, gstrUserId, strDocIDs, 66, 656, "B", "D", "SndRptInvoiceDocument",
                                        gstrFilePath_IbisParameter, strPayfileIDs, BlnValue, "", CmbLob.Text, Format(DtpFrom.Value, "MM/dd/yyyy"), Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf gstrPrintingCompCode = "TBHP" Then
                    objStk.PrintDocument(gStrCompCode, gStrLocCode, CmbLob.SelectedItem.col2, gstrUserId, strDocIDs, 66, 656, "B", "D", "SndRptInvoiceDocument",
                    gstrFilePath_IbisParameter, strPayfileIDs, BlnValue, "", CmbLob.Text, Format(DtpFrom.Value, "MM/dd/yyyy"), Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf gstrPrintingCompCode = "ADGL" Then
                    objStk.PrintDocument(gStrCompCode, gStrLocCode, CmbLob.SelectedItem.col2, gstrUserId, strDocIDs, 66, 601, "B", "D", "SndRptInvoiceDocument",
                    gstrFilePath_IbisParameter, strPayfileIDs, BlnValue, "", CmbLob.Text, Format(DtpFrom.Value, "MM/dd/yyyy"), Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf gstrPrintingCompCode = "NORNEREN" Then
                    objStk.PrintDocument(gStrCompCode, gStrLocCode, CmbLob.SelectedItem.col2, gstrUserId, strDocIDs, 66, 602, "B", "D", "SndRptInvoiceDocument",
                    gstrFilePath_IbisParameter, strPayfileIDs, BlnValue, "", CmbLob.Text, Format(DtpFrom.Value, "MM/dd/yyyy"), Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf gstrPrintingCompCode = "ELAN" Then
                    objStk.PrintDocument(gStrCompCode, gStrLocCode, CmbLob.SelectedItem.col2, gstrUserId, strDocIDs, 66, 602, "B", "D", "SndRptInvoiceDocument",
                    gstrFilePath_IbisParameter, strPayfileIDs, BlnValue, "", CmbLob.Text, Format(DtpFrom.Value, "MM/dd/yyyy"), Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf gstrPrintingCompCode = "BSVL" Then
                    objStk.PrintDocument(gStrCompCode, gStrLocCode, CmbLob.SelectedItem.col2, gstrUserId, strDocIDs, 66, 656, "B", "D", "SndRptInvoiceDocument",
                    gstrFilePath_IbisParameter, strPayfileIDs, BlnValue, "", CmbLob.Text, Format(DtpFrom.Value, "MM/dd/yyyy"), Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf gstrPrintingCompCode = "PCIL" Then
                    ' "PCIL" is the only invoice layout given "SndRptExciseInvoiceDocument"
                    ' instead of "SndRptInvoiceDocument".
                    objStk.PrintDocument(gStrCompCode, gStrLocCode, CmbLob.SelectedItem.col2, gstrUserId, strDocIDs, 66, 653, "B", "D", "SndRptExciseInvoiceDocument",
                    gstrFilePath_IbisParameter, strPayfileIDs, BlnValue, "", CmbLob.Text, Format(DtpFrom.Value, "MM/dd/yyyy"), Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf gstrPrintingCompCode = "BESN" Then
                    objStk.PrintDocument(gStrCompCode, gStrLocCode, CmbLob.SelectedItem.col2, gstrUserId, strDocIDs, 66, 602, "B", "D", "SndRptInvoiceDocument",
                    gstrFilePath_IbisParameter, strPayfileIDs, BlnValue, "", CmbLob.Text, Format(DtpFrom.Value, "MM/dd/yyyy"), Format(DtpTo.Value, "MM/dd/yyyy"))
                Else
                    ' The fallback call stops after CmbLob.Text and passes no date range, matching
                    ' the shorter argument list of the default component.
                    objStk.PrintDocument(gStrCompCode, gStrLocCode, CmbLob.SelectedItem.col2, gstrUserId, strDocIDs, 66, 602, "B", "D", "SndRptInvoiceDocument",
                                        gstrFilePath_IbisParameter, strPayfileIDs, BlnValue, "", CmbLob.Text)
                End If
                ' Dropping the reference lets the component be collected; a new instance is
                ' created on every click.
                objStk = Nothing
            ElseIf TranType = "STN" Or (TranType = "INV" And gstrSubTranType.Contains("G")) Then
                ' In this branch the business line comes from gStrLOBCode rather than the combo,
                ' except for "BESN" below.
                If gstrPrintingCompCode = "ELDP" Then
                    objStk = New DosPrinting.bsSTNElder
                    ' "ELDP" and the fallback pass only twelve arguments, ending at strPayfileIDs,
                    ' with no BlnValue, business line text or dates.
                    objStk.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strDocIDs, 66, 652, "B", "D", "SNDRPTSTNDOCUMENT", gstrFilePath_IbisParameter, strPayfileIDs)
                ElseIf gstrPrintingCompCode = "TBLT" Then
                    objStk = New DosPrinting.bsSTNPrePrintedTablet
                    objStk.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strDocIDs, 66, 652, "B", "D", "SNDRPTSTNDOCUMENT",
                        gstrFilePath_IbisParameter, strPayfileIDs, BlnValue, "", CmbLob.Text, Format(DtpFrom.Value, "MM/dd/yyyy"), Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf gstrPrintingCompCode = "TBHP" Then
                    objStk = New DosPrinting.bsSTNPrePrintedHospitalTablet
                    objStk.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strDocIDs, 66, 652, "B", "D", "SNDRPTSTNDOCUMENT",
                        gstrFilePath_IbisParameter, strPayfileIDs, BlnValue, "", CmbLob.Text, Format(DtpFrom.Value, "MM/dd/yyyy"), Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf gstrPrintingCompCode = "ADGL" Then
                    objStk = New DosPrinting.bsSTNPrePrintedAdd
                    objStk.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strDocIDs, 66, 603, "B", "D", "SNDRPTSTNDOCUMENT",
                        gstrFilePath_IbisParameter, strPayfileIDs, BlnValue, "", CmbLob.Text, Format(DtpFrom.Value, "MM/dd/yyyy"), Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf gstrPrintingCompCode = "PCIL" Then
                    ' "PCIL" creates no component and prints nothing here; it only makes
                    ' GrpStnExcise visible, and objStk stays Nothing.
                    GrpStnExcise.Visible = True
                ElseIf gstrPrintingCompCode = "BSVL" Then
                    objStk = New DosPrinting.bsSTNPrePrintedBSV
                    objStk.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strDocIDs, 66, 652, "B", "D", "SNDRPTSTNDOCUMENT",
                        gstrFilePath_IbisParameter, strPayfileIDs, BlnValue, "", CmbLob.Text, Format(DtpFrom.Value, "MM/dd/yyyy"), Format(DtpTo.Value, "MM/dd/yyyy"))
                ElseIf gstrPrintingCompCode = "BESN" Then
                    objStk = New DosPrinting.bsSTNtext
                    ' "BESN" uses the combo's business line and the invoice report name
                    ' "SndRptInvoiceDocument" with 602, exactly as its invoice call does.
                    objStk.PrintDocument(gStrCompCode, gStrLocCode, CmbLob.SelectedItem.col2, gstrUserId, strDocIDs, 66, 602, "B", "D", "SndRptInvoiceDocument",
                                        gstrFilePath_IbisParameter, strPayfileIDs, BlnValue, "", CmbLob.Text, Format(DtpFrom.Value, "MM/dd/yyyy"), Format(DtpTo.Value, "MM/dd/yyyy"))
                Else
                    objStk = New DosPrinting.bsSTNElderia
                    objStk.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strDocIDs, 66, 652, "B", "D", "SNDRPTSTNDOCUMENT",
                        gstrFilePath_IbisParameter, strPayfileIDs)
                End If
                ' Releases the STN component; for "PCIL" it is already Nothing.
                objStk = Nothing
            End If


            ' Reached whether or not a branch printed, since a TranType other than INV or STN
            ' matches neither branch and falls straight through.
            Cursor = Cursors.Default
        Catch ex As Exception
            Cursor = Cursors.Default
            ' The error is shown as an information box and not rethrown, so a failed print leaves
            ' the form open and usable.
            MsgBox("Error :" & ex.Message, MsgBoxStyle.Information, "Message")
        End Try
    End Sub

End Class
