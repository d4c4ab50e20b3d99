Imports System.Data.OleDb
Imports System.Drawing.Imaging
Imports Microsoft.Win32

Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

End Class
