Imports System.Windows.Forms
''' <summary>
''' Dialog that sums the GRN tax lines into a running net value and, when AddFlag is set, saves the
''' whole receipt through bsPurchaseGrn.InsertGrn.
''' </summary>
Public Class FrmGRNTaxDetails

    ''' <summary>
    ''' The caller sets these public fields before showing the form; cmdOk passes them straight to
    ''' InsertGrn.
    ''' </summary>
    Public gstrTransferMode As String
    Public gblnLocalsap As String
    Public gDocType As String
    ''' <summary>
    ''' Must contain a table named "TaxDetails", or Load throws. Load works on a copy, so the
    ''' grouping and round-off changes never reach this table, and this table is what gets saved.
    ''' </summary>
    Public dstTaxDetails As New DataSet
    ''' <summary>
    ''' Stays False on Cancel or on any failed save; set True only after a result containing "
    ''' Successfully".
    ''' </summary>
    Public blnIsTransaction As Boolean = False

#Region "    NewUser Interface  "

    Private _GridDst As New DataSet

    Public Property GridDst() As DataSet
        Get
            Return _GridDst
        End Get
        Set(ByVal Value As DataSet)
            _GridDst = Value
        End Set
    End Property

    Private _HeaderDst As New DataSet
    ''' <summary>
    ''' cmdOk reads only the first row of the first table, so it must hold at least one row with
    ''' every header column that InsertGrn is given.
    ''' </summary>
    Public Property HeaderDst() As DataSet

        Get
            Return _HeaderDst
        End Get
        Set(ByVal Value As DataSet)
            _HeaderDst = Value
        End Set
    End Property

    Private _docId As String

    Public Property docId() As String

        Get
            Return _docId

        End Get
        Set(ByVal Value As String)
            _docId = Value
        End Set
    End Property

#End Region
    Private _blnAddFlag As Boolean

    ''' <summary>
    ''' Read in Load to show or hide the OK button; when it is False the dialog can only display.
    ''' </summary>
    Public Property AddFlag() As Boolean
        Get
            Return _blnAddFlag
        End Get
        Set(ByVal Value As Boolean)
            _blnAddFlag = Value
        End Set
    End Property

    Private blnIsInEnterCell As Boolean = True
    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Dim dtCEVdetails As DataSet
        Try
            ' Choosing No exits without saving and leaves the dialog open.
            Select Case MsgBox("Save ?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Message")
                Case Windows.Forms.DialogResult.No
                    Exit Sub
                Case Windows.Forms.DialogResult.Yes
                    dtCEVdetails = New DataSet
                    Dim objGRN As New BusServices.bsPurchaseGrn
                    Dim frmGRN As New FrmPurchase
                    Dim strLocAcc As String
                    strLocAcc = objGRN.GetLocationColumn(gStrCompCode, gStrLocCode, "LOC_ACC_ID")
                    Dim lStrResult As String
                    Dim HeadrRow As DataRow
                    HeadrRow = HeaderDst.Tables(0).Rows(0)

                    ' Any DBNull or unparsable value in the Date columns makes CType throw before
                    ' the insert. The Catch below then shows the message and nothing is saved.
                    lStrResult = objGRN.InsertGrn(gstrTransferMode, (gblnLocalsap), gDocType, "GR", False, gStrLocCode, HeadrRow.Item("Source"), gStrCompCode, gStrLOBCode, gStrLOBYear, gStrLoginDate, gstrUserId, CType(HeadrRow.Item("Doc_Date"), Date), HeadrRow.Item("Remark"), HeadrRow.Item("Ref_No"), CType(HeadrRow.Item("Ref_Date"), Date), HeadrRow.Item("Gp_No"), CType(HeadrRow.Item("Gp_Date"), Date), CDbl(HeadrRow.Item("GrnValue")), HeadrRow.Item("Lr_No"), CType(HeadrRow.Item("Lr_Date"), Date), HeadrRow.Item("StnValue"), HeadrRow.Item("NoofShippers"), HeadrRow.Item("Transporter"), GridDst, CType(HeadrRow.Item("TaxableCharges"), String), CType(HeadrRow.Item("UnloadingRate"), String), CType(HeadrRow.Item("OtherCharges"), String), dstTaxDetails, CType(HeadrRow.Item("AccId"), String), strLocAcc, CType(HeadrRow.Item("STNID"), String), gstrCurrency, gstrExchangeRate, HeadrRow.Item("Reason_id"))
                    frmGRN.Msg = lStrResult
                    MsgBox(lStrResult, MsgBoxStyle.Information, "Message")
                    ' Success is recognised only by this substring in the returned text; any other
                    ' message keeps the dialog open so the user can retry or cancel.
                    If lStrResult.Contains(" Successfully") Then
                        Me.Close()
                        ' Close does not end this handler, so the flag is still set after the form
                        ' is asked to close.
                        blnIsTransaction = True
                    End If
            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub FrmGRNTaxDetails_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dblNetValue As Double
        Try
            dgrdTaxDetails.DataSource = Nothing

            Dim dttaxDup As DataTable
            dttaxDup = New DataTable
            dttaxDup = dstTaxDetails.Tables("TaxDetails").Copy
            Dim dtDummy As New DataTable

            ' The "1=2" filter matches no rows, so ToTable yields an empty table with the same
            ' columns to collect the grouped lines.
            dttaxDup.DefaultView.RowFilter = "1=2"
            dtDummy = dttaxDup.DefaultView.ToTable.Copy
            dtDummy.TableName = "TaxDetails"
            ' Rows sharing ELE_ID and ELE_RATE are merged, with ELE_VALUE and BASED_ON summed.
            ' Example: two rows with ELE_ID 5 at rate 12, valued 120 and 60, become one row of
            ' 180.
            For Each dr As DataRow In dttaxDup.Rows
                dtDummy.DefaultView.RowFilter = "ELE_ID = '" & dr("ELE_ID") & "' and ELE_RATE='" & dr("ELE_RATE") & "'"
                If dtDummy.DefaultView.Count = 0 Then
                    Dim NewDr As DataRow
                    NewDr = dtDummy.NewRow()
                    NewDr.Item("DOC_ID") = dr("DOC_ID")
                    NewDr.Item("ELE_ID") = dr("ELE_ID")
                    NewDr.Item("ELE_NAME") = dr("ELE_NAME")
                    NewDr.Item("ELE_POSITION") = dr("ELE_POSITION")
                    NewDr.Item("EFFECT") = dr("EFFECT")
                    NewDr.Item("ELE_TYPE") = dr("ELE_TYPE")
                    NewDr.Item("ELE_RATE") = dr("ELE_RATE")
                    NewDr.Item("BASED_ON") = dr("BASED_ON")
                    NewDr.Item("ELE_VALUE") = dr("ELE_VALUE")
                    dtDummy.Rows.Add(NewDr)
                Else
                    With dtDummy.DefaultView.Item(0)
                        .Item("ELE_VALUE") = .Item("ELE_VALUE") + dr("ELE_VALUE")
                        .Item("BASED_ON") = .Item("BASED_ON") + dr("BASED_ON")
                    End With
                End If
            Next

            ' Added without a type, so it is a String column holding the text of each running
            ' total.
            dtDummy.Columns.Add("NetValue")

            ' The running net depends on this order. Only lines positioned before the round-off
            ' line (ELE_ID 98) count toward what it rounds, and clearing the filter makes every
            ' grouped row part of the loop.
            dtDummy.DefaultView.Sort = "ELE_POSITION,ELE_ID"
            dtDummy.DefaultView.RowFilter = ""

            For intCount As Integer = 0 To dtDummy.DefaultView.Count - 1
                With dtDummy.DefaultView.Item(intCount)
                    If .Item("EFFECT") = "A" Then
                        .Item("EFFECT") = "(+)"
                    Else
                        .Item("EFFECT") = "(-)"
                    End If

                    If .Item("ELE_ID") = "98" Then
                        Dim tcs As Double
                        ' Round-off brings the net to a whole number. For example, 1234.56 gives
                        ' 1235 - 1234.56 = 0.44, and 1234.40 gives -0.40, so the net becomes 1234.
                        ' Math.Round rounds halves to even, so 1234.50 gives -0.5; that case is
                        ' forced to +0.5 so the net becomes 1235.
                        tcs = Math.Round(dblNetValue, 0) - Math.Round(dblNetValue, 2)
                        If Math.Round(tcs, 2) = -0.5 Then
                            .Item("ELE_VALUE") = 0.5
                        Else
                            .Item("ELE_VALUE") = Math.Round(tcs, 2)
                        End If
                        ' Forced to (+) because the sign is carried by the value itself, so a
                        ' negative round-off is still added.
                        .Item("EFFECT") = "(+)"
                        dblNetValue += .Item("ELE_VALUE")
                    ' ELE_ID 10 is shown with the running total beside it but is never added to or
                    ' subtracted from it.
                    ElseIf .Item("ELE_ID") <> "10" Then
                        If .Item("EFFECT") = "(+)" Then
                            dblNetValue += .Item("ELE_VALUE")
                        Else
                            dblNetValue -= .Item("ELE_VALUE")
                        End If
                    End If
                    .Item("NetValue") = dblNetValue
                End With
            Next
            ' The read-only Net Value box shows the net after the last line.
            txtProdValue.Text = dblNetValue
            dtDummy.DefaultView.RowFilter = "ELE_ID=10"
            ' Hides zero-valued lines, including a round-off of 0, after the totals have already
            ' been computed over every row.
            dtDummy.DefaultView.RowFilter = "ELE_VALUE<>0"
            dgrdTaxDetails.DataSource = dtDummy.DefaultView

            For intCount As Integer = 0 To dgrdTaxDetails.Columns.Count - 1
                dgrdTaxDetails.Columns(intCount).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                dgrdTaxDetails.Columns(intCount).ReadOnly = True
                ' Sorting is disabled because the NetValue column is a running total that only
                ' reads correctly in ELE_POSITION order.
                dgrdTaxDetails.Columns(intCount).SortMode = DataGridViewColumnSortMode.NotSortable

                With dgrdTaxDetails.Columns(intCount)
                    Select Case .Name
                        Case "DOC_ID", "SEQ_ID", "ELE_ID", "BASED_ON", "ELE_POSITION", "ELE_TYPE"
                            .Visible = False
                        Case "ELE_NAME"
                            .HeaderText = "Element"
                        Case "ELE_RATE"
                            .HeaderText = "%"
                            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        Case "ELE_VALUE"
                            .HeaderText = "Value"
                            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        Case "EFFECT"
                            .HeaderText = ""
                        Case "NetValue"
                            .HeaderText = "Net Value"
                            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    End Select
                End With
            Next
            If AddFlag Then
                cmdOk.Visible = True
            Else
                cmdOk.Visible = False
            End If
        Catch ex As Exception
            ' The rethrown message carries the form's type name and the failing method's name.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Closes without saving, leaving blnIsTransaction False.
        Me.Close()
    End Sub
End Class
