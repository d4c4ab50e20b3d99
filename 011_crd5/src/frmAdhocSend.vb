''' <summary>
''' Sends a single or packaged schedule now to addresses typed by the user: the schedule runs as
''' usual, with its email destinations going to these addresses instead of their own.
''' </summary>
Public Class frmAdhocSend
    Dim ep As New ErrorProvider
    Dim UserCancel As Boolean = True

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' nReportID names a single schedule and nPackID a package; the other is 0.
    ''' </summary>
    Public Sub AdHocSend(ByVal nReportID As Integer, ByVal nPackID As Integer)
        Dim oReport As New clsMarsReport
        Dim oUI As New clsMarsUI
        Dim bOK As Boolean

        Me.ShowDialog()

        If UserCancel = True Then Return

        oUI._BusyProgress(50, "Sending schedule...", False)

        If nReportID > 0 Then
            bOK = oReport._RunSingleSchedule(nReportID, False, False, "", txtTo.Text)
        Else
            bOK = oReport._RunPackageSchedule(nPackID, False, txtTo.Text)
        End If

        oUI._BusyProgress(100, "Ready", True)

        If bOK = True Then
            MessageBox.Show("The schedule was sent to " & txtTo.Text, Application.ProductName, _
            MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            _ErrorHandle(gErrorDesc, gErrorNumber, gErrorSource, gErrorLine, gErrorSuggest)
        End If
    End Sub

    Private Sub frmAdhocSend_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)
    End Sub

    Private Sub cmdSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSend.Click
        If txtTo.Text.Length = 0 Then
            ep.SetError(txtTo, "Please enter the addresses to send the schedule to")
            txtTo.Focus()
            Return
        End If

        UserCancel = False
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub txtTo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTo.TextChanged
        ep.SetError(txtTo, String.Empty)
    End Sub

End Class
