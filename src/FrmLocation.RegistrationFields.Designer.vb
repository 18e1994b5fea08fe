Partial Class FrmLocation
    Inherits System.Windows.Forms.Form

    Friend WithEvents Loc_Id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents From_Slab As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents To_Slab As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Commission_Pc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TxtGSTNo As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents SSRegistration As System.Windows.Forms.TabPage
End Class
