Imports System.Collections.Generic
Imports System.Data
Imports System.Windows.Forms
Imports Microsoft.Reporting.WinForms
Imports System
Imports System.Net
Imports BusServices
''' <summary>
''' Form that builds a report tree from a DataSet and shows the chosen report from a remote server
''' in RptVw; the caller must set mstrModuleName before the form loads.
''' </summary>
Public Class FrmReports
    ''' <summary>
    ''' Holds the table "IBISReports" with one row per report; each row points to its parent through
    ''' Parentid, and a null Parentid marks a top-level report.
    ''' </summary>
    Private dstTree As DataSet
    Dim j As Integer
    Dim k As Integer

    ''' <summary>
    ''' Must be set before Load runs; when it is empty, Load shows a message and returns before any
    ''' tree or credentials are loaded.
    ''' </summary>
    Public mstrModuleName As String
    ''' <summary>
    ''' Comma-separated credential string read during Load; its parts become strUserName, strPwd and
    ''' strDomain, which LoadReport sends with every report request.
    ''' </summary>
    Dim gstrNetworkCredentials As String
    Dim strUserName As String
    Dim strPwd As String
    Dim strDomain As String



    Private Sub frmReport_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate


    End Sub

    Private Sub FrmReports_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' EnableMenus receives this form as it closes.
        Call EnableMenus(Me)
    End Sub

    Private Sub frmReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim WsReport As New BusServices.WsReport.WsReport
        Dim bsobj As New bsMiscelleanous
        Dim strFile As String = gstrFilePath_IbisParameter & "IbisParameters.xml"
        Try
            If mstrModuleName = "" Then
                MsgBox("Module Name not specified")
                Exit Sub
            End If
            ' Read from the parameter XML file under gstrFilePath_IbisParameter, keyed by company,
            ' line of business and location.
            gstrNetworkCredentials = bsobj.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "NetworkCredentials", strFile, "")

            ' The tree must be filled before FillRootNodes runs, because it reads dstTree
            ' directly.
            dstTree = WsReport.frmReport_Load(gStrLocCode, mstrModuleName)
            FillRootNodes()

            ' The parts are taken in the order user, password, domain, so "u,p,d" gives "u", "p",
            ' "d"; with fewer than three parts the indexing throws, and the Catch shows the
            ' message after the tree is already built.
            Dim arrCredentials() As String = Split(gstrNetworkCredentials, ",")
            strUserName = arrCredentials(0)
            strPwd = arrCredentials(1)
            strDomain = arrCredentials(2)


            ' Sets the default server choice for LoadReport: unchecked at HDOF means the
            ' ReportServerUrl column is used, checked elsewhere means ExternalServerUrl; the user
            ' can toggle it before double-clicking.
            If gStrLocCode = "HDOF" Then
                chkReportUrl.Checked = False
            Else
                chkReportUrl.Checked = True
            End If

        Catch exp As Exception
            MsgBox(exp.Message)
        End Try

        WsReport = Nothing


    End Sub

    Private Sub FillRootNodes()

        Dim dtRoot As New DataTable

        dstTree.Tables("IBISReports").DefaultView.RowFilter = "Parentid is null"

        ' Copied because each FillChildNodes call replaces the RowFilter on this same DefaultView;
        ' reading the view during the loop would see the last child filter instead of the roots.
        dtRoot = dstTree.Tables("IBISReports").DefaultView.ToTable.Copy

        Dim drCompany As DataRow
        Dim i As Integer

        Dim tnCompany As TreeNode

        For i = 0 To (dtRoot.Rows.Count - 1)


            drCompany = dtRoot.Rows(i)

            tnCompany = New TreeNode

            ' The node key is the ReportID and the node text is ReportName.
            tnCompany = Tvw.Nodes.Add(drCompany("ReportID").ToString, drCompany("ReportName"))


            ' Packs four fields joined by "!!" as ID, server URL, path, external URL, for example
            ' "7!!U1!!/Sales/Daily!!U2"; LoadReport splits on "!!" and reads parts 1 to 3, so a
            ' field containing "!!" would shift them.
            tnCompany.Tag = drCompany("ReportID").ToString & "!!" & drCompany("ReportServerUrl").ToString & "!!" & drCompany("ReportPath").ToString & "!!" & drCompany("ExternalServerUrl").ToString

            FillChildNodes(drCompany("ReportID").ToString, tnCompany)

            drCompany = Nothing


        Next
        dtRoot = Nothing

    End Sub


    ''' <summary>
    ''' Adds every row whose Parentid equals strID under ParentNode, then recurses with each new
    ''' node, so the tree depth follows the data and recursion ends at rows with no children.
    ''' </summary>
    Private Sub FillChildNodes(ByVal strID As String, ByVal ParentNode As TreeNode)

        Dim dtChild As New DataTable

        ' Single quotes are doubled so an ID containing a quote still forms a valid string literal
        ' in the filter expression.
        dstTree.Tables("IBISReports").DefaultView.RowFilter = "Parentid = '" & Replace(strID, "'", "''") & "'"

        ' Copied for the same reason as in FillRootNodes, since the recursive call below resets
        ' the shared filter.
        dtChild = dstTree.Tables("IBISReports").DefaultView.ToTable.Copy


        Try
            Dim drCompany As DataRow
            Dim i As Integer


            Dim tnCompany As TreeNode

            For i = 0 To (dtChild.Rows.Count - 1)


                drCompany = dtChild.Rows(i)

                tnCompany = New TreeNode

                tnCompany = ParentNode.Nodes.Add(drCompany("ReportID").ToString, drCompany("ReportName"))


                tnCompany.Tag = drCompany("ReportID").ToString & "!!" & drCompany("ReportServerUrl").ToString & "!!" & drCompany("ReportPath").ToString & "!!" & drCompany("ExternalServerUrl").ToString

                FillChildNodes(drCompany("ReportID").ToString, tnCompany)

                drCompany = Nothing

            Next
        Catch exp As Exception
            MsgBox(exp.Message)
        End Try
        dtChild = Nothing
    End Sub

    Private Sub LoadReport()

        Try

            Dim ls_name As String

            'declare variables
            Dim rptParameter As ReportParameterInfo
            Dim rptParameterCollection As ReportParameterInfoCollection
            Dim arrayRptParams As List(Of ReportParameter)

            Dim strVal As String

            RptVw.ProcessingMode = ProcessingMode.Remote


            strVal = Tvw.SelectedNode.Tag

            Dim arrTag() As String = Split(strVal, "!!")

            ' A report opens only when the server URL, path and external URL are all non-blank and
            ' neither URL is the literal two quotes; both URLs are required even though only one
            ' is used, and otherwise nothing happens and no message appears.
            If Trim(arrTag(1)) <> "" And Trim(arrTag(1)) <> "''" And Trim(arrTag(2)) <> "" And Trim(arrTag(3)) <> "" And Trim(arrTag(3)) <> "''" Then

                Dim cc As System.Net.CredentialCache = New System.Net.CredentialCache()

                If chkReportUrl.Checked = True Then
                    RptVw.ServerReport.ReportServerUrl = New System.Uri(Trim(arrTag(3)))
                Else
                    RptVw.ServerReport.ReportServerUrl = New System.Uri(Trim(arrTag(1)))
                End If
                RptVw.ServerReport.ReportPath = Trim(arrTag(2))
                ' The same stored credentials are sent whichever server the checkbox selects.
                RptVw.ServerReport.ReportServerCredentials.NetworkCredentials = New System.Net.NetworkCredential(strUserName, strPwd, strDomain)

                'Load the report
                rptParameterCollection = RptVw.ServerReport.GetParameters

                'Load the array of report parameters object
                arrayRptParams = New List(Of ReportParameter)

                'Iterate throu the report parmeter collection
                For Each rptParameter In rptParameterCollection

                    'Get the name of the parameter
                    ls_name = rptParameter.Name

                    'Check for the name and assign to the respective member value
                    If ls_name = "LOC_ID" Then

                        ' At HDOF the location parameter gets "%" instead of the location code.
                        If gStrLocCode = "HDOF" Then
                            arrayRptParams.Add(New ReportParameter(rptParameter.Name, "%"))
                        Else
                            arrayRptParams.Add(New ReportParameter(rptParameter.Name, gStrLocCode))
                        End If

                    ElseIf ls_name = "COM_ID" Then

                        arrayRptParams.Add(New ReportParameter(rptParameter.Name, gStrCompCode))
                    ElseIf ls_name = "LOB_ID" Then
                        ' Always "%", whatever gStrLOBCode holds.
                        arrayRptParams.Add(New ReportParameter(rptParameter.Name, "%"))
                    ElseIf ls_name = "LOB_NAME" Then
                        arrayRptParams.Add(New ReportParameter(rptParameter.Name, gstrLOBName))
                    ElseIf ls_name = "UID" Then
                        arrayRptParams.Add(New ReportParameter(rptParameter.Name, gstrUserId))

                    ElseIf ls_name = "CompAddress1" Then
                        arrayRptParams.Add(New ReportParameter(rptParameter.Name, gstrCompAddress1))
                    ElseIf ls_name = "CompAddress2" Then
                        arrayRptParams.Add(New ReportParameter(rptParameter.Name, gstrCompAddress2))

                    ElseIf ls_name = "CompanyName" Then
                        arrayRptParams.Add(New ReportParameter(rptParameter.Name, gstrISCompanyName))
                    ElseIf ls_name = "LocationName" Then
                        arrayRptParams.Add(New ReportParameter(rptParameter.Name, gstrLocationName))
                    ElseIf ls_name = "UserName" Then
                        arrayRptParams.Add(New ReportParameter(rptParameter.Name, gstrUserName))
                    End If
                Next

                ' Parameters the report defines but which are not matched above keep their
                ' server-side values; SetParameters is skipped when nothing matched.
                If arrayRptParams.Count > 0 Then
                    RptVw.ServerReport.SetParameters(arrayRptParams)
                End If

                For Each rptParameter In rptParameterCollection

                    'Get the name of the parameter
                    ls_name = rptParameter.Name


                    If ls_name = "LOB_NAME" Then

                    End If
                Next

                ' to reload report
                RptVw.RefreshReport()

            End If


        Catch exp As Exception
            MsgBox(exp.Message)
        End Try

    End Sub

    Private Sub Tvw_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tvw.DoubleClick

        Me.Cursor = Cursors.WaitCursor
        Try
            Me.Text = "Reports"
            ' The title is reset first so repeated double-clicks give "Reports- " plus the node
            ' text instead of appending to the previous title.
            Me.Text = Me.Text & "- " & Tvw.SelectedNode.Text
            ' LoadReport reads Tvw.SelectedNode; if no node is selected, that access throws and
            ' its own Catch shows the message.
            LoadReport()
        Catch exp As Exception
            MsgBox(exp.Message)
        End Try

        ' Placed after the Try block so the wait cursor is cleared even when an exception was
        ' caught.
        Me.Cursor = Cursors.Default

    End Sub


    Private Sub RptVw_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles RptVw.DoubleClick

    End Sub

    Private Sub RptVw_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RptVw.Load


    End Sub
End Class
