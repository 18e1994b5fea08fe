<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmHierarchy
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
        Me.components = New System.ComponentModel.Container()
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Attributes")
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Hierachy")
        Me.mnuFile = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblMonth = New System.Windows.Forms.Label()
        Me.lblYear = New System.Windows.Forms.Label()
        Me.cmbYear = New System.Windows.Forms.ComboBox()
        Me.cmbMonth = New System.Windows.Forms.ComboBox()
        Me.cmbLOB = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdView = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.tbcAttributes = New System.Windows.Forms.TabControl()
        Me.tbAttributes = New System.Windows.Forms.TabPage()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cmbParent = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtAttbName = New System.Windows.Forms.TextBox()
        Me.lblAttributeName = New System.Windows.Forms.Label()
        Me.tvwAttributes = New System.Windows.Forms.TreeView()
        Me.tbcEmployee = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.tvwHierarchy = New System.Windows.Forms.TreeView()
        Me.lblInformation = New System.Windows.Forms.Label()
        Me.mnuFile.SuspendLayout()
        Me.tbcAttributes.SuspendLayout()
        Me.tbAttributes.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.tbcEmployee.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuFile
        '
        Me.mnuFile.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAdd, Me.mnuDelete})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(219, 48)
        '
        'mnuAdd
        '
        Me.mnuAdd.Name = "mnuAdd"
        Me.mnuAdd.Size = New System.Drawing.Size(218, 22)
        Me.mnuAdd.Text = "Edit / Add Reporting Person"
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(218, 22)
        Me.mnuDelete.Text = "Delete"
        '
        'lblMonth
        '
        Me.lblMonth.AutoSize = True
        Me.lblMonth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMonth.Location = New System.Drawing.Point(447, 13)
        Me.lblMonth.Name = "lblMonth"
        Me.lblMonth.Size = New System.Drawing.Size(50, 13)
        Me.lblMonth.TabIndex = 6
        Me.lblMonth.Text = "Month :"
        '
        'lblYear
        '
        Me.lblYear.AutoSize = True
        Me.lblYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblYear.Location = New System.Drawing.Point(292, 13)
        Me.lblYear.Name = "lblYear"
        Me.lblYear.Size = New System.Drawing.Size(41, 13)
        Me.lblYear.TabIndex = 7
        Me.lblYear.Text = "Year :"
        '
        'cmbYear
        '
        Me.cmbYear.FormattingEnabled = True
        Me.cmbYear.Location = New System.Drawing.Point(336, 10)
        Me.cmbYear.Name = "cmbYear"
        Me.cmbYear.Size = New System.Drawing.Size(107, 21)
        Me.cmbYear.TabIndex = 8
        '
        'cmbMonth
        '
        Me.cmbMonth.FormattingEnabled = True
        Me.cmbMonth.Location = New System.Drawing.Point(499, 10)
        Me.cmbMonth.Name = "cmbMonth"
        Me.cmbMonth.Size = New System.Drawing.Size(122, 21)
        Me.cmbMonth.TabIndex = 9
        '
        'cmbLOB
        '
        Me.cmbLOB.FormattingEnabled = True
        Me.cmbLOB.Location = New System.Drawing.Point(49, 10)
        Me.cmbLOB.Name = "cmbLOB"
        Me.cmbLOB.Size = New System.Drawing.Size(237, 21)
        Me.cmbLOB.TabIndex = 11
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Team :"
        '
        'cmdView
        '
        Me.cmdView.Location = New System.Drawing.Point(625, 9)
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Size = New System.Drawing.Size(64, 23)
        Me.cmdView.TabIndex = 12
        Me.cmdView.Text = "&View"
        Me.cmdView.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.Location = New System.Drawing.Point(253, 571)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(75, 25)
        Me.cmdSave.TabIndex = 14
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.Location = New System.Drawing.Point(334, 571)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 25)
        Me.cmdCancel.TabIndex = 15
        Me.cmdCancel.Text = "Clear"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'tbcAttributes
        '
        Me.tbcAttributes.Controls.Add(Me.tbAttributes)
        Me.tbcAttributes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbcAttributes.Location = New System.Drawing.Point(6, 45)
        Me.tbcAttributes.Name = "tbcAttributes"
        Me.tbcAttributes.SelectedIndex = 0
        Me.tbcAttributes.Size = New System.Drawing.Size(691, 501)
        Me.tbcAttributes.TabIndex = 16
        '
        'tbAttributes
        '
        Me.tbAttributes.Controls.Add(Me.SplitContainer1)
        Me.tbAttributes.Location = New System.Drawing.Point(4, 22)
        Me.tbAttributes.Name = "tbAttributes"
        Me.tbAttributes.Padding = New System.Windows.Forms.Padding(3)
        Me.tbAttributes.Size = New System.Drawing.Size(683, 475)
        Me.tbAttributes.TabIndex = 0
        Me.tbAttributes.Text = "Attributes"
        Me.tbAttributes.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.tvwAttributes)
        Me.SplitContainer1.Size = New System.Drawing.Size(677, 469)
        Me.SplitContainer1.SplitterDistance = 39
        Me.SplitContainer1.TabIndex = 7
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.cmbParent)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.txtAttbName)
        Me.Panel2.Controls.Add(Me.lblAttributeName)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(677, 39)
        Me.Panel2.TabIndex = 0
        '
        'cmbParent
        '
        Me.cmbParent.FormattingEnabled = True
        Me.cmbParent.Location = New System.Drawing.Point(390, 11)
        Me.cmbParent.Name = "cmbParent"
        Me.cmbParent.Size = New System.Drawing.Size(219, 21)
        Me.cmbParent.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(280, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Parent Attribute :"
        '
        'txtAttbName
        '
        Me.txtAttbName.Location = New System.Drawing.Point(110, 11)
        Me.txtAttbName.Name = "txtAttbName"
        Me.txtAttbName.Size = New System.Drawing.Size(169, 20)
        Me.txtAttbName.TabIndex = 1
        '
        'lblAttributeName
        '
        Me.lblAttributeName.AutoSize = True
        Me.lblAttributeName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAttributeName.Location = New System.Drawing.Point(5, 14)
        Me.lblAttributeName.Name = "lblAttributeName"
        Me.lblAttributeName.Size = New System.Drawing.Size(99, 13)
        Me.lblAttributeName.TabIndex = 0
        Me.lblAttributeName.Text = "Attribute Name :"
        '
        'tvwAttributes
        '
        Me.tvwAttributes.BackColor = System.Drawing.SystemColors.Control
        Me.tvwAttributes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tvwAttributes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwAttributes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvwAttributes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tvwAttributes.LabelEdit = True
        Me.tvwAttributes.Location = New System.Drawing.Point(0, 0)
        Me.tvwAttributes.Name = "tvwAttributes"
        TreeNode3.Name = "Node0"
        TreeNode3.Text = "Attributes"
        Me.tvwAttributes.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode3})
        Me.tvwAttributes.Size = New System.Drawing.Size(677, 426)
        Me.tvwAttributes.TabIndex = 1
        '
        'tbcEmployee
        '
        Me.tbcEmployee.Controls.Add(Me.TabPage1)
        Me.tbcEmployee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbcEmployee.Location = New System.Drawing.Point(6, 47)
        Me.tbcEmployee.Name = "tbcEmployee"
        Me.tbcEmployee.SelectedIndex = 0
        Me.tbcEmployee.Size = New System.Drawing.Size(690, 500)
        Me.tbcEmployee.TabIndex = 17
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.tvwHierarchy)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(682, 474)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Employee"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'tvwHierarchy
        '
        Me.tvwHierarchy.BackColor = System.Drawing.SystemColors.Control
        Me.tvwHierarchy.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwHierarchy.Location = New System.Drawing.Point(3, 3)
        Me.tvwHierarchy.Name = "tvwHierarchy"
        TreeNode4.Name = "Node0"
        TreeNode4.Text = "Hierachy"
        Me.tvwHierarchy.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode4})
        Me.tvwHierarchy.Size = New System.Drawing.Size(676, 468)
        Me.tvwHierarchy.TabIndex = 1
        '
        'lblInformation
        '
        Me.lblInformation.AutoSize = True
        Me.lblInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInformation.ForeColor = System.Drawing.Color.Red
        Me.lblInformation.Location = New System.Drawing.Point(6, 551)
        Me.lblInformation.Name = "lblInformation"
        Me.lblInformation.Size = New System.Drawing.Size(70, 13)
        Me.lblInformation.TabIndex = 18
        Me.lblInformation.Text = "Information"
        Me.lblInformation.Visible = False
        '
        'FrmHierarchy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(697, 601)
        Me.Controls.Add(Me.lblInformation)
        Me.Controls.Add(Me.tbcEmployee)
        Me.Controls.Add(Me.tbcAttributes)
        Me.Controls.Add(Me.cmdView)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmbLOB)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbYear)
        Me.Controls.Add(Me.cmbMonth)
        Me.Controls.Add(Me.lblYear)
        Me.Controls.Add(Me.lblMonth)
        Me.KeyPreview = True
        Me.Name = "FrmHierarchy"
        Me.Text = " MIS Employee Hierarchy Master"
        Me.mnuFile.ResumeLayout(False)
        Me.tbcAttributes.ResumeLayout(False)
        Me.tbAttributes.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.tbcEmployee.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuFile As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblMonth As System.Windows.Forms.Label
    Friend WithEvents lblYear As System.Windows.Forms.Label
    Friend WithEvents cmbYear As System.Windows.Forms.ComboBox
    Friend WithEvents cmbMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLOB As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdView As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents tbcAttributes As System.Windows.Forms.TabControl
    Friend WithEvents tbAttributes As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmbParent As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtAttbName As System.Windows.Forms.TextBox
    Friend WithEvents lblAttributeName As System.Windows.Forms.Label
    Friend WithEvents tvwAttributes As System.Windows.Forms.TreeView
    Friend WithEvents tbcEmployee As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents tvwHierarchy As System.Windows.Forms.TreeView
    Friend WithEvents lblInformation As System.Windows.Forms.Label
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem

End Class
