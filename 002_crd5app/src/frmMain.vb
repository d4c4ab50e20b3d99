Option Strict Off
Option Explicit On 

Imports Microsoft.Win32
Imports System.Diagnostics
Imports System.Threading
''' <summary>
''' Keeps crd5.exe running as a hidden child process, started with -hide from the same folder as
''' this executable, and keeps a handle to it in oCRDProc. Load starts the child and turns on Timer1.
''' Each tick of Timer1 restarts the child if it has exited, and first runs a database compaction
''' when the registry asks for one. Settings are read from and written to the key in gsKey under
''' HKEY_LOCAL_MACHINE through ReadRegistry and SaveRegistry. tmKiller replaces this instance with a
''' fresh copy of itself, and the instance checks in Load and on each tick end this copy when more
''' than one is running.
''' </summary>
Public Class frmMain
    Dim gsKey As String = "Software\SelreTor\CRD"
    Dim oCRDProc As Process

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

	Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' The wait gives an instance that has just launched this copy time to end, so that the
		' count below normally sees only one copy.
		Thread.Sleep(5000)
		If (Process.GetProcessesByName(Diagnostics.Process.GetCurrentProcess.ProcessName).Length > 1) Then End
		Me.oCRDProc = New Process
		Me.ShowInTaskbar = False
		Me.Visible = False
        Dim sPath As String = Application.ExecutablePath
        ' The child's path is this executable's path with crd5app.exe replaced by crd5.exe, so
        ' both files must be in the same folder.
        sPath = Replace(sPath, "crd5app.exe", "crd5.exe")
		Dim sParams As String = "-hide"
		Try
			With oCRDProc
				.EnableRaisingEvents = True
				.StartInfo.FileName = sPath
				.StartInfo.Arguments = sParams
				.Start()
			End With
		Catch ex As Exception
			MessageBox.Show(ex.ToString, "CRD", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
		End Try

		Dim resp As Object
		resp = ReadRegistry(Registry.LocalMachine, gsKey, "Poll", Nothing)

		' A missing or empty Poll value falls back to 60 seconds.
		If (resp = "") Or (resp Is Nothing) Then resp = 60

		' Poll is in seconds, so 60 gives an interval of 60000 ms.
		Me.Timer1.Interval = Convert.ToInt32(resp) * 1000
		Me.Timer1.Enabled = True
	End Sub

	Private Sub Timer1_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer1.Elapsed
		If (Process.GetProcessesByName(Diagnostics.Process.GetCurrentProcess.ProcessName).Length > 1) Then End
		Try
			Dim bCompactDB As Boolean
			bCompactDB = Convert.ToBoolean(ReadRegistry(Registry.LocalMachine, Me.gsKey, "AutoCompact", 0))
			If bCompactDB = True Then
				Dim dLastCompact As Date
				Dim sNextCompact As String
				' CompactDue is converted to a Date implicitly, which Option Strict Off allows.
				dLastCompact = ReadRegistry(Registry.LocalMachine, Me.gsKey, "CompactDue", "")
				If (dLastCompact <= Date.Now) Then
					'Compact the database
					Dim prcChck As Process
					Dim prc As Process()
					' Every crd5 process is killed, not only oCRDProc, before the database files are
					' copied and replaced.
					prc = Process.GetProcessesByName("crd5")
					For Each prcChck In prc
						prcChck.Kill()
						prcChck.WaitForExit()
					Next
					' Under Mono the name lookup does not find crd5.exe, which runs as mono-sgen.
					If Not oCRDProc.HasExited Then oCRDProc.Kill() : oCRDProc.WaitForExit()
					_CompactSystem()
					' The next due time is the first time after now that is a whole number of days
					' after the old due time, and keeps its time of day: 03:15 becomes 03:15 on a
					' later day.
					Dim tNextCompact As Date = dLastCompact.AddDays(System.Math.Floor((Date.Now - dLastCompact).TotalDays) + 1)
					sNextCompact = tNextCompact.ToString("yyyy-MM-dd") & " " & dLastCompact.ToString("HH:mm")
					SaveRegistry(Registry.LocalMachine, Me.gsKey, "CompactDue", sNextCompact)
				End If
			End If
		Catch
		End Try

		Try
			' oCRDProc was killed during compaction, so it is restarted here in the same tick.
			If (oCRDProc.HasExited) Then oCRDProc.Start()
		Catch ex As Exception
			' If HasExited or Start throws, a new Process with the same file and the -hide
			' argument replaces oCRDProc.
			oCRDProc = Nothing
			oCRDProc = New Process
			Me.ShowInTaskbar = False
			Me.Visible = False
			Dim sPath As String = Application.ExecutablePath
			sPath = Replace(sPath, "crd5app.exe", "crd5.exe")
			Dim sParams As String = "-hide"
			With oCRDProc
				.EnableRaisingEvents = True
				.StartInfo.FileName = sPath
				.StartInfo.Arguments = sParams
				' A failed start is tried again on the next tick.
				Try
					.Start()
				Catch
				End Try
			End With
		End Try

	End Sub

	Private Sub MenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
		Dim myProc As New Process
		Dim sPath As String = Application.ExecutablePath
		sPath = Replace(sPath, "crd5app.exe", "crd5.exe")
		Try
			' This copy gets no -hide argument and is not kept in oCRDProc, so the timer never
			' restarts it.
			Process.Start(sPath)
		Catch ex As Exception
			MessageBox.Show(ex.ToString, "CRD", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
		End Try
	End Sub

	Private Sub MenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
		On Error Resume Next
		' End skips the normal form shutdown, so the tray icon is hidden first.
		Me.systray.Visible = False
		End
	End Sub

	''' <summary>
	''' When the key is missing, the function returns Nothing. The Value argument is returned only
	''' when opening or reading the key throws.
	''' </summary>
	Private Function ReadRegistry(ByVal ParentKey As RegistryKey, ByVal SubKey As String, ByVal ValueName As String, ByRef Value As Object) As Object
		Try
			Dim rk As RegistryKey = ParentKey.OpenSubKey(SubKey, False)
			If rk Is Nothing Then
			Else
				Value = rk.GetValue(ValueName)
				rk.Close()
				Return Value
			End If
		Catch ex As Exception
			Return Value
		End Try
	End Function
	Public Function SaveRegistry(ByVal ParentKey As RegistryKey, ByVal SubKey As String, ByVal ValueName As String, ByRef Value As Object) As Boolean
		' Nothing is stored as an empty string. The key is created when it is missing, and any
		' failure returns False.
		If Value Is Nothing Then Value = ""
		Try
			Dim rk As RegistryKey
			rk = ParentKey.OpenSubKey(SubKey, True)
			If rk Is Nothing Then
				rk = ParentKey
				rk = rk.CreateSubKey(SubKey)
			End If
			rk.SetValue(ValueName, Value)
			rk.Close()
			Return True
		Catch ex As Exception
			Return False
		End Try
	End Function

	Function Kill_Bill()
		'kills Dr WtSn32
		Dim prc As New Process
		Dim prcChck As Process
		Dim prcPack As Process()
		Try
			prcPack = Process.GetProcesses
			' Any error while scanning or killing processes is ignored.
			For Each prcChck In prcPack
				If prcChck.ProcessName = "drwtsn32" Then
					prcChck.Kill()
				ElseIf prcChck.ProcessName = "drwatson" Then
					prcChck.Kill()
				End If
			Next
		Catch ex As Exception

		End Try
	End Function

	''' <summary>
	''' Kills the child, starts a new copy of this executable and ends this one. The new copy's
	''' five-second wait in Load lets this copy exit before it counts instances.
	''' </summary>
	Private Sub tmKiller_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmKiller.Elapsed
		On Error Resume Next
		If (oCRDProc.HasExited = False) Then
			oCRDProc.Kill()
		End If
		Dim sAppName As String = Application.ExecutablePath
		Dim oNewProc As New Process
		oNewProc.StartInfo.FileName = sAppName
		Me.systray.Visible = False
		oNewProc.Start()
		End
	End Sub

    Public Sub _CompactSystem()
        Dim sAppPath As String
        Dim ObjJetEngine As JRO.JetEngine
        Dim strConnectionInfo As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="
        Dim sKey As String = "Software\SelreTor\CRD"
        sAppPath = Application.StartupPath
        If Not sAppPath.EndsWith("\") Then
            sAppPath = sAppPath & "\"
        End If
        Dim sCompact As String = Me.ReadRegistry(Registry.LocalMachine, sKey, "CRDService", "NONE")
        Try
            ObjJetEngine = New JRO.JetEngineClass()

            ' Files left by an earlier run are removed, because File.Copy throws when the target
            ' file exists.
            If System.IO.File.Exists(sAppPath & "crdlive.bak") Then
                System.IO.File.Delete(sAppPath & "crdlive.bak")
            End If
            If System.IO.File.Exists(sAppPath & "temp.tmp") Then
                System.IO.File.Delete(sAppPath & "temp.tmp")
            End If
            If System.IO.File.Exists(sAppPath & "temp1.tmp") Then
                System.IO.File.Delete(sAppPath & "temp1.tmp")
            End If
            ' crdlive.bak keeps the copy taken before compacting. Jet compacts temp.tmp into
            ' temp1.tmp, which then replaces crdlive.dat. On failure crdlive.bak is put back when
            ' crdlive.dat is gone.
            System.IO.File.Copy(sAppPath & "crdlive.dat", sAppPath & "crdlive.bak")
            System.IO.File.Copy(sAppPath & "crdlive.dat", sAppPath & "temp.tmp")
            ObjJetEngine.CompactDatabase(strConnectionInfo & sAppPath & "temp.tmp", strConnectionInfo & sAppPath & "temp1.tmp")
            System.IO.File.Delete(sAppPath & "temp.tmp")
            System.IO.File.Delete(sAppPath & "crdlive.dat")
            System.IO.File.Move(sAppPath & "temp1.tmp", sAppPath & "crdlive.dat")
        Catch exp As Exception
            If Not System.IO.File.Exists(sAppPath & "crdlive.dat") AndAlso System.IO.File.Exists(sAppPath & "crdlive.bak") Then
                System.IO.File.Copy(sAppPath & "crdlive.bak", sAppPath & "crdlive.dat")
            End If
        End Try
    End Sub
End Class
