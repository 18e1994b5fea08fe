Partial Public Class FrmArap
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' An empty DataSet with one table, Details, holding the columns that UpdateArapDataIntoRs and
    ''' cmdOK_Click write for each grid row; string columns default to "" so new rows hold no nulls.
    ''' </summary>
    Private Function ArapDataSet() As DataSet
        Dim ds As New DataSet
        Try
            Dim odatData As DataTable = ds.Tables.Add("Details")
            For Each strCol As String In New String() {"ArapTransactID", "ArapSeqID", "TransactID", "SeqID", "DocID", "TranAccountID", _
                    "CallArapFromAmtOrDeduc", "CallArapTrasaction", "Lob", "DocLobID", "DocumentType", "DocumentNo", "DocumentDate", _
                    "DocDueDate", "DebitAmount", "CreditAmount", "DebitCreditAmount", "AdjustedAmount", "CreditBalanceAmount", _
                    "DebitBalanceAmount", "Drcr", "Drcr1", "Drcr2", "BalanceAmount", "AdjustDebitAmount", "AdjustCreditAmount", "Yn", "CashDiscount"}
                odatData.Columns.Add(strCol, Type.GetType("System.String")).DefaultValue = ""
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Return ds
    End Function

    ''' <summary>Shows a grid just filled: puts the current cell on the given row and column when the grid has them, and redraws it.</summary>
    Private Sub FrmLoadGrid(ByVal flx As AxMSFlexGridLib.AxMSFlexGrid, ByVal intRow As Integer, ByVal intCol As Integer)
        If intRow > 0 And intRow < flx.Rows Then flx.Row = intRow
        If intCol > 0 And intCol < flx.Cols Then flx.Col = intCol
        flx.Refresh()
    End Sub

    ''' <summary>Calls EnableMenus with this form after it closes, as the other forms do.</summary>
    Private Sub FrmArap_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EnableMenus(Me)
    End Sub

End Class
