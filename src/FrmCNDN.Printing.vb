Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Partial Public Class FrmCNDN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints the current note, or every note ticked in the list, through a layout object chosen by
    ''' note type and gstrPrintingCompCode. The method has no Try block, so a failure in a printer
    ''' class or a bad cast surfaces as an unhandled exception.
    ''' </summary>
    Private Sub CmdDosPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDosPrint.Click
        If MsgBox("Do You Wish To Dos Print..", MsgBoxStyle.YesNo, "Message") = MsgBoxResult.Yes Then
            ' Builds the quoted list argument the print classes expect. For example, Tag "CN01"
            ' becomes '(''CN01'')', the same shape the list loop builds from DOC_ID.
            Dim lngDocNumber As String = "'('" & "'" & txtDocNo.Tag & "'" & "')'"
            ' In single mode the document number comes from txtDocNo.Tag, not from the visible
            ' text. That Tag must already hold the note's id when the button is pressed.
            Dim strDocNumber As String = txtDocNo.Tag
            If gstrCDReasonType = "C000001" Then
                ' Declared As Object so that, with Option Strict Off, the PrintDocument call is
                ' late bound. Every class assigned here must expose a PrintDocument method taking
                ' these fourteen arguments, or the call throws at run time.
                Dim PrintDocument As Object
                If gstrPrintingCompCode = "ZENP" Then
                    PrintDocument = New DosPrinting.bsCNDNMiscCreditZen
                ElseIf gstrPrintingCompCode = "HEXN" Then
                    PrintDocument = New DosPrinting.bsCNDNMiscCreditHexagon
                ElseIf gstrPrintingCompCode = "TBLT" Then
                    PrintDocument = New DosPrinting.bsCNDNMiscCreditTablet
                ElseIf gstrPrintingCompCode = "MOLE" Then
                    PrintDocument = New DosPrinting.bsCNDNMiscCreditMolekule
                ElseIf gstrPrintingCompCode = "ELAN" Then
                    PrintDocument = New DosPrinting.bsCNDNMiscCreditElan
                ElseIf gstrPrintingCompCode = "AREX" Then
                    PrintDocument = New DosPrinting.bsCNDNMiscCreditArex
                ElseIf gstrPrintingCompCode = "TBHP" Then
                    ' "TBHP" shares the layout class used for "TBLT".
                    PrintDocument = New DosPrinting.bsCNDNMiscCreditTablet
                ElseIf gstrPrintingCompCode = "CHFL" Then
                    PrintDocument = New DosPrinting.bsCNDNMiscCreditMicroCherrishFlorrish
                ElseIf gstrPrintingCompCode = "MASH" Then
                    PrintDocument = New DosPrinting.bsCNDNMiscCreditMas
                ElseIf gstrPrintingCompCode = "ADGL" Then
                    PrintDocument = New DosPrinting.bsCNDNMiscCreditAdd
                ElseIf gstrPrintingCompCode = "PCIL" Then
                    PrintDocument = New DosPrinting.bsCNDNMiscCREDITPCIL
                ElseIf gstrPrintingCompCode = "BSVL" Then
                    PrintDocument = New DosPrinting.bsCreditMis
                ElseIf gstrPrintingCompCode = "BESN" Then
                    PrintDocument = New DosPrinting.bsCreditMisBesins
                ElseIf gstrPrintingCompCode = "SDMN" Then
                    PrintDocument = New DosPrinting.bsCNDNMisCreditSted
                ElseIf gstrPrintingCompCode = "MDMR" Then
                    PrintDocument = New DosPrinting.bsCNDNMisCreditMed
                ElseIf gstrPrintingCompCode = "PLTI" Then
                    PrintDocument = New DosPrinting.bsCNDNMiscCreditPlethico
                ElseIf gstrPrintingCompCode = "FDLT" Then
                    PrintDocument = New DosPrinting.bsCreditMisFidelity
                ElseIf gstrPrintingCompCode = "VSCN" Then
                    PrintDocument = New DosPrinting.bsCNDNMiscCreditWiscon
                ElseIf gstrPrintingCompCode = "EMNX" Then
                    PrintDocument = New DosPrinting.bsCNDNMiscCreditEmenox
                ElseIf gstrPrintingCompCode = "SLPL" Then
                    PrintDocument = New DosPrinting.bsCNDNMiscCreditShreya
                ElseIf gstrPrintingCompCode = "SNPL" Then
                    PrintDocument = New DosPrinting.bsCNDNMiscCreditSunrise

                Else
                    ' The default credit layout, used when the company code matches none of the
                    ' above.
                    PrintDocument = New DosPrinting.bsCNDNMiscCredit
                End If

                If tbCNDN.SelectedTab.Name = tbView.Name Then
                    Dim DS As New DataSet
                    DS = dgView.DataSource
                    ' Narrows the table's shared DefaultView to the rows ticked for printing, so
                    ' the loop below walks only those rows. The filter is set on the view itself,
                    ' not on a copy.
                    DS.Tables(0).DefaultView.RowFilter = "PRINT = 'Y'"
                    Dim drView As DataRowView
                    ' When no row is ticked, Count is zero and the loop prints nothing, without
                    ' any message.
                    For i As Integer = 0 To DS.Tables(0).DefaultView.Count - 1
                        drView = DS.Tables(0).DefaultView.Item(i)
                        ' Each ticked note is printed by its own call. DOC_DATE is formatted as
                        ' MM/dd/yyyy and passed as both date arguments, so every call covers
                        ' exactly one day.
                        PrintDocument.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, "'(''" & drView.Item("DOC_ID") & "'')'", 66, 622, "B", "D", "spSndRptCNDNMiscellaneous", gstrFilePath_IbisParameter, drView.Item("DOC_ID"), Format(drView.Item("DOC_DATE"), "MM/dd/yyyy"), Format(drView.Item("DOC_DATE"), "MM/dd/yyyy"))
                    Next
                Else   ''''Single record printing when come from other than view form
                    ' Single-note path: uses the Tag-based number and the date picker's value as
                    ' both dates. Here too, one day is passed as the from and to date.
                    PrintDocument.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, lngDocNumber, 66, 622, "B", "D", "spSndRptCNDNMiscellaneous", gstrFilePath_IbisParameter, strDocNumber, Format(dtpDocDate.Value, "MM/dd/yyyy"), Format(dtpDocDate.Value, "MM/dd/yyyy"))
                End If
                ' Drops the reference only; nothing in this method disposes or closes the print
                ' object.
                PrintDocument = Nothing
            ElseIf gstrCDReasonType = "D000001" Then
                ' Mirrors the credit branch, but with its own mapping from company code to debit
                ' layout classes. A code added to one branch is not picked up by the other.
                Dim PrintDocument As Object
                If gstrPrintingCompCode = "ZENP" Then
                    PrintDocument = New DosPrinting.bsCNDNMiscDebitZen
                ElseIf gstrPrintingCompCode = "HEXN" Then
                    PrintDocument = New DosPrinting.bsCNDNMiscDebitHexagon
                ElseIf gstrPrintingCompCode = "TBLT" Then
                    PrintDocument = New DosPrinting.bsCNDNMiscDebitTablet
                ElseIf gstrPrintingCompCode = "MOLE" Then
                    PrintDocument = New DosPrinting.bsCNDNMiscDebitMolekule
                ElseIf gstrPrintingCompCode = "ELAN" Then
                    PrintDocument = New DosPrinting.bsCNDNMiscDebitElan
                ElseIf gstrPrintingCompCode = "TBHP" Then
                    PrintDocument = New DosPrinting.bsCNDNMiscDebitTablet
                ElseIf gstrPrintingCompCode = "CHFL" Then
                    PrintDocument = New DosPrinting.bsCNDNMiscDebitMicroCherrishFlorrish
                ElseIf gstrPrintingCompCode = "MASH" Then
                    PrintDocument = New DosPrinting.bsCNDNMisDebitMas
                ElseIf gstrPrintingCompCode = "AREX" Then
                    PrintDocument = New DosPrinting.bsCNDNMiscDebitArex
                ElseIf gstrPrintingCompCode = "ADGL" Then
                    PrintDocument = New DosPrinting.bsCNDNMiscDebitAdd
                ElseIf gstrPrintingCompCode = "BESN" Then
                    PrintDocument = New DosPrinting.bsDebitMisBesins
                ElseIf gstrPrintingCompCode = "MDMR" Then
                    PrintDocument = New DosPrinting.bsDebitMisMed
                ElseIf gstrPrintingCompCode = "PLTI" Then
                    PrintDocument = New DosPrinting.bsCNDNMiscDebitPlethico
                ElseIf gstrPrintingCompCode = "FDLT" Then
                    PrintDocument = New DosPrinting.bsDebitMisFidelity
                ElseIf gstrPrintingCompCode = "BSVL" Then
                    PrintDocument = New DosPrinting.bsDebitMis
                ElseIf gstrPrintingCompCode = "VSCN" Then
                    PrintDocument = New DosPrinting.bsCNDNMiscDebitWison
                ElseIf gstrPrintingCompCode = "EMNX" Then
                    PrintDocument = New DosPrinting.bsCNDNMiscDebitEmenox
                ElseIf gstrPrintingCompCode = "SLPL" Then
                    PrintDocument = New DosPrinting.bsCNDNMiscDebitShreya
                ElseIf gstrPrintingCompCode = "SNPL" Then
                    PrintDocument = New DosPrinting.bsCNDNMiscDebitSunrise

                Else
                    ' The default debit layout, used when the company code matches none of the
                    ' above.
                    PrintDocument = New DosPrinting.bsCNDNMiscDebit
                End If

                If tbCNDN.SelectedTab.Name = tbView.Name Then
                    Dim DS As New DataSet
                    DS = dgView.DataSource
                    ' Same ticked-row filter and per-note loop as the credit branch. The filter is
                    ' left on the view after printing.
                    DS.Tables(0).DefaultView.RowFilter = "PRINT = 'Y'"
                    Dim drView As DataRowView
                    For i As Integer = 0 To DS.Tables(0).DefaultView.Count - 1
                        drView = DS.Tables(0).DefaultView.Item(i)
                        PrintDocument.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, "'(''" & drView.Item("DOC_ID") & "'')'", 66, 622, "B", "D", "spSndRptCNDNMiscellaneous", gstrFilePath_IbisParameter, drView.Item("DOC_ID"), Format(drView.Item("DOC_DATE"), "MM/dd/yyyy"), Format(drView.Item("DOC_DATE"), "MM/dd/yyyy"))
                    Next
                Else   ''''Single record printing when come from other than view form
                    PrintDocument.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, lngDocNumber, 66, 622, "B", "D", "spSndRptCNDNMiscellaneous", gstrFilePath_IbisParameter, strDocNumber, Format(dtpDocDate.Value, "MM/dd/yyyy"), Format(dtpDocDate.Value, "MM/dd/yyyy"))
                End If
                PrintDocument = Nothing
            End If
        End If
    End Sub

    Private Sub dtpRefDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpRefDate.ValueChanged
    End Sub
    ''' <summary>
    ''' Keeps CmbCustCode in step with the chosen customer, then calls CalculateGST. CalculateGST
    ''' runs after the code box is updated, both when a customer is chosen and when the choice is
    ''' cleared.
    ''' </summary>
    Private Sub cmbCustomer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCustomer.SelectedIndexChanged
        Try
            If cmbCustomer.SelectedItem IsNot Nothing Then
                ' SelectedItem is late bound, so its col2 member is read at run time. An item
                ' without col2 throws, and the Catch below reports it.
                CmbCustCode.Text = cmbCustomer.SelectedItem.col2 ''Set Customer Code
            Else
                CmbCustCode.Text = ""
                ' Clearing both Text and SelectedIndex leaves no stale code behind when the
                ' customer is deselected.
                CmbCustCode.SelectedIndex = -1
            End If


            CalculateGST()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            ' Restores the cursor in case an earlier handler left it busy when the error was
            ' raised.
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Exports the list grid to an Excel file and shows the returned path. Nothing is exported
    ''' unless the list page is selected.
    ''' </summary>
    Private Sub CmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPrint.Click
        Try

            Dim UtilXL As New Utilities.Utilities()
            Dim FilePath As String = ""
            Dim Title As String
            Me.Cursor = Cursors.AppStarting

            Title = "Credit Note Details For : Doc No : - " & Trim(txtDocNo.Text) & " Customer Name : " & cmbCustomer.Text & "."

            If tbCNDN.SelectedTab.Name = tbView.Name Then
                ' CreateExcelFile receives the form caption and the company name for the sheet
                ' heading. The path it returns is the only sign that a file was written.
                FilePath = UtilXL.CreateExcelFile(flxFind, gstrFilePath_IbisParameter, Me.Text, "List : - ", gstrISCompanyName)
            End If

            ' An empty path, for example when another tab is selected, shows no message at all.
            If FilePath <> "" Then
                MsgBox(FilePath, MsgBoxStyle.Critical, "Message")
            End If
            UtilXL = Nothing
            ' The cursor is reset on both the success and the error path, so a failed export does
            ' not leave it in the busy state.
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class
