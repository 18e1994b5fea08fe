''' <summary>
''' Shows the tax elements of one document in a DataGrid, with a computed Total row at the end. The
''' caller sets Doc_Id before the form loads. Load calls FillGrid, which fetches the records, sums
''' their signed values, appends the total and calls mapDstToTable to build the column styles before
''' binding. Errors from both methods are rewrapped with the form and method name, and Load reports
''' them in a critical message box.
''' </summary>
Public Class FrmTax
#Region " Declaration "
    ''' <summary>
    ''' Backs Doc_Id, which FillGrid reads during Load, so it must be set before the form is shown.
    ''' </summary>
    Private pstrDoc_Id As String
    Private _blnCN As Boolean

#End Region

#Region " Properties "
    Public Property Doc_Id() As String
        Get
            Return pstrDoc_Id
        End Get
        Set(ByVal Value As String)
            pstrDoc_Id = Value
        End Set
    End Property
    Public Property blnCn() As Boolean
        Get
            blnCn = _blnCN
        End Get
        Set(ByVal Value As Boolean)
            _blnCN = Value
        End Set
    End Property
#End Region

#Region "Button Events"
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Me.Close()
    End Sub
#End Region


#Region " Form Events "
    ''' <summary>
    ''' A failure while filling the grid is reported, but the form still opens with an empty grid.
    ''' </summary>
    Private Sub FrmTax_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call FillGrid()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub


#End Region

#Region " Methods "
    Sub FillGrid()
        Dim ObjarCDMisc As New BusServices.bsCDMiscelleanous
        Dim dsArcd As New DataSet
        Dim dRow, drow1 As DataRow
        Dim dTotal As Double
        Try
            ' Records are looked up by the document id together with the location code held in
            ' gStrLocCode.
            dsArcd = ObjarCDMisc.DisplayRecords(pstrDoc_Id, gStrLocCode)
            ' The grid is filled only when the first table has rows; otherwise it stays unbound.
            If dsArcd.Tables(0).Rows.Count > 0 Then

                For Each drow1 In dsArcd.Tables("Tax").Rows
                    ' An element whose ele_id is "10" is still listed but left out of the total.
                    If drow1("ele_id") <> "10" Then
                        ' Effect "A" adds the value and any other effect subtracts it; Val reads a
                        ' leading number, or gives 0, so "A" 100 and "D" 15 total 85.
                        dTotal += IIf(drow1("effect") = "A", Val(drow1("ele_value")), -Val(drow1("ele_value")))
                    End If
                Next
                'Fill the total
                dRow = dsArcd.Tables("Tax").NewRow()
                ' The Total row gets rate 0 and a blank effect, and it shows as the last line
                ' because it is added after the fetched rows.
                dRow("ele_name") = "Total"
                dRow("ele_value") = dTotal
                dRow("ELE_RATE") = 0
                dRow("EFFECT") = ""
                dsArcd.Tables("Tax").Rows.Add(dRow)
                ' The styles are mapped to "Tax" before binding, so the grid uses these columns
                ' for that table.
                Call mapDstToTable()
                dgTax.SetDataBinding(dsArcd, "Tax")
                dgTax.DataSource = dsArcd
            End If
        Catch ex As Exception
            ' The new message is the original text followed, on a new line, by the form's type
            ' name and the failing method's name.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    Sub mapDstToTable()
        '## Purpose: This sub is used for creating the Grd Table style & column style
        '## Date Created: 12/03/2004
        Dim grdTableStyles As New DataGridTableStyle
        Dim gcsStyle As DataGridTextBoxColumn
        ' The style applies only to a bound table with this exact name; with any other name the
        ' grid shows its default columns.
        grdTableStyles.MappingName = "Tax"
        Try
            gcsStyle = New DataGridTextBoxColumn
            gcsStyle.MappingName = "ele_name"
            gcsStyle.HeaderText = "Name"
            gcsStyle.Alignment = HorizontalAlignment.Left
            gcsStyle.Width = 200
            grdTableStyles.GridColumnStyles.Add(gcsStyle)

            gcsStyle = New DataGridTextBoxColumn
            gcsStyle.MappingName = "ele_rate"
            gcsStyle.HeaderText = "%"
            gcsStyle.Alignment = HorizontalAlignment.Center
            gcsStyle.Width = 60
            grdTableStyles.GridColumnStyles.Add(gcsStyle)

            gcsStyle = New DataGridTextBoxColumn
            gcsStyle.MappingName = "ele_value"
            gcsStyle.HeaderText = "Value"
            gcsStyle.Alignment = HorizontalAlignment.Right
            ' With no format string, values are shown as plain text.
            gcsStyle.Format = ""
            gcsStyle.Width = 120
            grdTableStyles.GridColumnStyles.Add(gcsStyle)

            gcsStyle = New DataGridTextBoxColumn
            gcsStyle.MappingName = "SIGNEFFECT"
            gcsStyle.HeaderText = "Effect"
            gcsStyle.Alignment = HorizontalAlignment.Center
            gcsStyle.Width = 60
            grdTableStyles.GridColumnStyles.Add(gcsStyle)

            dgTax.CaptionVisible = False
            ' Clearing first stops a second call from adding another style with the same "Tax"
            ' mapping name, which the collection would reject.
            dgTax.TableStyles.Clear()
            dgTax.TableStyles.Add(grdTableStyles)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub


#End Region

End Class
