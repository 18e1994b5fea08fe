Imports BusServices
Imports System.Data.SqlClient
Imports CALDEMEX.ModGlobal
Imports CALDEMEX.FrmMain
Imports CALDEMEX.Quotation
Imports System.Math
Imports Microsoft.Office.Interop
Imports System.Drawing.Color
Imports Microsoft.Reporting
Imports Microsoft.Reporting.WinForms

Partial Public Class FrmCRDE
    Inherits System.Windows.Forms.Form

#Region " Private Sub CmdPrint_Click "

    ''' <summary>
    ''' Exports one of the two flex grids through Utilities.CreateExcelFile, passing the parameter
    ''' file path, a title, a heading line and the company name. The tab selected at click time
    ''' decides which grid is written.
    ''' </summary>
    Private Sub CmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPrint.Click

        Try
            Dim objUtil As Utilities.Utilities = New Utilities.Utilities
            Dim strFileName As String = ""
            Dim strsubtile As String
            Dim intCnt As Integer

            ' The busy cursor is put back to default on both the success and error paths below.
            Cursor = Cursors.AppStarting
            strsubtile = "Credit Note Details For : Doc No : - " & Trim(txtDocNo.Text) & " Customer Name : " & cmbCustomer.Text & "."
            ' Tabs are matched by Name rather than by reference.
            If tbCNDN.SelectedTab.Name = tbDetails.Name Then
                ' The title joins the form caption with the trimmed document number, so each note
                ' gets its own name.
                strFileName = objUtil.CreateExcelFile(flxCNDN, gstrFilePath_IbisParameter, Me.Text & Trim(txtDocNo.Text), "Doc No : - " & Trim(txtDocNo.Text), gstrISCompanyName)
            Else
                ' The search list has no single document, so only the form caption serves as the
                ' title.
                strFileName = objUtil.CreateExcelFile(flxFind, gstrFilePath_IbisParameter, Me.Text, "List : - ", gstrISCompanyName)
            End If

            ' Only a non-empty string returned by CreateExcelFile is shown to the user; an empty
            ' result shows nothing.
            If strFileName <> "" Then
                MsgBox(strFileName, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Message")
            End If
            objUtil = Nothing
            Cursor = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
            Cursor = Cursors.Default
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Prints on the DOS printer, as FrmCNDN's CmdDosPrint_Click does, the open note (or the notes the
    ''' last save made, kept in txtDocNo.Tag), or on the view tab the notes ticked in the Print column,
    ''' through the credit or debit note layout of gstrPrintingCompCode, from the rows the save wrote
    ''' for the print (spSndRptCNDNMiscellaneous).
    ''' </summary>
    Private Sub CmdDosPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDosPrint.Click
        Dim objPrint As Object
        Dim strDocIds As String = ""
        Try
            If MsgBox("Do You Wish To Dos Print..", MsgBoxStyle.YesNo, "Message") = MsgBoxResult.No Then Exit Sub
            If tbCNDN.SelectedTab.Name = tbView.Name Then
                If Not dgView.DataSource Is Nothing Then
                    For Each drRow As DataRow In CType(dgView.DataSource, DataSet).Tables(0).Select("PRINT = 'Y'")
                        strDocIds = strDocIds & "," & drRow("DOC_ID")
                    Next
                    strDocIds = Mid(strDocIds, 2)
                End If
            Else
                strDocIds = txtDocNo.Tag & ""
            End If
            If strDocIds = "" Then
                MsgBox("No " & IIf(gblnCN, "Credit", "Debit") & " Note Selected For Print", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If

            ' The company's layout, the credit one or the debit one.
            Select Case gstrPrintingCompCode
                Case "ZENP" : objPrint = If(gblnCN, CObj(New DosPrinting.bsCNDNMiscCreditZen), New DosPrinting.bsCNDNMiscDebitZen)
                Case "HEXN" : objPrint = If(gblnCN, CObj(New DosPrinting.bsCNDNMiscCreditHexagon), New DosPrinting.bsCNDNMiscDebitHexagon)
                Case "TBLT", "TBHP" : objPrint = If(gblnCN, CObj(New DosPrinting.bsCNDNMiscCreditTablet), New DosPrinting.bsCNDNMiscDebitTablet)
                Case "MOLE" : objPrint = If(gblnCN, CObj(New DosPrinting.bsCNDNMiscCreditMolekule), New DosPrinting.bsCNDNMiscDebitMolekule)
                Case "ELAN" : objPrint = If(gblnCN, CObj(New DosPrinting.bsCNDNMiscCreditElan), New DosPrinting.bsCNDNMiscDebitElan)
                Case "AREX" : objPrint = If(gblnCN, CObj(New DosPrinting.bsCNDNMiscCreditArex), New DosPrinting.bsCNDNMiscDebitArex)
                Case "CHFL" : objPrint = If(gblnCN, CObj(New DosPrinting.bsCNDNMiscCreditMicroCherrishFlorrish), New DosPrinting.bsCNDNMiscDebitMicroCherrishFlorrish)
                Case "MASH" : objPrint = If(gblnCN, CObj(New DosPrinting.bsCNDNMiscCreditMas), New DosPrinting.bsCNDNMisDebitMas)
                Case "ADGL" : objPrint = If(gblnCN, CObj(New DosPrinting.bsCNDNMiscCreditAdd), New DosPrinting.bsCNDNMiscDebitAdd)
                Case "PCIL" : objPrint = If(gblnCN, CObj(New DosPrinting.bsCNDNMiscCREDITPCIL), New DosPrinting.bsCNDNMiscDebit)
                Case "BSVL" : objPrint = If(gblnCN, CObj(New DosPrinting.bsCreditMis), New DosPrinting.bsDebitMis)
                Case "BESN" : objPrint = If(gblnCN, CObj(New DosPrinting.bsCreditMisBesins), New DosPrinting.bsDebitMisBesins)
                Case "SDMN" : objPrint = If(gblnCN, CObj(New DosPrinting.bsCNDNMisCreditSted), New DosPrinting.bsCNDNMiscDebit)
                Case "MDMR" : objPrint = If(gblnCN, CObj(New DosPrinting.bsCNDNMisCreditMed), New DosPrinting.bsDebitMisMed)
                Case "PLTI" : objPrint = If(gblnCN, CObj(New DosPrinting.bsCNDNMiscCreditPlethico), New DosPrinting.bsCNDNMiscDebitPlethico)
                Case "FDLT" : objPrint = If(gblnCN, CObj(New DosPrinting.bsCreditMisFidelity), New DosPrinting.bsDebitMisFidelity)
                Case "VSCN" : objPrint = If(gblnCN, CObj(New DosPrinting.bsCNDNMiscCreditWiscon), New DosPrinting.bsCNDNMiscDebitWison)
                Case "EMNX" : objPrint = If(gblnCN, CObj(New DosPrinting.bsCNDNMiscCreditEmenox), New DosPrinting.bsCNDNMiscDebitEmenox)
                Case "SLPL" : objPrint = If(gblnCN, CObj(New DosPrinting.bsCNDNMiscCreditShreya), New DosPrinting.bsCNDNMiscDebitShreya)
                Case "SNPL" : objPrint = If(gblnCN, CObj(New DosPrinting.bsCNDNMiscCreditSunrise), New DosPrinting.bsCNDNMiscDebitSunrise)
                Case Else : objPrint = If(gblnCN, CObj(New DosPrinting.bsCNDNMiscCredit), New DosPrinting.bsCNDNMiscDebit)
            End Select
            objPrint.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, "'(''" & Replace(strDocIds, ",", "'',''") & "'')'", 66, 622, "B", "D", "spSndRptCNDNMiscellaneous", gstrFilePath_IbisParameter, strDocIds, Format(dtpFrmdate.Value, "MM/dd/yyyy"), Format(dtpToDate.Value, "MM/dd/yyyy"))
            objPrint = Nothing
        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Toggling happens whenever focus lands in the flag column, whether by click or keyboard, and
    ''' the reason type picks that column. A null cell or any value other than "Y" becomes "Y", and
    ''' "Y" becomes "N". For example, an empty cell turns "Y" on the first visit and "N" on the
    ''' next. Codes not listed here change nothing.
    ''' </summary>
    Private Sub dgView_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgView.CurrentCellChanged
        Dim dgcell As DataGridCell
        Try
            Select Case gstrCDReasonType
                Case "C000002", "C000003", "D000002", "D000003" 'Fabric
                    ' Column 7 is the flag column for these four reason types.
                    If dgView.CurrentCell.ColumnNumber = 7 Then

                        ' A fresh cell holding the current row and column is used to read and
                        ' write the value through the grid indexer.
                        dgcell = New DataGridCell
                        With dgcell
                            .RowNumber = dgView.CurrentCell.RowNumber
                            .ColumnNumber = dgView.CurrentCell.ColumnNumber
                        End With
                        Dim current_Value As String
                        ' DBNull is checked first because casting DBNull to String throws, so a
                        ' null cell is treated as empty.
                        If IsDBNull(dgView.Item(dgcell)) Then
                            current_Value = ""
                        Else
                            current_Value = CType(dgView.Item(dgcell), String)
                        End If
                        If current_Value = "Y" Then
                            dgView.Item(dgcell) = "N"
                        Else
                            dgView.Item(dgcell) = "Y"
                        End If

                    End If
                Case "C000004"
                    ' C000004 keeps its flag in column 6.
                    If dgView.CurrentCell.ColumnNumber = 6 Then

                        dgcell = New DataGridCell
                        With dgcell
                            .RowNumber = dgView.CurrentCell.RowNumber
                            .ColumnNumber = dgView.CurrentCell.ColumnNumber
                        End With
                        Dim current_Value As String
                        If IsDBNull(dgView.Item(dgcell)) Then
                            current_Value = ""
                        Else
                            current_Value = CType(dgView.Item(dgcell), String)
                        End If
                        If current_Value = "Y" Then
                            dgView.Item(dgcell) = "N"
                        Else
                            dgView.Item(dgcell) = "Y"
                        End If

                    End If
                Case "C000005", "D000004"
                    ' C000005 and D000004 keep their flag in column 9.
                    If dgView.CurrentCell.ColumnNumber = 9 Then

                        dgcell = New DataGridCell
                        With dgcell
                            .RowNumber = dgView.CurrentCell.RowNumber
                            .ColumnNumber = dgView.CurrentCell.ColumnNumber
                        End With
                        Dim current_Value As String
                        If IsDBNull(dgView.Item(dgcell)) Then
                            current_Value = ""
                        Else
                            current_Value = CType(dgView.Item(dgcell), String)
                        End If
                        If current_Value = "Y" Then
                            dgView.Item(dgcell) = "N"
                        Else
                            dgView.Item(dgcell) = "Y"
                        End If

                    End If
            End Select

        Catch ex As Exception
            ' Any failure is shown in a message box and the cursor is reset, so the grid event
            ' never throws past this handler.
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
            Cursor = Cursors.Default
        End Try
    End Sub

End Class
