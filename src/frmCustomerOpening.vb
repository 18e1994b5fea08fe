''' <summary>
''' Adds no members; the designer partial supplies its layout and Dispose.
''' </summary>
Public Class frmCustomerOpening

End Class
