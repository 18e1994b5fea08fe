Imports System.Data.SqlClient

''' <summary>
''' Keeps the report viewer filling the window below the date row, and starts both pickers at the
''' login date; Show re-renders the viewer from its bound data sources.
''' </summary>
Public Class Report

    Private Sub Report_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ReportViewer1.Width = Me.Width - 10
        ' Leaves 50 pixels below the viewer: a form height of 600 with the viewer top at 44 gives
        ' 506.
        ReportViewer1.Height = Me.Height - 50 - ReportViewer1.Top
        dtpFromDate.Value = gStrLoginDate
        dtpUptoDate.Value = gStrLoginDate
    End Sub

    Private Sub ReportViewer1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Uses the same sizing as Report_Load.
    ''' </summary>
    Private Sub Report_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ReportViewer1.Width = Me.Width - 10
        ReportViewer1.Height = Me.Height - 50 - ReportViewer1.Top
    End Sub

    Private Sub btnShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShow.Click
        Dim ws As New BusServices.wsReports.wsReports

        ws = Nothing
        Me.ReportViewer1.RefreshReport()
    End Sub
End Class
