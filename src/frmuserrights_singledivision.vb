Imports BusObj = BusServices.WsUserRights.WsUserRights

''' <summary>
''' User rights in a single division: the rights (Can Add … Can Print) of one user on every menu
''' item in the division and location of the login, as SndHoUserRights holds them. Double-click a
''' Y/N cell to change it (the header cell changes the whole column) and Save. Saving the user in
''' frmUserRights, or one of his groups in frmGroupRights, works these rights out again from his
''' groups.
''' </summary>
Public Class frmuserrights_singledivision
    Inherits System.Windows.Forms.Form

    Private Enum enRights
        firstColumn
        MenuItem
        Caption
        CanAdd
        CanEdit
        CanFind
        CanDelete
        CanPrint
        LastColumn
    End Enum

    Public strMnuItem As String
    Dim mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint As Boolean

    Friend WithEvents lblUser As New Label With {.Text = "User", .Location = New Point(12, 15), .AutoSize = True}
    Friend WithEvents cmbUser As New ComboBox With {.Name = "cmbUser", .DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(80, 12), .Width = 300}
    Friend WithEvents lblDivision As New Label With {.Location = New Point(400, 15), .AutoSize = True}
    Friend WithEvents flxRights As New AxMSFlexGridLib.AxMSFlexGrid With {.Name = "flxRights", .Location = New Point(12, 45), .Size = New Size(660, 420)}
    Friend WithEvents CmdSave As New Button With {.Name = "CmdSave", .Text = "&Save", .Location = New Point(496, 475), .Size = New Size(85, 28)}
    Friend WithEvents CmdCancel As New Button With {.Name = "CmdCancel", .Text = "&Cancel", .Location = New Point(587, 475), .Size = New Size(85, 28)}

    Public Sub New()
        Me.Text = "User Rights (Single Division)"
        Me.ClientSize = New Size(684, 512)
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Controls.AddRange(New Control() {lblUser, cmbUser, lblDivision, flxRights, CmdSave, CmdCancel})
    End Sub

    Private Sub frmuserrights_singledivision_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EnableMenus(Me)
    End Sub

    Private Sub frmuserrights_singledivision_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
        Me.Left = 0
        Me.Top = 0
        Try
            lblDivision.Text = "Division: " & gstrLOBName & "    Location: " & gstrLocationName
            With flxRights
                .Cols = enRights.LastColumn
                .Rows = 2
                .ColWidth(enRights.firstColumn) = 250
                .ColWidth(enRights.MenuItem) = 0
                .ColWidth(enRights.Caption) = 4200
                .TextMatrix(0, enRights.Caption) = "Menu"
                .TextMatrix(0, enRights.CanAdd) = "Can Add"
                .TextMatrix(0, enRights.CanEdit) = "Can Edit"
                .TextMatrix(0, enRights.CanFind) = "Can Find"
                .TextMatrix(0, enRights.CanDelete) = "Can Delete"
                .TextMatrix(0, enRights.CanPrint) = "Can Print"
                For intCol As Integer = enRights.CanAdd To enRights.CanPrint
                    .ColWidth(intCol) = 900
                    .ColAlignment(intCol) = 4
                Next
                .ColAlignment(enRights.Caption) = 1
            End With
            Dim dsUsers As New DataSet
            Dim dstToFind As New DataSet
            dstToFind.Tables.Add("ToFind")
            dstToFind.Tables("ToFind").Columns.Add("User_ID")
            dstToFind.Tables("ToFind").Columns.Add("User_Name")
            dstToFind.Tables("ToFind").Rows.Add("", "")
            dsUsers = New BusObj().cmdFind_Click(dstToFind)
            cmbUser.DisplayMember = "User_Name"
            cmbUser.ValueMember = "User_ID"
            cmbUser.DataSource = dsUsers.Tables(0)
            cmbUser.SelectedIndex = -1
            CmdSave.Enabled = False
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cmbUser_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbUser.SelectionChangeCommitted
        ShowRights()
    End Sub

    Private Sub ShowRights()
        Try
            flxRights.Rows = 1
            flxRights.Rows = 2
            If cmbUser.SelectedIndex < 0 Then Exit Sub
            Dim dsRights As DataSet = New BusObj().fill_SingleDivision(gStrCompCode, gStrLocCode, gStrLOBCode, cmbUser.SelectedValue.ToString)
            For i As Integer = 0 To dsRights.Tables("Rights").Rows.Count - 1
                With dsRights.Tables("Rights").Rows(i)
                    flxRights.Rows = i + 2
                    flxRights.TextMatrix(i + 1, enRights.MenuItem) = .Item("MENU_ITEM").ToString
                    flxRights.TextMatrix(i + 1, enRights.Caption) = .Item("MENU_CAPTION").ToString
                    flxRights.TextMatrix(i + 1, enRights.CanAdd) = .Item("CANADD").ToString
                    flxRights.TextMatrix(i + 1, enRights.CanEdit) = .Item("CANEDIT").ToString
                    flxRights.TextMatrix(i + 1, enRights.CanFind) = .Item("CANFIND").ToString
                    flxRights.TextMatrix(i + 1, enRights.CanDelete) = .Item("CANDELETE").ToString
                    flxRights.TextMatrix(i + 1, enRights.CanPrint) = .Item("CANPRINT").ToString
                End With
            Next
            CmdSave.Enabled = mblnCanSave
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub flxRights_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxRights.DblClick
        If CmdSave.Enabled = False Then Exit Sub
        With flxRights
            If .MouseCol < enRights.CanAdd Then Exit Sub
            If .MouseRow = 0 Then
                Dim strChange As String = IIf(.TextMatrix(1, .MouseCol) = "Y", "N", "Y")
                For i As Integer = 1 To .Rows - 1
                    .TextMatrix(i, .MouseCol) = strChange
                Next
            Else
                .TextMatrix(.Row, .MouseCol) = IIf(.TextMatrix(.Row, .MouseCol) = "Y", "N", "Y")
            End If
        End With
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        If mblnCanSave = False Or CmdSave.Enabled = False Then Exit Sub
        Try
            If cmbUser.SelectedIndex < 0 Then
                MsgBox("please select a user ")
                Exit Sub
            End If
            If MsgBox("Save ?", MsgBoxStyle.YesNo, "Message") <> MsgBoxResult.Yes Then Exit Sub
            Dim dsRights As New DataSet
            Dim dtbRights As DataTable = dsRights.Tables.Add("Rights")
            For Each strCol As String In New String() {"MENU_ITEM", "CANADD", "CANEDIT", "CANFIND", "CANDELETE", "CANPRINT"}
                dtbRights.Columns.Add(strCol)
            Next
            For i As Integer = 1 To flxRights.Rows - 1
                If flxRights.TextMatrix(i, enRights.MenuItem) <> "" Then
                    dtbRights.Rows.Add(flxRights.TextMatrix(i, enRights.MenuItem), flxRights.TextMatrix(i, enRights.CanAdd), flxRights.TextMatrix(i, enRights.CanEdit), flxRights.TextMatrix(i, enRights.CanFind), flxRights.TextMatrix(i, enRights.CanDelete), flxRights.TextMatrix(i, enRights.CanPrint))
                End If
            Next
            MsgBox(New BusObj().SaveSingleDivision(dsRights, gStrCompCode, gStrLocCode, gStrLOBCode, cmbUser.SelectedValue.ToString))
            ShowRights()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        ShowRights()
    End Sub

End Class
