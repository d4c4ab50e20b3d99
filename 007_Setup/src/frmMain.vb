Option Strict On
Option Explicit On

Imports System.Threading
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.ServiceProcess
Imports Microsoft.Win32

''' <summary>
''' Welcome screen. The Get buttons open download pages, and Continue stops running copies before
''' handing over to clsMain.InitInstaller.
''' </summary>
Public Class frmMain

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub cmdMDAC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMDAC.Click

        ' Setup exits so that it is run again once the component is installed.
        MessageBox.Show("Please re-run the setup program after the MDAC installation completes", Application.ProductName, MessageBoxButtons.OK)
        Process.Start("http://www.microsoft.com/downloads/details.aspx?FamilyID=9ad000f2-cae7-493d-b0f3-ae36c570ade8&DisplayLang=en")
        Application.Exit()

    End Sub

    Private Sub cmdNet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNet.Click

        MessageBox.Show("Please re-run the setup program after .NET installation completes", Application.ProductName, MessageBoxButtons.OK)
        Process.Start("http://www.microsoft.com/downloads/details.aspx?FamilyId=262D25E3-F589-4842-8157-034D1E7CF3A3&displaylang=en")
        Application.Exit()

    End Sub

    Private Sub cmdCrystal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCrystal.Click

        ' Unlike MDAC and .NET, this leaves the form open.
        Process.Start("http://www.businessobjects.com/products/reporting/crystalreports/eval/eval_download.asp")

    End Sub

    Private Sub cmdAcrobat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAcrobat.Click

        Process.Start("http://www.adobe.com/products/acrobat/readstep2.html")

    End Sub

    Private Sub cmdAbort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAbort.Click

        Application.Exit()

    End Sub

    Private Sub cmdContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdContinue.Click

        Try

            Dim p As Process()

            ' first kill the application CRD5
            p = Process.GetProcessesByName("crd5app")
            ' When no process matches, the array is empty and the loop does not run.
            If Not p Is Nothing Then
                Dim proc As Process
                For Each proc In p
                    ' A Kill that throws is ignored so that the later stop steps still run.
                    Try
                        proc.Kill()
                    Catch
                        ' ignore any failure
                    End Try
                Next
            End If

            ' Each service gets its own Try so that a missing service does not skip the next step.
            ' The CRD5 service is waited for until it has finished stopping.
            Try
                ' stop the service, were it running as such
                Using oService As New System.ServiceProcess.ServiceController("CRD5")
                    If oService.Status() = ServiceControllerStatus.Running Then
                        oService.Stop()
                        oService.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromSeconds(30))
                    End If
                End Using
            Catch
                ' ignore any failure
            End Try

            Try
                ' stop the monitor, were it running as such
                Using oService As New System.ServiceProcess.ServiceController("CRD5 Monitor")
                    If oService.Status() = ServiceControllerStatus.Running Then
                        oService.Stop()
                    End If
                End Using
            Catch
                ' ignore any failure
            End Try

            ' then kill the main application
            p = Process.GetProcessesByName("crd5")
            If Not p Is Nothing Then
                Dim proc As Process
                For Each proc In p
                    proc.Kill()
                Next
            End If

        Catch
            ' ignore failure here, we are putting on the nice installer.
        End Try

        Dim oMain As New clsMain
        ' The work runs off the UI thread so the form stays responsive while msiexec is awaited.
        Dim installThread As Thread = New Thread(AddressOf oMain.InitInstaller)
        installThread.Start()

        ' prevent a second invocation
        cmdContinue.Enabled = False

    End Sub

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        txtMsg.Text = "Welcome to the installer for CRD 5. The installer requires your PC to have Microsoft's .NET Framework and MDAC 2.7 installed. Click 'Continue' to install CRD 5, 'Get .NET' to go to Microsoft's .NET download site or 'Get MDAC' to download the Microsoft Data Access files."
        AcceptButton = cmdContinue

    End Sub

End Class
