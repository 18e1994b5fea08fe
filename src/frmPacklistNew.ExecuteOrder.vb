Imports Microsoft.VisualBasic
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Windows.Forms
Imports Microsoft.Office.Interop

Partial Public Class frmPacklistNew
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region
#Region "Packlist Execution"

    ''' <summary>
    ''' Sends one allocation request per division left executable in StopSupply, and shows the
    ''' service's reply for each division in a message box. Each request carries the filtered
    ''' StopSupply rows, a one-row HDR table and the order grid's allocated rows, together with the
    ''' product-to-product scheme data passed in unchanged.
    ''' </summary>
    Private Sub ExecuteOrder(ByVal dstData As DataSet, ByVal dsProductToProductScheme As DataSet)
        ' One service proxy serves every division in the loop and is released after the loop ends.
        Dim objExecPackList As New BusServices.WsPackListNew.WsPackListNew
        Dim dsAllocLobList As DataSet 'this dataset is used to filter StopSupply DataSet so that in Excution findstocklist it will get executed according to ordno and LOB_ID no of loops and LOB_ID will depend of no of rows in a TABLE Alloclob
        Dim hdrTable As DataTable
        Dim dtOrderTable As DataTable
        Dim dsOrder As DataTable
        ' Declaring ex here lets "Catch ex" store the exception in this variable, so the cleanup
        ' below runs before it is rethrown.
        Dim ex As Exception = Nothing
        Try
            dsAllocLobList = New DataSet
            ' The StopSupplyMsg functions set ExecuteOrder to False on rows the user refuses or
            ' that still await approval, so those divisions drop out of this filter and get no
            ' request.
            dstData.Tables("StopSupply").DefaultView.RowFilter = "ExecuteOrder='TRUE'"
            ' The upper bound is evaluated once, so there is one pass per filtered StopSupply row;
            ' for example, three executable divisions give three service calls.
            For X As Integer = 0 To dstData.Tables("StopSupply").DefaultView.Count - 1
                ' The same DataSet is reused on every pass, so each table from the previous pass
                ' is removed before the current division's tables are added; adding a second table
                ' with the same name would fail.
                If dsAllocLobList.Tables.Contains("StopSupply") Then
                    dsAllocLobList.Tables.Remove("StopSupply")
                End If

                ' Every pass sends the full filtered StopSupply set, not just the current
                ' division's row; the current division travels in HDR.LOB_ID.
                dsAllocLobList.Tables.Add(dstData.Tables("StopSupply").DefaultView.ToTable().Copy())
                If dsAllocLobList.Tables.Contains("HDR") Then
                    dsAllocLobList.Tables.Remove("HDR")
                End If

                If dsAllocLobList.Tables.Contains("Order") Then
                    dsAllocLobList.Tables.Remove("Order")
                End If

                'Prepare Hdr
                hdrTable = New DataTable
                hdrTable.TableName = "HDR"
                hdrTable.Columns.Add("DOC_TYPE")
                hdrTable.Columns.Add("DOC_SUB_TYPE")
                hdrTable.Columns.Add("LOC_ID")
                hdrTable.Columns.Add("LOB_ID")
                hdrTable.Columns.Add("COM_ID")
                hdrTable.Columns.Add("USER_ID")
                hdrTable.Columns.Add("LoginDate", Type.GetType("System.DateTime"))
                hdrTable.Columns.Add("YEAR_ID")
                hdrTable.Columns.Add("ACC_ID")
                hdrTable.Columns.Add("COMP_DOC_ID")
                hdrTable.Columns.Add("Exchange_Rate")
                hdrTable.Columns.Add("Currency_ID")
                hdrTable.Columns.Add("Transporter_ID")
                hdrTable.Columns.Add("Transporter_NAME")
                hdrTable.Columns.Add("ISNonSaleableSTN")
                hdrTable.Columns.Add("REASON_ID") 'A-71

                Dim hdrRow As DataRow
                hdrRow = hdrTable.NewRow

                If gstrSubTranType = "IN" Then
                    hdrRow("DOC_TYPE") = "PLIN"
                    hdrRow("DOC_SUB_TYPE") = "PI"
                ElseIf gstrSubTranType <> "IN" Then
                    hdrRow("DOC_TYPE") = "PLIN"
                    hdrRow("DOC_SUB_TYPE") = gstrSubTranType
                Else
                    hdrRow("DOC_TYPE") = "PLIN"
                    hdrRow("DOC_SUB_TYPE") = "GS"
                End If

                hdrRow("LOC_ID") = gStrLocCode
                hdrRow("LOB_ID") = dstData.Tables("StopSupply").Rows(0)("LOB_ID")
                ' The division comes from the filtered view at position X, so the header matches
                ' the StopSupply row this pass is handling.
                hdrRow("LOB_ID") = dstData.Tables("StopSupply").DefaultView(X)("LOB_ID")
                hdrRow("COM_ID") = gStrCompCode
                hdrRow("USER_ID") = gstrUserId
                hdrRow("LoginDate") = gStrLoginDate
                hdrRow("YEAR_ID") = gStrLOBYear
                ' Account and order number come from the combo boxes' SelectedValue, so the same
                ' account and order go in every division's header.
                hdrRow("ACC_ID") = CmbOrderAccCode.SelectedValue
                hdrRow("COMP_DOC_ID") = cmbOrderNo.SelectedValue
                hdrRow("Exchange_Rate") = gstrExchangeRate
                hdrRow("Currency_ID") = gstrCurrency

                ' With no transporter chosen, both transporter fields are sent as empty strings
                ' rather than left null.
                If cmbTransporter.SelectedIndex = -1 Then
                    hdrRow("Transporter_ID") = ""
                    hdrRow("Transporter_NAME") = ""
                Else
                    hdrRow("Transporter_ID") = cmbTransporter.SelectedValue
                    hdrRow("Transporter_NAME") = cmbTransporter.Text
                End If

                If ChkNonSaleableSTN.Checked = True Then
                    hdrRow("ISNonSaleableSTN") = "Y"
                Else
                    hdrRow("ISNonSaleableSTN") = "N"
                End If

                If gstrSubTranType = "GN" Then
                    hdrRow("REASON_ID") = cmbReason.SelectedValue
                Else
                    hdrRow("REASON_ID") = ""
                End If

                hdrTable.Rows.Add(hdrRow)
                dsAllocLobList.Tables.Add(hdrTable)

                'End Hdr
                dtOrderTable = New DataTable
                dtOrderTable.TableName = "Order"
                'Preparing OrderTable
                dsOrder = CType(dgrdOrd.DataSource, DataTable)
                dtOrderTable = dsOrder.Copy
                ' Columns are removed from the last index down to zero so that a removal never
                ' shifts a column that has not been checked yet; walking upward would skip the
                ' column right after each one removed.
                For count As Integer = dtOrderTable.Columns.Count - 1 To 0 Step -1
                    Select Case dtOrderTable.Columns(count).ColumnName
                        ' These display, rate and total columns are stripped, so only the
                        ' remaining order columns are sent to the service.
                        Case "UED", "STCK_MARGIN", _
                             "DISP_LOB_NAME", "LOB_NAME", "DISP_PROD_CODE", "PROD_CODE", "DISP_PROD_NAME", "PROD_NAME", "CUST_RATE", "PTR", "DISP_ORD_REF_QTY", "ORD_FREE_QTY", _
                             "COM_ID", "LOC_ID", "DISP_TOTAL_ALLOC_QTY", "TOTAL_ALLOC_QTY", "DISP_GRACE_PERIOD", _
                             "DISP_DISC_RATE", "isUCP", "IF_SP_PRICE", "CHQ_AMT", "NewProdSchemeLimit"
                            dtOrderTable.Columns.Remove(dtOrderTable.Columns(count).ColumnName)

                    End Select
                Next
                If mblnIsInstitutionLogin = True Then
                    dtOrderTable.DefaultView.RowFilter = "ALLOC_QTY>0"
                Else
                    ' For example, a header LOB_ID of L1 gives the filter LOB_ID = 'L1' and
                    ' ALLOC_QTY>0, which keeps only that division's lines that have a quantity
                    ' allocated.
                    dtOrderTable.DefaultView.RowFilter = "LOB_ID = '" & hdrRow("LOB_ID") & "'  and  ALLOC_QTY>0"

                End If
                ' An empty result shows a message and leaves the loop, so no later division in the
                ' list is sent either.
                If dtOrderTable.DefaultView.Count = 0 Then
                    MsgBox("Nothing To Allocate")
                    Exit For
                Else
                    dsAllocLobList.Tables.Add(dtOrderTable.DefaultView.ToTable().Copy())
                End If

                ' Runs once per division, after its three tables are in place; the returned value
                ' is shown to the user as is.
                MsgBox(objExecPackList.CmdAllocate_Click(dsAllocLobList, dsProductToProductScheme))
            Next
        Catch ex
        End Try
        ' Runs on success and on failure, because the catch only records the exception.
        dsAllocLobList = Nothing
        objExecPackList = Nothing
        If Not ex Is Nothing Then
            ' The rethrown message appends the form's type name and the name of the method that
            ' raised the error, for example "Timeout", a line break, then
            ' frmPacklistNew:ExecuteOrder.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End If
    End Sub
    ''' <summary>
    ''' Asks the user about a division's credit-limit state and writes the outcome back into the
    ''' StopSupply row: ExecuteOrder becomes False to hold the division back, and CreditLimitStatus
    ''' becomes "S" to request approval or "A" to accept. It always returns Nothing, so callers must
    ''' read the row, not the result.
    ''' </summary>
    Private Function StopSupplyMsgCrLimit(ByVal dr As DataRow)
        Dim ex As Exception = Nothing
        Dim ResStr As String
        Try
            With dr

                ' A status of "A" keeps the division executable unless the user answers No.
                If .Item("CreditLimitStatus") = "A" Then
                    ResStr = "This order had Credit Limit Exceed"
                    ResStr += " for " & .Item("LOB_NAME")
                    ResStr += " but has been approved. Do you wish to continue?"

                    If MsgBox(ResStr, MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        .Item("ExecuteOrder") = False
                    End If
                ' A status of "R" or "AS" always stops the division, with no choice offered.
                ElseIf .Item("CreditLimitStatus") = "R" Then
                    ResStr = "This order cannot be processed"
                    ResStr += " for " & .Item("LOB_NAME")
                    ResStr += " because it has been Rejected."
                    MsgBox(ResStr)
                    .Item("ExecuteOrder") = False
                ElseIf .Item("CreditLimitStatus") = "AS" Then
                    ResStr = "This order cannot be processed"
                    ResStr += " for " & .Item("LOB_NAME")
                    ResStr += " because it has been sent for Credit Limit Approval."
                    MsgBox(ResStr)
                    .Item("ExecuteOrder") = False
                Else
                    ' With no recorded status, a message is shown only when CreditLimitMsg holds a
                    ' value; a DBNull message leaves the row unchanged and executable.
                    If IsDBNull(.Item("CreditLimitMsg")) = False Then
                        ' When approval is required the division is held back whatever the answer;
                        ' a Yes only marks it "S" so it can be sent for approval.
                        If .Item("CreditLimitAppReqd") Then
                            ResStr = "This order cannot be processed"
                            ResStr += " for " & .Item("LOB_NAME")
                            ResStr += " because of Credit Limit Exceed." & vbCrLf
                            ResStr += " Do you wish to send it for approval?"
                            If MsgBox(ResStr, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                .Item("CreditLimitStatus") = "S"
                            End If
                            .Item("ExecuteOrder") = False
                        Else
                            ResStr = "Processing this order will result in  Credit Limit Exceed."
                            ResStr += " for " & .Item("LOB_NAME")
                            ResStr += " ." & vbCrLf
                            ResStr += " Do you wish to continue with packlist?"
                            ' Here a Yes marks the breach as accepted ("A") and leaves
                            ' ExecuteOrder as it was, so the division still goes to allocation.
                            If MsgBox(ResStr, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                .Item("CreditLimitStatus") = "A"
                            Else
                                .Item("ExecuteOrder") = False
                            End If
                        End If
                    End If
                End If
            End With


        Catch ex
        End Try
        If Not ex Is Nothing Then
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Runs the same decision flow as the credit-limit check, but on the Overdue columns, and
    ''' includes the overdue bill details from OverdueMsg in the prompts.
    ''' </summary>
    Private Function StopSupplyMsgOverdueLimit(ByVal dr As DataRow)
        Dim ex As Exception = Nothing
        Dim ResStr As String
        Try
            With dr

                If .Item("OverdueStatus") = "A" Then
                    ResStr = "This order had overdue bills"
                    ResStr += " for " & .Item("LOB_NAME")
                    ResStr += " but has been approved. Do you wish to continue?"

                    If MsgBox(ResStr, MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        .Item("ExecuteOrder") = False
                    End If
                ElseIf .Item("OverdueStatus") = "R" Then
                    ResStr = "This order cannot be processed"
                    ResStr += " for " & .Item("LOB_NAME")
                    ResStr += " because it has been Rejected."
                    MsgBox(ResStr)
                    .Item("ExecuteOrder") = False
                ElseIf .Item("OverdueStatus") = "AS" Then
                    ResStr = "This order cannot be processed"
                    ResStr += " for " & .Item("LOB_NAME")
                    ResStr += " because it has been sent for Overdue Bills Approval."
                    MsgBox(ResStr)
                    .Item("ExecuteOrder") = False
                Else
                    If IsDBNull(.Item("OverdueMsg")) = False Then
                        ' Approval required: the division is held back either way, and a Yes marks
                        ' it "S".
                        If .Item("OverdueAppReqd") Then
                            ResStr = "Following Overdue Bills were found"
                            ResStr += " for " & .Item("LOB_NAME")
                            ResStr += " ." & vbCrLf & .Item("OverdueMsg") & vbCrLf
                            ResStr += " Do you wish to send it for approval?"
                            If MsgBox(ResStr, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                .Item("OverdueStatus") = "S"
                            End If
                            .Item("ExecuteOrder") = False
                        Else
                            ResStr = "Following Overdue Bills were found"
                            ResStr += " for " & .Item("LOB_NAME")
                            ResStr += " ." & vbCrLf & .Item("OverdueMsg") & vbCrLf
                            ResStr += " Do you wish to continue with packlist?"
                            ' A Yes accepts the overdue bills as "A" and keeps the division
                            ' executable; a No holds it back.
                            If MsgBox(ResStr, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                .Item("OverdueStatus") = "A"
                            Else
                                .Item("ExecuteOrder") = False
                            End If
                        End If
                    End If
                End If

            End With


        Catch ex
        End Try
        If Not ex Is Nothing Then
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Applies the same decision flow to the ChqBounce columns, but tests "AS" before "R" and "A";
    ''' because those values are mutually exclusive, the order of the tests does not change the
    ''' outcome.
    ''' </summary>
    Private Function StopSupplyMsgBounceCheque(ByVal dr As DataRow)
        Dim ex As Exception = Nothing
        Dim ResStr As String
        Try
            With dr
                If .Item("ChqBounceStatus") = "AS" Then
                    ResStr = "This order cannot be processed"
                    ResStr += " because it has been sent for Bounce Cheque Approval."
                    MsgBox(ResStr)
                    .Item("ExecuteOrder") = False
                ElseIf .Item("ChqBounceStatus") = "R" Then
                    ResStr = "This order cannot be processed"
                    ResStr += " for " & .Item("LOB_NAME")
                    ResStr += " because it has been Rejected."
                    MsgBox(ResStr)
                    .Item("ExecuteOrder") = False
                ElseIf .Item("ChqBounceStatus") = "A" Then
                    ResStr = "This order had Bounce cheques"
                    ResStr += " for " & .Item("LOB_NAME")
                    ResStr += " but has been approved. Do you wish to continue?"

                    If MsgBox(ResStr, MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        .Item("ExecuteOrder") = False
                    End If
                Else
                    If IsDBNull(.Item("ChqBounceMsg")) = False Then
                        ' Approval required: the division is held back whatever the answer, and a
                        ' Yes only sets ChqBounceStatus to "S".
                        If .Item("ChqBounceAppReqd") Then
                            ResStr = "This order cannot be processed"
                            ResStr += " for " & .Item("LOB_NAME")
                            ResStr += " because of Bounce Bills." & vbCrLf & .Item("ChqBounceMsg") & vbCrLf
                            ResStr += " Do you wish to send it for approval?"
                            If MsgBox(ResStr, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                .Item("ChqBounceStatus") = "S"
                            End If
                            .Item("ExecuteOrder") = False
                        Else
                            ResStr = "Following Bounce cheques were found "
                            ResStr += " for " & .Item("LOB_NAME")
                            ResStr += " ." & vbCrLf & .Item("ChqBounceMsg") & vbCrLf
                            ResStr += " Do you wish to approve this bounce cheque and continue with packlist?"
                            ' A Yes here records the bounce as approved ("A") and leaves the
                            ' division executable.
                            If MsgBox(ResStr, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                .Item("ChqBounceStatus") = "A"
                            Else
                                .Item("ExecuteOrder") = False
                            End If
                        End If
                    End If
                End If
            End With


        Catch ex
        End Try
        If Not ex Is Nothing Then
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns True only when no row of the AllocLobList table has a LastTransactDate later than
    ''' the login date. Otherwise it lists every offending division in one message and returns
    ''' False.
    ''' </summary>
    Private Function ValidatelastTransactDate(ByVal dstData As DataSet) As Boolean
        Dim ex As Exception = Nothing
        Dim strMsg As String
        Try
            ' Every row is checked before deciding, so one message names all offending divisions;
            ' for example, two late divisions give two lines after "Cannot Allocate because".
            For X As Integer = 0 To dstData.Tables("AllocLobList").Rows.Count - 1
                With dstData.Tables("AllocLobList").Rows(X)
                    If .Item("LastTransactDate") > gStrLoginDate Then
                        strMsg += vbCrLf & "Last Transact Date for Division " & .Item("LOB_NAME") & " = " & CDate(.Item("LastTransactDate")).ToString("MM/dd/yyyy") & " is greater tha login date"
                    End If
                End With
            Next

            ' A VB string comparison treats an unset string as equal to "", so a table with no
            ' rows, or with no late dates, reaches the True branch.
            If strMsg <> "" Then
                strMsg = " Cannot Allocate because" & strMsg
                MsgBox(strMsg)
                Return False
            Else
                Return True
            End If


        Catch ex
        End Try
        ' This path is reached only when an exception was caught, because both branches of the Try
        ' return first.
        If Not ex Is Nothing Then
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End If
    End Function

#End Region
End Class
