' Stand-in for Microsoft.Reporting.WinForms (Microsoft.ReportViewer.WinForms.dll), the Report
' Viewer control that renders local .rdlc reports and SQL Server Reporting Services reports. That
' renderer is not available under Mono, so this is a plain control that keeps the report settings
' the forms give it and, on RefreshReport, shows which report would be rendered. There is no report
' server: GetParameters returns an empty collection. Only the members the forms call are here.
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Drawing
Imports System.Net
Imports System.Windows.Forms

Namespace Microsoft.Reporting.WinForms

    Public Enum ProcessingMode
        Local = 0
        Remote = 1
    End Enum

    Public Class ReportViewer
        Inherits UserControl

        Private ReadOnly m_local As New LocalReport
        Private ReadOnly m_server As New ServerReport
        Private m_message As String = ""

        Public Property ProcessingMode As ProcessingMode = ProcessingMode.Local

        Public ReadOnly Property LocalReport As LocalReport
            Get
                Return m_local
            End Get
        End Property

        Public ReadOnly Property ServerReport As ServerReport
            Get
                Return m_server
            End Get
        End Property

        ''' <summary>Shows the name of the report that would be rendered.</summary>
        Public Sub RefreshReport()
            If ProcessingMode = ProcessingMode.Remote Then
                m_message = "Report " & m_server.ReportPath & If(m_server.ReportServerUrl Is Nothing, "", " on " & m_server.ReportServerUrl.ToString()) &
                            " (report rendering is not available here)"
            Else
                m_message = "Report " & m_local.ReportEmbeddedResource & " (report rendering is not available here)"
            End If
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If m_message.Length > 0 Then
                Using b As New SolidBrush(ForeColor)
                    e.Graphics.DrawString(m_message, Font, b, New RectangleF(4, 4, Math.Max(1, Width - 8), Math.Max(1, Height - 8)))
                End Using
            End If
        End Sub
    End Class

    Public Class LocalReport
        Public Property ReportEmbeddedResource As String = ""
        Public ReadOnly Property DataSources As New ReportDataSourceCollection
    End Class

    Public Class ReportDataSourceCollection
        Inherits Collection(Of ReportDataSource)
    End Class

    Public Class ReportDataSource
        Public Property Name As String
        Public Property Value As Object
    End Class

    Public Class ServerReport
        Private m_parameters As New List(Of ReportParameter)

        Public Property ReportServerUrl As Uri
        Public Property ReportPath As String = ""
        Public ReadOnly Property ReportServerCredentials As New ReportServerCredentials

        ''' <summary>There is no report server to ask, so the report has no parameters.</summary>
        Public Function GetParameters() As ReportParameterInfoCollection
            Return New ReportParameterInfoCollection(New List(Of ReportParameterInfo))
        End Function

        Public Sub SetParameters(ByVal parameters As IEnumerable(Of ReportParameter))
            m_parameters = New List(Of ReportParameter)(parameters)
        End Sub
    End Class

    Public Class ReportServerCredentials
        Public Property NetworkCredentials As ICredentials
    End Class

    Public Class ReportParameter
        Public Sub New(ByVal name As String, ByVal value As String)
            Me.Name = name
            Me.Values.Add(value)
        End Sub

        Public Property Name As String
        Friend ReadOnly Property Values As New List(Of String)
    End Class

    Public Class ReportParameterInfo
        Public Property Name As String
        Public Property Prompt As String
        Public Property AreValidValuesQueryBased As Boolean
        Public Property ValidValues As IList(Of ValidValue)
        Public Property Dependencies As New ReportParameterInfoCollection(New List(Of ReportParameterInfo))
    End Class

    Public Class ReportParameterInfoCollection
        Inherits ReadOnlyCollection(Of ReportParameterInfo)

        Public Sub New(ByVal list As IList(Of ReportParameterInfo))
            MyBase.New(list)
        End Sub
    End Class

    Public Class ValidValue
        Public Property Label As String
        Public Property Value As String
    End Class

End Namespace
