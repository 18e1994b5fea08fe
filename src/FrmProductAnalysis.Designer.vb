<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmProductAnalysis
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents FraProductAnal As System.Windows.Forms.GroupBox
    Friend WithEvents txtprod_anal_convert As System.Windows.Forms.TextBox
    Friend WithEvents txtprod_anal_id As System.Windows.Forms.TextBox
    Friend WithEvents cmdTeamDataView As System.Windows.Forms.Button
    Friend WithEvents txtprod_anal_name As System.Windows.Forms.TextBox
    Friend WithEvents lblCustomer As System.Windows.Forms.Label
    Friend WithEvents lblCustCode As System.Windows.Forms.Label
    Friend WithEvents fgrProdAnal As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents icmbprod_attb_id As IBISComboBox.IBISComboBox
#Region "Windows Form Designer generated code "
	Friend WithEvents txtInformation As System.Windows.Forms.TextBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmProductAnalysis))
		Me.TabControl1 = New System.Windows.Forms.TabControl
		Me.TabPage1 = New System.Windows.Forms.TabPage
		Me.FraProductAnal = New System.Windows.Forms.GroupBox
		Me.txtprod_anal_convert = New System.Windows.Forms.TextBox
		Me.txtprod_anal_id = New System.Windows.Forms.TextBox
		Me.cmdTeamDataView = New System.Windows.Forms.Button
		Me.txtprod_anal_name = New System.Windows.Forms.TextBox
		Me.lblCustomer = New System.Windows.Forms.Label
		Me.lblCustCode = New System.Windows.Forms.Label
		Me.fgrProdAnal = New AxMSFlexGridLib.AxMSFlexGrid
		Me.GroupBox2 = New System.Windows.Forms.GroupBox
		Me.CmdCancel = New System.Windows.Forms.Button
		Me.CmdFind = New System.Windows.Forms.Button
		Me.CmdSave = New System.Windows.Forms.Button
		Me.CmdEdit = New System.Windows.Forms.Button
		Me.CmdAdd = New System.Windows.Forms.Button
		Me.txtInformation = New System.Windows.Forms.TextBox
		Me.icmbprod_attb_id = New IBISComboBox.IBISComboBox
		Me.TabControl1.SuspendLayout()
		Me.TabPage1.SuspendLayout()
		Me.FraProductAnal.SuspendLayout()
		CType(Me.fgrProdAnal, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.GroupBox2.SuspendLayout()
		Me.SuspendLayout()
		'
		'TabControl1
		'
		Me.TabControl1.Controls.Add(Me.TabPage1)
		resources.ApplyResources(Me.TabControl1, "TabControl1")
		Me.TabControl1.Name = "TabControl1"
		Me.TabControl1.SelectedIndex = 0
		'
		'TabPage1
		'
		Me.TabPage1.Controls.Add(Me.FraProductAnal)
		resources.ApplyResources(Me.TabPage1, "TabPage1")
		Me.TabPage1.Name = "TabPage1"
		'
		'FraProductAnal
		'
		Me.FraProductAnal.Controls.Add(Me.icmbprod_attb_id)
		Me.FraProductAnal.Controls.Add(Me.txtprod_anal_convert)
		Me.FraProductAnal.Controls.Add(Me.txtprod_anal_id)
		Me.FraProductAnal.Controls.Add(Me.cmdTeamDataView)
		Me.FraProductAnal.Controls.Add(Me.txtprod_anal_name)
		Me.FraProductAnal.Controls.Add(Me.lblCustomer)
		Me.FraProductAnal.Controls.Add(Me.lblCustCode)
		Me.FraProductAnal.Controls.Add(Me.fgrProdAnal)
		resources.ApplyResources(Me.FraProductAnal, "FraProductAnal")
		Me.FraProductAnal.Name = "FraProductAnal"
		Me.FraProductAnal.TabStop = False
		'
		'txtprod_anal_convert
		'
		resources.ApplyResources(Me.txtprod_anal_convert, "txtprod_anal_convert")
		Me.txtprod_anal_convert.Name = "txtprod_anal_convert"
		'
		'txtprod_anal_id
		'
		resources.ApplyResources(Me.txtprod_anal_id, "txtprod_anal_id")
		Me.txtprod_anal_id.Name = "txtprod_anal_id"
		'
		'cmdTeamDataView
		'
		resources.ApplyResources(Me.cmdTeamDataView, "cmdTeamDataView")
		Me.cmdTeamDataView.Name = "cmdTeamDataView"
		'
		'txtprod_anal_name
		'
		Me.txtprod_anal_name.BackColor = System.Drawing.Color.Bisque
		resources.ApplyResources(Me.txtprod_anal_name, "txtprod_anal_name")
		Me.txtprod_anal_name.Name = "txtprod_anal_name"
		'
		'lblCustomer
		'
		resources.ApplyResources(Me.lblCustomer, "lblCustomer")
		Me.lblCustomer.Name = "lblCustomer"
		'
		'lblCustCode
		'
		resources.ApplyResources(Me.lblCustCode, "lblCustCode")
		Me.lblCustCode.Name = "lblCustCode"
		'
		'fgrProdAnal
		'
		resources.ApplyResources(Me.fgrProdAnal, "fgrProdAnal")
		Me.fgrProdAnal.Name = "fgrProdAnal"
		Me.fgrProdAnal.OcxState = CType(resources.GetObject("fgrProdAnal.OcxState"), System.Windows.Forms.AxHost.State)
		'
		'GroupBox2
		'
		Me.GroupBox2.Controls.Add(Me.CmdCancel)
		Me.GroupBox2.Controls.Add(Me.CmdFind)
		Me.GroupBox2.Controls.Add(Me.CmdSave)
		Me.GroupBox2.Controls.Add(Me.CmdEdit)
		Me.GroupBox2.Controls.Add(Me.CmdAdd)
		Me.GroupBox2.Controls.Add(Me.txtInformation)
		resources.ApplyResources(Me.GroupBox2, "GroupBox2")
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.TabStop = False
		'
		'CmdCancel
		'
		resources.ApplyResources(Me.CmdCancel, "CmdCancel")
		Me.CmdCancel.Name = "CmdCancel"
		'
		'CmdFind
		'
		resources.ApplyResources(Me.CmdFind, "CmdFind")
		Me.CmdFind.Name = "CmdFind"
		'
		'CmdSave
		'
		resources.ApplyResources(Me.CmdSave, "CmdSave")
		Me.CmdSave.Name = "CmdSave"
		'
		'CmdEdit
		'
		resources.ApplyResources(Me.CmdEdit, "CmdEdit")
		Me.CmdEdit.Name = "CmdEdit"
		'
		'CmdAdd
		'
		resources.ApplyResources(Me.CmdAdd, "CmdAdd")
		Me.CmdAdd.Name = "CmdAdd"
		'
		'txtInformation
		'
		Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
		resources.ApplyResources(Me.txtInformation, "txtInformation")
		Me.txtInformation.Name = "txtInformation"
		Me.txtInformation.ReadOnly = True
		'
		'icmbprod_attb_id
		'
		Me.icmbprod_attb_id.BackColor = System.Drawing.Color.Bisque
		Me.icmbprod_attb_id.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fisso
		Me.icmbprod_attb_id.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.icmbprod_attb_id.ColumnNum = 4
		Me.icmbprod_attb_id.ColumnWidth = "300;100;0;0"
		Me.icmbprod_attb_id.DisplayMember = "Text"
		Me.icmbprod_attb_id.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.icmbprod_attb_id.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
		Me.icmbprod_attb_id.DropDownForeColor = System.Drawing.Color.Black
		Me.icmbprod_attb_id.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Risizable
		Me.icmbprod_attb_id.DropDownWidth = 420
		Me.icmbprod_attb_id.GridLineColor = System.Drawing.Color.LightGray
		Me.icmbprod_attb_id.GridLineHorizontal = False
		Me.icmbprod_attb_id.GridLineVertical = False
		Me.icmbprod_attb_id.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.DameCodice
		resources.ApplyResources(Me.icmbprod_attb_id, "icmbprod_attb_id")
		Me.icmbprod_attb_id.ManagingFastMouseMoving = True
		Me.icmbprod_attb_id.ManagingFastMouseMovingInterval = 30
		Me.icmbprod_attb_id.Name = "icmbprod_attb_id"
		'
		'FrmProductAnalysis
		'
		resources.ApplyResources(Me, "$this")
		Me.Controls.Add(Me.GroupBox2)
		Me.Controls.Add(Me.TabControl1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FrmProductAnalysis"
		Me.TabControl1.ResumeLayout(False)
		Me.TabPage1.ResumeLayout(False)
		Me.FraProductAnal.ResumeLayout(False)
		Me.FraProductAnal.PerformLayout()
		CType(Me.fgrProdAnal, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GroupBox2.ResumeLayout(False)
		Me.GroupBox2.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
