Imports Microsoft.Win32

''' <summary>
''' Shows an About and registration dialog for the product. On load it reads the version and
''' edition, cycles the splash picture through a registry counter, and fills the user, company,
''' customer number and license fields from registry values under sKey. The license key is split
''' across three numeric boxes. It is shown only if clsMarsSecurity accepts it together with the
''' stored company and user. The Apply button works in two stages: the first click unlocks the key
''' boxes and the second validates the key and saves it. _ProvideLicense runs the same dialog
''' modally as a registration gate and ends the process if no valid license is stored afterwards.
''' </summary>
Public Class frmAbout
    ''' <summary>
    ''' Only cmdApply_Click and _ProvideLicense use this field for registry access; Load and LoadPic
    ''' create their own local instances.
    ''' </summary>
    Dim oUI As New clsMarsUI

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Adds the &amp;H20000 class-style bit when the OS version is 5 with a minor above 0, or is
    ''' above 5. For example, 5.0 is left unchanged, while 5.1 and 6.2 both get the bit.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim pool As System.Windows.Forms.CreateParams

            pool = MyBase.CreateParams

            Dim rVersion As Version

            rVersion = System.Environment.OSVersion.Version

            Select Case rVersion.Major

                Case 5

                    If rVersion.Minor > 0 Then
                        pool.ClassStyle = pool.ClassStyle Or &H20000
                    End If

                Case Is > 5
                    pool.ClassStyle = pool.ClassStyle Or &H20000

            End Select

            Return pool
        End Get
    End Property

    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)
        LoadPic()

        ' The version label is built from the executable's file version parts plus its Comments
        ' field. For example, 5.2 with comments "Build 1" shows "5.2 Build 1".
        Dim verInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(MarsGlobal.sAppPath & "crd5.exe")

        lblVersion.Text = verInfo.FileMajorPart & "." & verInfo.FileMinorPart & " " & verInfo.Comments
        lblEdition.Text = gsEdition & " Edition"

        FormatForWinXP(Me)
        Dim oUI As clsMarsUI = New clsMarsUI
        Dim oSecurity As clsMarsSecurity = New clsMarsSecurity

        Dim CustNo As String

        CustNo = oUI._ReadRegistry(Registry.LocalMachine, sKey, "CustNo", "")

        Dim UserNo As String
        Dim CoNo As String

        UserNo = oUI._ReadRegistry(Registry.LocalMachine, sKey, "RegUser", "")
        CoNo = oUI._ReadRegistry(Registry.LocalMachine, sKey, "RegCo", "")

        txtCustNo.Text = CustNo
        txtUser.Text = UserNo
        txtCompany.Text = CoNo

        Dim licNo As String = ""

        licNo = oUI._ReadRegistry(Registry.LocalMachine, sKey, "RegNo", "")

        ' The key is split on hyphens into the three boxes only when the stored key, company and
        ' user pass together, so an invalid stored key leaves the boxes empty.
        If oSecurity._CheckLicense(licNo, CoNo, UserNo) = True Then
            txtLicense1.Text = licNo.Split("-")(0)
            txtLicense2.Text = licNo.Split("-")(1)
            txtLicense3.Text = licNo.Split("-")(2)
        End If


    End Sub
    ''' <summary>
    ''' Cycles LastPic through three states. "0" shows logo a and stores "10", "10" shows logo a and
    ''' stores "1", and any other value, including "1", shows logo b and stores "0". Successive
    ''' openings therefore show a, a, b and then repeat. On Error Resume Next keeps a failed read or
    ''' image load from stopping the dialog.
    ''' </summary>
    Private Sub LoadPic()
        On Error Resume Next

        Dim sPic As String
        Dim oUI As New clsMarsUI
        'get the last picture displaced

        sPic = oUI._ReadRegistry(Registry.LocalMachine, sKey, "LastPic", "0")

        If sPic = "0" Then
            Me.PictureBox1.Image = System.Drawing.Image.FromFile(MarsGlobal.sAppPath & "crd_logoa.jpg")
            oUI._SaveRegistry(Registry.LocalMachine, sKey, "LastPic", "10")
        ElseIf sPic = "10" Then
            Me.PictureBox1.Image = System.Drawing.Image.FromFile(MarsGlobal.sAppPath & "crd_logoa.jpg")
            oUI._SaveRegistry(Registry.LocalMachine, sKey, "LastPic", "1")
        Else
            Me.PictureBox1.Image = System.Drawing.Image.FromFile(MarsGlobal.sAppPath & "crd_logob.jpg")
            oUI._SaveRegistry(Registry.LocalMachine, sKey, "LastPic", "0")
        End If
    End Sub

    ''' <summary>
    ''' Clicking the form background or the picture closes the dialog.
    ''' </summary>
    Private Sub frmAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        CloseInStyle()
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        CloseInStyle()
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub GroupBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        CloseInStyle()
    End Sub
    Public Sub CloseInStyle()
        Me.Close()
    End Sub

    Private Sub lblDaysLeft_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Process.Start("http://www.selretor.com/purchase.htm")
    End Sub

    Private Sub cmdApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdApply.Click
        Dim oSecurity As New clsMarsSecurity

        If Me.cmdApply.Text = "Enter License..." Then
            txtLicense1.ReadOnly = False
            txtLicense2.ReadOnly = False
            txtLicense3.ReadOnly = False

            txtLicense1.BackColor = Color.White
            txtLicense2.BackColor = Color.White
            txtLicense3.BackColor = Color.White

            cmdApply.Text = "Apply License"
        Else
            Try


                Dim license As String

                ' The boxes are joined with hyphens. For example, "123", "456" and "789" become
                ' "123-456-789", the same form that Load splits apart.
                license = Me.txtLicense1.Text & "-" & Me.txtLicense2.Text & "-" & Me.txtLicense3.Text

                If oSecurity._CheckLicense(license, Me.txtCompany.Text, Me.txtUser.Text) = True Then

                    MessageBox.Show("Thank you for purchasing and registering CRD", Application.ProductName, _
                    MessageBoxButtons.OK, MessageBoxIcon.Information)

                    ' The key is saved together with the exact company and user text it was
                    ' validated against, so Load and _ProvideLicense re-check the same three
                    ' values. The customer number is saved as entered without validation.
                    oUI._SaveRegistry(Registry.LocalMachine, sKey, "RegNo", license)
                    oUI._SaveRegistry(Registry.LocalMachine, sKey, "RegCo", Me.txtCompany.Text)
                    oUI._SaveRegistry(Registry.LocalMachine, sKey, "RegUser", Me.txtUser.Text)
                    oUI._SaveRegistry(Registry.LocalMachine, sKey, "CustNo", Me.txtCustNo.Text)

                    Me.Close()

                Else
                    MessageBox.Show("Invalid license number. Please check to make sure that all fields have been entered correctly (fields are case sensitive)", Application.ProductName, _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Catch : MessageBox.Show("Invalid license number. Please check to make sure that all fields have been entered correctly (fields are case sensitive)", Application.ProductName, _
                      MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End If


    End Sub

    ''' <summary>
    ''' Blocks on ShowDialog until the dialog closes, then checks only what is in the registry.
    ''' Because Apply writes to the registry only after a successful check, closing without applying
    ''' leaves the earlier values in place. If those values fail the check, End terminates the whole
    ''' application.
    ''' </summary>
    Public Function _ProvideLicense() As Boolean
        Me.ShowInTaskbar = True
        Me.Text = "Please enter your CRD License Number"
        Me.ShowDialog()

        Dim oSecurity As New clsMarsSecurity
        'if were at this far is because the form was closed
        'lets check if the registration has been done

        Dim licenseNo, coName, userName As String

        licenseNo = oUI._ReadRegistry(Registry.LocalMachine, sKey, "RegNo", "")
        coName = oUI._ReadRegistry(Registry.LocalMachine, sKey, "RegCo", "")
        userName = oUI._ReadRegistry(Registry.LocalMachine, sKey, "RegUser", "")

        If oSecurity._CheckLicense(licenseNo, coName, userName) Then
            Me.Close()
        Else
            End
        End If
    End Function

    Private Sub txtLicense1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLicense1.TextChanged

    End Sub

    ''' <summary>
    ''' Only digits and backspace (Chr(8)) reach the box. Any other key is marked handled, so it is
    ''' never inserted, and the same rule applies to all three key boxes.
    ''' </summary>
    Private Sub txtLicense1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLicense1.KeyPress
        If Char.IsNumber(e.KeyChar) = False And e.KeyChar <> Chr(8) Then e.Handled = True
    End Sub

    Private Sub txtLicense2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLicense2.KeyPress
        If Char.IsNumber(e.KeyChar) = False And e.KeyChar <> Chr(8) Then e.Handled = True
    End Sub

    Private Sub txtLicense3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLicense3.KeyPress
        If Char.IsNumber(e.KeyChar) = False And e.KeyChar <> Chr(8) Then e.Handled = True
    End Sub
End Class
