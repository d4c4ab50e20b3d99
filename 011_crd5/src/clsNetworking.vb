' Dials a named dial-up connection through DialUpComponent and waits for the result.
' _DialConnection resets the error state, opens the connection from the session, starts dialing
' and then pumps window messages until the Connected or Disconnected handler sets IsDone. The
' Error handler stores the message and code that decide the result. Progress text is shown through
' clsMarsUI while dialing, and _Disconnect hangs the connection up later.
Imports DialUpComponent

Public Class clsNetworking
    Private WithEvents connection As DialUpConnection
    Private session As DialUpSession

    Private oUI As New clsMarsUI

    Private sError As String = "" 'most recent error (if any)
    Private nError As Integer = 0
    ''' <summary>
    ''' Only the Connected and Disconnected handlers set this, and it ends the wait loop in
    ''' _DialConnection.
    ''' </summary>
    Private IsDone As Boolean = False

    Sub New()
        session = New DialUpComponent.DialUpSessionClass

        session.LicenseKey = "YOUR_DIALUP_LICENSE_KEY"

    End Sub

    ''' <summary>
    ''' Any exception raised while hanging up is swallowed.
    ''' </summary>
    Public Sub _Disconnect()
        Try
            If connection Is Nothing = False Then

                'disconnect
                connection.HangUp()

                oUI._BusyProgress(0, "Ready", True)

            End If
        Catch : End Try
    End Sub

    ''' <summary>
    ''' Returns True when no Error event was raised during the call. Otherwise it copies the error,
    ''' prefixed with ScheduleInfo, into the global error fields. If OpenConnection gives Nothing,
    ''' nothing is dialed and the result is True.
    ''' </summary>
    Public Function _DialConnection(ByVal sName As String, Optional ByVal ScheduleInfo As String = "") As Boolean
        Try
            IsDone = False
            sError = ""
            nError = 0
            connection = session.OpenConnection(sName)

            If connection Is Nothing = False Then
                MarsCommon.AppStatus(True)
                connection.Dial()

                ' DoEvents lets the connection's events run while this loop waits. An Error event
                ' on its own does not end the loop.
                Do
                    Application.DoEvents()
                Loop Until IsDone = True

                oUI._BusyProgress(0, "Ready", True)

                MarsCommon.AppStatus(False)

            End If

            If sError.Length = 0 Then
                Return True
            Else
                gErrorDesc = ScheduleInfo & " " & sError
                gErrorSource = "_DialConnection"
                gErrorLine = 14
                gErrorNumber = nError
                Return False

            End If
        Catch ex As Exception
            gErrorDesc = ScheduleInfo & " " & ex.Message
            gErrorSource = Reflection.MethodBase.GetCurrentMethod.Name
            gErrorLine = _GetLineNumber(ex.StackTrace)
            gErrorNumber = Err.Number
            Return False
        End Try
    End Function

#Region "Declares..."


    Private Sub connection_Authenticating() Handles connection.Authenticating

        oUI._BusyProgress(50, "Authenticating...", False)

    End Sub

    Private Sub connection_Connected() Handles connection.Connected

        oUI._BusyProgress(50, "Connected to: " & connection.IPAddress, False)

        IsDone = True

    End Sub


    Private Sub connection_Dialing() Handles connection.Dialing

        oUI._BusyProgress(50, "Dialing " & connection.PhoneNumber & "...", False)

    End Sub


    Private Sub connection_Disconnected() Handles connection.Disconnected

        IsDone = True

    End Sub

    Private Sub connection_Error(ByVal Code As Integer, ByVal Description As String) Handles connection.Error

        sError = "Error - " & Description & " (" & Code & ")"
        nError = Code

    End Sub

#End Region

End Class
