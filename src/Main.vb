Option Explicit On

Imports System.Windows.Forms
Imports System.Diagnostics.Process
Imports System.Globalization
Imports System.IO
Imports System.Xml

Module Main
    Private aModuleName, aProcName As String
	Public objFrmMdi As New FrmMDI

    <STAThread()> _
    Public Sub main()
		Try
            AddHandler Application.ThreadException, AddressOf ShowException
            ' Defaults to LOCAL so that a missing settings file still runs the single-instance
            ' check below.
            gstrApplicationRunAt = "LOCAL"
            gstrFilePath_IbisParameter = Application.StartupPath & "\"
            If File.Exists(gstrFilePath_IbisParameter & "LoginDetails.xml") Then
                Dim xmlLogin As XmlTextReader
                xmlLogin = New XmlTextReader(gstrFilePath_IbisParameter & "LoginDetails.xml")

                ' The first Read lands on the document's first node; the loop then visits each
                ' later start element, and each one's VALUE attribute overwrites the setting, so
                ' the last element wins.
                xmlLogin.Read()
                Do While xmlLogin.EOF = False
                    xmlLogin.Read()
                    ' The loop ends at the first node after the first Read that is not a start
                    ' element, such as a closing tag or the end of the file.
                    If xmlLogin.IsStartElement = False Then Exit Do
                    gstrApplicationRunAt = xmlLogin.GetAttribute("VALUE")
                Loop

                xmlLogin.Close()
            End If

            If gstrApplicationRunAt = "LOCAL" Then
                ' The process list includes this process, so an upper bound above zero means at
                ' least two copies; for example, two copies give a length of 2 and an upper bound
                ' of 1.
                If UBound(GetProcessesByName(GetCurrentProcess.ProcessName)) > 0 Then
                    MsgBox("Another instance of CALDEMEX isalready running on this machine. You cannot run TWO instances at a time.Please use the other instance.")
                    Exit Sub
                End If
            End If

            ' Passing True selects the blocking start-up message; start-up stops when the pattern
            ' differs.
            If Not isSystemDateFormatDDMMYYYY(True) Then
                Exit Sub
            End If

            Dim frmLogin As New FrmLogin()
            ' The database version string must equal the product version exactly; any difference
            ' ends start-up before the login dialog appears.
            If Not frmLogin.GetDBVersion() = Application.ProductVersion.ToString() Then
                MsgBox("This Application is of an older version. Please contact H.O")
                frmLogin = Nothing
                Exit Sub
            End If

            frmLogin.ShowDialog()
            ' The main window opens only if a company is still selected once the login dialog has
            ' closed.
            If Not frmLogin.CmbCompany.SelectedItem Is Nothing Then
                objFrmMdi.ShowDialog()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Mono ends the program when an exception escapes an event handler (.NET shows it and goes
    ''' on); the forms rethrow theirs for this top-level reporter, shown as Main's Catch shows its own.
    ''' </summary>
    Friend Sub ShowException(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
        MsgBox(e.Exception.Message)
    End Sub

    ''' <summary>
    ''' Returns True only when the culture's short date pattern is exactly dd/MM/yyyy; a pattern
    ''' such as d/M/yyyy fails. The flag only picks which message is shown.
    ''' </summary>
    Public Function isSystemDateFormatDDMMYYYY(ByVal blnLogin As Boolean) As Boolean
        Dim blnReturn As Boolean = False

        If CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern <> "dd/MM/yyyy" Then
            If blnLogin Then
                MsgBox("Cannot Proceed, System Short Date is not in dd/MM/yyyy format ")
            Else
                MsgBox("System Short Date is not in dd/MM/yyyy format." & vbNewLine & " For Data consistency you are requested to close the application and login again.", MsgBoxStyle.Critical, "WARNING")
            End If

        Else
            blnReturn = True
        End If
        Return blnReturn

    End Function

    Public Sub EnableMenus(ByVal objFrm As Form)
        ' The closing form's Name is matched against menu item Tags to re-enable the items that
        ' opened it.
        Dim strClosingFormName As Object = objFrm.Name
        ' This local variable hides the module-level form and holds the closing form's MDI parent,
        ' which is Nothing when the form is not an MDI child, so nothing is changed then.
        Dim objFrmMdi As FrmMDI = objFrm.MdiParent
        If Not objFrmMdi Is Nothing Then
            objFrmMdi.mnuTransaction.Enabled = True
            objFrmMdi.mnuMaster.Enabled = True
            objFrmMdi.mnuProcess.Enabled = True
            objFrmMdi.mnuTools.Enabled = True
            objFrmMdi.mnuCommission.Enabled = True

            ' The top-level Request, Approval and MIS menus are not enabled directly above; only
            ' items inside them whose Tag matches the form name are turned back on.
            EnableChildMenu(objFrmMdi.mnuTransaction, CType(strClosingFormName, String))
            EnableChildMenu(objFrmMdi.mnuMaster, CType(strClosingFormName, String))
            EnableChildMenu(objFrmMdi.mnuProcess, CType(strClosingFormName, String))
            EnableChildMenu(objFrmMdi.mnuTools, CType(strClosingFormName, String))

            EnableChildMenu(objFrmMdi.mnuRequest, CType(strClosingFormName, String))
            EnableChildMenu(objFrmMdi.mnuApproval, CType(strClosingFormName, String))
            EnableChildMenu(objFrmMdi.mnuMIS, CType(strClosingFormName, String))
            EnableChildMenu(objFrmMdi.mnuCommission, CType(strClosingFormName, String))

            objFrmMdi.TableLayoutPanel1.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Depth-first walk that enables every item in the tree whose Tag equals the given name; items
    ''' whose Tag is Nothing are skipped but their children are still visited.
    ''' </summary>
    Private Sub EnableChildMenu(ByVal mnuItem As System.Windows.Forms.MenuItem, ByVal strClosingFormName As String)
        If Not mnuItem.Tag Is Nothing Then
            If mnuItem.Tag = strClosingFormName Then
                mnuItem.Enabled = True
            End If
        End If
        For Each itm As MenuItem In mnuItem.MenuItems
            EnableChildMenu(itm, strClosingFormName)
        Next
    End Sub

    ''' <summary>
    ''' Disables every item in all eight menu trees whose Tag equals the chosen item's Tag, so one
    ''' form's entries are locked wherever they appear. EnableMenus undoes this only when that Tag
    ''' equals the opened form's Name.
    ''' </summary>
    Public Sub disableMenus(ByVal mnuSelectedItem As MenuItem, ByVal objFrmMDI As FrmMDI)
        disableChildMenus(mnuSelectedItem, objFrmMDI.mnuTransaction)
        disableChildMenus(mnuSelectedItem, objFrmMDI.mnuMaster)
        disableChildMenus(mnuSelectedItem, objFrmMDI.mnuProcess)
        disableChildMenus(mnuSelectedItem, objFrmMDI.mnuTools)
        disableChildMenus(mnuSelectedItem, objFrmMDI.mnuRequest)
        disableChildMenus(mnuSelectedItem, objFrmMDI.mnuApproval)
        disableChildMenus(mnuSelectedItem, objFrmMDI.mnuMIS)
        disableChildMenus(mnuSelectedItem, objFrmMDI.mnuCommission)

        objFrmMDI.TableLayoutPanel1.SendToBack()

    End Sub

    Private Sub disableChildMenus(ByVal mnuSelectedItem As MenuItem, ByVal mnuItem As MenuItem)

        ' Tags are Objects compared with the late-bound equality operator, so a string Tag matches
        ' an equal string.
        If mnuItem.Tag = mnuSelectedItem.Tag Then
            mnuItem.Enabled = False
        End If

        For Each itm As MenuItem In mnuItem.MenuItems
            disableChildMenus(mnuSelectedItem, itm)
        Next
    End Sub


    Public Sub SetRightsAndlabels1(ByVal strMnuItemName As String, ByVal ctl As Control, ByRef blnAdd As Boolean, ByRef blnEdit As Boolean, ByRef blnSave As Boolean, ByRef blnFind As Boolean, ByRef blnDelete As Boolean, ByRef blnRefresh As Boolean, ByRef blnPrint As Boolean)
        Dim dstRightsAndLabels As New DataSet
        Dim dtrRights As DataRow
        Dim objCommon As New BusServices.WsCommon.WsCommon

        Try
            ' Items whose name contains ApproveSam are looked up under a fixed caption instead of
            ' the control's own text.
            If strMnuItemName.Contains("ApproveSam") Then  '----- Stock adjustment Request
                dstRightsAndLabels = objCommon.GetRightsLabels1(strMnuItemName, "Approval (Stock Adjustment)", gStrLocCode, gStrLOBCode, gStrCompCode, gstrUserId)
            Else
                dstRightsAndLabels = objCommon.GetRightsLabels1(strMnuItemName, ctl.Text, gStrLocCode, gStrLOBCode, gStrCompCode, gstrUserId)
            End If
            setLabels(ctl, dstRightsAndLabels)
            ' Only the first Rights row is used. When there are no rows, or an error occurs, the
            ' ByRef flags keep the values the caller passed in.
            If dstRightsAndLabels.Tables("Rights").Rows.Count > 0 Then
                dtrRights = dstRightsAndLabels.Tables("Rights").Rows(0)
                blnAdd = (dtrRights("CanAdd") = "Y")
                blnEdit = (dtrRights("CanEdit") = "Y")
                ' Save is allowed when either Add or Edit is Y; for example, CanAdd N and CanEdit
                ' Y gives True.
                blnSave = (dtrRights("CanAdd") = "Y" Or dtrRights("CanEdit") = "Y")
                blnFind = (dtrRights("CanFind") = "Y")
                blnDelete = (dtrRights("CanDelete") = "Y")
                blnPrint = (dtrRights("CanPrint") = "Y")
                dtrRights = Nothing
            Else
                MsgBox("Rights Information for this form are not configured")
            End If
            setLabels(ctl, dstRightsAndLabels)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        dstRightsAndLabels = Nothing
        objCommon = Nothing
        dstRightsAndLabels = Nothing
    End Sub

    ''' <summary>
    ''' Compares the Name of ctl itself with the fixed button names on each pass over its children,
    ''' then recurses into each child control.
    ''' </summary>
    Private Sub SetRights(ByVal ctl As Control, ByRef blnAdd As Boolean, ByRef blnEdit As Boolean, ByRef blnSave As Boolean, ByRef blnFind As Boolean, ByRef blnDelete As Boolean, ByRef blnRefresh As Boolean, ByRef blnPrint As Boolean)
        For i As Integer = 0 To ctl.Controls.Count - 1
            Select Case ctl.Name
                Case "cmdAdd" : ctl.Enabled = blnAdd
                Case "cmdEdit" : ctl.Enabled = blnEdit
                Case "cmdSave" : ctl.Enabled = blnSave
                Case "cmdFind" : ctl.Enabled = blnFind
                Case "cmdDelete" : ctl.Enabled = blnDelete
                Case "cmdRefresh" : ctl.Enabled = blnRefresh
                Case "cmdPrint" : ctl.Enabled = blnPrint
            End Select
            SetRights(ctl.Controls.Item(i), blnAdd, blnEdit, blnSave, blnFind, blnDelete, blnRefresh, blnPrint)
        Next
    End Sub

    Private Sub setLabels(ByVal ctl As Control, ByVal dstRightsAndLabels As DataSet)
        Try
            ' The filter is cleared first so that any earlier filter on the shared view is
            ' replaced.
            dstRightsAndLabels.Tables("sndIBISLabels").DefaultView.RowFilter = ""
            ' For example, a control named lblCustomer takes the caption from the first row whose
            ' LabelName is lblCustomer; controls with no matching row keep their text.
            dstRightsAndLabels.Tables("sndIBISLabels").DefaultView.RowFilter = "LabelName = '" & ctl.Name & "'"
            If dstRightsAndLabels.Tables("sndIBISLabels").DefaultView.Count > 0 Then
                ctl.Text = dstRightsAndLabels.Tables("sndIBISLabels").DefaultView(0).Item("LabelCaption").ToString
            End If

            ' The recursion sits inside the Try, so an exception shows its message and skips the
            ' rest of this control's subtree.
            For i As Integer = 0 To ctl.Controls.Count - 1
                setLabels(ctl.Controls.Item(i), dstRightsAndLabels)
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

End Module
