Imports BusServices

Partial Public Class frmIssueToScrap
    Inherits System.Windows.Forms.Form

#Region "Enums"
    ''' <summary>
    ''' Because firstColumn is 0, each member equals its column index, so DocID is 1. LastColumn
    ''' equals the number of columns, 13.
    ''' </summary>
    Private Enum EnFlxView
        firstColumn = 0
        DocID
        DocNo
        DocDate
        RefNo
        refDate
        Reason
        Remarks
        TOLOC_NAME
        REF_ID
        REF_NO
        LR_NO
        LR_DATE
        LastColumn
    End Enum
    ''' <summary>
    ''' The members give the FlxDet column indexes: ProdID is 1, ScrapQty is 7 and LastColumn is 8.
    ''' </summary>
    Private Enum EnFlxDet
        firstColumn = 0
        ProdID
        ProdCode
        ProdName
        BatchID
        ExpiryDate
        AvlQty
        ScrapQty
        LastColumn
    End Enum
#End Region
#Region "Property"
#End Region
#Region " ValidateGrdFind "
    ''' <summary>
    ''' Returns True only when TranType is "L" and every dgvFind row passes; for any other TranType
    ''' it returns False without checking a row. In each row, LR_NO, LR_DATE, TRANSPORTER_NAME and
    ''' CASES are all-or-nothing: once any one is filled, the others must be filled too, and a row
    ''' with all four empty passes. The first gap found selects that cell, shows its message and
    ''' exits with False. For example, a row with only TRANSPORTER_NAME filled fails on LR_NO.
    ''' </summary>
    Private Function ValidateGrdFind() As Boolean
        Dim iRow As Integer
        ValidateGrdFind = False
        Try
            If TranType = "L" Then
                ValidateGrdFind = False
                ' The grid is refreshed before its cell values are read.
                dgvFind.Refresh()
                For iRow = 0 To dgvFind.RowCount - 1

                    ' The case where LR_NO is filled. ToString on a DBNull value gives an empty
                    ' string, so DBNull counts as empty here. A cell whose Value is Nothing throws
                    ' instead, and the Catch then reports the error with the result still False.
                    If Not String.IsNullOrEmpty(Trim(dgvFind.Rows(iRow).Cells("LR_NO").Value.ToString)) Then
                        If IsDBNull(dgvFind.Rows(iRow).Cells("LR_DATE").Value) Then
                            dgvFind.Rows(iRow).Cells("LR_DATE").Selected = True
                            MsgBox("Please Enter Lr Date.")
                            Exit Function
                        ElseIf IsDBNull(dgvFind.Rows(iRow).Cells("TRANSPORTER_NAME").Value) Or String.IsNullOrEmpty(Trim(dgvFind.Rows(iRow).Cells("TRANSPORTER_NAME").Value.ToString)) Then
                            dgvFind.Rows(iRow).Cells("TRANSPORTER_NAME").Selected = True
                            MsgBox("Please Select Transporter Name.")
                            Exit Function
                        ElseIf String.IsNullOrEmpty(Trim(dgvFind.Rows(iRow).Cells("CASES").Value.ToString)) Then
                            dgvFind.Rows(iRow).Cells("CASES").Selected = True
                            MsgBox("Please Enter Cases No.")
                            Exit Function
                        End If
                    Else
                        ' The case where LR_NO is empty but LR_DATE is set.
                        If Not IsDBNull(dgvFind.Rows(iRow).Cells("LR_DATE").Value) Then
                            If IsDBNull(dgvFind.Rows(iRow).Cells("LR_NO").Value) Or String.IsNullOrEmpty(Trim(dgvFind.Rows(iRow).Cells("LR_NO").Value.ToString)) Then
                                dgvFind.Rows(iRow).Cells("LR_NO").Selected = True
                                MsgBox("Please Enter Lr No.")
                                Exit Function
                            ElseIf IsDBNull(dgvFind.Rows(iRow).Cells("TRANSPORTER_NAME").Value) Then
                                dgvFind.Rows(iRow).Cells("TRANSPORTER_NAME").Selected = True
                                MsgBox("Please Select Transporter Name.")
                                Exit Function
                            ElseIf String.IsNullOrEmpty(Trim(dgvFind.Rows(iRow).Cells("CASES").Value.ToString)) Then
                                dgvFind.Rows(iRow).Cells("CASES").Selected = True
                                MsgBox("Please Enter Cases No.")
                                Exit Function
                            End If
                        Else
                            ' The case with neither LR_NO nor LR_DATE, but with TRANSPORTER_NAME
                            ' filled.
                            If Not String.IsNullOrEmpty(Trim(dgvFind.Rows(iRow).Cells("TRANSPORTER_NAME").Value.ToString)) Then
                                If IsDBNull(dgvFind.Rows(iRow).Cells("LR_NO").Value) Or String.IsNullOrEmpty(Trim(dgvFind.Rows(iRow).Cells("LR_NO").Value.ToString)) Then
                                    dgvFind.Rows(iRow).Cells("LR_NO").Selected = True
                                    MsgBox("Please Enter Lr No.")
                                    Exit Function
                                ElseIf IsDBNull(dgvFind.Rows(iRow).Cells("LR_DATE").Value) Then
                                    dgvFind.Rows(iRow).Cells("LR_DATE").Selected = True
                                    MsgBox("Please Select Lr Date.")
                                    Exit Function
                                ElseIf String.IsNullOrEmpty(Trim(dgvFind.Rows(iRow).Cells("CASES").Value.ToString)) Then
                                    dgvFind.Rows(iRow).Cells("CASES").Selected = True
                                    MsgBox("Please Enter Cases No.")
                                    Exit Function
                                End If
                            Else
                                ' The case where only CASES may be filled. When all four fields
                                ' are empty, nothing is checked.
                                If Not String.IsNullOrEmpty(Trim(dgvFind.Rows(iRow).Cells("CASES").Value.ToString)) Then
                                    If IsDBNull(dgvFind.Rows(iRow).Cells("LR_NO").Value) Or String.IsNullOrEmpty(Trim(dgvFind.Rows(iRow).Cells("LR_NO").Value.ToString)) Then
                                        dgvFind.Rows(iRow).Cells("LR_NO").Selected = True
                                        MsgBox("Please Enter Lr No.")
                                        Exit Function
                                    ElseIf IsDBNull(dgvFind.Rows(iRow).Cells("LR_DATE").Value) Then
                                        dgvFind.Rows(iRow).Cells("LR_DATE").Selected = True
                                        MsgBox("Please Select Lr Date.")
                                        Exit Function
                                    ElseIf IsDBNull(dgvFind.Rows(iRow).Cells("TRANSPORTER_NAME").Value) Or String.IsNullOrEmpty(Trim(dgvFind.Rows(iRow).Cells("TRANSPORTER_NAME").Value.ToString)) Then
                                        dgvFind.Rows(iRow).Cells("TRANSPORTER_NAME").Selected = True
                                        MsgBox("Please Enter Transporter Name.")
                                        Exit Function
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
                ' This is reached only after every row has passed.
                ValidateGrdFind = True
            End If
        Catch ex As Exception
            ' An error is shown both in the status box and in a dialog, and the function returns
            ' False.
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Function
#End Region
#Region " TaxesForNonSaleableSTN "
    ''' <summary>
    ''' Copies the grid rows with a scrap quantity into a dataset and sets the shared billing
    ''' globals before FrmBilling is shown modally. When the billing form reports a calculation, the
    ''' screen is cancelled and the mode is cleared. Any exception is reported to the user, and the
    ''' Boolean result is never assigned.
    ''' </summary>
    Private Function TaxesForNonSaleableSTN(ByVal sender As Object, ByVal e As EventArgs) As Boolean
        Dim objRGADet As New WsRetGoodAdv.ObjRetGoodAdv
        Dim objRetGoodAdvSrv As New WsRetGoodAdv.WsRetGoodAdv
        Dim objLR As New WsRetGoodAdv.fnaLoginInf
        Dim dstGrd As DataSet
        Dim strServerDate As Date
        Dim objUtils As New Utilities.Utilities
        Dim strHDRTaxDtls As String = ""
        Try
            Dim dsTaxDetails As DataSet
            dstGrd = New DataSet
            dsTaxDetails = New DataSet
            Dim frmFinTran As New FrmBilling
            dstGrd = AddGrdToDataset()
            dsTaxDetails = CreateDataSet()
            objRGADet.DocType = "SAMI"
            objRGADet.SubDocType = "GS"
            gstrBillingElementsFor = "NonSaleableSTN"
            pstrDocID = txtDocNo.Tag
            ' The bill base is "L" when the target location's col4 equals gStrLocState, and "O"
            ' otherwise.
            pstrBillBase = IIf(cmbToLoc.SelectedItem.col4 = gStrLocState, "L", "O")
            pstrDocNo = txtDocNo.Text
            pstrDocType = "ININ"
            ' Both the account and the account id take col2 of the selected target location.
            pstrACC = cmbToLoc.SelectedItem.col2
            pstrACC_ID = cmbToLoc.SelectedItem.col2
            pstrDocDesc = "Doc No."

            frmFinTran.dsDocData = New DataSet
            frmFinTran.dsDocData = dstGrd

            frmFinTran.ShowDialog()

            ' If the dialog closes without a calculation, the form keeps its data and its mode.
            If frmFinTran.blnCalculated = True Then
                CmdCancel_Click(sender, e)
                ' Once the mode is empty, cmdTaxDetails_Click uses txtDocNo.Tag as the document
                ' id.
                _StrMode = ""

            End If

        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Function
#End Region
#Region " CreateDataset for GridData "
    ''' <summary>
    ''' Adds an "RGAProduct" table to the dataset passed in. The string columns default to "" and
    ''' the quantity columns default to 0. Tables.Add throws DuplicateNameException if the dataset
    ''' already holds a table with that name.
    ''' </summary>
    Public Function GetGridDataSet(ByVal gridDS As DataSet) As DataSet
        Try
            Dim dtCustomer As DataTable = gridDS.Tables.Add("RGAProduct")

            'Prod_Info
            dtCustomer.Columns.Add("PROD_ID", Type.GetType("System.String"))
            dtCustomer.Columns("PROD_ID").DefaultValue = ""

            dtCustomer.Columns.Add("PROD_CODE", Type.GetType("System.String"))
            dtCustomer.Columns("PROD_CODE").DefaultValue = ""
            dtCustomer.Columns.Add("PROD_NAME", Type.GetType("System.String"))
            dtCustomer.Columns("PROD_NAME").DefaultValue = ""
            dtCustomer.Columns.Add("LOBID", Type.GetType("System.String"))
            dtCustomer.Columns("LOBID").DefaultValue = ""
            dtCustomer.Columns.Add("BatchNo", Type.GetType("System.String"))
            dtCustomer.Columns("BatchNo").DefaultValue = ""
            dtCustomer.Columns.Add("ExpDate", Type.GetType("System.String"))
            dtCustomer.Columns("ExpDate").DefaultValue = ""
            ' The quantities are Double so that they can hold the results of Val on grid text.
            dtCustomer.Columns.Add("AvlQty", Type.GetType("System.Double"))
            dtCustomer.Columns("AvlQty").DefaultValue = 0
            dtCustomer.Columns.Add("ScrapQty", Type.GetType("System.Double"))
            dtCustomer.Columns("ScrapQty").DefaultValue = 0
            dtCustomer.Columns.Add("ReasonId", Type.GetType("System.String"))
            dtCustomer.Columns("ReasonId").DefaultValue = ""
            dtCustomer.Columns.Add("ReasonCode", Type.GetType("System.String"))
            dtCustomer.Columns("ReasonCode").DefaultValue = ""
            Return gridDS
        Catch ex As Exception
            txtInformation.Text = "ERROR_GetGridDataSet : " & ex.Message
            ' The error is rethrown with the form's type name and the name of the method that
            ' failed.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)

        End Try
    End Function
#End Region
    ''' <summary>
    ''' Walks FlxDet from row 1, skipping the header, and appends each row that has a ProdID and a
    ''' positive ScrapQty to DSGrd's first table. It then returns that same instance. For example,
    ''' ScrapQty "5" gives 5 and the row is added, while "", "0" or "abc" give 0 and the row is
    ''' skipped.
    ''' </summary>
    Private Function AddGrdToDataset(ByVal DSGrd As DataSet) As DataSet
        Dim drGrd As DataRow

        Try

            For iLoop As Integer = 1 To FlxDet.Rows - 1

                If FlxDet.TextMatrix(iLoop, EnFlxDet.ProdID) <> "" And Val(FlxDet.TextMatrix(iLoop, EnFlxDet.ScrapQty)) > 0 Then
                    drGrd = DSGrd.Tables(0).NewRow
                    With drGrd
                        .Item("PROD_ID") = FlxDet.TextMatrix(iLoop, EnFlxDet.ProdID)
                        .Item("PROD_CODE") = FlxDet.TextMatrix(iLoop, EnFlxDet.ProdCode)
                        .Item("PROD_NAME") = FlxDet.TextMatrix(iLoop, EnFlxDet.ProdName)
                        ' Every row gets the LOB code from the global gStrLOBCode.
                        .Item("LOBID") = gStrLOBCode
                        .Item("BatchNo") = FlxDet.TextMatrix(iLoop, EnFlxDet.BatchID)
                        .Item("ExpDate") = FlxDet.TextMatrix(iLoop, EnFlxDet.ExpiryDate)
                        ' The same reason from cmbReason is written to every row.
                        .Item("ReasonId") = cmbReason.SelectedItem.col2
                        .Item("ReasonCode") = cmbReason.SelectedItem.col1
                        .Item("AvlQty") = Val(FlxDet.TextMatrix(iLoop, EnFlxDet.AvlQty))
                        .Item("ScrapQty") = Val(FlxDet.TextMatrix(iLoop, EnFlxDet.ScrapQty))
                    End With
                    DSGrd.Tables(0).Rows.Add(drGrd)
                End If
            Next
            ' The caller gets back the dataset it passed in, with the new rows added.
            Return DSGrd
        Catch ex As Exception
            txtInformation.Text = "ERROR_AddGrdToDataSet : " & ex.Message
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
#Region "Tax Details Click"
    ''' <summary>
    ''' Opens FrmTaxDetails modally for document type "SAMI" with TranType as its transfer mode. If
    ''' the dialog reports a transaction, the form is cleared.
    ''' </summary>
    Private Sub cmdTaxDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTaxDetails.Click
        Try
            ' The AppStarting cursor is shown only while the dialog is set up. It is reset before
            ' ShowDialog, and it is also reset in the Catch.
            Me.Cursor = System.Windows.Forms.Cursors.AppStarting

            Dim FrmtaxObj As New FrmTaxDetails
            FrmtaxObj.AddFlag = "TRUE"
            FrmtaxObj.gblnLocalsap = "FALSE"
            FrmtaxObj.gstrTransferMode = TranType
            FrmtaxObj.gDocType = "SAMI"

            If _StrMode = "" Then
                ' docId is set only when FlxDet has rows beyond the header; otherwise it is left
                ' unset.
                If FlxDet.Rows > 1 Then FrmtaxObj.docId = txtDocNo.Tag
            Else
                If FlxDet.Rows > 1 Then FrmtaxObj.docId = cmbSTNno.SelectedItem.col3
            End If

            FrmtaxObj.GRNTaxDetails = dstTaxDetails
            Me.Cursor = System.Windows.Forms.Cursors.Default

            FrmtaxObj.ShowDialog()
            If FrmtaxObj.blnIsTransaction Then
                ' ClearForm runs only when the tax dialog reports that a transaction was made.
                ClearForm()
            End If
            FrmtaxObj = Nothing
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default

            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
#End Region
End Class
