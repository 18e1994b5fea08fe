''' <summary>
''' frmPacklistNew's free-value checks: the value of the free goods an allocation gives (free
''' quantity at the line's rate) against the limit set for the order's kind
''' (gdblFreeValueLimit, gdblTerritoryFreeValueLimit; 0 or none: no limit), and the approval
''' requests these checks raise (SndStopSupplyApproval, type 6 / 7).
''' </summary>
Partial Public Class bsPackList

    ''' <summary>
    ''' This is the type 6 check against the gdblFreeValueLimit parameter. Only the orders,
    ''' location, document, company, pack list and the ByRef results are passed on to
    ''' FreeValueLimit.
    ''' </summary>
    Public Sub StopSupply_FreeValueLimit(ByVal dsOrders As DataSet, ByVal strLobId As String, ByVal strAccId As String, ByVal strLocId As String, ByVal strDocId As String, ByVal strCompId As String, _
                                         ByVal strLoginDate As String, ByVal strUserId As String, ByVal objPackList As WsPackList.fnaPackList, ByVal strCall As String, ByRef blnFlag As Boolean, _
                                         ByRef dblNetAmount As Double, ByRef dblOtherExpenses As Double, ByRef intErrType As Integer, ByRef dblTotAmount As Double, ByVal strYearId As String)
        FreeValueLimit("6", "gdblFreeValueLimit", dsOrders, strLobId, strLocId, strDocId, strCompId, objPackList, blnFlag, dblNetAmount, dblOtherExpenses, intErrType, dblTotAmount)
    End Sub

    ''' <summary>
    ''' This is the type 7 check. It does the same calculation against gdblTerritoryFreeValueLimit
    ''' and keeps its own approval row, separate from type 6.
    ''' </summary>
    Public Sub StopSupply_TerritoryFreeValueLimit(ByVal dsOrders As DataSet, ByVal strLobId As String, ByVal strAccId As String, ByVal strLocId As String, ByVal strDocId As String, ByVal strCompId As String, _
                                                  ByVal strLoginDate As String, ByVal strUserId As String, ByVal objPackList As WsPackList.fnaPackList, ByVal strCall As String, ByRef blnFlag As Boolean, _
                                                  ByRef dblNetAmount As Double, ByRef dblOtherExpenses As Double, ByRef intErrType As Integer, ByRef dblTotAmount As Double, ByVal strYearId As String)
        FreeValueLimit("7", "gdblTerritoryFreeValueLimit", dsOrders, strLobId, strLocId, strDocId, strCompId, objPackList, blnFlag, dblNetAmount, dblOtherExpenses, intErrType, dblTotAmount)
    End Sub

    ''' <summary>
    ''' Sets blnFlag when the free value is over the limit and not approved: intErrType 1 with a
    ''' request pending, 2 when it was rejected, 0 when none was sent (the message asks to send one).
    ''' </summary>
    Private Sub FreeValueLimit(ByVal strType As String, ByVal strParam As String, ByVal dsOrders As DataSet, ByVal strLobId As String, ByVal strLocId As String, ByVal strDocId As String, ByVal strCompId As String, _
                               ByVal objPackList As WsPackList.fnaPackList, ByRef blnFlag As Boolean, ByRef dblNetAmount As Double, ByRef dblOtherExpenses As Double, ByRef intErrType As Integer, ByRef dblTotAmount As Double)
        Try
            ' The results are reset on every call, so a pass leaves blnFlag False, intErrType 0
            ' and no message.
            objPackList.ErrorMessage = "" : blnFlag = False : intErrType = 0
            dblNetAmount = 0 : dblOtherExpenses = 0
            For Each dr As DataRow In dsOrders.Tables(0).Rows
                ' Net value is the allocated quantity times the rate, and free value is the free
                ' quantity times the same rate. For example, ALLOC_QTY 100, ALLOC_FREE_QTY 10 and
                ' RATE 25 give 2500 net, 250 free and 2750 in total.
                dblNetAmount += Val(dr("ALLOC_QTY").ToString) * Val(dr("RATE").ToString)
                dblOtherExpenses += Val(dr("ALLOC_FREE_QTY").ToString) * Val(dr("RATE").ToString)
            Next
            dblTotAmount = dblNetAmount + dblOtherExpenses
            Dim objLimit As Object = Db.Scalar("SELECT PARAM_VALUE FROM SndIbisParameter WHERE COM_ID = ? AND LOC_ID = ? AND PARAM_ID = ? LIMIT 1", strCompId, strLocId, strParam)
            ' A missing, NULL or non-numeric parameter gives 0, which turns the check off.
            Dim dblLimit As Double = If(objLimit Is Nothing OrElse IsDBNull(objLimit), 0, Val(objLimit.ToString))
            ' The limit itself passes. With a limit of 250, a free value of 250 exits here, while
            ' with a limit of 200 the same 250 goes on to the approval lookup.
            If dblLimit <= 0 OrElse dblOtherExpenses <= dblLimit Then Exit Sub
            ' The lookup is keyed by document and type, so an approval of type 6 does not clear a
            ' type 7 excess.
            Dim objStatus As Object = Db.Scalar("SELECT STATUS FROM SndStopSupplyApproval WHERE COMP_DOC_ID = ? AND APPROVAL_TYPE = ?", strDocId, strType)
            Dim strStatus As String = If(objStatus Is Nothing OrElse IsDBNull(objStatus), "", CStr(objStatus))
            ' An approved request (A) passes whatever the current free value is.
            If strStatus = "A" Then Exit Sub
            blnFlag = True
            If strStatus = "P" Then
                intErrType = 1 : objPackList.ErrorMessage = "Free value of this order is awaiting approval."
            ElseIf strStatus = "R" Then
                intErrType = 2 : objPackList.ErrorMessage = "Free value of this order has been Rejected."
            Else
                ' intErrType stays 0 here. With the figures above and a limit of 200, the message
                ' reads "Free value 250.00 exceeds the limit 200.00." followed by the question on
                ' a new line.
                objPackList.ErrorMessage = "Free value " & Format(dblOtherExpenses, "0.00") & " exceeds the limit " & Format(dblLimit, "0.00") & "." & vbCrLf & "Do you wish to send it for approval?"
            End If
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Sub

    ''' <summary>Records an approval request (STATUS P) of the order for the type (6 free value, 7 territory free value).</summary>
    Public Sub SendForApproval(ByVal strLobId As String, ByVal strAccId As String, ByVal strDocId As String, ByVal strType As String, ByVal strDesc As String, ByVal str1 As String, ByVal str2 As String, ByVal str3 As String, _
                               ByVal strLocId As String, ByVal strCompId As String, ByVal strLoginDate As String, ByVal strUserId As String, ByVal dblNetAmount As Double, ByVal dblOtherExpenses As Double, ByVal dblTotAmount As Double, _
                               ByVal strCall As String, ByVal strCompDocId As String)
        Try
            ' The delete followed by the insert keeps one request per order and type. Sending
            ' again after a rejection replaces the R row with a new pending (P) one.
            Db.Execute("DELETE FROM SndStopSupplyApproval WHERE COMP_DOC_ID = ? AND APPROVAL_TYPE = ?", strCompDocId, strType)
            ' The keys come from strCompDocId. ORDER_VALUE records dblTotAmount, which is net plus
            ' free value, and LOG_DATE is the server time rather than strLoginDate.
            Db.Execute("INSERT INTO SndStopSupplyApproval (COMP_DOC_ID, COM_ID, LOC_ID, LOB_ID, ACC_ID, APPROVAL_TYPE, MESSAGE, ORDER_VALUE, STATUS, USER_ID, LOG_DATE) VALUES (?, ?, ?, ?, ?, ?, ?, ?, 'P', ?, ?)", _
                strCompDocId, strCompId, strLocId, strLobId, strAccId, strType, strDesc, dblTotAmount, strUserId, Now)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Sub

End Class
