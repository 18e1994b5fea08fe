Imports BusServices
Imports Utilities
Imports SNDCommon
''' <summary>
''' Collects manufacturing and expiry months for a new batch of a product the caller has already
''' chosen, and saves the batch. The caller sets the public fields before showing the form. Load
''' copies them into read-only boxes and builds a rate grid with fixed columns plus one column per
''' rate type from OpenRateTypes, then fills it from dsBatchRate. Ok checks the month order, turns
''' both months into first-of-month strings and calls Insert_Batch. The form closes on both success
''' and failure, and the caller then reads blnBatchInserted and, on success, strMfgDate and
''' strExpDate. Errors are shown in a message box and then rethrown as ApplicationException.
''' </summary>
Public Class FrmNewBatchEntry

    ''' <summary>
    ''' Load reads dsBatchRate.Tables("BatchRate") without checking it, so the caller must supply a
    ''' DataSet with that table before the form is shown.
    ''' </summary>
    Public strProductID, strProductCode, strProductName, strBatchNo, strOldBatchNo, strLob_Id As String
    Public blnBatchInserted As Boolean
    Public strMfgDate, strExpDate As String
    Public dsBatchRate As DataSet
    ''' <summary>
    ''' Comes from IbisParameters.xml. The value "TRUE", in any letter case, hides the TRF column.
    ''' </summary>
    Private gstrHidePurPriceForLocations As String
    Private Sub FrmNewBatchEntry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim Batch As New bsBatchMaster
            Dim ds As DataSet = New DataSet
            Dim bsMisc As New bsMiscelleanous
            Dim strIBISProfileParameter As String
            Dim l As Integer
            Dim j, k As Integer

            strIBISProfileParameter = gstrFilePath_IbisParameter & "IbisParameters.xml"

            ds = Batch.OpenRateTypes(gStrCompCode, gStrLOBCode)
            gstrHidePurPriceForLocations = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrHidePurPriceForLocations", strIBISProfileParameter, "")

            ' Reset on every load so that a form closed with Cancel reports no insert.
            blnBatchInserted = False

            txtProdCode.Text = strProductCode
            txtProdName.Text = strProductName
            txtProdCode.Tag = strProductID
            txtBatch.Text = strBatchNo
            txtOldBatchNo.Text = strOldBatchNo


            txtProdCode.ReadOnly = True
            txtProdName.ReadOnly = True
            txtBatch.ReadOnly = True

            dtpMfgDate.Focus()

            ' The fixed columns STATE_ID through TRF take grid indices 0 to 8, and the rate-type
            ' columns below depend on starting at index 9.
            dgRate.Columns.Add("STATE_ID", "State Id")
            dgRate.Columns("STATE_ID").Visible = False

            dgRate.Columns.Add("STATE_NAME", "State")
            dgRate.Columns("STATE_NAME").Width = 130
            dgRate.Columns("STATE_NAME").ReadOnly = True

            dgRate.Columns.Add("LOC_ID", "Loc Id")
            dgRate.Columns("LOC_ID").Visible = False

            dgRate.Columns.Add("PROD_ID", "Prod Id")
            dgRate.Columns("PROD_ID").Visible = False

            dgRate.Columns.Add("BATCH_ID", "Batch Id")
            dgRate.Columns("BATCH_ID").Visible = False

            dgRate.Columns.Add("MRP", "MRP")
            dgRate.Columns("MRP").Width = 65
            dgRate.Columns("MRP").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            dgRate.Columns.Add("UED", "UED")
            dgRate.Columns("UED").Width = 65
            dgRate.Columns("UED").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            dgRate.Columns.Add("NRP", "NRP")
            dgRate.Columns("NRP").Width = 65
            dgRate.Columns("NRP").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            dgRate.Columns.Add("TRF", "TRF")
            dgRate.Columns("TRF").Width = 65
            dgRate.Columns("TRF").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            If UCase(gstrHidePurPriceForLocations) = "TRUE" Then
                dgRate.Columns("TRF").Visible = False
            Else
                dgRate.Columns("TRF").Visible = True
                dgRate.Columns("TRF").Width = 65
            End If

            ' l starts at 10 and is used as l - 1, so the first rate-type column is index 9. With
            ' three rate types, columns 9, 10 and 11 get width 65.
            l = 10
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                dgRate.Columns.Add("RATE" & ds.Tables(0).Rows(i)("ATTB_ID"), ds.Tables(0).Rows(i)("ATTB_NAME"))
                dgRate.Columns(l - 1).Width = 65
                dgRate.Columns(l - 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                l = l + 1
            Next

            ' When BatchRate has no rows, the grid shows only its column headers.
            If dsBatchRate.Tables("BatchRate").Rows.Count > 0 Then

                ' The rows are read through the sorted DefaultView, so grid row j holds the j-th
                ' state in alphabetical order. This works because the grid starts with no rows.
                ' LOC_ID, PROD_ID and BATCH_ID cells are never filled.
                dsBatchRate.Tables("BatchRate").DefaultView.Sort = "STATE_NAME"

                For j = 0 To dsBatchRate.Tables("BatchRate").DefaultView.Count - 1
                    dgRate.Rows.Add()

                    dgRate.Rows(j).Cells("STATE_ID").Value = dsBatchRate.Tables("BatchRate").DefaultView(j)("STATE_ID")
                    dgRate.Rows(j).Cells("STATE_NAME").Value = dsBatchRate.Tables("BatchRate").DefaultView(j)("STATE_NAME")
                    dgRate.Rows(j).Cells("MRP").Value = dsBatchRate.Tables("BatchRate").DefaultView(j)("MRP")
                    dgRate.Rows(j).Cells("UED").Value = dsBatchRate.Tables("BatchRate").DefaultView(j)("UED")
                    dgRate.Rows(j).Cells("NRP").Value = dsBatchRate.Tables("BatchRate").DefaultView(j)("NRP")
                    dgRate.Rows(j).Cells("TRF").Value = dsBatchRate.Tables("BatchRate").DefaultView(j)("TRF")

                    ' Rate cells are matched by position, not by ATTB_ID: grid column 8 + k takes
                    ' BatchRate column "RATE" & k. Format with ".00" turns 12.5 into "12.50" and
                    ' 0.5 into ".50".
                    l = 9
                    For k = 1 To ds.Tables(0).Rows.Count
                        dgRate.Rows(j).Cells(l).Value = Format(dsBatchRate.Tables("BatchRate").DefaultView(j)("RATE" & k), ".00")
                        l = l + 1
                    Next

                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
            Throw New ApplicationException(ex.Message)
        End Try
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim Batch As New WsBatch.WsBatch
        Dim Util As New Utilities.Utilities
        Dim strDbMfgDate, strDbExpDate As String
        Dim strErrorMessage As String = ""
        Dim ds As DataSet = New DataSet
        Try
            ' Compares the full picker values, day included. Expiry equal to or later than
            ' manufacture passes.
            If CDate(Trim(dtpMfgDate.Value)) > CDate(Trim(dtpExpDate.Value)) Then
                MsgBox(" Expiry Date should not be less than Mfg. date.", MsgBoxStyle.Information, "Message")
                dtpExpDate.Focus()
                Exit Sub
            End If

            ' The chosen month becomes the first day of that month, so a picker showing MM/yyyy
            ' gives "01/MM/yyyy" before conversion to the database format.
            strDbMfgDate = Util.DateInDBFormat("01" & "/" & Format(dtpMfgDate.Value, "MM/yyyy"))
            strDbExpDate = "01" & "/" & Format(dtpExpDate.Value, "MM/yyyy")

            ' The expiry string goes through returnExpiryDate before the database conversion,
            ' unlike the manufacturing date.
            strDbExpDate = Util.returnExpiryDate(strDbExpDate)
            strDbExpDate = Util.DateInDBFormat(strDbExpDate)

            ' The message box in either branch shows whatever strErrorMessage holds after the
            ' call.
            If Batch.Insert_Batch(gStrCompCode, strLob_Id, gStrLocCode, txtProdCode.Tag, gStrLocCode, txtBatch.Text, gStrLocState, strDbExpDate, strDbMfgDate, gstrUserId, gStrLoginDate, strErrorMessage) Then
                MsgBox(strErrorMessage, MsgBoxStyle.Information, "Message")
                blnBatchInserted = True
                ' The month strings are returned to the caller only when the insert succeeds.
                strMfgDate = Format(dtpMfgDate.Value, "MM/yyyy")
                strExpDate = Format(dtpExpDate.Value, "MM/yyyy")
                Me.Close()
            Else
                ' The form still closes on failure, so the caller must check blnBatchInserted.
                MsgBox(strErrorMessage, MsgBoxStyle.Critical, "Message")
                blnBatchInserted = False
                Me.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
            Throw New ApplicationException(ex.Message)
        End Try
    End Sub

    Private Sub txtOldBatchNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOldBatchNo.TextChanged

    End Sub
End Class
