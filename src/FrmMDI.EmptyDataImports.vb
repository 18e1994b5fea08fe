Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.IO
Imports System.Xml
Imports System.Data
Partial Public Class FrmMDI
    Inherits System.Windows.Forms.Form


End Class
