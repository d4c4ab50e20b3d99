Option Strict Off
Option Explicit On


Imports System.text.RegularExpressions

Partial Public Class frmRptOptions
	Inherits System.Windows.Forms.Form
End Class
