<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTarget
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmTarget))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabDetails = New System.Windows.Forms.TabPage()
        Me.dgList = New System.Windows.Forms.DataGridView()
        Me.btnView = New System.Windows.Forms.Button()
        Me.icmbYear = New IBISComboBox.IBISComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.icmbTerritoryName = New IBISComboBox.IBISComboBox()
        Me.icmbTerritoryCode = New IBISComboBox.IBISComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.CmdFind = New System.Windows.Forms.Button()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CmdEdit = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TabControl1.SuspendLayout()
        Me.tabDetails.SuspendLayout()
        CType(Me.dgList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabDetails)
        Me.TabControl1.Location = New System.Drawing.Point(5, 11)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1013, 574)
        Me.TabControl1.TabIndex = 0
        '
        'tabDetails
        '
        Me.tabDetails.BackColor = System.Drawing.SystemColors.Control
        Me.tabDetails.Controls.Add(Me.dgList)
        Me.tabDetails.Controls.Add(Me.btnView)
        Me.tabDetails.Controls.Add(Me.icmbYear)
        Me.tabDetails.Controls.Add(Me.Label3)
        Me.tabDetails.Controls.Add(Me.Label2)
        Me.tabDetails.Controls.Add(Me.icmbTerritoryName)
        Me.tabDetails.Controls.Add(Me.icmbTerritoryCode)
        Me.tabDetails.Controls.Add(Me.Label1)
        Me.tabDetails.Location = New System.Drawing.Point(4, 22)
        Me.tabDetails.Name = "tabDetails"
        Me.tabDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDetails.Size = New System.Drawing.Size(1005, 548)
        Me.tabDetails.TabIndex = 0
        Me.tabDetails.Text = "Details"
        '
        'dgList
        '
        Me.dgList.AllowUserToAddRows = False
        Me.dgList.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Navy
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.White
        Me.dgList.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgList.Location = New System.Drawing.Point(5, 40)
        Me.dgList.Name = "dgList"
        Me.dgList.Size = New System.Drawing.Size(994, 499)
        Me.dgList.TabIndex = 10
        '
        'btnView
        '
        Me.btnView.Location = New System.Drawing.Point(802, 8)
        Me.btnView.Name = "btnView"
        Me.btnView.Size = New System.Drawing.Size(75, 24)
        Me.btnView.TabIndex = 9
        Me.btnView.Text = "&View"
        Me.btnView.UseVisualStyleBackColor = True
        '
        'icmbYear
        '
        Me.icmbYear.BackColor = System.Drawing.Color.Bisque
        Me.icmbYear.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Unires
        Me.icmbYear.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbYear.ColumnNum = 4
        Me.icmbYear.ColumnWidth = "142;0;0;0"
        Me.icmbYear.DisplayMember = "Text"
        Me.icmbYear.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbYear.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbYear.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbYear.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.icmbYear.DropDownWidth = 162
        Me.icmbYear.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbYear.GridLineHorizontal = True
        Me.icmbYear.GridLineVertical = True
        Me.icmbYear.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.icmbYear.Location = New System.Drawing.Point(652, 9)
        Me.icmbYear.ManagingFastMouseMoving = True
        Me.icmbYear.ManagingFastMouseMovingInterval = 30
        Me.icmbYear.Name = "icmbYear"
        Me.icmbYear.Size = New System.Drawing.Size(142, 21)
        Me.icmbYear.TabIndex = 8
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(611, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Year :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(271, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(12, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "/"
        '
        'icmbTerritoryName
        '
        Me.icmbTerritoryName.BackColor = System.Drawing.Color.Bisque
        Me.icmbTerritoryName.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Unires
        Me.icmbTerritoryName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbTerritoryName.ColumnNum = 4
        Me.icmbTerritoryName.ColumnWidth = "320;0;0;0"
        Me.icmbTerritoryName.DisplayMember = "Text"
        Me.icmbTerritoryName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbTerritoryName.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbTerritoryName.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbTerritoryName.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.icmbTerritoryName.DropDownWidth = 340
        Me.icmbTerritoryName.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbTerritoryName.GridLineHorizontal = True
        Me.icmbTerritoryName.GridLineVertical = True
        Me.icmbTerritoryName.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.icmbTerritoryName.Location = New System.Drawing.Point(286, 9)
        Me.icmbTerritoryName.ManagingFastMouseMoving = True
        Me.icmbTerritoryName.ManagingFastMouseMovingInterval = 30
        Me.icmbTerritoryName.Name = "icmbTerritoryName"
        Me.icmbTerritoryName.Size = New System.Drawing.Size(320, 21)
        Me.icmbTerritoryName.TabIndex = 5
        '
        'icmbTerritoryCode
        '
        Me.icmbTerritoryCode.BackColor = System.Drawing.Color.Bisque
        Me.icmbTerritoryCode.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Unires
        Me.icmbTerritoryCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbTerritoryCode.ColumnNum = 4
        Me.icmbTerritoryCode.ColumnWidth = "142;0;0;0"
        Me.icmbTerritoryCode.DisplayMember = "Text"
        Me.icmbTerritoryCode.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbTerritoryCode.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbTerritoryCode.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbTerritoryCode.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.icmbTerritoryCode.DropDownWidth = 162
        Me.icmbTerritoryCode.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbTerritoryCode.GridLineHorizontal = True
        Me.icmbTerritoryCode.GridLineVertical = True
        Me.icmbTerritoryCode.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.icmbTerritoryCode.Location = New System.Drawing.Point(127, 9)
        Me.icmbTerritoryCode.ManagingFastMouseMoving = True
        Me.icmbTerritoryCode.ManagingFastMouseMovingInterval = 30
        Me.icmbTerritoryCode.Name = "icmbTerritoryCode"
        Me.icmbTerritoryCode.Size = New System.Drawing.Size(142, 21)
        Me.icmbTerritoryCode.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(118, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Territory Code / Name :"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CmdCancel)
        Me.GroupBox1.Controls.Add(Me.CmdFind)
        Me.GroupBox1.Controls.Add(Me.CmdSave)
        Me.GroupBox1.Controls.Add(Me.CmdEdit)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 588)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1011, 47)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(977, 13)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 14
        '
        'CmdFind
        '
        Me.CmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdFind.Image = CType(resources.GetObject("CmdFind.Image"), System.Drawing.Image)
        Me.CmdFind.Location = New System.Drawing.Point(954, 13)
        Me.CmdFind.Name = "CmdFind"
        Me.CmdFind.Size = New System.Drawing.Size(24, 24)
        Me.CmdFind.TabIndex = 12
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(930, 13)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 11
        '
        'CmdEdit
        '
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(907, 13)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
        Me.CmdEdit.TabIndex = 9
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(4, 15)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(897, 20)
        Me.TextBox1.TabIndex = 0
        '
        'FrmTarget
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 661)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TabControl1)
        Me.KeyPreview = True
        Me.Name = "FrmTarget"
        Me.Tag = "mnuSalesTarget"
        Me.Text = "Target"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabControl1.ResumeLayout(False)
        Me.tabDetails.ResumeLayout(False)
        Me.tabDetails.PerformLayout()
        CType(Me.dgList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabDetails As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents icmbTerritoryName As IBISComboBox.IBISComboBox
    Friend WithEvents icmbTerritoryCode As IBISComboBox.IBISComboBox
    Friend WithEvents btnView As System.Windows.Forms.Button
    Friend WithEvents icmbYear As IBISComboBox.IBISComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dgList As System.Windows.Forms.DataGridView
End Class
