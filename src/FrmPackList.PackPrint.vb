Imports DosPrinting
Imports System.Data.OleDb
Imports BusServices
Imports Utilities
Imports System.Math

Partial Public Class FrmPackList

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Nothing happens unless the user answers Yes. Every failure inside is shown in a message box
    ''' rather than thrown.
    ''' </summary>
    Private Sub CmdPackPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPackPrint.Click
        If MsgBox("Do You Wish To Dos Print..", MsgBoxStyle.YesNo, _
        "Message") = MsgBoxResult.Yes Then
            Dim vTBControl As Object

            Try
                Dim Rep As New Utilities.Utilities
                Dim strReport As String
                strReport = ""
                Cursor = Cursors.AppStarting
                Dim strDocno As String
                Dim strWhereCondition As String

                strWhereCondition = ""
                strDocno = ""

                ' The selected list's col3 is wrapped in quotes and brackets, so "PK01" becomes
                ' '('PK01')'.
                strWhereCondition = "'('" & "'" & Trim(CmbPklNo.SelectedItem.col3) & "'" & "')'"
                strDocno = Trim(CmbPklNo.SelectedItem.col3)

                ' Both printer codes make the same call, with the list's date parsed from col2.
                ' Text that cannot be parsed as a date throws and lands in the Catch.
                If gstrPrintingCompCode = "TBLT" Then
                    vTBControl = New bsPacklistTablet()
                    Call vTBControl.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strWhereCondition, 66, 652, "B", "D", "SNDRPTPACKLISTDOCUMENT", gstrFilePath_IbisParameter, strDocno, "", DateTime.Parse(CmbPklNo.SelectedItem.col2))

                ElseIf gstrPrintingCompCode = "TBHP" Then
                    vTBControl = New bsPacklistTablet()
                    Call vTBControl.PrintDocument(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, strWhereCondition, 66, 652, "B", "D", "SNDRPTPACKLISTDOCUMENT", gstrFilePath_IbisParameter, strDocno, "", DateTime.Parse(CmbPklNo.SelectedItem.col2))
                Else
                    Dim strTitletop As String
                    strTitletop = "Packlist Details For : Packlist No : - " & Trim(CmbPklNo.SelectedItem.col1) & " Customer Name : " & cmbPklCustName.SelectedItem.col1 & "."

                    ' PrintReport returns a message string. An empty string means nothing is
                    ' reported.
                    strReport = Rep.PrintReport(flxOrd, strTitletop, "", gstrLOBName, gstrLocationName, "", "", gstrISCompanyName, 66, gstrFilePath_IbisParameter)
                End If

                ' Only the grid-report branch assigns strReport, so the two text-mode paths never
                ' show this box.
                If strReport <> "" Then
                    MsgBox(strReport, MsgBoxStyle.Critical, "Message")
                End If
                Rep = Nothing

                Cursor = Cursors.Default
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
                ' The cursor is reset here as well, so an error does not leave the busy cursor
                ' showing.
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Runs after the text box passes validation and writes its text into column 23 of whichever
    ''' grid row is current.
    ''' </summary>
    Private Sub TxtValue_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValue.Validated
        Try
            If TxtValue.Text <> "" Then
                flxOrd.set_TextMatrix(flxOrd.Row, 23, TxtValue.Text)
            Else
                flxOrd.set_TextMatrix(flxOrd.Row, 23, "")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Cursor = Cursors.Default
        End Try
    End Sub
End Class
