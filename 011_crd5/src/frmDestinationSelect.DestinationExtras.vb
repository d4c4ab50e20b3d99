Imports System.Windows.Forms.ListBox
Imports System.Windows.Forms.ListBox.ObjectCollection
Imports crd5.App.LogFile
Imports System.Drawing
Imports System.Windows.Forms
Imports Keyoti.RapidSpell
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data.SqlClient
Imports System.Data.OleDb
Partial Public Class frmDestinationSelect
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

#End Region

End Class
