Partial Public Class frmOrderEntryNew
    Inherits System.Windows.Forms.Form

#Region " Private Function "

    ''' <summary>
    ''' Despite its name, returns True when entry must be blocked. Only the "SOIN" document type is
    ''' checked; every other type, and an open month, reaches End Function and returns the default
    ''' False.
    ''' </summary>
    Private Function ValidateLastDayOfMonth() As Boolean
        If mstrDocType = "SOIN" Then

            Dim objGetData As New DataSet
            Dim ws As New BusServices.wsReports.wsReports
            ' Looks up the company, LOB and location's gstrLastDayOfMonth parameter. Single quotes
            ' in each code are doubled so they cannot end the SQL string literal early.
            objGetData = ws.ExecuteQuery("select * from SndIbisParameter where COM_ID='" & Replace(gStrCompCode, "'", "''") & "' and LOB_ID='" & Replace(gStrLOBCode, "'", "''") & "' and LOC_ID='" & Replace(gStrLocCode, "'", "''") & "' and PARAM_ID='gstrLastDayOfMonth'")
            If objGetData.Tables(0).Rows.Count > 0 Then
                ' Only the first matching row is used. If no row exists, the global keeps whatever
                ' value it already held, so an earlier lookup can still decide the check.
                gstrLastDayofMonth = objGetData.Tables(0).Rows(0).Item("PARAM_VALUE")
            End If
            objGetData = Nothing
            ' Equality also blocks: when the closing day equals the login date, entry is already
            ' closed.
            If gstrLastDayofMonth <= gStrLoginDate Then
                MsgBox("HO has Close the Sales Order Entry Please Contact HO", MsgBoxStyle.Information, "Message")
                Return True
            Else
                'Continue
            End If
        Else
        End If
    End Function

    ''' <summary>
    ''' Returns True when the login date may be used for transactions. An empty message from the
    ''' business service means the date is open; any other text is shown and stops the caller.
    ''' </summary>
    Private Function ValidateLastTransactDate() As Boolean
        Dim bsOrderEntry As New BusServices.bsOrderEntry
        Dim strMessage As String
        Dim dtTransactDate As DateTime
        Try
            strMessage = bsOrderEntry.ValidateTransactDate(gStrCompCode, gStrLocCode, gStrLoginDate, dtTransactDate, gStrLOBCode)
            If strMessage <> "" Then
                ' The "yyy" pattern shows the year with at least three digits, so 5 March 2024
                ' appears as "05/03/2024".
                MsgBox(strMessage + " " + dtTransactDate.ToString("dd/MM/yyy"), MsgBoxStyle.Information, "Error Message")
                Return False
            Else
                Return True
            End If

        Catch Exp As Exception
            ' The error is shown on the form and then rethrown with the class name and failing
            ' method name appended, so CmdAdd_Click's handler shows it and cancels the add.
            txtInformation.Text = "ERROR : " + Exp.Message
            Throw New ApplicationException(Exp.Message + ControlChars.NewLine + TypeName(Me) + ":" + Exp.TargetSite.Name)
        Finally
            bsOrderEntry = Nothing
        End Try
    End Function
#End Region

    ''' <summary>
    ''' The checks run from cheapest to costliest: user rights, button state, month closing,
    ''' institution rule, then the service call for the transaction date. Any failure leaves the
    ''' form exactly as it was. Only after all checks pass is the form cleared and switched into add
    ''' mode.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Try
            'Chk for User Rights
            If mblnCanAdd = False Then Exit Sub
            ' Stops a click from code, such as PerformClick, from starting a second add while one
            ' is already in progress.
            If CmdAdd.Enabled = False Then Exit Sub
            If ValidateLastDayOfMonth() = True Then Exit Sub
            ' Stock orders ("SOST") are refused when the current LOB is in the institution list.
            ' Other document types go on even in those divisions.
            If gstrInstitutionLobs.Contains(gStrLOBCode) And mstrDocType = "SOST" Then
                MsgBox("This transtion is not allowed in institution division")
                Exit Sub
            End If
            'Check for Last transact Date is Closed or not
            If ValidateLastTransactDate() = False Then Exit Sub
            '***********************************************
            CmdCancel.PerformClick()
            ' Runs after the cancel click has reset the form, so these settings are applied to an
            ' empty document.
            txtOrderNo.Enabled = False
            DtpOrderDate.Enabled = False
            ' The order date is fixed to the login date and locked. This is the same date
            ' ValidateLastTransactDate just approved, so the user cannot move the order onto a
            ' closed date.
            DtpOrderDate.Value = gStrLoginDate
            ' Sets the picker's check box to checked, so a picker that shows one carries the login
            ' date as a value.
            DtpOrderDate.Checked = True
            txtRefNo.Focus()
            CmdGetProducts.Enabled = True
            ' While adding, only Save, Cancel and Get Products stay usable. This prevents edit,
            ' delete or find from running in the middle of an unsaved order.
            CmdAdd.Enabled = False
            CmdEdit.Enabled = False
            CmdDelete.Enabled = False
            CmdFind.Enabled = False
            CmdSave.Enabled = True

            '*************************************************
            'Set the dgrdOrder cell color back to white, as not readonly
            '*************************************************
            SetNotReadOnlyColumnColor()
            '*************************************************
            sstabMain.SelectedTab = sstabDetails
        Catch Exp As Exception
            ' Any failure during the checks or setup ends here as a message box. Steps already
            ' done before the error stay in place.
            MsgBox(Exp.Message)
        End Try

    End Sub


End Class
