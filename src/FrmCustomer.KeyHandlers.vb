Imports System.Data.OleDb
Imports System.Math
Imports BegField
Imports AxMSFlexGridLib


Partial Public Class FrmCustomer
    Inherits System.Windows.Forms.Form

#Region ""

    ''' <summary>
    ''' Enter (key code 13) walks focus along a fixed chain: tax base, mandatory, PAN number, then
    ''' the CE number box.
    ''' </summary>
    Private Sub icmbtax_base_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles icmbtax_base.KeyDown

        If e.KeyCode = 13 Then cmbMandatory.Focus()
    End Sub

    Private Sub cmbMandatory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbMandatory.KeyDown

        If e.KeyCode = 13 Then txtpan_no.Focus()
    End Sub
    Private Sub txtpan_no_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtpan_no.KeyDown
        If e.KeyCode = 13 Then txtce_no.Focus()
    End Sub
    ''' <summary>
    ''' Enter in the CE division box moves focus on to range.
    ''' </summary>
    Private Sub txtce_division_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtce_division.KeyDown
        If e.KeyCode = 13 Then txtrange.Focus()
    End Sub

    Private Sub FrmCustomer_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Holding Ctrl turns a letter into a control character equal to its alphabet position, so
        ' A arrives as 1, S as 19, E as 5, F as 6 and R as 18.
        Select Case Asc(e.KeyChar)
            Case 1 'Ctrl+A
                ' Each shortcut fires only while its button is visible, so a key cannot trigger an
                ' action the current mode hides.
                If CmdAdd.Visible Then
                    CmdAdd_Click(sender, e)
                End If
            Case 19 'Ctrl+S
                If CmdSave.Visible Then
                    CmdSave_Click(sender, e)
                End If
            Case 5 'Ctrl+E
                If CmdEdit.Visible Then
                    CmdEdit_Click(sender, e)
                End If
            Case 6 'Ctrl+F
                If CmdFind.Visible Then
                    CmdFind_Click(sender, e)
                End If
            Case 18 'Ctrl+R
                If CmdCancel.Visible Then
                    CmdCancel_Click(sender, e)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Only rows with text in column 1 are counted, and column 3 holds each row's share.
    ''' </summary>
    Private Function BalanceRatio() As Double
        Dim Camt As Double = 0
        ' Row 0 is the header row, so counting starts at 1; with no data rows the loop is skipped
        ' and 0 is returned.
        For II = 1 To fgrSmanPool.Rows - 1
            If fgrSmanPool.TextMatrix(II, 1) <> "" Then
                ' Val reads the leading number and gives 0 for text that is not numeric, so
                ' "40.126" plus "59.5" totals 99.626.
                Camt = Camt + Val(fgrSmanPool.TextMatrix(II, 3))
            End If
        Next
        ' Math.Round with no rounding mode sends exact midpoints to the even digit; 99.626 becomes
        ' 99.63.
        Camt = Round(Camt, 2)
        Return Camt
    End Function

#End Region

End Class
