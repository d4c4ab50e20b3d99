Option Strict Off
Option Explicit On
Imports crdExceptions.clsExceptions
Imports crd5.Commissions
Imports System.Threading
Imports DevExpress.XtraNavBar
Imports crd5.BusinessLogic.Xsd
Imports crd5.BusinessLogic
Imports crd5.DataAccess
Imports System.ServiceProcess
Imports System.Management
Imports DevComponents.DotNetBar

Partial Public Class frmWindow
	Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

End Class
