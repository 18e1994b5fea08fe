Imports System.Data.OleDb
Imports System.Data
Public Class FrmImport

    Private Sub FrmImport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim objWS As New BusServices.WsExport.WsExport
            Dim objWSI As New BusServices.WsImport.WsImport

            Dim strLastImportedTag, strNextTagNo As String
            strLastImportedTag = objWS.GetLastImportedTagNo(gStrLocCode)
            txtLastImportedTag.Text = strLastImportedTag
            ' When nothing has been imported yet, this default tag has number 0, so the first
            ' proposed tag ends in 00001.
            If strLastImportedTag = "" Then
                strLastImportedTag = gStrCompCode & "HDOF00000"
            End If
            ' The number is read from character 9 onward, incremented, and left-padded with zeros
            ' to five digits. For example, last tag XXXXHDOF00012 gives 00012, so 12 + 1 = 13;
            ' that is two digits, so three zeros are prefixed, giving XXXXHDOF00013.
            strNextTagNo = gStrCompCode & "HDOF" & Mid("00000", 1, Len("00000") - Len(CStr(Val(Mid(Trim(strLastImportedTag), 9, Len(strLastImportedTag))) + 1))) & CStr(Val(Mid(Trim(strLastImportedTag), 9, Len(strLastImportedTag))) + 1)
            txtTagNo.Text = strNextTagNo

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Try
            Dim objWS As New BusServices.WsExport.WsExport
            Dim objWSI As New BusServices.WsImport.WsImport
            Dim objDt As New DataSet
            Dim strMsg, strErrMsg As String
            Dim lngEndID As Long

            lngEndID = objWS.GetEndID(gStrLocCode)

            ' The tag is trimmed on both sides before it is sent, and the end ID read from the
            ' export service goes along with it.
            strMsg = objWSI.ImportData(gStrCompCode, gStrLocCode, LTrim(RTrim(txtTagNo.Text)), objDt, lngEndID)

            ' Rows in the first table are applied and the apply result is shown as information.
            ' With no table, strMsg is shown as an error. With an empty table, it is shown only if
            ' it is non-empty.
            If objDt.Tables.Count > 0 Then
                If objDt.Tables(0).Rows.Count > 0 Then
                    strErrMsg = objWS.ExecuteImportedQueries(objDt)
                    MsgBox(strErrMsg, MsgBoxStyle.Information, "Message")
                Else
                    If strMsg <> "" Then
                        MsgBox(strMsg, MsgBoxStyle.Critical, "Message")
                    End If
                End If

            Else
                MsgBox(strMsg, MsgBoxStyle.Critical, "Message")
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
