Imports System.Data.SqlClient
Imports Microsoft.Reporting.WinForms
Imports System.Web.Services
Imports System.Net
Imports System.Drawing.Image

''' <summary>
''' Reads a report catalog from SQL Server into dgvDetails and shows each report's parameters and
''' their allowed values as published by a Reporting Services server. On load, the report rows are
''' bound to dgvDetails, and the columns of the two unbound parameter grids are created and named.
''' Clicking a report's Dimensions cell points rptView at that report's server and path, fetches its
''' parameters, and lists the query-based ones in dgvParameters, keeping each parameter's Name in
''' the hidden Param_id column. Clicking a row there fetches the parameters again and fills
''' dgvParameterValues with the matching parameter's valid values, so the Dimensions step has to
''' come first. The View button reads user and location pairs from the same database.
''' </summary>
Public Class FrmReportsRights

    ''' <summary>
    ''' Opens its own connection and closes it at the end of the Try, or in the Catch if a query
    ''' throws, and then shows the error. Open sits inside the Try, so without its SQL Server (the
    ''' ReportsConnectionString setting) the form still opens, silently, with no reports listed.
    ''' </summary>
    Private Sub FrmReportsRights_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim primaryConnStringReports As String = System.Configuration.ConfigurationManager.AppSettings("ReportsConnectionString")
        Dim conn As New System.Data.SqlClient.SqlConnection(primaryConnStringReports)

        Try
            conn.Open()
            Dim strSql As String
            ' The constant '...' column named Dimensions gives every row a clickable cell, which
            ' dgvDetails_CellClick watches for. The reportpath filter drops rows with an empty
            ' path, and rows with a NULL path also fail the <> test in SQL.
            strSql = "select ReportID,ReportName,ReportServerUrl,ReportPath,ExternalServerUrl,'...' as Dimensions from ibisreports where reportpath <>''"
            Dim sqlComm As New SqlCommand
            Dim sqlDa As New SqlDataAdapter
            Dim dsTax As New DataSet
            sqlComm.CommandType = CommandType.Text
            sqlComm.CommandText = strSql
            sqlComm.Connection = conn
            sqlDa.SelectCommand = sqlComm
            sqlDa.Fill(dsTax)

            ' With no rows the grid stays unbound and gets neither the Select nor the View column,
            ' but the parameter grid columns below are still built.
            If dsTax.Tables(0).Rows.Count > 0 Then
                dgvDetails.DataSource = dsTax.Tables(0)
                ' Hidden columns still hold their values, which the click handlers read back by
                ' column name.
                dgvDetails.Columns("ReportID").Visible = False
                dgvDetails.Columns("ReportServerUrl").Visible = False
                dgvDetails.Columns("ReportPath").Visible = False
                dgvDetails.Columns("ExternalServerUrl").Visible = False
                dgvDetails.Columns("ReportName").HeaderText = "Report Name"
                dgvDetails.Columns("ReportName").Width = 150
                dgvDetails.Columns("Dimensions").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                dgvDetails.Columns("Dimensions").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                Dim TickColumn1 As New DataGridViewCheckBoxColumn
                TickColumn1.HeaderText = "Select"
                TickColumn1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                TickColumn1.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                TickColumn1.SortMode = DataGridViewColumnSortMode.NotSortable
                TickColumn1.ReadOnly = False
                TickColumn1.Width = 50
                TickColumn1.Name = "Select"
                ' Insert positions count the columns already present. The bound order is ReportID,
                ' ReportName, ReportServerUrl, ReportPath, ExternalServerUrl, Dimensions.
                ' Inserting Select at 0 and then View at 3 gives Select, ReportID, ReportName,
                ' View and the rest, so the visible columns read Select, Report Name, View,
                ' Dimensions.
                dgvDetails.Columns.Insert(0, TickColumn1)

                Dim TickColumn11 As New DataGridViewTextBoxColumn
                TickColumn11.HeaderText = "View"
                TickColumn11.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                TickColumn11.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                TickColumn11.SortMode = DataGridViewColumnSortMode.NotSortable
                TickColumn11.ReadOnly = False
                TickColumn11.Width = 80
                TickColumn11.Name = "View"
                dgvDetails.Columns.Insert(3, TickColumn11)

            End If


            ' The parameter grids are unbound, so their columns are created here and addressed
            ' later by these Name values. Because this is inside the Try, the columns exist only
            ' when the report query succeeded.
            Dim TickColumn As New DataGridViewTextBoxColumn
            TickColumn.HeaderText = "Select"
            TickColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            TickColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            TickColumn.SortMode = DataGridViewColumnSortMode.NotSortable
            TickColumn.ReadOnly = False
            TickColumn.Visible = False
            TickColumn.Name = "Param_id"
            dgvParameters.Columns.Insert(0, TickColumn)

            Dim TickColumn11a As New DataGridViewTextBoxColumn
            TickColumn11a.HeaderText = "Dimension"
            TickColumn11a.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            TickColumn11a.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            TickColumn11a.SortMode = DataGridViewColumnSortMode.NotSortable
            TickColumn11a.ReadOnly = False
            TickColumn11a.Width = 150
            TickColumn11a.Name = "Param_name"
            dgvParameters.Columns.Insert(1, TickColumn11a)


            Dim TickColumn11b As New DataGridViewTextBoxColumn
            TickColumn11b.HeaderText = "Select"
            TickColumn11b.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            TickColumn11b.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            TickColumn11b.SortMode = DataGridViewColumnSortMode.NotSortable
            TickColumn11b.ReadOnly = False
            TickColumn11b.Width = 60
            TickColumn11b.Name = "Select"
            dgvParameters.Columns.Insert(2, TickColumn11b)

            Dim TickColumn2 As New DataGridViewCheckBoxColumn
            TickColumn2.HeaderText = "Select"
            TickColumn2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            TickColumn2.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            TickColumn2.SortMode = DataGridViewColumnSortMode.NotSortable
            TickColumn2.ReadOnly = False
            TickColumn2.Width = 50
            TickColumn2.Name = "Select"
            ' In dgvParameterValues the hidden Param_id column holds a valid value's Value and the
            ' visible Param_name column its Label, as filled by dgvParameters_CellClick.
            dgvParameterValues.Columns.Insert(0, TickColumn2)

            Dim TickColumn3 As New DataGridViewTextBoxColumn
            TickColumn3.HeaderText = "Select"
            TickColumn3.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            TickColumn3.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            TickColumn3.SortMode = DataGridViewColumnSortMode.NotSortable
            TickColumn3.ReadOnly = False
            TickColumn3.Visible = False
            TickColumn3.Name = "Param_id"
            dgvParameterValues.Columns.Insert(1, TickColumn3)

            Dim TickColumn4 As New DataGridViewTextBoxColumn
            TickColumn4.HeaderText = "Values"
            TickColumn4.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            TickColumn4.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            TickColumn4.SortMode = DataGridViewColumnSortMode.NotSortable
            TickColumn4.ReadOnly = False
            TickColumn4.Width = 250
            TickColumn4.Name = "Param_name"
            dgvParameterValues.Columns.Insert(2, TickColumn4)

            conn.Close()

        Catch ex As Exception
            If (conn.State = ConnectionState.Open) Then
                conn.Close()
                MessageBox.Show(ex.Message)
            End If
        End Try

        rptView.RefreshReport()

        rptView.RefreshReport()
    End Sub

    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        Dim conn As New SqlClient.SqlConnection
        conn.ConnectionString = System.Configuration.ConfigurationManager.AppSettings("ReportsConnectionString")
        Try
            conn.Open()
            Dim strSql As String
            ' Pairs each user with their location's name through loc_id. Users whose loc_id has no
            ' location row are dropped by the inner join, and DISTINCT collapses repeated rows.
            strSql = "select distinct sndhouser.loc_id,loc_name,user_id,user_name from sndhouser inner join sndholocation on sndhouser.loc_id=sndholocation.loc_id"
            Dim sqlComm As New SqlCommand
            Dim sqlDa As New SqlDataAdapter
            Dim dsTasks As New DataSet
            sqlComm.CommandType = CommandType.Text
            sqlComm.CommandText = strSql
            sqlComm.Connection = conn
            sqlDa.SelectCommand = sqlComm

            sqlDa.Fill(dsTasks)

            conn.Close()

        Catch ex As Exception
            If (conn.State = ConnectionState.Open) Then
                conn.Close()
            End If
        End Try

    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Try


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only a click on a Dimensions cell does anything; a header click (RowIndex -1) is passed over.
    ''' </summary>
    Private Sub dgvDetails_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvDetails.CellClick
        Dim wasReadOnly As Boolean = dgvDetails.ReadOnly
        Try
            If e.RowIndex >= 0 And e.ColumnIndex = dgvDetails.Columns("Dimensions").Index Then
                Me.Cursor = Cursors.AppStarting
                dgvDetails.ReadOnly = True

                ' Clearing first means each Dimensions click replaces the parameter list instead
                ' of appending to it.
                dgvParameters.Rows.Clear()

                ' Mode, server URL, path and credentials must all be set before GetParameters,
                ' because that call asks the configured server for this report's parameter
                ' definitions.
                rptView.ProcessingMode = ProcessingMode.Remote
                rptView.ServerReport.ReportServerUrl = New Uri(dgvDetails.Rows(e.RowIndex).Cells("ReportServerURL").Value)

                rptView.ServerReport.ReportPath = dgvDetails.Rows(e.RowIndex).Cells("ReportPath").Value
                rptView.ServerReport.ReportServerCredentials.NetworkCredentials = New NetworkCredential(System.Configuration.ConfigurationManager.AppSettings("ReportServerUser"), System.Configuration.ConfigurationManager.AppSettings("ReportServerPassword"), System.Configuration.ConfigurationManager.AppSettings("ReportServerDomain"))

                Dim rptParameters As ReportParameterInfoCollection = Me.rptView.ServerReport.GetParameters

                Dim ReportParameters As New List(Of ReportParameter)

                For Each rptParameter As ReportParameterInfo In rptParameters
                    ' Only parameters whose allowed values come from a dataset query are listed;
                    ' parameters with fixed lists or free input are skipped.
                    If rptParameter.AreValidValuesQueryBased = True Then
                        dgvParameters.Rows.Add()
                        ' Rows.Add inserts before the grid's trailing new-row placeholder, so the
                        ' added row sits at Count - 2. For example, after the first Add the rows
                        ' are the added one and the placeholder, Count is 2, and index 0 is
                        ' written. Param_id keeps the parameter Name, which
                        ' dgvParameters_CellClick matches against.
                        dgvParameters.Rows(dgvParameters.Rows.Count - 2).Cells("Param_id").Value = rptParameter.Name
                        dgvParameters.Rows(dgvParameters.Rows.Count - 2).Cells("Param_name").Value = rptParameter.Prompt
                        dgvParameters.Rows(dgvParameters.Rows.Count - 2).Cells("Select").Value = "..."
                    End If

                Next
                Me.Cursor = Cursors.Default
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
            dgvDetails.ReadOnly = wasReadOnly
        End Try

    End Sub

    Private Sub dgvDetails_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvDetails.CellContentClick
        Try

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs for a click on any cell of a parameter row. The report is taken from
    ''' dgvDetails.CurrentRow, not from the row whose Dimensions were clicked, so selecting another
    ''' report row first makes the lookup below run against that report's parameters.
    ''' </summary>
    Private Sub dgvParameters_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvParameters.CellClick
        Dim wasReadOnly As Boolean = dgvDetails.ReadOnly
        If e.RowIndex < 0 Then Exit Sub
        Try
            Dim rs As New BusServices.WsReportServer.ReportingService2005
            rs.Credentials = System.Net.CredentialCache.DefaultCredentials
            Dim ReportPath As String = dgvDetails.Rows(dgvDetails.CurrentRow.Index).Cells("ReportPath").Value()
            Dim forInternet As Boolean = False
            Dim netReportId As String = Nothing

            Me.Cursor = Cursors.AppStarting
            dgvDetails.ReadOnly = True

            ' Cleared first so each click shows only the chosen parameter's values.
            dgvParameterValues.Rows.Clear()

            rptView.ProcessingMode = ProcessingMode.Remote
            rptView.ServerReport.ReportServerUrl = New Uri(dgvDetails.Rows(dgvDetails.CurrentRow.Index).Cells("ReportServerURL").Value)

            rptView.ServerReport.ReportPath = dgvDetails.Rows(dgvDetails.CurrentRow.Index).Cells("ReportPath").Value
            rptView.ServerReport.ReportServerCredentials.NetworkCredentials = New NetworkCredential(System.Configuration.ConfigurationManager.AppSettings("ReportServerUser"), System.Configuration.ConfigurationManager.AppSettings("ReportServerPassword"), System.Configuration.ConfigurationManager.AppSettings("ReportServerDomain"))

            Dim rptParameters As ReportParameterInfoCollection = Me.rptView.ServerReport.GetParameters

            Dim ReportParameters As New List(Of ReportParameter)

            Dim ReportParameters1 As New List(Of ReportParameter)


            For Each rptParameter As ReportParameterInfo In rptParameters

                ' Matches on the Name stored in Param_id. Clicking the placeholder row, or naming
                ' a parameter this report lacks, matches nothing and leaves the values grid empty.
                If rptParameter.Name = dgvParameters.Rows(e.RowIndex).Cells("Param_id").Value Then
                    ' When the server gives no valid-value list for the chosen parameter, the
                    ' lists of the parameters it depends on are shown instead, one after another
                    ' in the same grid.
                    If rptParameter.ValidValues Is Nothing Then
                        For Each rptParameterInfo As ReportParameterInfo In rptParameter.Dependencies

                            ' A dependency whose ValidValues is Nothing has no list to show and
                            ' is skipped.
                            If rptParameterInfo.ValidValues Is Nothing Then Continue For
                            Dim validValues() As ValidValue = rptParameterInfo.ValidValues.ToArray
                            ' An empty list gives UBound -1, so the loop adds no rows.
                            For j = 0 To UBound(validValues)

                                dgvParameterValues.Rows.Add()
                                ' Uses the same Count - 2 indexing as dgvDetails_CellClick,
                                ' because the placeholder row stays last.
                                dgvParameterValues.Rows(dgvParameterValues.Rows.Count - 2).Cells("Param_id").Value = validValues(j).Value
                                dgvParameterValues.Rows(dgvParameterValues.Rows.Count - 2).Cells("Param_name").Value = validValues(j).Label
                            Next

                        Next
                    Else
                        Dim validValues() As ValidValue = rptParameter.ValidValues.ToArray
                        For j = 0 To UBound(validValues)

                            dgvParameterValues.Rows.Add()
                            dgvParameterValues.Rows(dgvParameterValues.Rows.Count - 2).Cells("Param_id").Value = validValues(j).Value
                            dgvParameterValues.Rows(dgvParameterValues.Rows.Count - 2).Cells("Param_name").Value = validValues(j).Label
                        Next

                    End If
                End If
            Next

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
            dgvDetails.ReadOnly = wasReadOnly
        End Try
    End Sub

End Class
