Imports System.Windows.Forms.MessageBox
Imports System.IO.File
Imports System.Array
Imports System.IO.Directory
Imports Microsoft.VisualBasic
Imports System.IO

Public Class Form1
    Inherits System.Windows.Forms.Form
    Private oMain As New clsMain

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Maps the checked option to its interop file and its versioned CRAXDRT file, then installs
    ''' both the same way Main does.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Dim sAppPath As String = Application.StartupPath
            Dim sFilename, sTarget As String
            If Not sAppPath.EndsWith("\") Then sAppPath += "\"
            Try
                File.Delete(sAppPath & "Interop.CRAXDRT.dll")
            Catch
            End Try
            Dim sNum As String

            If opt8.Checked Then
                sFilename = "interop85.dll"
                sTarget = "Interop.CRAXDRT85.dll"
                ' sNum is a String, so 85 is stored as "85", the digits that appear inside
                ' sTarget.
                sNum = 85
            Else
                If opt9.Checked Then
                    sFilename = "interop90.dll"
                    sTarget = "Interop.CRAXDRT90.dll"
                    sNum = 90
                Else
                    If opt10.Checked Then
                        sFilename = "interop10.dll"
                        sTarget = "Interop.CRAXDRT10.dll"
                        sNum = 10
                    Else
                        If opt11.Checked Then
                            sFilename = "interop11.dll"
                            sTarget = "Interop.CRAXDRT11.dll"
                            sNum = 11
                        Else
                            ' Exit Sub leaves the form open, so the user can choose a version and
                            ' press OK again.
                            MsgBox("Please select your version of Crystal Reports before proceeding", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation, "CRD Installer")
                            Exit Sub
                        End If
                    End If
                End If
            End If
            'Copy the file into the CRDS folder.
            File.Copy(sAppPath & sFilename, sAppPath & "crd5.exe", True)
            ' Removing sNum from sTarget gives the unversioned name: "Interop.CRAXDRT90.dll"
            ' without "90" becomes "Interop.CRAXDRT.dll".
            File.Copy(sAppPath & sTarget, sAppPath & Strings.Replace(sTarget, sNum, ""), True)

            ' Closing the form ends Application.Run in Main, which then compacts the database and
            ' restarts services.
            Me.Close()
        Catch ex As Exception
            ' On any failure the form still closes, so Main carries on with compaction.
            MsgBox("CRD Installer encountered an error." & vbCrLf & "Error Message: " & ex.Message & vbCrLf & "Error Number: " & Err.Number() & vbCrLf & "Error Line: " & Erl())
            Me.Close()
        End Try
    End Sub
End Class
