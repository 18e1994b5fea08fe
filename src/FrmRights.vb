''' <summary>
''' Adds nothing to the designer partial, which lays out every control.
''' </summary>
Public Class FrmRights

End Class
