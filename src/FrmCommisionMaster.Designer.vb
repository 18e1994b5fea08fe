<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCommisionMaster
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCommisionMaster))
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdFind = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.TabCommision = New System.Windows.Forms.TabControl
        Me.tabDetails = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.TxtTargetRemarks = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.TxtTargetValue = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.TxtTargetQty = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.cmbProductCode = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.CmdUpdate = New System.Windows.Forms.Button
        Me.cmdAddtolist = New System.Windows.Forms.Button
        Me.txtAdvance = New System.Windows.Forms.TextBox
        Me.txtPaymentComision = New System.Windows.Forms.TextBox
        Me.txtInvoiceBDS = New System.Windows.Forms.TextBox
        Me.txtIncentive = New System.Windows.Forms.TextBox
        Me.txtOrderBDS = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbProduct = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.dgrdComision = New System.Windows.Forms.DataGridView
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TXTINTEREST = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.TXTGSTTAX = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.TXTTDS = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.txtCreditPeriod = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtRemarks = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.dtToDate = New System.Windows.Forms.DateTimePicker
        Me.dtFromDate = New System.Windows.Forms.DateTimePicker
        Me.cmbAgentName = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.tabList = New System.Windows.Forms.TabPage
        Me.dgrdComDetails = New System.Windows.Forms.DataGridView
        Me.GroupBox3.SuspendLayout()
        Me.TabCommision.SuspendLayout()
        Me.tabDetails.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.dgrdComision, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.tabList.SuspendLayout()
        CType(Me.dgrdComDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtInformation)
        Me.GroupBox3.Controls.Add(Me.CmdCancel)
        Me.GroupBox3.Controls.Add(Me.CmdFind)
        Me.GroupBox3.Controls.Add(Me.CmdSave)
        Me.GroupBox3.Controls.Add(Me.CmdDelete)
        Me.GroupBox3.Controls.Add(Me.CmdEdit)
        Me.GroupBox3.Controls.Add(Me.CmdAdd)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 583)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(819, 39)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        '
        'txtInformation
        '
        Me.txtInformation.Location = New System.Drawing.Point(10, 12)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.ReadOnly = True
        Me.txtInformation.Size = New System.Drawing.Size(631, 20)
        Me.txtInformation.TabIndex = 34
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(786, 9)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 21
        '
        'CmdFind
        '
        Me.CmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdFind.Image = CType(resources.GetObject("CmdFind.Image"), System.Drawing.Image)
        Me.CmdFind.Location = New System.Drawing.Point(762, 9)
        Me.CmdFind.Name = "CmdFind"
        Me.CmdFind.Size = New System.Drawing.Size(24, 24)
        Me.CmdFind.TabIndex = 20
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(738, 9)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 16
        '
        'CmdDelete
        '
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(714, 9)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(24, 24)
        Me.CmdDelete.TabIndex = 18
        '
        'CmdEdit
        '
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(688, 9)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
        Me.CmdEdit.TabIndex = 17
        '
        'CmdAdd
        '
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(663, 9)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.CmdAdd.TabIndex = 16
        '
        'TabCommision
        '
        Me.TabCommision.Controls.Add(Me.tabDetails)
        Me.TabCommision.Controls.Add(Me.tabList)
        Me.TabCommision.Location = New System.Drawing.Point(8, 13)
        Me.TabCommision.Name = "TabCommision"
        Me.TabCommision.SelectedIndex = 0
        Me.TabCommision.Size = New System.Drawing.Size(826, 567)
        Me.TabCommision.TabIndex = 2
        '
        'tabDetails
        '
        Me.tabDetails.BackColor = System.Drawing.SystemColors.Control
        Me.tabDetails.Controls.Add(Me.GroupBox2)
        Me.tabDetails.Controls.Add(Me.GroupBox1)
        Me.tabDetails.Location = New System.Drawing.Point(4, 22)
        Me.tabDetails.Name = "tabDetails"
        Me.tabDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDetails.Size = New System.Drawing.Size(818, 541)
        Me.tabDetails.TabIndex = 0
        Me.tabDetails.Text = "BDSS"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.GroupBox4)
        Me.GroupBox2.Controls.Add(Me.dgrdComision)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 123)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(805, 408)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Details"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.TxtTargetRemarks)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Controls.Add(Me.TxtTargetValue)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.TxtTargetQty)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.TextBox2)
        Me.GroupBox4.Controls.Add(Me.cmbProductCode)
        Me.GroupBox4.Controls.Add(Me.Label15)
        Me.GroupBox4.Controls.Add(Me.TextBox1)
        Me.GroupBox4.Controls.Add(Me.CmdUpdate)
        Me.GroupBox4.Controls.Add(Me.cmdAddtolist)
        Me.GroupBox4.Controls.Add(Me.txtAdvance)
        Me.GroupBox4.Controls.Add(Me.txtPaymentComision)
        Me.GroupBox4.Controls.Add(Me.txtInvoiceBDS)
        Me.GroupBox4.Controls.Add(Me.txtIncentive)
        Me.GroupBox4.Controls.Add(Me.txtOrderBDS)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.cmbProduct)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Location = New System.Drawing.Point(13, 14)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(786, 141)
        Me.GroupBox4.TabIndex = 6
        Me.GroupBox4.TabStop = False
        '
        'TxtTargetRemarks
        '
        Me.TxtTargetRemarks.BackColor = System.Drawing.Color.Bisque
        Me.TxtTargetRemarks.Location = New System.Drawing.Point(307, 108)
        Me.TxtTargetRemarks.MaxLength = 200
        Me.TxtTargetRemarks.Name = "TxtTargetRemarks"
        Me.TxtTargetRemarks.Size = New System.Drawing.Size(330, 20)
        Me.TxtTargetRemarks.TabIndex = 14
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(197, 112)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(107, 13)
        Me.Label12.TabIndex = 45
        Me.Label12.Text = "Target Remarks       :"
        '
        'TxtTargetValue
        '
        Me.TxtTargetValue.BackColor = System.Drawing.Color.Bisque
        Me.TxtTargetValue.Location = New System.Drawing.Point(92, 108)
        Me.TxtTargetValue.MaxLength = 11
        Me.TxtTargetValue.Name = "TxtTargetValue"
        Me.TxtTargetValue.Size = New System.Drawing.Size(100, 20)
        Me.TxtTargetValue.TabIndex = 13
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(7, 112)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(83, 13)
        Me.Label11.TabIndex = 43
        Me.Label11.Text = "Target Value   : "
        '
        'TxtTargetQty
        '
        Me.TxtTargetQty.BackColor = System.Drawing.Color.Bisque
        Me.TxtTargetQty.Location = New System.Drawing.Point(537, 78)
        Me.TxtTargetQty.MaxLength = 5
        Me.TxtTargetQty.Name = "TxtTargetQty"
        Me.TxtTargetQty.Size = New System.Drawing.Size(100, 20)
        Me.TxtTargetQty.TabIndex = 12
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(428, 82)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(99, 13)
        Me.Label7.TabIndex = 41
        Me.Label7.Text = "Target Qty             :"
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.Color.Bisque
        Me.TextBox2.Location = New System.Drawing.Point(757, 19)
        Me.TextBox2.MaxLength = 5
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(23, 20)
        Me.TextBox2.TabIndex = 39
        Me.TextBox2.Visible = False
        '
        'cmbProductCode
        '
        Me.cmbProductCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbProductCode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbProductCode.BackColor = System.Drawing.Color.Bisque
        Me.cmbProductCode.FormattingEnabled = True
        Me.cmbProductCode.Location = New System.Drawing.Point(92, 15)
        Me.cmbProductCode.Name = "cmbProductCode"
        Me.cmbProductCode.Size = New System.Drawing.Size(100, 21)
        Me.cmbProductCode.TabIndex = 5
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(7, 19)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(81, 13)
        Me.Label15.TabIndex = 37
        Me.Label15.Text = "Product Code  :"
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.Bisque
        Me.TextBox1.Location = New System.Drawing.Point(743, 19)
        Me.TextBox1.MaxLength = 5
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(18, 20)
        Me.TextBox1.TabIndex = 38
        Me.TextBox1.Visible = False
        '
        'CmdUpdate
        '
        Me.CmdUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdUpdate.Location = New System.Drawing.Point(644, 108)
        Me.CmdUpdate.Name = "CmdUpdate"
        Me.CmdUpdate.Size = New System.Drawing.Size(100, 24)
        Me.CmdUpdate.TabIndex = 19
        Me.CmdUpdate.Text = "Update "
        Me.CmdUpdate.UseVisualStyleBackColor = True
        '
        'cmdAddtolist
        '
        Me.cmdAddtolist.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddtolist.Location = New System.Drawing.Point(644, 78)
        Me.cmdAddtolist.Name = "cmdAddtolist"
        Me.cmdAddtolist.Size = New System.Drawing.Size(100, 24)
        Me.cmdAddtolist.TabIndex = 15
        Me.cmdAddtolist.Text = "Add to List"
        Me.cmdAddtolist.UseVisualStyleBackColor = True
        '
        'txtAdvance
        '
        Me.txtAdvance.BackColor = System.Drawing.Color.Bisque
        Me.txtAdvance.Location = New System.Drawing.Point(307, 79)
        Me.txtAdvance.MaxLength = 5
        Me.txtAdvance.Name = "txtAdvance"
        Me.txtAdvance.Size = New System.Drawing.Size(100, 20)
        Me.txtAdvance.TabIndex = 11
        '
        'txtPaymentComision
        '
        Me.txtPaymentComision.BackColor = System.Drawing.Color.Bisque
        Me.txtPaymentComision.Location = New System.Drawing.Point(537, 46)
        Me.txtPaymentComision.MaxLength = 5
        Me.txtPaymentComision.Name = "txtPaymentComision"
        Me.txtPaymentComision.Size = New System.Drawing.Size(100, 20)
        Me.txtPaymentComision.TabIndex = 9
        '
        'txtInvoiceBDS
        '
        Me.txtInvoiceBDS.BackColor = System.Drawing.Color.Bisque
        Me.txtInvoiceBDS.Location = New System.Drawing.Point(307, 46)
        Me.txtInvoiceBDS.MaxLength = 5
        Me.txtInvoiceBDS.Name = "txtInvoiceBDS"
        Me.txtInvoiceBDS.Size = New System.Drawing.Size(100, 20)
        Me.txtInvoiceBDS.TabIndex = 8
        '
        'txtIncentive
        '
        Me.txtIncentive.BackColor = System.Drawing.Color.Bisque
        Me.txtIncentive.Location = New System.Drawing.Point(92, 78)
        Me.txtIncentive.MaxLength = 5
        Me.txtIncentive.Name = "txtIncentive"
        Me.txtIncentive.Size = New System.Drawing.Size(100, 20)
        Me.txtIncentive.TabIndex = 10
        '
        'txtOrderBDS
        '
        Me.txtOrderBDS.BackColor = System.Drawing.Color.Bisque
        Me.txtOrderBDS.Location = New System.Drawing.Point(92, 46)
        Me.txtOrderBDS.MaxLength = 5
        Me.txtOrderBDS.Name = "txtOrderBDS"
        Me.txtOrderBDS.Size = New System.Drawing.Size(100, 20)
        Me.txtOrderBDS.TabIndex = 7
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(198, 82)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(106, 13)
        Me.Label10.TabIndex = 33
        Me.Label10.Text = "Advance %              :"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(7, 82)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 13)
        Me.Label9.TabIndex = 32
        Me.Label9.Text = "Incentive %     :"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(428, 50)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(97, 13)
        Me.Label8.TabIndex = 31
        Me.Label8.Text = "Payment Comm % :"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(198, 50)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(105, 13)
        Me.Label6.TabIndex = 29
        Me.Label6.Text = "Invoice BDS %        :"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(7, 50)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(81, 13)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = "Order BDS %   :"
        '
        'cmbProduct
        '
        Me.cmbProduct.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbProduct.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbProduct.BackColor = System.Drawing.Color.Bisque
        Me.cmbProduct.FormattingEnabled = True
        Me.cmbProduct.Location = New System.Drawing.Point(307, 15)
        Me.cmbProduct.Name = "cmbProduct"
        Me.cmbProduct.Size = New System.Drawing.Size(331, 21)
        Me.cmbProduct.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(198, 19)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(105, 13)
        Me.Label4.TabIndex = 26
        Me.Label4.Text = "Product Name         :"
        '
        'dgrdComision
        '
        Me.dgrdComision.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdComision.Location = New System.Drawing.Point(13, 161)
        Me.dgrdComision.Name = "dgrdComision"
        Me.dgrdComision.Size = New System.Drawing.Size(786, 237)
        Me.dgrdComision.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TXTINTEREST)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.TXTGSTTAX)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.TXTTDS)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.txtCreditPeriod)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.txtRemarks)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.dtToDate)
        Me.GroupBox1.Controls.Add(Me.dtFromDate)
        Me.GroupBox1.Controls.Add(Me.cmbAgentName)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(805, 110)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Header"
        '
        'TXTINTEREST
        '
        Me.TXTINTEREST.BackColor = System.Drawing.Color.Bisque
        Me.TXTINTEREST.Location = New System.Drawing.Point(566, 47)
        Me.TXTINTEREST.MaxLength = 5
        Me.TXTINTEREST.Name = "TXTINTEREST"
        Me.TXTINTEREST.Size = New System.Drawing.Size(84, 20)
        Me.TXTINTEREST.TabIndex = 6
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(502, 49)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(59, 13)
        Me.Label18.TabIndex = 51
        Me.Label18.Text = "Interest % :"
        '
        'TXTGSTTAX
        '
        Me.TXTGSTTAX.BackColor = System.Drawing.Color.Bisque
        Me.TXTGSTTAX.Location = New System.Drawing.Point(412, 47)
        Me.TXTGSTTAX.MaxLength = 5
        Me.TXTGSTTAX.Name = "TXTGSTTAX"
        Me.TXTGSTTAX.Size = New System.Drawing.Size(84, 20)
        Me.TXTGSTTAX.TabIndex = 5
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(327, 51)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(67, 13)
        Me.Label17.TabIndex = 49
        Me.Label17.Text = "GST Tax % :"
        '
        'TXTTDS
        '
        Me.TXTTDS.BackColor = System.Drawing.Color.Bisque
        Me.TXTTDS.Location = New System.Drawing.Point(235, 47)
        Me.TXTTDS.MaxLength = 5
        Me.TXTTDS.Name = "TXTTDS"
        Me.TXTTDS.Size = New System.Drawing.Size(84, 20)
        Me.TXTTDS.TabIndex = 4
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(184, 51)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(46, 13)
        Me.Label16.TabIndex = 47
        Me.Label16.Text = "TDS % :"
        '
        'txtCreditPeriod
        '
        Me.txtCreditPeriod.BackColor = System.Drawing.Color.White
        Me.txtCreditPeriod.Location = New System.Drawing.Point(93, 48)
        Me.txtCreditPeriod.MaxLength = 3
        Me.txtCreditPeriod.Name = "txtCreditPeriod"
        Me.txtCreditPeriod.Size = New System.Drawing.Size(82, 20)
        Me.txtCreditPeriod.TabIndex = 3
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(8, 52)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(82, 13)
        Me.Label14.TabIndex = 45
        Me.Label14.Text = "Credit Period    :"
        '
        'txtRemarks
        '
        Me.txtRemarks.BackColor = System.Drawing.Color.White
        Me.txtRemarks.Location = New System.Drawing.Point(93, 79)
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Size = New System.Drawing.Size(558, 20)
        Me.txtRemarks.TabIndex = 7
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(8, 83)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(82, 13)
        Me.Label13.TabIndex = 37
        Me.Label13.Text = "Remarks          :"
        '
        'dtToDate
        '
        Me.dtToDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtToDate.Location = New System.Drawing.Point(566, 17)
        Me.dtToDate.Name = "dtToDate"
        Me.dtToDate.Size = New System.Drawing.Size(84, 20)
        Me.dtToDate.TabIndex = 2
        '
        'dtFromDate
        '
        Me.dtFromDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtFromDate.Location = New System.Drawing.Point(412, 17)
        Me.dtFromDate.Name = "dtFromDate"
        Me.dtFromDate.Size = New System.Drawing.Size(84, 20)
        Me.dtFromDate.TabIndex = 1
        '
        'cmbAgentName
        '
        Me.cmbAgentName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbAgentName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbAgentName.BackColor = System.Drawing.Color.Bisque
        Me.cmbAgentName.FormattingEnabled = True
        Me.cmbAgentName.Location = New System.Drawing.Point(93, 17)
        Me.cmbAgentName.Name = "cmbAgentName"
        Me.cmbAgentName.Size = New System.Drawing.Size(227, 21)
        Me.cmbAgentName.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(508, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "To Date :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(346, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "From Date :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Agent Name    :"
        '
        'tabList
        '
        Me.tabList.BackColor = System.Drawing.SystemColors.Control
        Me.tabList.Controls.Add(Me.dgrdComDetails)
        Me.tabList.Location = New System.Drawing.Point(4, 22)
        Me.tabList.Name = "tabList"
        Me.tabList.Padding = New System.Windows.Forms.Padding(3)
        Me.tabList.Size = New System.Drawing.Size(818, 541)
        Me.tabList.TabIndex = 1
        Me.tabList.Text = "List"
        '
        'dgrdComDetails
        '
        Me.dgrdComDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdComDetails.Location = New System.Drawing.Point(7, 6)
        Me.dgrdComDetails.Name = "dgrdComDetails"
        Me.dgrdComDetails.Size = New System.Drawing.Size(802, 529)
        Me.dgrdComDetails.TabIndex = 2
        '
        'FrmCommisionMaster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(839, 635)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.TabCommision)
        Me.KeyPreview = True
        Me.Name = "FrmCommisionMaster"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "BDSS Master"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TabCommision.ResumeLayout(False)
        Me.tabDetails.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.dgrdComision, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tabList.ResumeLayout(False)
        CType(Me.dgrdComDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents TabCommision As System.Windows.Forms.TabControl
    Friend WithEvents tabDetails As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdUpdate As System.Windows.Forms.Button
    Friend WithEvents cmdAddtolist As System.Windows.Forms.Button
    Friend WithEvents txtAdvance As System.Windows.Forms.TextBox
    Friend WithEvents txtPaymentComision As System.Windows.Forms.TextBox
    Friend WithEvents txtInvoiceBDS As System.Windows.Forms.TextBox
    Friend WithEvents txtIncentive As System.Windows.Forms.TextBox
    Friend WithEvents txtOrderBDS As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbProduct As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents dgrdComision As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCreditPeriod As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents dtToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmbAgentName As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tabList As System.Windows.Forms.TabPage
    Friend WithEvents cmbProductCode As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TXTINTEREST As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TXTGSTTAX As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TXTTDS As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents dgrdComDetails As System.Windows.Forms.DataGridView
    Friend WithEvents TxtTargetRemarks As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtTargetValue As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxtTargetQty As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
End Class
