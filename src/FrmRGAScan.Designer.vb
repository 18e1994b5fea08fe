<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRGAScan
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
        Me.txtFile1 = New System.Windows.Forms.TextBox()
        Me.cmdFile1 = New System.Windows.Forms.Button()
        Me.cmdFile2 = New System.Windows.Forms.Button()
        Me.txtFile2 = New System.Windows.Forms.TextBox()
        Me.cmdFile3 = New System.Windows.Forms.Button()
        Me.txtFile3 = New System.Windows.Forms.TextBox()
        Me.cmdFile4 = New System.Windows.Forms.Button()
        Me.txtFile4 = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.OpenFileDlg = New System.Windows.Forms.OpenFileDialog()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtFile1
        '
        Me.txtFile1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.txtFile1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFile1.Location = New System.Drawing.Point(5, 6)
        Me.txtFile1.Name = "txtFile1"
        Me.txtFile1.ReadOnly = True
        Me.txtFile1.Size = New System.Drawing.Size(293, 20)
        Me.txtFile1.TabIndex = 0
        '
        'cmdFile1
        '
        Me.cmdFile1.Location = New System.Drawing.Point(305, 4)
        Me.cmdFile1.Name = "cmdFile1"
        Me.cmdFile1.Size = New System.Drawing.Size(68, 25)
        Me.cmdFile1.TabIndex = 1
        Me.cmdFile1.Text = "Browse"
        Me.cmdFile1.UseVisualStyleBackColor = True
        '
        'cmdFile2
        '
        Me.cmdFile2.Location = New System.Drawing.Point(305, 33)
        Me.cmdFile2.Name = "cmdFile2"
        Me.cmdFile2.Size = New System.Drawing.Size(68, 25)
        Me.cmdFile2.TabIndex = 3
        Me.cmdFile2.Text = "Browse"
        Me.cmdFile2.UseVisualStyleBackColor = True
        '
        'txtFile2
        '
        Me.txtFile2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.txtFile2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFile2.Location = New System.Drawing.Point(5, 35)
        Me.txtFile2.Name = "txtFile2"
        Me.txtFile2.ReadOnly = True
        Me.txtFile2.Size = New System.Drawing.Size(293, 20)
        Me.txtFile2.TabIndex = 2
        '
        'cmdFile3
        '
        Me.cmdFile3.Location = New System.Drawing.Point(305, 61)
        Me.cmdFile3.Name = "cmdFile3"
        Me.cmdFile3.Size = New System.Drawing.Size(68, 25)
        Me.cmdFile3.TabIndex = 5
        Me.cmdFile3.Text = "Browse"
        Me.cmdFile3.UseVisualStyleBackColor = True
        '
        'txtFile3
        '
        Me.txtFile3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.txtFile3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFile3.Location = New System.Drawing.Point(5, 64)
        Me.txtFile3.Name = "txtFile3"
        Me.txtFile3.ReadOnly = True
        Me.txtFile3.Size = New System.Drawing.Size(293, 20)
        Me.txtFile3.TabIndex = 4
        '
        'cmdFile4
        '
        Me.cmdFile4.Location = New System.Drawing.Point(305, 89)
        Me.cmdFile4.Name = "cmdFile4"
        Me.cmdFile4.Size = New System.Drawing.Size(68, 25)
        Me.cmdFile4.TabIndex = 7
        Me.cmdFile4.Text = "Browse"
        Me.cmdFile4.UseVisualStyleBackColor = True
        '
        'txtFile4
        '
        Me.txtFile4.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.txtFile4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFile4.Location = New System.Drawing.Point(5, 91)
        Me.txtFile4.Name = "txtFile4"
        Me.txtFile4.ReadOnly = True
        Me.txtFile4.Size = New System.Drawing.Size(293, 20)
        Me.txtFile4.TabIndex = 6
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.cmdCancel)
        Me.Panel1.Controls.Add(Me.cmdOK)
        Me.Panel1.Controls.Add(Me.txtFile1)
        Me.Panel1.Controls.Add(Me.cmdFile4)
        Me.Panel1.Controls.Add(Me.cmdFile1)
        Me.Panel1.Controls.Add(Me.txtFile4)
        Me.Panel1.Controls.Add(Me.txtFile2)
        Me.Panel1.Controls.Add(Me.cmdFile3)
        Me.Panel1.Controls.Add(Me.cmdFile2)
        Me.Panel1.Controls.Add(Me.txtFile3)
        Me.Panel1.Location = New System.Drawing.Point(6, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(379, 149)
        Me.Panel1.TabIndex = 8
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(81, 117)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(68, 25)
        Me.cmdOK.TabIndex = 8
        Me.cmdOK.Text = "&Ok"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'OpenFileDlg
        '
        Me.OpenFileDlg.FileName = "OpenFileDialog1"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(155, 117)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(68, 25)
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'FrmRGAScan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(388, 163)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.KeyPreview = True
        Me.Name = "FrmRGAScan"
        Me.Text = "Attach Scan Document"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtFile1 As System.Windows.Forms.TextBox
    Friend WithEvents cmdFile1 As System.Windows.Forms.Button
    Friend WithEvents cmdFile2 As System.Windows.Forms.Button
    Friend WithEvents txtFile2 As System.Windows.Forms.TextBox
    Friend WithEvents cmdFile3 As System.Windows.Forms.Button
    Friend WithEvents txtFile3 As System.Windows.Forms.TextBox
    Friend WithEvents cmdFile4 As System.Windows.Forms.Button
    Friend WithEvents txtFile4 As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents OpenFileDlg As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
