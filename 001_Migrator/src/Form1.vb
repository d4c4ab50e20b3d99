''' <summary>
''' Drives the migration wizard. Two browse buttons put the older and newer system file paths into
''' read-only boxes, and Start is enabled only once both are filled. Start enlarges the window,
''' gives clsMain the paths, the progress list, the bar and the form, and runs it on oThread. The
''' same button then reads Stop; confirming cancellation aborts that thread and resets the progress
''' display.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' The thread Start runs the migration on, and the Stop branch aborts.
    ''' </summary>
    Private oThread As System.Threading.Thread

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub cmdCrd4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCrd4.Click

        With ofd
            ' Clearing the name first means a cancelled dialog leaves it empty, so the length
            ' check exits without touching the text box.
            .FileName = ""
            .Title = "Please select the CRD4 system file ('reportdesklive.dat')"
            .Filter = "ReportDeskLive.dat|ReportDeskLive.dat"
            .ShowDialog()

            If .FileName.Length = 0 Then Exit Sub
            ' checks to see if a file was selected.


            If .FileName.ToLower.IndexOf("reportdesklive.dat") = -1 Then

                ' The check is a case-insensitive substring match on the full path, so
                ' "C:\Data\ReportDeskLive.dat" passes as "c:\data\reportdesklive.dat".
                MessageBox.Show("Invalid file selection, please try again", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else

                Me.txtcrd4.Text = .FileName
            End If

        End With

    End Sub

    Private Sub cmdcrd5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdcrd5.Click


        With ofd
            .FileName = ""
            .Title = "Please select the CRD5 system file ('crdlive.dat')"
            .Filter = "CRDLive.dat|CRDLive.dat"

            .ShowDialog()

            If .FileName.Length = 0 Then Exit Sub
            ' checks to see if a file was selected.


            If .FileName.ToLower.IndexOf("crdlive.dat") = -1 Then

                MessageBox.Show("Invalid file selection, please try again", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else

                Me.txtcrd5.Text = .FileName
            End If

        End With
    End Sub

    Private Sub txtcrd4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtcrd4.TextChanged
        ' Both handlers apply the same rule because either path may be chosen last; Start is
        ' enabled only when neither box is empty.
        If Me.txtcrd4.Text.Length = 0 Or Me.txtcrd5.Text.Length = 0 Then
            Me.cmdStart.Enabled = False
        Else

            Me.cmdStart.Enabled = True
        End If
    End Sub

    Private Sub txtcrd5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtcrd5.TextChanged
        If Me.txtcrd4.Text.Length = 0 Or Me.txtcrd5.Text.Length = 0 Then
            Me.cmdStart.Enabled = False
        Else

            Me.cmdStart.Enabled = True
        End If
    End Sub

    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.Click

        ' This button functions as a Start/ Stop button, the caption will change depending upon
        ' whether operation underway

        If cmdStart.Text.ToLower = "start" Then

            ' Growing from the 211-pixel client height uncovers the progress list at 240 and the
            ' bar at 352.
            Me.Height = 408
            Me.cmdStart.Text = "Stop"
            Dim oMain As New Migrator.clsMain
            oMain._CheckVersion(Me.txtcrd4.Text)
            oMain.crd4path = Me.txtcrd4.Text
            oMain.crd5path = Me.txtcrd5.Text
            oMain._Connect()
            oMain.lsv = Me.lsvProgress
            oMain.pb = Me.ProgressBar1
            oMain.o = Me
            oThread = New System.Threading.Thread(AddressOf oMain._Action)
            oThread.Start()
        Else
            ' Choosing No leaves the operation running and the caption as Stop.
            If MessageBox.Show("Cancel the current operation?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

                Try
                    oThread.Abort()
                    Me.ProgressBar1.Value = 0
                    Me.Text = "CRD Migration Wizard"
                    Me.lsvProgress.Items.Add("Operation cancelled by user...")
                Catch
                End Try
                Me.cmdStart.Text = "Start"
            End If
        End If


    End Sub

    Private Sub lsvProgress_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsvProgress.SelectedIndexChanged

    End Sub
End Class
