#Region "Imports and Description"

Imports Excel = Microsoft.Office.Interop.Excel
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports BusAccess.clsDataAccess
Imports BusAccess.clsExceptionHandling
Imports BusAccess.ModCommDeclaration
Imports BusAccess.ModUtility
Imports BusAccess.clsUIControl
Imports BusLogic.clsUserAccess
Imports VB = Microsoft.VisualBasic

#End Region
Partial Public Class frmIssueToScrap
    Inherits System.Windows.Forms.Form

#Region "Declaration for form level variables"

#End Region

#Region "Dos printing"
    Private Sub CmdDosPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDosPrint.Click
        Dim objDP As Object
        Dim j As Integer
        Dim stDataPass As String
        Dim stIdsPass As String

        ' Answering No leaves at once, so nothing is built or printed.
        If MsgBox("Do You Wish To Dos Print..", MsgBoxStyle.YesNo, "Message") = MsgBoxResult.Yes Then
            If tbIssueToScrap.SelectedTab Is tbView Then
                ' On the view tab every row of dgvFind is printed, not only the selected ones.
                ' Each DOC_ID goes into two lists: one quoted with doubled single quotes and one
                ' bare.
                For j = 0 To dgvFind.Rows.Count - 1
                    stDataPass = stDataPass & ",''" & dgvFind.Rows(j).Cells("DOC_ID").Value.ToString & "''"

                    stIdsPass = stIdsPass & "," & dgvFind.Rows(j).Cells("DOC_ID").Value.ToString & ""
                Next
                ' Both lists start out unset, and VB concatenation treats that as empty, so each
                ' string begins with a comma; Mid from position 2 drops it. Example: ids A1 and B2
                ' give ",''A1'',''B2''", which becomes "''A1'',''B2''". The bare list becomes
                ' "A1,B2".
                stDataPass = Mid(stDataPass, 2, Len(stDataPass))
                stIdsPass = Mid(stIdsPass, 2, Len(stIdsPass))

                ' Wraps the quoted list as "'(''A1'',''B2'')'": a parenthesised list inside one
                ' quoted string, with its inner quotes doubled.
                stDataPass = "'(" & stDataPass & ")'"
            Else
                ' On any other tab only the document held in txtDocNo.Tag is printed, in the same
                ' wrapped form as a list of one.
                stDataPass = "'(''" & txtDocNo.Tag & "'')'"
                stIdsPass = txtDocNo.Tag
            End If

            ' Each printing company code gets its own printing class. objDP is typed Object, so
            ' the PrintDocument calls below bind late and may pass different numbers of arguments.
            If gstrPrintingCompCode = "ZENP" Then
                objDP = New DosPrinting.bsIssueToScrapZen
            ElseIf gstrPrintingCompCode = "SDMN" Then
                objDP = New DosPrinting.bsIssueToScrapSted
            ElseIf gstrPrintingCompCode = "MOLE" Then
                objDP = New DosPrinting.bsIssueToScrapZenririx
            ElseIf gstrPrintingCompCode = "ELAN" Then
                objDP = New DosPrinting.bsIssueToScrapElan
            ElseIf gstrPrintingCompCode = "HEXN" Then
                objDP = New DosPrinting.bsIssueToScrapHexagon
            ElseIf gstrPrintingCompCode = "PLTI" Then
                objDP = New DosPrinting.bsIssuetoScrapElrito
            ElseIf gstrPrintingCompCode = "VSCN" Then
                objDP = New DosPrinting.bsIssueToScrapGarvefen
            ElseIf gstrPrintingCompCode = "EMNX" Then
                objDP = New DosPrinting.bsIssueToScrapDorrilio
            End If
            If objDP Is Nothing Then
                MsgBox("Dos printing is not available for this printing company", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            ' ZENP and SDMN share a report name. HEXN and PLTI add two date arguments. EMNX uses
            ' 611 in place of 702. Every other listed code, including MOLE, ELAN and VSCN, takes the
            ' final branch.
            If gstrPrintingCompCode = "ZENP" Or gstrPrintingCompCode = "SDMN" Then
                objDP.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, stDataPass, 66, 702, "B", "D", "SndRptNonSalebaleStnDocument", gstrFilePath_IbisParameter, stIdsPass)
            ElseIf gstrPrintingCompCode = "HEXN" Then
                ' Both extra arguments get the same value: dtpDocDate formatted as MM/dd/yyyy.
                objDP.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, stDataPass, 66, 702, "B", "D", "spSndRptSamIssueToScrap", gstrFilePath_IbisParameter, stIdsPass, Format(dtpDocDate.Value, "MM/dd/yyyy"), Format(dtpDocDate.Value, "MM/dd/yyyy"))
            ElseIf gstrPrintingCompCode = "PLTI" Then
                objDP.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, stDataPass, 66, 702, "B", "D", "spSndRptSamIssueToScrap", gstrFilePath_IbisParameter, stIdsPass, Format(dtpDocDate.Value, "MM/dd/yyyy"), Format(dtpDocDate.Value, "MM/dd/yyyy"))
            ElseIf gstrPrintingCompCode = "EMNX" Then
                objDP.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, stDataPass, 66, 611, "B", "D", "SndRptSamIssueToScrap", gstrFilePath_IbisParameter, stIdsPass)
            Else
                objDP.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, stDataPass, 66, 702, "B", "D", "SndRptSamIssueToScrap", gstrFilePath_IbisParameter, stIdsPass)
            End If
            objDP = Nothing
        Else
            Exit Sub
        End If
    End Sub


#End Region

#Region "Find operation"

    Private Sub dgvFind_CellValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvFind.CellValidated
        Try
            If TranType = "L" Then 'lr date validation
                ' The check runs only when the LR_DATE column was the one validated and the cell
                ' holds a value. An empty LR date is allowed.
                If e.ColumnIndex = dgvFind.Columns("LR_DATE").Index And Not (IsDBNull(dgvFind.Rows(e.RowIndex).Cells("LR_DATE").Value)) Then
                    'dgvFind-lr_date-vs-doc_date
                    If DateDiff(DateInterval.Day, dgvFind.Rows(e.RowIndex).Cells("DOC_DATE").Value, dgvFind.Rows(e.RowIndex).Cells("LR_DATE").Value) < 0 Then
                        ' DateDiff counts days from DOC_DATE to LR_DATE, so a negative result
                        ' means the LR date is earlier. Example: a document dated the 10th with an
                        ' LR date of the 8th gives -2. The cell is then cleared and selected for
                        ' re-entry.
                        MsgBox("Lr Date can't be less than Document date", MsgBoxStyle.Information, "Message")
                        dgvFind.Rows(e.RowIndex).Cells("LR_DATE").Value = DBNull.Value
                        dgvFind.Rows(e.RowIndex).Cells("LR_DATE").Selected = True
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error!!!")
        End Try
    End Sub


    ''' <summary>
    ''' Because this handler exists, the grid does not show its default data-error dialog when a
    ''' cell value cannot be parsed or formatted.
    ''' </summary>
    Private Sub dgvFind_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgvFind.DataError
        Try
            If TranType = "L" Then
                If IsDate(dgvFind.Rows(e.RowIndex).Cells("LR_DATE").Value) Then
                Else
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error!!!")
        End Try
    End Sub

    Private Sub dgvFind_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvFind.DoubleClick
        Dim vnDocId As String
        Try
            vnDocId = ""
            ' In EDIT mode a double-click is ignored, so opening another document cannot replace
            ' the one being edited.
            If _StrMode = "EDIT" Then Exit Sub
            If dgvFind.Rows.Count > 0 Then
                ' Opens the document of the current row by its DOC_ID, not necessarily the row
                ' under the mouse. The Rows.Count check stops this when the grid is empty.
                vnDocId = dgvFind.CurrentRow.Cells("DOC_ID").Value.ToString
                ViewIssueData(vnDocId)
            End If
        Catch ex As Exception
            ' A failure is both shown in txtInformation and raised in a message box.
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub dgvFind_RowLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvFind.RowLeave

    End Sub

#End Region


End Class
