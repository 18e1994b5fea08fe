''' <summary>
''' The dialog reads mblnRGARequest when it loads and mstrCustID when OK is clicked. After it
''' closes, mblnOkClicked and mdstInvoiceDetails hold the outcome.
''' </summary>
Public Class frmFullInvoiceRtns

    Public mstrCustID As String
    Public mstrDocID As String
    ''' <summary>
    ''' Becomes True only when the service returns no MSG rows, and Load resets it to False.
    ''' </summary>
    Public mblnOkClicked As Boolean
    Public mdstInvoiceDetails As DataSet
    ''' <summary>
    ''' Decides whether the reason list keeps only approval-matrix reasons or leaves them out.
    ''' </summary>
    Public mblnRGARequest As Boolean
    ''' <summary>
    ''' Built in Load as a quoted list for the filter. For example, subtypes A and B give ('A','B').
    ''' </summary>
    Public gstrReasonsForRGAApproval As String

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim clsCustomers As New BusServices.WsRetGoodAdv.WsRetGoodAdv
        Dim dstInput As New DataSet
        Dim dtbInput As New DataTable
        Dim drwInput As DataRow

        Try
            ' The checks run in order, so each click shows at most one prompt before anything is
            ' sent.
            If Trim(txtInvoiceNo.Text) = "" Then
                MsgBox("Please Enter Invoice Number")
            ElseIf Not dtpInvoiceDate.Checked Then
                MsgBox("Please Enter Invoice Date")
            ElseIf cmbReason.SelectedItem Is Nothing Then
                MsgBox("Please Select Reason")
            Else
                dtbInput.Columns.Add("CUSTID")
                dtbInput.Columns.Add("INVNO")
                dtbInput.Columns.Add("LOCID")
                ' Typed as DateTime so the picker value goes to the service as a date, not as
                ' text.
                dtbInput.Columns.Add("INVDATE", Type.GetType("System.DateTime"))

                drwInput = dtbInput.NewRow()
                drwInput("CUSTID") = mstrCustID
                drwInput("INVNO") = txtInvoiceNo.Text
                drwInput("LOCID") = gStrLocCode
                drwInput("INVDATE") = dtpInvoiceDate.Value
                dtbInput.Rows.Add(drwInput)
                dstInput.Tables.Add(dtbInput)

                ' The result must contain a MSG table. If it is missing, the next line throws and
                ' the Catch shows the error.
                mdstInvoiceDetails = clsCustomers.GetInvoiceDetailsForFullRga(dstInput)
                ' Any message row blocks acceptance, and only the first row's text is shown.
                If mdstInvoiceDetails.Tables("MSG").Rows.Count > 0 Then
                    MsgBox(mdstInvoiceDetails.Tables("MSG").Rows(0).Item("MSG"))
                Else
                    mblnOkClicked = True
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        clsCustomers = Nothing
        dtbInput = Nothing
        ' The form stays open after a failed check, a service message or an exception, so the user
        ' can correct the input.
        If mblnOkClicked Then
            Me.Close()
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub frmFullInvoiceRtns_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dstReasons As New DataSet
        Dim clsRgaDscnt As New BusServices.WsRetGoodAdv.WsRetGoodAdv
        Dim strSql As String = "Select * from SndHoReason where source_id = 'R' order by reason_name"
        Dim mstrSelectReason As String

        Try

            ' Apostrophes are doubled so that a code containing one stays inside its quoted
            ' literal.
            mstrSelectReason = " SELECT DISTINCT DOC_TYPE,DOC_SUB_TYPE FROM SndApprovalMatrix WHERE COM_ID='" & Replace(gStrCompCode, "'", "''") & "' AND LOB_ID='" & Replace(gStrLOBCode, "'", "''") & "' AND LOC_ID='" & Replace(gStrLocCode, "'", "''") & "'"

            Dim dstReasonsTemp As New DataSet

            dstReasonsTemp = clsRgaDscnt.OpenReasons(mstrSelectReason)

            dstReasons = clsRgaDscnt.OpenReasons(strSql)

            ' With no matching matrix rows, every reason is shown whatever mblnRGARequest says.
            If dstReasonsTemp.Tables("Reason").Rows.Count > 0 Then
                Dim i As Integer
                gstrReasonsForRGAApproval = ""
                For i = 0 To dstReasonsTemp.Tables("Reason").Rows.Count - 1

                    gstrReasonsForRGAApproval = gstrReasonsForRGAApproval & "'" & dstReasonsTemp.Tables("Reason").Rows(i).Item("DOC_SUB_TYPE") & "',"
                Next
                ' Removes the trailing comma left by the loop, so 'A','B', becomes 'A','B'.
                gstrReasonsForRGAApproval = Mid(gstrReasonsForRGAApproval, 1, Len(gstrReasonsForRGAApproval) - 1)
                gstrReasonsForRGAApproval = "(" & gstrReasonsForRGAApproval & ")"
                If mblnRGARequest Then
                    dstReasons.Tables(0).DefaultView.RowFilter = "REASON_ID IN " & gstrReasonsForRGAApproval & ""
                Else
                    dstReasons.Tables(0).DefaultView.RowFilter = "REASON_ID NOT IN " & gstrReasonsForRGAApproval & ""
                End If

            Else
                dstReasons.Tables(0).DefaultView.RowFilter = ""
            End If

            ' ToTable copies only the filtered rows, so the combo binds to that snapshot.
            cmbReason.DataSource = dstReasons.Tables(0).DefaultView.ToTable
            cmbReason.DisplayMember = "REASON_NAME"
            cmbReason.ValueMember = "REASON_ID"

            ' An unchecked date makes the user tick the picker, or OK refuses with a prompt.
            dtpInvoiceDate.Checked = False
            mblnOkClicked = False

            ' The buttons start hidden and appear only if loading succeeds, so a failed load
            ' offers no OK or Cancel.
            cmdOK.Visible = True
            cmdCancel.Visible = True

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub txtInvoiceNo_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtInvoiceNo.TextChanged
        TextToUpperCase(txtInvoiceNo)
    End Sub
End Class
