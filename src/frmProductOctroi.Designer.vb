<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProductOctroi
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProductOctroi))
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txtOctroiPer = New System.Windows.Forms.TextBox
        Me.lblOctroi = New System.Windows.Forms.Label
        Me.chkOctroiOnMRP = New System.Windows.Forms.CheckBox
        Me.cmdClearProducts = New System.Windows.Forms.Button
        Me.cmdGetCustomers = New System.Windows.Forms.Button
        Me.lblSearchFor = New System.Windows.Forms.Label
        Me.CmbProduct = New IBISComboBox.IBISComboBox
        Me.CmdView = New System.Windows.Forms.Button
        Me.lblProduct = New System.Windows.Forms.Label
        Me.CmbCustomer = New IBISComboBox.IBISComboBox
        Me.lblCustomer = New System.Windows.Forms.Label
        Me.CmbLocation = New IBISComboBox.IBISComboBox
        Me.lblLocation = New System.Windows.Forms.Label
        Me.cmdApply = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        Me.txtOctroi = New System.Windows.Forms.TextBox
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.Flx = New AxMSFlexGridLib.AxMSFlexGrid
        Me.lblSearchCriteria = New System.Windows.Forms.Label
        Me.GroupBox3.SuspendLayout()
        CType(Me.Flx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lblSearchCriteria)
        Me.GroupBox3.Controls.Add(Me.txtOctroiPer)
        Me.GroupBox3.Controls.Add(Me.lblOctroi)
        Me.GroupBox3.Controls.Add(Me.chkOctroiOnMRP)
        Me.GroupBox3.Controls.Add(Me.cmdClearProducts)
        Me.GroupBox3.Controls.Add(Me.cmdGetCustomers)
        Me.GroupBox3.Controls.Add(Me.lblSearchFor)
        Me.GroupBox3.Controls.Add(Me.CmbProduct)
        Me.GroupBox3.Controls.Add(Me.CmdView)
        Me.GroupBox3.Controls.Add(Me.lblProduct)
        Me.GroupBox3.Controls.Add(Me.CmbCustomer)
        Me.GroupBox3.Controls.Add(Me.lblCustomer)
        Me.GroupBox3.Controls.Add(Me.CmbLocation)
        Me.GroupBox3.Controls.Add(Me.lblLocation)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'txtOctroiPer
        '
        resources.ApplyResources(Me.txtOctroiPer, "txtOctroiPer")
        Me.txtOctroiPer.Name = "txtOctroiPer"
        '
        'lblOctroi
        '
        resources.ApplyResources(Me.lblOctroi, "lblOctroi")
        Me.lblOctroi.Name = "lblOctroi"
        '
        'chkOctroiOnMRP
        '
        resources.ApplyResources(Me.chkOctroiOnMRP, "chkOctroiOnMRP")
        Me.chkOctroiOnMRP.Name = "chkOctroiOnMRP"
        Me.chkOctroiOnMRP.UseVisualStyleBackColor = True
        '
        'cmdClearProducts
        '
        resources.ApplyResources(Me.cmdClearProducts, "cmdClearProducts")
        Me.cmdClearProducts.Name = "cmdClearProducts"
        '
        'cmdGetCustomers
        '
        resources.ApplyResources(Me.cmdGetCustomers, "cmdGetCustomers")
        Me.cmdGetCustomers.Name = "cmdGetCustomers"
        '
        'lblSearchFor
        '
        resources.ApplyResources(Me.lblSearchFor, "lblSearchFor")
        Me.lblSearchFor.Name = "lblSearchFor"
        '
        'CmbProduct
        '
        Me.CmbProduct.BackColor = System.Drawing.Color.Bisque
        Me.CmbProduct.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Normal
        Me.CmbProduct.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbProduct.ColumnNum = 3
        Me.CmbProduct.ColumnWidth = "300;100;0"
        Me.CmbProduct.DisplayMember = "Text"
        Me.CmbProduct.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbProduct.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbProduct.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbProduct.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.CmbProduct.DropDownWidth = 400
        Me.CmbProduct.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbProduct.GridLineHorizontal = False
        Me.CmbProduct.GridLineVertical = False
        Me.CmbProduct.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        resources.ApplyResources(Me.CmbProduct, "CmbProduct")
        Me.CmbProduct.ManagingFastMouseMoving = True
        Me.CmbProduct.ManagingFastMouseMovingInterval = 30
        Me.CmbProduct.Name = "CmbProduct"
        '
        'CmdView
        '
        resources.ApplyResources(Me.CmdView, "CmdView")
        Me.CmdView.Name = "CmdView"
        '
        'lblProduct
        '
        resources.ApplyResources(Me.lblProduct, "lblProduct")
        Me.lblProduct.Name = "lblProduct"
        '
        'CmbCustomer
        '
        Me.CmbCustomer.BackColor = System.Drawing.Color.Bisque
        Me.CmbCustomer.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Normal
        Me.CmbCustomer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbCustomer.ColumnNum = 3
        Me.CmbCustomer.ColumnWidth = "300;100;0"
        Me.CmbCustomer.DisplayMember = "Text"
        Me.CmbCustomer.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbCustomer.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbCustomer.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbCustomer.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.CmbCustomer.DropDownWidth = 400
        Me.CmbCustomer.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbCustomer.GridLineHorizontal = False
        Me.CmbCustomer.GridLineVertical = False
        Me.CmbCustomer.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        resources.ApplyResources(Me.CmbCustomer, "CmbCustomer")
        Me.CmbCustomer.ManagingFastMouseMoving = True
        Me.CmbCustomer.ManagingFastMouseMovingInterval = 30
        Me.CmbCustomer.Name = "CmbCustomer"
        '
        'lblCustomer
        '
        resources.ApplyResources(Me.lblCustomer, "lblCustomer")
        Me.lblCustomer.Name = "lblCustomer"
        '
        'CmbLocation
        '
        Me.CmbLocation.BackColor = System.Drawing.Color.Bisque
        Me.CmbLocation.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Normal
        Me.CmbLocation.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbLocation.ColumnNum = 2
        Me.CmbLocation.ColumnWidth = "400;1"
        Me.CmbLocation.DisplayMember = "Text"
        Me.CmbLocation.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbLocation.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbLocation.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbLocation.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.CmbLocation.DropDownWidth = 350
        Me.CmbLocation.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbLocation.GridLineHorizontal = False
        Me.CmbLocation.GridLineVertical = False
        Me.CmbLocation.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        resources.ApplyResources(Me.CmbLocation, "CmbLocation")
        Me.CmbLocation.ManagingFastMouseMoving = True
        Me.CmbLocation.ManagingFastMouseMovingInterval = 30
        Me.CmbLocation.Name = "CmbLocation"
        '
        'lblLocation
        '
        resources.ApplyResources(Me.lblLocation, "lblLocation")
        Me.lblLocation.Name = "lblLocation"
        '
        'cmdApply
        '
        resources.ApplyResources(Me.cmdApply, "cmdApply")
        Me.cmdApply.Name = "cmdApply"
        '
        'cmdClose
        '
        resources.ApplyResources(Me.cmdClose, "cmdClose")
        Me.cmdClose.Name = "cmdClose"
        '
        'txtOctroi
        '
        resources.ApplyResources(Me.txtOctroi, "txtOctroi")
        Me.txtOctroi.Name = "txtOctroi"
        '
        'CmdCancel
        '
        resources.ApplyResources(Me.CmdCancel, "CmdCancel")
        Me.CmdCancel.Name = "CmdCancel"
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
        'Flx
        '
        resources.ApplyResources(Me.Flx, "Flx")
        Me.Flx.Name = "Flx"
        Me.Flx.OcxState = CType(resources.GetObject("Flx.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'lblSearchCriteria
        '
        resources.ApplyResources(Me.lblSearchCriteria, "lblSearchCriteria")
        Me.lblSearchCriteria.Name = "lblSearchCriteria"
        '
        'frmProductOctroi
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.CmdSave)
        Me.Controls.Add(Me.CmdEdit)
        Me.Controls.Add(Me.txtOctroi)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdApply)
        Me.Controls.Add(Me.Flx)
        Me.Controls.Add(Me.GroupBox3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frmProductOctroi"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.Flx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CmbProduct As IBISComboBox.IBISComboBox
    Friend WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents lblProduct As System.Windows.Forms.Label
    Friend WithEvents CmbCustomer As IBISComboBox.IBISComboBox
    Friend WithEvents lblCustomer As System.Windows.Forms.Label
    Friend WithEvents CmbLocation As IBISComboBox.IBISComboBox
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents Flx As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents cmdApply As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents lblSearchFor As System.Windows.Forms.Label
    Friend WithEvents txtOctroi As System.Windows.Forms.TextBox
    Friend WithEvents cmdGetCustomers As System.Windows.Forms.Button
    Friend WithEvents cmdClearProducts As System.Windows.Forms.Button
    Friend WithEvents chkOctroiOnMRP As System.Windows.Forms.CheckBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents txtOctroiPer As System.Windows.Forms.TextBox
    Friend WithEvents lblOctroi As System.Windows.Forms.Label
    Friend WithEvents lblSearchCriteria As System.Windows.Forms.Label
End Class
