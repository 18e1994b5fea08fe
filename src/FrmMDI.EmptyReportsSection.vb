Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices.Marshal
Imports System.Xml
Imports Microsoft.VisualBasic.FileIO

Partial Public Class FrmMDI
    Inherits System.Windows.Forms.Form

    'Reports
































End Class
