#Region "Imports"
Imports System.Drawing.Color
Imports System.Drawing
Imports System.Data.SqlClient
Imports System
Imports Microsoft.Win32
Imports Microsoft.VisualBasic
Imports System.Management
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports DevExpress.XtraNavBar
Imports DevExpress.Utils
Imports System.Net.Mail

#End Region

Partial Public Class frmOptions

    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

#End Region

#Region " Navigation Links "
    ''' <summary>
    ''' Shows only the general panel. Every panel is set explicitly, so the result is the same
    ''' whatever panel was showing before the click.
    ''' </summary>
    Private Sub navGeneral_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles navGeneral.LinkClicked
        ' If an assignment fails, it is skipped and the rest still run. The other panels still get
        ' hidden and the heading still changes.
        On Error Resume Next
        Me.grpGeneral.Visible = True
        Me.grpMessaging.Visible = False
        Me.grpScheduling.Visible = False
        Me.grpHouseKeeping.Visible = False
        Me.grpUserDefaults.Visible = False
        ' No handler in this region ever makes grpDefaultDest or grpClustering visible. Every
        ' click hides them.
        Me.grpDefaultDest.Visible = False
        Me.grpClustering.Visible = False

        Me.Label1.Text = "General"
    End Sub

    ''' <summary>
    ''' Same pattern as the general handler, with the messaging panel left as the only visible one.
    ''' </summary>
    Private Sub navMessaging_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles navMessaging.LinkClicked
        On Error Resume Next
        Me.grpGeneral.Visible = False
        Me.grpMessaging.Visible = True
        Me.grpScheduling.Visible = False
        Me.grpHouseKeeping.Visible = False
        Me.grpUserDefaults.Visible = False
        Me.grpDefaultDest.Visible = False
        Me.grpClustering.Visible = False

        Me.Label1.Text = "Messaging"
    End Sub

    ''' <summary>
    ''' Leaves only the scheduling panel visible.
    ''' </summary>
    Private Sub navScheduling_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles navScheduling.LinkClicked
        On Error Resume Next
        Me.grpGeneral.Visible = False
        Me.grpMessaging.Visible = False
        Me.grpScheduling.Visible = True
        Me.grpHouseKeeping.Visible = False
        Me.grpUserDefaults.Visible = False
        Me.grpDefaultDest.Visible = False
        Me.grpClustering.Visible = False

        Me.Label1.Text = "Scheduling"
    End Sub

    ''' <summary>
    ''' Leaves only the housekeeping panel visible. The heading is written as two words, "House
    ''' Keeping".
    ''' </summary>
    Private Sub navHouseKeeping_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles navHousekeeping.LinkClicked
        On Error Resume Next
        Me.grpGeneral.Visible = False
        Me.grpMessaging.Visible = False
        Me.grpScheduling.Visible = False
        Me.grpHouseKeeping.Visible = True
        Me.grpUserDefaults.Visible = False
        Me.grpDefaultDest.Visible = False
        Me.grpClustering.Visible = False

        Me.Label1.Text = "House Keeping"
    End Sub

    ''' <summary>
    ''' Leaves only the user defaults panel visible.
    ''' </summary>
    Private Sub navUserDefaults_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles navUserDefaults.LinkClicked
        On Error Resume Next
        Me.grpGeneral.Visible = False
        Me.grpMessaging.Visible = False
        Me.grpScheduling.Visible = False
        Me.grpHouseKeeping.Visible = False
        Me.grpUserDefaults.Visible = True
        Me.grpDefaultDest.Visible = False
        Me.grpClustering.Visible = False

        ' The heading is set last. Under On Error Resume Next it still changes even if hiding a
        ' panel above failed.
        Me.Label1.Text = "User Defaults"
    End Sub
#End Region

End Class
