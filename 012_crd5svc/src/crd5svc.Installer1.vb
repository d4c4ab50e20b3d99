Imports System.Configuration.Install
Imports System.ServiceProcess

<System.ComponentModel.RunInstaller(True)> Public Class Installer1
    Inherits System.Configuration.Install.Installer

    Private mServiceInstaller As New ServiceInstaller
    Private mProcessInstaller As New ServiceProcessInstaller

#Region " Component Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Installer overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

#End Region

    Private Sub initInstaller()
        mProcessInstaller.Account = ServiceAccount.User
        mServiceInstaller.StartType = ServiceStartMode.Automatic
        mServiceInstaller.ServiceName = "CRD5"
        Installers.Add(mServiceInstaller)
        Installers.Add(mProcessInstaller)
    End Sub

    Private Sub Installer1_BeforeInstall(ByVal sender As Object, ByVal e As System.Configuration.Install.InstallEventArgs) Handles Me.BeforeInstall
        initInstaller()
    End Sub

    Private Sub Installer1_BeforeRollBack(ByVal sender As Object, ByVal e As System.Configuration.Install.InstallEventArgs) Handles Me.BeforeRollback
        If Not Installers.Contains(mServiceInstaller) Then initInstaller()
    End Sub

    Private Sub Installer1_BeforeUninstall(ByVal sender As Object, ByVal e As System.Configuration.Install.InstallEventArgs) Handles Me.BeforeUninstall
        initInstaller()
    End Sub
End Class
