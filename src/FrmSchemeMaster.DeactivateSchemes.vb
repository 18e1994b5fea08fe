Option Strict Off
Option Explicit On
Imports BS = BusServices
Partial Public Class FrmSchemeMaster
    Inherits System.Windows.Forms.Form

    Private Enum fgrCustType
        CUST_TYPE_ID = 1
        CUST_TYPE
        STATUS
    End Enum
    Private Enum FgrLocation
        LOC_ID = 1
        LOCATION_NAME
        STATUS
    End Enum
    Private Enum FgrCustomer
        LOC_ID = 1
        ACC_ID
        ACC_CODE
        ACC_NAME
        TYPE_ID
        TAX_BASE
        STATUS
    End Enum
    ''' <summary>
    ''' Column positions in FlxProduct start at 1, so column 0 has no name here;
    ''' CmbLobCode_Validated uses these values to blank individual cells of the current row.
    ''' </summary>
    Private Enum FgrProduct
        PROD_ID = 1
        PROD_CODE
        PROD_NAME
        FROM_SLAB
        UPTO_SLAB
        BASE_VALUE
        FREE_VALUE
        STATUS
    End Enum

    ''' <summary>
    ''' Pressing Delete drops both the selection and any typed text, so the location filter is left
    ''' empty rather than keeping a partial entry.
    ''' </summary>
    Private Sub icmbLocation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles icmbLocation.KeyDown
        Try
            If e.KeyCode = Keys.Delete Then
                icmbLocation.SelectedIndex = -1
                icmbLocation.Text = ""
            End If
        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Any change of filter empties the scheme list, so rows that no longer match the current
    ''' filters can't be ticked and deactivated.
    ''' </summary>
    Private Sub icmbLocation_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles icmbLocation.SelectedIndexChanged
        Try
            LstDetails.Items.Clear()
        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Same Delete behaviour as the location box, applied to the product filter.
    ''' </summary>
    Private Sub icmbProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles icmbProduct.KeyDown
        Try
            If e.KeyCode = Keys.Delete Then
                icmbProduct.SelectedIndex = -1
                icmbProduct.Text = ""
            End If
        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Empties the list for the same reason as a location change.
    ''' </summary>
    Private Sub icmbProduct_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles icmbProduct.SelectedIndexChanged
        Try
            LstDetails.Items.Clear()

        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Same Delete behaviour, applied to the scheme type filter.
    ''' </summary>
    Private Sub icmbSchemeType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles icmbSchemeType.KeyDown
        Try
            If e.KeyCode = Keys.Delete Then
                icmbSchemeType.SelectedIndex = -1
                icmbSchemeType.Text = ""
            End If
        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub
    ''' <summary>
    ''' Empties the list for the same reason as a location change.
    ''' </summary>
    Private Sub icmbSchemeType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles icmbSchemeType.SelectedIndexChanged
        Try
            LstDetails.Items.Clear()
        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    Private Sub LstDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstDetails.Click
    End Sub

    ''' <summary>
    ''' Only rows with the flag "Y" in sub-item 19 can stay ticked; a tick on any other row is
    ''' undone at once, so the ticked set that UpdateData reads holds only those rows.
    ''' </summary>
    Private Sub LstDetails_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles LstDetails.ItemChecked
        Dim lItem As ListViewItem
        Dim lbytRow As Integer
        lItem = e.Item
        With LstDetails
            ' A row with just its main text has no sub-item 19 to read, so it is left alone and
            ' can be ticked freely.
            If .Items(lItem.Index).SubItems.Count = 1 Then
                Exit Sub
            End If
            If .Items(lItem.Index).SubItems(19).Text <> "Y" Then
                e.Item.Checked = False

            Else
                ' Colour tracks the tick: blue while ticked, black once unticked, so the user can
                ' see which rows will be sent.
                If e.Item.Checked() = True Then
                    lbytRow = lItem.Index
                    .Items(lbytRow).ForeColor = Color.Blue

                    e.Item.ForeColor = Color.Blue

                Else
                    e.Item.ForeColor = Color.Black
                End If
            End If
        End With
    End Sub

    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        ' Exits without any message when deletion is not allowed or the button is disabled.
        If mblnCanDelete = False Or cmdUpdate.Enabled = False Then Exit Sub
        Try
            Dim lintCount As Integer
            Dim lblnSelected As Boolean
            ' Scans every row rather than stopping at the first tick; it only needs to know
            ' whether any row is ticked.
            For lintCount = 0 To LstDetails.Items.Count - 1
                If LstDetails.Items(lintCount).Checked = True Then
                    lblnSelected = True
                End If
            Next
            If lblnSelected = False Then
                MsgBox("Please Select atleast One Scheme...", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                Exit Sub
            End If

            ' DefaultButton2 makes No the default answer, so pressing Enter at this prompt does
            ' not deactivate anything.
            Select Case MsgBox("Do you want to Deactivate Scheme(s) ?...", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Message")
                Case MsgBoxResult.Yes
                    ' UpdateData reports its own result; if it throws, the catch below shows the
                    ' message and the list and filters are kept as they were.
                    UpdateData()
                    ' After a confirmed run the list and all three filters are emptied. Resetting
                    ' each combo also raises its SelectedIndexChanged handler, which clears the
                    ' list again.
                    LstDetails.Items.Clear()
                    icmbSchemeType.Text = ""
                    icmbSchemeType.SelectedIndex = -1

                    icmbProduct.Text = ""
                    icmbProduct.SelectedIndex = -1

                    icmbLocation.Text = ""
                    icmbLocation.SelectedIndex = -1

                    Exit Sub
                Case MsgBoxResult.No
                    Exit Sub
            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Packs the ticked schemes into a one-table DataSet, hands it to the business service with the
    ''' session values, and shows the service's reply.
    ''' </summary>
    Private Sub UpdateData()
        Dim lintRow As Integer
        Dim lstrErrorMessage As String ' To Hold Error String
        Dim lobjDataSet As New DataSet
        Dim lobjDataTable As New DataTable
        Dim lobjDataModule As New BS.bsBonusMaster
        Dim lobjDataRow As DataRow
        Try
            Dim lColumns As DataColumnCollection

            With lobjDataTable
                lColumns = .Columns

                ' All three columns are strings; the date columns carry already formatted text,
                ' not DateTime values.
                lColumns.Add("SCHEME_NO", System.Type.GetType("System.String"))
                lColumns.Add("DEACTIVATEDON", System.Type.GetType("System.String"))
                lColumns.Add("DEACTIVATEDFROM", System.Type.GetType("System.String"))
                lColumns = Nothing
                ' The rows below are created through Tables("Scheme"), so this name must be set
                ' before that lookup runs.
                .TableName = "Scheme"

                lobjDataSet.Tables.Add(lobjDataTable)
                For lintRow = 0 To LstDetails.Items.Count - 1
                    If LstDetails.Items(lintRow).Checked = True Then
                        lobjDataRow = lobjDataSet.Tables("Scheme").NewRow
                        ' The scheme number is taken from sub-item 1 and stored wrapped in single
                        ' quotes, e.g. 123 becomes '123'.
                        lobjDataRow.Item("SCHEME_NO") = "'" & LstDetails.Items(lintRow).SubItems(1).Text & "'"
                        ' Both date columns get the same picked date, in month-first order and
                        ' quoted; day 5 of month 3 becomes '03/05/' followed by the four-digit
                        ' year.
                        lobjDataRow.Item("DEACTIVATEDFROM") = "'" & Format(mskDeactivated.Value, "MM/dd/yyyy") & "'"
                        lobjDataRow.Item("DEACTIVATEDON") = "'" & Format(mskDeactivated.Value, "MM/dd/yyyy") & "'"

                        lobjDataSet.Tables(0).Rows.Add(lobjDataRow)
                    End If
                Next lintRow


                ' The service returns a single message string, which is shown whether it signals
                ' success or failure.
                lstrErrorMessage = lobjDataModule.UpdateData(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, gStrLoginDate, gstrSystemIPAddress, lobjDataSet)

                ' A reply starting with "ERR" is shown as a critical error; any other reply is
                ' shown as information.
                If Mid(lstrErrorMessage, 1, 3) = "ERR" Then
                    MsgBox(lstrErrorMessage, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Message")
                Else
                    MsgBox(lstrErrorMessage, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                End If
            End With
            lobjDataTable = Nothing
            lobjDataSet = Nothing


        Catch lexpException As Exception

            lobjDataTable = Nothing
            lobjDataSet = Nothing

            ' Rethrows with the form's type name and the name of the method that failed added to
            ' the message; cmdUpdate_Click catches this and displays it.
            Throw New ApplicationException(lexpException.Message & vbNewLine & _
                                                            TypeName(Me) & ":" & lexpException.TargetSite.Name)
        End Try
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles icmbstatus.SelectedIndexChanged

    End Sub

    Private Sub txtBaseValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBaseValue.TextChanged

    End Sub

    Private Sub txtFreeValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFreeValue.TextChanged

    End Sub

    Private Sub FlxProduct_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlxProduct.Enter



    End Sub

    ''' <summary>
    ''' The business line the product grid was last filled for; Nothing at load, when the grid
    ''' holds every product.
    ''' </summary>
    Private mobjProductLob As Object

    ''' <summary>
    ''' When a line-of-business code is present and differs from the one the grid was filled for,
    ''' the product cells of the grid's current row are blanked and its cell formatting reset before
    ''' FillProduct refills the grid; leaving the combo on the same line keeps the grid and its
    ''' ticks. When it is empty, the product combo loses both its text and its items.
    ''' </summary>
    Private Sub CmbLobCode_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbLobCode.Validated
        If Not CmbLobCode.Text = "" Then
            If Object.Equals(CmbLobCode.SelectedValue, mobjProductLob) Then Exit Sub
            mobjProductLob = CmbLobCode.SelectedValue

            With FlxProduct

                ' Only the code, id, slab and value cells are blanked; PROD_NAME and STATUS keep
                ' their contents.
                .set_TextMatrix(.Row, FgrProduct.PROD_CODE, "")
                .set_TextMatrix(.Row, FgrProduct.PROD_ID, "")
                .set_TextMatrix(.Row, FgrProduct.FROM_SLAB, "")
                .set_TextMatrix(.Row, FgrProduct.UPTO_SLAB, "")
                .set_TextMatrix(.Row, FgrProduct.BASE_VALUE, "")
                .set_TextMatrix(.Row, FgrProduct.FREE_VALUE, "")

                ' With a single-cell fill and highlighting off, the colours set below apply to the
                ' current cell only and no selection highlight is shown.
                .FillStyle = MSFlexGridLib.FillStyleSettings.flexFillSingle
                .HighLight = MSFlexGridLib.HighLightSettings.flexHighlightNever
                .ColSel = 0
                .CellForeColor = Color.Black
                .CellBackColor = Color.White
            End With

            FillProduct()
        Else
            icmbProduct.Text = ""
            icmbProduct.Items.Clear()
            mobjProductLob = Nothing
        End If
    End Sub

End Class
