Imports Microsoft.Win32
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports System.Drawing.Printing
Imports System.Drawing.Font
Imports System.Drawing.Imaging

Partial Public Class FrmMDI
    Inherits System.Windows.Forms.Form

End Class
