Imports System.Data.OleDb
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports crd5.MarsGlobal

Partial Public Class frmSubReports
    ''' <summary>
    ''' Shared helper that lists the subreports and saves their parameters; one instance lives for
    ''' the life of the form.
    ''' </summary>
    Dim oSub As New clsSubReports
    Dim ReportID As Integer
    ''' <summary>
    ''' The caller must assign this before calling _SetUpSubReports, because the subreport names are
    ''' read from it and table logins open subreports from it.
    ''' </summary>
    Public oRpt As CRAXDRT.Report

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmSubReports_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)
    End Sub

    Public Sub _SetUpSubReports(ByVal sReportPath As String, Optional ByVal nReportID As Integer = 99999)
        Dim oItem As ListViewItem
        Dim sReports() As String

        ' The list gets one row per name returned, in the order returned, all with the first icon.
        sReports = oSub._GetSubReports(Me.oRpt)

        For Each s As String In sReports
            oItem = New ListViewItem

            oItem.Text = s
            oItem.ImageIndex = 0

            Me.lsvSubReports.Items.Add(oItem)
        Next

        ' The caption is also used as storage: mnuParameters_Click passes Me.Text on as the report
        ' path.
        Me.Text = sReportPath
        Me.ReportID = nReportID

        ' Modal, so this call blocks until the user closes the list.
        Me.ShowDialog()
    End Sub

    Private Sub mnuParameters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuParameters.Click
        ' Only the first selected item is used, and nothing happens when none is selected.
        If Me.lsvSubReports.SelectedItems.Count = 0 Then Exit Sub

        oSub._SaveSubReportParameters(oRpt, Me.Text, Me.lsvSubReports.SelectedItems(0).Text, ReportID)
    End Sub

    Private Sub mnuLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLogin.Click
        If Me.lsvSubReports.SelectedItems.Count = 0 Then Exit Sub

        Dim oForm As New frmSubReportLogin

        oForm._SetSubLogin(Me.lsvSubReports.SelectedItems(0).Text, ReportID)
    End Sub

    Private Sub mnuTableLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTableLogin.Click
        Dim sName As String
        ' This local hides the field, so the parent report is reached through Me.oRpt and the
        ' local holds the opened subreport.
        Dim oRpt As CRAXDRT.Report

        ' Editions below 6 get the upgrade prompt and stop here, before the selection is checked.
        If gnEdition < 6 Then
            _NeedUpgrade(gEdition.ENTERPRISEPRO)
            Exit Sub
        End If

        If Me.lsvSubReports.SelectedItems.Count = 0 Then Exit Sub

        sName = Me.lsvSubReports.SelectedItems(0).Text

        oRpt = Me.oRpt.OpenSubreport(sName)

        If oSub IsNot Nothing Then
            Dim oForm As New frmReportTables

            oForm._SetTableLogins(sName, oRpt, Me.ReportID)

        End If
    End Sub
End Class
