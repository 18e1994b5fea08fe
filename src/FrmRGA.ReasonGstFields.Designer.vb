Partial Class FrmRGA
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Friend WithEvents cmdCreditNoteBulk As System.Windows.Forms.Button
    Friend WithEvents txtSchemePer As System.Windows.Forms.TextBox
    Friend WithEvents cmbReasonType As System.Windows.Forms.ComboBox
    Friend WithEvents lblReasonType As System.Windows.Forms.Label
    Friend WithEvents chkIsPreGST As System.Windows.Forms.CheckBox
    Friend WithEvents txtDiscRate As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
#End Region

End Class
