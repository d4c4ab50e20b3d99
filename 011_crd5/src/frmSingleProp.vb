Imports System.Data.OleDb

Partial Public Class frmSingleProp
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The WithEvents fields stay Nothing until InitializeComponent assigns them. Assigning a
    ''' control to a WithEvents field attaches any handlers that name it in a Handles clause, so
    ''' reading one of these fields before that call gives Nothing.
    ''' </summary>
    Friend WithEvents NavBarItem5 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents cmdDbLoc As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents NavBarItem3 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarControl1 As DevExpress.XtraNavBar.NavBarControl
    Friend WithEvents NavBarGroup1 As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents NavBarItem1 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarItem2 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarItem6 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents grpGeneral As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdLoc As System.Windows.Forms.Button
    Friend WithEvents txtFolder As System.Windows.Forms.TextBox
    Friend WithEvents grpSchedule As System.Windows.Forms.GroupBox
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents NavBarItem4 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents grpOutput As System.Windows.Forms.GroupBox
    Friend WithEvents grpErrHandle As System.Windows.Forms.GroupBox
    Friend WithEvents txtDBLoc As System.Windows.Forms.TextBox
    Friend WithEvents cmdTestRpt As System.Windows.Forms.Button
    Friend WithEvents lsvParameters As System.Windows.Forms.ListView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents grpReport As System.Windows.Forms.GroupBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox

    ''' <summary>
    ''' The array is Nothing until something sizes it with ReDim, so indexing it before then throws
    ''' a NullReferenceException.
    ''' </summary>
    Private ReportRestore() As Boolean
    ''' <summary>
    ''' Components added to this container are disposed together when Dispose runs with disposing
    ''' set to True.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' VB runs these initializers after the base constructor and before InitializeComponent. Each
    ''' form instance therefore gets its own helper objects, and they already exist while the
    ''' controls are being built.
    ''' </summary>
    Dim oMsg As New clsMarsMessaging
    Dim oData As New clsMarsData
    Dim oUI As New clsMarsUI
    ''' <summary>
    ''' Starts as False because Boolean fields default to False. Nothing shown sets it.
    ''' </summary>
    Dim OkayToClose As Boolean
    ''' <summary>
    ''' Defaults to False until something sets it.
    ''' </summary>
    Dim IsDynamic As Boolean
    ''' <summary>
    ''' Set to String.Empty rather than left as Nothing, so string comparisons and concatenation on
    ''' it work before anything assigns a value.
    ''' </summary>
    Dim sLink As String = String.Empty
    ''' <summary>
    ''' This public Crystal Reports automation report object is Nothing until something assigns it,
    ''' so callers must check it before use.
    ''' </summary>
    Public oRpt As CRAXDRT.Report
    Private sCache As String
    ''' <summary>
    ''' An Integer field defaults to 0, which is the value seen until something sets it.
    ''' </summary>
    Private ScheduleID As Integer

    ''' <summary>
    ''' MyBase.New must be the first statement. InitializeComponent then builds the controls and
    ''' binds their handlers, so any setup that touches a control must come after that call.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Disposing is True when Dispose is called directly and False when the finalizer calls it.
    ''' Only in the first case is it safe to touch other managed objects such as the components
    ''' container.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' The container is Nothing if nothing was ever placed in it, and this check avoids
            ' calling Dispose on Nothing.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base Form call runs in both cases and comes last, so the form's own component
        ' container is released before the form's window handle and child controls.
        MyBase.Dispose(disposing)
    End Sub
End Class
