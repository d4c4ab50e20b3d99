Public Class crd5svc
    Inherits System.ServiceProcess.ServiceBase

#Region " Component Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'UserService overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' The main entry point for the process
    <MTAThread()> _
    Shared Sub Main()
        Dim ServicesToRun() As System.ServiceProcess.ServiceBase

        ' As noted in the Help topics, more than one service may run within 
        ' the same process. To add another service to this process, change the 
        ' following line to create a second service object. For example,
        '
        '   ServicesToRun = New System.ServiceProcess.ServiceBase () {New Service1, New MySecondService}
        '
        ServicesToRun = New System.ServiceProcess.ServiceBase() {New crd5svc}

        System.ServiceProcess.ServiceBase.Run(ServicesToRun)
    End Sub

    ' Required by the Component Designer
    Private components As System.ComponentModel.IContainer 

    ' NOTE: The following procedure is required by the Component Designer
    ' It can be modified using the Component Designer.  Do not modify it
    ' using the code editor.
    Friend WithEvents Timer As System.Timers.Timer
    Friend WithEvents tmMailer As System.Timers.Timer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Timer = New System.Timers.Timer
        Me.tmMailer = New System.Timers.Timer

        CType(Me.Timer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tmMailer, System.ComponentModel.ISupportInitialize).BeginInit()

        '
        'Timer
        '
        Me.Timer.Interval = 30000
        '
        'tmMailer
        '
        Me.tmMailer.Interval = 60000
        '
        'crd5svc
        '
        Me.ServiceName = "CRD5"

        CType(Me.Timer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tmMailer, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

#End Region

    Private oCRDProc As System.Diagnostics.Process
    Private FirstRun As Boolean
    Private WorkInProgress As Boolean = False
    Public sKey As String = "Software\SelreTor\CRD"
    Private oUI As New clsMarsUI
    Private DSN As String

    Protected Overrides Sub OnStart(ByVal args() As String)
        Dim sPath As String = System.Reflection.Assembly.GetExecutingAssembly.Location
        Dim nPoll As Object

        sPath = sPath.Replace(IO.Path.DirectorySeparatorChar & "crd5svc.exe", String.Empty)

        nPoll = oUI._ReadRegistry(Microsoft.Win32.Registry.LocalMachine, sKey, "Poll", "30")

        If nPoll = "" Or nPoll Is Nothing Then nPoll = 60

        DSN = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sPath & "\crdlive.dat;Persist Security Info=False"

        Call Init()

        Timer.Interval = Convert.ToInt32(nPoll) * 1000
        Timer.Enabled = True

        FirstRun = True

        Dim sMailType As String = oUI._ReadRegistry(Microsoft.Win32.Registry.LocalMachine, sKey, "MailType", "")

        If sMailType = "MAPI" Then
            tmMailer.Enabled = True
        Else
            tmMailer.Enabled = False
        End If
    End Sub

    Protected Overrides Sub OnStop()
        On Error Resume Next

        Timer.Enabled = False
        oCRDProc.Kill()

    End Sub

    Public Sub Init()
        Dim sPath As String = System.Reflection.Assembly.GetExecutingAssembly.Location

        sPath = sPath.Replace("crd5svc.exe", "crd5.exe")

        Dim sArgs As String = "-hide"

        oCRDProc = New System.Diagnostics.Process

        Try
            With oCRDProc
                .EnableRaisingEvents = True
                .StartInfo.FileName = sPath
                .StartInfo.Arguments = sArgs
                .Start()
            End With

        Catch
        End Try

        FirstRun = False
    End Sub

    Private Sub Timer_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer.Elapsed
        Dim oMsg As New clsMarsMessaging
        Dim oUI As New clsMarsUI

        If WorkInProgress = True Then Return

        WorkInProgress = True

        Try
            Dim doCompact As Boolean = Convert.ToBoolean(oUI._ReadRegistry(Microsoft.Win32.Registry.LocalMachine, sKey, "AutoCompact", 0))

            If doCompact = True Then
                Dim dCompactDue As Date = oUI._ReadRegistry(Microsoft.Win32.Registry.LocalMachine, sKey, "CompactDue", "")
                Dim sNextDate As String = dCompactDue.AddDays(1).ToString("yyyy-MM-dd") & " " & dCompactDue.ToString("HH:mm")

                ' Compacts only once the next due time is saved, so an account that can read the
                ' key but not write it does not compact on every tick.
                If dCompactDue <= Now AndAlso oUI._SaveRegistry(Microsoft.Win32.Registry.LocalMachine, sKey, "CompactDue", sNextDate) Then
                    tmMailer.Stop()
                    Dim oProcess As System.Diagnostics.Process

                    For Each oProcess In System.Diagnostics.Process.GetProcessesByName("crd5")
                        oProcess.Kill()
                    Next
                    ' Under Mono the name lookup does not find crd5.exe, which runs as mono-sgen.
                    ' Kill throws when the editor has exited or never started.
                    Try : oCRDProc.Kill() : Catch : End Try

                    oUI._CompactSystem()

                    tmMailer.Enabled = True
                End If
            End If
        Catch
            tmMailer.Enabled = True
        End Try

        ' HasExited throws when the editor never started, so it is started afresh.
        Try
            If oCRDProc.HasExited = True Then
                oCRDProc.Start()
            End If
        Catch
            Init()
        End Try

        Kill_Bill()

        WorkInProgress = False
    End Sub

    Public Function Kill_Bill()
        Dim oProc As New Process
        Dim oError As Exception
        Try
            For Each oProc In System.Diagnostics.Process.GetProcesses

                If oProc.ProcessName = "drwtsn32" Then
                    oProc.Kill()
                ElseIf oProc.ProcessName = "drwatson" Then
                    oProc.Kill()
                End If

            Next
        Catch ex As Exception
            oError = ex
        End Try
    End Function

    Private Sub tmMailer_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmMailer.Elapsed
        Dim oMsg As New clsMarsMessaging

        oMsg.ProcessEmailQueue()
    End Sub
End Class
