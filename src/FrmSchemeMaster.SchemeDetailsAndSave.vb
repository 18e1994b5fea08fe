Imports System.Data.SqlClient
Imports System.Security
Imports Microsoft.Office.Interop
Imports System.Math

Partial Public Class FrmSchemeMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the customer grid from dsCustomers, keeping rows whose location and customer type
    ''' are ticked in the other two grids. The filter stays on the DefaultView afterwards, so
    ''' anything else reading that view sees the same subset.
    ''' </summary>
    Private Sub SelectCustomers()
        Dim strLocation As String
        Dim strCustType As String
        Dim intCount As Integer
        Try
            ' Setting Rows to 1 drops every data row, and setting it to 2 then leaves one blank
            ' row under the header, which the first match later fills.
            FlxCustomer.Rows = 1
            FlxCustomer.Rows = 2

            'Location
            For intCount = 1 To FlxLocation.Rows - 1
                If FlxLocation.TextMatrix(intCount, 3) = "Y" Then
                    ' Each ticked ID is appended as ",'ID'", so ticking L1 and L2 builds
                    ' ",'L1','L2'" with one leading comma that is stripped below.
                    strLocation = strLocation & ",'" & FlxLocation.TextMatrix(intCount, 1) & "'"
                End If
            Next
            'Location
            'Customer Type
            For intCount = 1 To FlxCustType.Rows - 1
                If FlxCustType.TextMatrix(intCount, 3) = "Y" Then
                    strCustType = strCustType & ",'" & FlxCustType.TextMatrix(intCount, 1) & "'"
                End If
            Next
            'Customer Type
            'Customer
            If Len(Trim(strLocation)) <> 0 Then
                ' Mid from position 2 drops the leading comma, turning ",'L1','L2'" into
                ' "'L1','L2'" for the IN list.
                strLocation = Mid(Trim(strLocation), 2, Len(Trim(strLocation)))
            Else
                ' With no location ticked, the list becomes a single empty string, so the filter
                ' only passes rows whose LOC_ID is empty.
                strLocation = "''"
            End If


            If Len(Trim(strCustType)) <> 0 Then
                strCustType = Mid(Trim(strCustType), 2, Len(Trim(strCustType)))
            Else
                ' The same fallback is used for customer types, and the value serves below as a
                ' marker to leave the type condition out.
                strCustType = "''"
            End If

            ' When the table has no rows, the grid keeps its header and one blank row, and no
            ' filter is set.
            If dsCustomers.Tables(0).Rows.Count > 0 Then
                ' If no customer type is ticked, every type at the ticked locations is shown. If
                ' no location is ticked, nothing is shown unless a row has an empty LOC_ID.
                If strCustType <> "''" Then
                    dsCustomers.Tables(0).DefaultView.RowFilter = " LOC_ID in (" & strLocation & ") and CUST_TYPE_ID in (" & strCustType & ")"
                Else
                    dsCustomers.Tables(0).DefaultView.RowFilter = " LOC_ID in (" & strLocation & ")"
                End If
                If dsCustomers.Tables(0).DefaultView.Count > 0 Then
                    For intCount = 0 To dsCustomers.Tables(0).DefaultView.Count - 1
                        With FlxCustomer
                            ' The grid grows by one row per match while data goes into row
                            ' intCount+1, so the blank row fills first and one empty row stays at
                            ' the end. For example, three matches take Rows from 2 to 5 and fill
                            ' rows 1 to 3.
                            FlxCustomer.Rows = FlxCustomer.Rows + 1
                            .TextMatrix(intCount + 1, 2) = dsCustomers.Tables(0).DefaultView.Item(intCount).Item("ACC_ID")
                            .TextMatrix(intCount + 1, 3) = dsCustomers.Tables(0).DefaultView.Item(intCount).Item("ACC_CODE")
                            .TextMatrix(intCount + 1, 4) = dsCustomers.Tables(0).DefaultView.Item(intCount).Item("ACC_NAME")
                            .TextMatrix(intCount + 1, 1) = dsCustomers.Tables(0).DefaultView.Item(intCount).Item("LOC_ID")
                            .TextMatrix(intCount + 1, 5) = dsCustomers.Tables(0).DefaultView.Item(intCount).Item("CUST_TYPE_ID")
                            .TextMatrix(intCount + 1, 6) = dsCustomers.Tables(0).DefaultView.Item(intCount).Item("TAX_BASE")
                        End With
                    Next
                Else
                    ' When nothing matches after filtering, the grid is reset to a header and one
                    ' blank row.
                    FlxCustomer.Rows = 1
                    FlxCustomer.Rows = 2
                End If
            End If

            'Customer

        Catch ex As Exception
            ' Err.Description holds the caught exception's message here, so any failure is shown
            ' and the grid is left as far as it got.
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub
    ''' <summary>
    ''' Relabels the slab text boxes and product-grid headers to suit the col2 code of the selected
    ''' scheme type. Only S000001 and S000002 show the free-value box and column. Every other listed
    ''' code hides them and renames the base value as grace period, rate or [%]. A code that matches
    ''' none of the branches leaves the previous layout unchanged.
    ''' </summary>
    Private Sub cmbscheme_type_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbscheme_type.SelectedIndexChanged
        Try
            If cmbscheme_type.SelectedItem Is Nothing = True Then
                Exit Sub
            End If
            ' This is the only branch that sets Visible back to True, so switching from another
            ' type to these codes restores the free-value box.
            If cmbscheme_type.SelectedItem.col2 = "S000001" Or cmbscheme_type.SelectedItem.col2 = "S000002" Then
                lblFromSlab.Text = "From"
                lblToSlab.Text = "Upto"
                lblFreeValue.Text = "Free Value"
                lblBaseValue.Text = "Base Value"
                lblFreeValue.Visible = True
                txtFreeValue.Visible = True
                With FlxProduct
                    .ColWidth(7) = 1000
                    .ColWidth(6) = 1000
                    .TextMatrix(0, 4) = "From "
                    .TextMatrix(0, 5) = "Upto "
                    .TextMatrix(0, 6) = "Base Value"
                    .TextMatrix(0, 7) = "Free Value"
                End With
            ElseIf cmbscheme_type.SelectedItem.col2 = "S000003" Then
                lblFromSlab.Text = "From"
                lblToSlab.Text = "Upto"
                lblFreeValue.Visible = False
                txtFreeValue.Visible = False
                lblBaseValue.Text = "Grace Period"
                With FlxProduct
                    ' Width 0 hides the Free Value column while keeping its header text, so the
                    ' grid has the same eight columns for every type.
                    .ColWidth(7) = 0
                    .ColWidth(6) = 1000
                    .TextMatrix(0, 4) = "From "
                    .TextMatrix(0, 5) = "Upto "
                    .TextMatrix(0, 6) = "Grace Period"
                    .TextMatrix(0, 7) = "Free Value"
                End With
            ElseIf cmbscheme_type.SelectedItem.col2 = "S000004" Or cmbscheme_type.SelectedItem.col2 = "S000010" Then
                lblFromSlab.Text = "From"
                lblToSlab.Text = "Upto"
                lblFreeValue.Visible = False
                txtFreeValue.Visible = False
                lblBaseValue.Text = "Rate"
                With FlxProduct
                    .ColWidth(7) = 0
                    .ColWidth(6) = 1000
                    .TextMatrix(0, 4) = "From "
                    .TextMatrix(0, 5) = "Upto "
                    .TextMatrix(0, 6) = "Rate"
                    .TextMatrix(0, 7) = "Free Value"
                End With
            ElseIf cmbscheme_type.SelectedItem.col2 = "S000005" Or cmbscheme_type.SelectedItem.col2 = "S000011" Then
                lblFromSlab.Text = "From"
                lblToSlab.Text = "Upto"
                lblFreeValue.Visible = False
                txtFreeValue.Visible = False
                lblBaseValue.Text = "[%]"
                With FlxProduct
                    .ColWidth(7) = 0
                    .ColWidth(6) = 1000
                    .TextMatrix(0, 4) = "From "
                    .TextMatrix(0, 5) = "Upto "
                    .TextMatrix(0, 6) = "[%]"
                    .TextMatrix(0, 7) = "Free Value"
                End With
            ElseIf cmbscheme_type.SelectedItem.col2 = "S000006" Then
                lblFromSlab.Text = "From"
                lblToSlab.Text = "Upto"
                lblFreeValue.Visible = False
                txtFreeValue.Visible = False
                lblBaseValue.Text = "[%]"
                With FlxProduct
                    .ColWidth(7) = 0
                    .ColWidth(6) = 1000
                    .TextMatrix(0, 4) = "From "
                    .TextMatrix(0, 5) = "Upto "
                    .TextMatrix(0, 6) = "[%]"
                    .TextMatrix(0, 7) = "Free Value"
                End With
            ElseIf cmbscheme_type.SelectedItem.col2 = "S000007" Then
                lblFromSlab.Text = "From"
                lblToSlab.Text = "Upto"
                lblFreeValue.Visible = False
                txtFreeValue.Visible = False
                lblBaseValue.Text = "[%]"
                With FlxProduct
                    .ColWidth(7) = 0
                    .ColWidth(6) = 1000
                    .TextMatrix(0, 4) = "From "
                    .TextMatrix(0, 5) = "Upto "
                    .TextMatrix(0, 6) = "[%]"
                    .TextMatrix(0, 7) = "Free Value"
                End With
            End If
        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub
    ''' <summary>
    ''' Checks the slab fields for the selected scheme type, showing a message at the first problem
    ''' and returning False. Val gives 0 for blank or non-numeric text, so "", "abc" and "0" are all
    ''' rejected by the same test.
    ''' </summary>
    Private Function ValidateSchemeDetails() As Boolean
        Try
            If cmbscheme_type.SelectedItem Is Nothing = True Then
                MsgBox("Select Scheme Type", MsgBoxStyle.Information, "Message")
                Return False
            ElseIf cmbscheme_type.SelectedItem.col2 = "S000001" Or cmbscheme_type.SelectedItem.col2 = "S000002" Then
                If Val(txtFromSlab.Text) = 0 Then
                    MsgBox("Enter Valid From Slab ", MsgBoxStyle.Information, "Message")
                    Return False
                End If
                If Val(txtUptoSlab.Text) = 0 Then
                    MsgBox("Enter Valid Upto Slab ", MsgBoxStyle.Information, "Message")
                    Return False
                End If
                If Val(txtBaseValue.Text) = 0 Then
                    MsgBox("Enter Valid Base Value ", MsgBoxStyle.Information, "Message")
                    Return False
                End If
                If Val(txtFreeValue.Text) = 0 Then
                    MsgBox("Enter Valid Free Value ", MsgBoxStyle.Information, "Message")
                    Return False
                End If
            ElseIf cmbscheme_type.SelectedItem.col2 = "S000003" Then
                If Val(txtFromSlab.Text) = 0 Then
                    MsgBox("Enter Valid From Slab ", MsgBoxStyle.Information, "Message")
                    Return False
                End If
                If Val(txtUptoSlab.Text) = 0 Then
                    MsgBox("Enter Valid Upto Slab ", MsgBoxStyle.Information, "Message")
                    Return False
                End If
                If Val(txtBaseValue.Text) = 0 Then
                    MsgBox("Enter Valid Grace Period ", MsgBoxStyle.Information, "Message")
                    Return False
                End If
            ElseIf cmbscheme_type.SelectedItem.col2 = "S000004" Or cmbscheme_type.SelectedItem.col2 = "S000010" Then
                If Val(txtFromSlab.Text) = 0 Then
                    MsgBox("Enter Valid From Slab ", MsgBoxStyle.Information, "Message")
                    Return False
                End If
                If Val(txtUptoSlab.Text) = 0 Then
                    MsgBox("Enter Valid Upto Slab ", MsgBoxStyle.Information, "Message")
                    Return False
                End If
                If Val(txtBaseValue.Text) = 0 Then
                    MsgBox("Enter Valid Rate ", MsgBoxStyle.Information, "Message")
                    Return False
                End If
            ElseIf cmbscheme_type.SelectedItem.col2 = "S000005" Or cmbscheme_type.SelectedItem.col2 = "S000011" Or cmbscheme_type.SelectedItem.col2 = "S000006" Or cmbscheme_type.SelectedItem.col2 = "S000007" Then
                If Val(txtFromSlab.Text) = 0 Then
                    MsgBox("Enter Valid From Slab ", MsgBoxStyle.Information, "Message")
                    Return False
                End If
                If Val(txtUptoSlab.Text) = 0 Then
                    MsgBox("Enter Valid Upto Slab ", MsgBoxStyle.Information, "Message")
                    Return False
                End If
                If Val(txtBaseValue.Text) = 0 Then
                    MsgBox("Enter Valid Disc. % ", MsgBoxStyle.Information, "Message")
                    Return False
                End If
            End If
            ' Equal slabs pass. From 100 with Upto 100 is accepted, while From 100 with Upto 50 is
            ' rejected.
            If Val(txtUptoSlab.Text) < Val(txtFromSlab.Text) Then
                MsgBox("Upto Slab must be greater than from slab value", MsgBoxStyle.Information, "Message")
                Return False
            End If
            Return True
        Catch ex As Exception
            ' After an exception, the message is shown and the function ends without a Return, so
            ' it yields the Boolean default of False.
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Message")
        End Try
    End Function

    ''' <summary>
    ''' Filters each key by scheme type. Codes S000004 to S000007, S000009, S000010 and S000011 call
    ''' AllowNumbersOnly alone, and all other codes also call DoNotAllowDecimal. MaxLength is reset
    ''' on every keypress, so the limit follows whichever type is selected at the time of typing.
    ''' </summary>
    Private Sub txtBaseValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBaseValue.KeyPress
        Try
            ' With no scheme type selected, only the numeric filter is applied to the key.
            If Me.cmbscheme_type.SelectedItem Is Nothing Then
                AllowNumbersOnly(e)
                Exit Sub
            End If
            If Trim(Me.cmbscheme_type.SelectedItem.col2) = "S000004" Or Trim(Me.cmbscheme_type.SelectedItem.col2) = "S000005" Or Trim(Me.cmbscheme_type.SelectedItem.col2) = "S000006" Or Trim(Me.cmbscheme_type.SelectedItem.col2) = "S000007" Or Trim(Me.cmbscheme_type.SelectedItem.col2) = "S000009" Or Trim(Me.cmbscheme_type.SelectedItem.col2) = "S000010" Or Trim(Me.cmbscheme_type.SelectedItem.col2) = "S000011" Then
                AllowNumbersOnly(e)
            Else
                AllowNumbersOnly(e)
                DoNotAllowDecimal(e)
            End If
            If Trim(Me.cmbscheme_type.SelectedItem.col2) = "S000005" Or Trim(Me.cmbscheme_type.SelectedItem.col2) = "S000011" Or Trim(Me.cmbscheme_type.SelectedItem.col2) = "S000006" Or Trim(Me.cmbscheme_type.SelectedItem.col2) = "S000007" Then
                ' The [%] types get a 5-character limit and all other types get 7.
                Me.txtBaseValue.MaxLength = 5
            Else
                Me.txtBaseValue.MaxLength = 7
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    Private Sub txtFreeValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFreeValue.KeyPress
        ' The free-value box and both slab boxes call AllowNumbersOnly alone, the same filter
        ' txtBaseValue uses for its decimal-allowed types.
        AllowNumbersOnly(e)
    End Sub
    Private Sub txtFromSlab_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFromSlab.KeyPress
        AllowNumbersOnly(e)
    End Sub
    Private Sub txtUptoSlab_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUptoSlab.KeyPress
        AllowNumbersOnly(e)
    End Sub
    ''' <summary>
    ''' Runs ValidateForm, then calls GetDataset with an empty new DataSet. A non-empty returned
    ''' string is shown to the user, and the cancel handler is then called with the same sender and
    ''' event arguments. An empty return shows nothing and leaves the form as it is.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Try
            Dim dsTemp As New DataSet
            Dim strPONo As String
            If ValidateForm() = True Then


                strPONo = GetDataset(dsTemp)
                If strPONo <> "" Then
                    MsgBox(strPONo, MsgBoxStyle.Information, "Message")
                    Call cmdCancel_Click(sender, e)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
End Class
