#Region "Imports"

Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb

#End Region

''' <summary>
''' Shows a one-time status report built when the form loads, and closes the form when there is
''' nothing to report. The designer sets ControlBox to False, so cmdOK is the only way the user can
''' close it.
''' </summary>
Public Class FrmPendingApprovals

    ''' <summary>
    ''' Builds the report by appending one section per table to RichTextBox1.Text, in a fixed order.
    ''' A section appears only when its table exists in the returned DataSet and has at least one
    ''' row.
    ''' </summary>
    Private Sub FrmPendingApprovals_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Dim bsObj As New BusServices.bsLoginData

            Dim ds As New DataSet
            Dim ln As Integer
            Dim strText As String = ""

            ' Clearing the box first means the emptiness check at the end reflects only what this
            ' load wrote.
            Me.RichTextBox1.Text = ""


            ' Tables are looked up by name below; a name absent from the DataSet gives Nothing,
            ' and its section is skipped.
            ds = bsObj.GetApprovalData(gStrCompCode, gStrLocCode, gStrLOBCode, gstFromDate)

            If Not ds.Tables("PendingRGAs") Is Nothing Then

                ' Sorting the view by LOC_NAME groups each location's documents together. The loop
                ' reads through DefaultView(ln), so it follows the sorted order; reading Rows
                ' would not.
                ds.Tables("PendingRGAs").DefaultView.Sort = "LOC_NAME"

                If ds.Tables("PendingRGAs").DefaultView.Count > 0 Then
                    ' This first section assigns Text rather than appending, which is only correct
                    ' because the box was just cleared. For a row with LOC_NAME "A", RGA_TYPE "T"
                    ' and DOC_NO 5, the loop writes "A -: (T) - 5".
                    strText = "The Following Number of RGAs are Pending for Approval : " & vbCrLf
                    Me.RichTextBox1.Text = strText
                    For ln = 0 To ds.Tables("PendingRGAs").DefaultView.Count - 1
                        strText = ds.Tables("PendingRGAs").DefaultView(ln).Item("LOC_NAME") & " -: "
                        Me.RichTextBox1.Text = Me.RichTextBox1.Text & strText
                        strText = "(" & ds.Tables("PendingRGAs").DefaultView(ln).Item("RGA_TYPE") & ") - " & ds.Tables("PendingRGAs").DefaultView(ln).Item("DOC_NO") & vbCrLf
                        Me.RichTextBox1.Text = Me.RichTextBox1.Text & strText
                    Next
                    Me.RichTextBox1.Text = Me.RichTextBox1.Text & vbCrLf & vbCrLf
                End If
            End If

            If Not ds.Tables("ApprovedRGAs") Is Nothing Then
                ds.Tables("ApprovedRGAs").DefaultView.Sort = "LOC_NAME"
                If ds.Tables("ApprovedRGAs").DefaultView.Count > 0 Then
                    ' This heading appends, because the pending section above may already have
                    ' written text.
                    strText = "The Following Number of RGAs are Approved But not Converted to Credit Note : " & vbCrLf
                    Me.RichTextBox1.Text = Me.RichTextBox1.Text & strText
                    For ln = 0 To ds.Tables("ApprovedRGAs").DefaultView.Count - 1
                        strText = ds.Tables("ApprovedRGAs").DefaultView(ln).Item("LOC_NAME") & " -: "
                        Me.RichTextBox1.Text = Me.RichTextBox1.Text & strText
                        strText = "(" & ds.Tables("ApprovedRGAs").DefaultView(ln).Item("RGA_TYPE") & ") - " & ds.Tables("ApprovedRGAs").DefaultView(ln).Item("DOC_NO") & vbCrLf
                        Me.RichTextBox1.Text = Me.RichTextBox1.Text & strText
                    Next
                    Me.RichTextBox1.Text = Me.RichTextBox1.Text & vbCrLf & vbCrLf

                End If
            End If

            If Not ds.Tables("PendingSAMS") Is Nothing Then
                ' The SAM sections read Rows directly, so their lines keep the table's own order
                ' with no sort. A row writes "LOC_NAME -: DOC_TYPE:DOC_NO".
                If ds.Tables("PendingSAMS").Rows.Count > 0 Then
                    strText = "The Following Number of SAMs are Pending For Approval : " & vbCrLf
                    Me.RichTextBox1.Text = Me.RichTextBox1.Text & strText
                    For ln = 0 To ds.Tables("PendingSAMS").Rows.Count - 1
                        strText = ds.Tables("PendingSAMS").Rows(ln).Item("LOC_NAME") & " -: "
                        Me.RichTextBox1.Text = Me.RichTextBox1.Text & strText
                        strText = ds.Tables("PendingSAMS").Rows(ln).Item("DOC_TYPE") & ":" & ds.Tables("PendingSAMS").Rows(ln).Item("DOC_NO") & vbCrLf
                        Me.RichTextBox1.Text = Me.RichTextBox1.Text & strText
                    Next
                    Me.RichTextBox1.Text = Me.RichTextBox1.Text & vbCrLf & vbCrLf
                End If
            End If

            If Not ds.Tables("ApprovedSAMS") Is Nothing Then
                ' Unlike the earlier sections, this one adds no trailing blank lines; the LR
                ' section starts with its own line break.
                If ds.Tables("ApprovedSAMS").Rows.Count > 0 Then
                    strText = "The Following Number of SAMs are Approved but not Converted : " & vbCrLf
                    Me.RichTextBox1.Text = Me.RichTextBox1.Text & strText
                    For ln = 0 To ds.Tables("ApprovedSAMS").Rows.Count - 1
                        strText = ds.Tables("ApprovedSAMS").Rows(ln).Item("LOC_NAME") & " -: "
                        Me.RichTextBox1.Text = Me.RichTextBox1.Text & strText
                        strText = ds.Tables("ApprovedSAMS").Rows(ln).Item("DOC_TYPE") & ":" & ds.Tables("ApprovedSAMS").Rows(ln).Item("DOC_NO") & vbCrLf
                        Me.RichTextBox1.Text = Me.RichTextBox1.Text & strText
                    Next
                End If
            End If

            If Not ds.Tables("LastMonthPendingLrs") Is Nothing Then
                If ds.Tables("LastMonthPendingLrs").Rows.Count > 0 Then
                    ' The whole section is built in strText and appended once. Each row adds one
                    ' line of LOB_NAME and its cnt value.
                    strText = vbCrLf & "The Following Number of Invoices of previous periods are pending for LR updations : " & vbCrLf
                    For ln = 0 To ds.Tables("LastMonthPendingLrs").Rows.Count - 1
                        strText += ds.Tables("LastMonthPendingLrs").Rows(ln).Item("LOB_NAME") & " -: " & ds.Tables("LastMonthPendingLrs").Rows(ln).Item("cnt") & vbCrLf
                    Next
                    Me.RichTextBox1.Text = Me.RichTextBox1.Text & strText
                End If
            End If

            ' When every table is missing or empty, nothing was written, so the form closes from
            ' inside its own Load handler.
            If Me.RichTextBox1.Text = "" Then
                Me.Close()
            End If


        Catch ex As Exception

            ' Any failure, such as a missing column, shows the message. The text written so far
            ' stays, and the form remains open.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")

        End Try

    End Sub
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub
End Class
