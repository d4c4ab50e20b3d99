''' <summary>
''' Picks an ODBC data source with its user ID and password. The list holds the DSNs the machine
''' knows, and _Validate tries them by connecting.
''' </summary>
Public Class ucDSN

    ''' <summary>
    ''' The forms that hold this control show their DSN errors on it.
    ''' </summary>
    Public ep As New System.Windows.Forms.ErrorProvider

    Private Sub ucDSN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me.DesignMode = False Then _ListDsns()
    End Sub

    ''' <summary>
    ''' Lists "&lt;New&gt;" and the system DSNs of the registry, then the data sources of the
    ''' odbc.ini files the driver manager reads where there is no registry list. The typed text is
    ''' kept.
    ''' </summary>
    Private Sub _ListDsns()
        Dim oData As New clsMarsData
        Dim sText As String = cmbDSN.Text

        Try
            oData._GetDsns(cmbDSN)
        Catch
            If cmbDSN.Items.Count = 0 Then cmbDSN.Items.Add("<New>")
        End Try

        For Each sIni As String In New String() {Environment.GetEnvironmentVariable("ODBCINI"), _
        IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), ".odbc.ini"), "/etc/odbc.ini"}
            If sIni Is Nothing OrElse IO.File.Exists(sIni) = False Then Continue For

            For Each sLine As String In IO.File.ReadAllLines(sIni)
                sLine = sLine.Trim

                If sLine.StartsWith("[") And sLine.EndsWith("]") Then
                    sLine = sLine.Trim("[", "]")

                    If sLine <> "ODBC Data Sources" And sLine <> "ODBC" And cmbDSN.Items.Contains(sLine) = False Then cmbDSN.Items.Add(sLine)
                End If
            Next
        Next

        cmbDSN.Text = sText
    End Sub

    ''' <summary>
    ''' "&lt;New&gt;" opens the ODBC administrator, and the list is read again when it closes.
    ''' </summary>
    Private Sub cmbDSN_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDSN.SelectedIndexChanged
        ep.SetError(cmbDSN, String.Empty)

        If cmbDSN.Text <> "<New>" Then Return

        cmbDSN.Text = String.Empty

        Try
            Process.Start("odbcad32.exe").WaitForExit()
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, "ucDSN.cmbDSN_SelectedIndexChanged", _GetLineNumber(ex.StackTrace), _
            "Please set up the data source with the ODBC administrator of this machine")
        End Try

        _ListDsns()
    End Sub

    ''' <summary>
    ''' Connects to the chosen DSN with the user ID and password. A failure is shown against the
    ''' DSN box, with the driver's message, and gives False.
    ''' </summary>
    Public Function _Validate() As Boolean
        Dim oCon As New ADODB.Connection

        ep.SetError(cmbDSN, String.Empty)

        If cmbDSN.Text.Length = 0 Then
            ep.SetError(cmbDSN, "Please select the datasource name")
            cmbDSN.Focus()
            Return False
        End If

        Try
            oCon.Open(cmbDSN.Text, txtUserID.Text, txtPassword.Text)
            oCon.Close()

            Return True
        Catch ex As Exception
            ep.SetError(cmbDSN, ex.Message)
            Return False
        End Try
    End Function

End Class
