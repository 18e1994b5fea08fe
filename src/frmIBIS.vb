' Runs the text typed in txtQuery through a WsCommon object and shows the outcome in one of two
' overlapping controls. A set of four radio buttons picks the mode. Load makes the grid and the
' text box share one area, and the radio handler shows only one of them. The Execute handler then
' dispatches on whichever radio button is checked.
Imports BusServices.WsCommon

Public Class frmIBIS

    Private Sub frmIBIS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The text box is laid exactly over the grid, so toggling Visible swaps the output in the
        ' same spot.
        txtResult.Top = grdResult.Top
        txtResult.Left = grdResult.Left
        txtResult.Width = grdResult.Width
        txtResult.Height = grdResult.Height

    End Sub

    Private Sub rd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdGrid.CheckedChanged, rdgetSchema.CheckedChanged, rdNonQuery.CheckedChanged, rdSchema.CheckedChanged
        ' Only grid mode uses the grid, and the other three modes share the text box.
        grdResult.Visible = rdGrid.Checked
        txtResult.Visible = Not rdGrid.Checked
    End Sub

    Private Sub cmdExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExecute.Click
        Dim objCommon As New BusServices.WsCommon.WsCommon
        Dim sSql As String
        Dim objDs As System.Data.DataSet
        Try
            If rdNonQuery.Checked Then : txtResult.Text = objCommon.executeNonQuery(txtQuery.Text)
            ElseIf rdgetSchema.Checked Then
                objDs = objCommon.getDatasetFromQuery(txtQuery.Text)
                ' This joins the first column of each row of the first table, one value per line;
                ' sSql starts as Nothing, which & treats as empty, so rows "A" and "B" give "A" &
                ' vbCrLf & "B" & vbCrLf.
                For lngCount As Long = 0 To objDs.Tables(0).Rows.Count - 1
                    sSql = sSql & objDs.Tables(0).Rows(lngCount).Item(0) & vbCrLf
                Next
                txtResult.Text = sSql
                objDs = Nothing

            ElseIf rdGrid.Checked Then
                objDs = objCommon.getDatasetFromQuery(txtQuery.Text)
                grdResult.DataSource = objDs.Tables(0)
                objDs = Nothing
            ElseIf rdSchema.Checked Then
                ' Schema mode writes nothing to the text box, which keeps its earlier text.
                objCommon.executeSchema(txtQuery.Text)
            End If

        Catch ex As Exception
            ' Any exception, including one from Tables(0) when no table comes back, is only shown,
            ' and the form stays open.
            MsgBox(ex.Message)

        End Try
        objCommon = Nothing
    End Sub
End Class
