Imports Microsoft.Win32

Partial Public Class frmSplash
    ''' <summary>
    ''' Becomes True only after cmdOK_Click accepts the credentials; Cancel and a rejected password
    ''' set it back to False, so code that opens this form can read it after the form closes.
    ''' </summary>
    Public IsValidated As Boolean = False
    Private AutoLogin As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Adds the class style flag &amp;H20000 only for OS version 5.1 and later: 5.0 keeps the base
    ''' style, 5.1 matches the Minor &gt; 0 test, and 6.x or higher matches the Case Is &gt; 5
    ''' branch.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim CP As System.Windows.Forms.CreateParams = MyBase.CreateParams

            Dim OSVer As System.Version = System.Environment.OSVersion.Version

            Dim Major As Integer = OSVer.Major
            Select Case Major
                Case 5
                    If OSVer.Minor > 0 Then
                        CP.ClassStyle = CP.ClassStyle Or &H20000
                    End If
                Case Is > 5
                    CP.ClassStyle = CP.ClassStyle Or &H20000
                Case Else

            End Select


            Return CP
        End Get
    End Property

    ''' <summary>
    ''' Rotates the splash image through a registry counter. A stored "0" shows logo a and saves
    ''' "10", "10" shows logo a and saves "1", and "1" shows logo b and saves "0", so logo b appears
    ''' on every third launch. Any other stored value changes nothing.
    ''' </summary>
    Private Sub LoadPic()
        ' A missing image file or a failed registry write is skipped, so the splash still opens.
        On Error Resume Next

        Dim oUI As New clsMarsUI
        Dim LastPic As String = oUI._ReadRegistry(Registry.LocalMachine, sKey, "LastPic", "0")

        If LastPic = "0" Then
            PictureBox1.Image = System.Drawing.Image.FromFile(sAppPath & "crd_logoa.jpg")
            oUI._SaveRegistry(Registry.LocalMachine, sKey, "LastPic", "10")
        ElseIf LastPic = "10" Then
            PictureBox1.Image = System.Drawing.Image.FromFile(sAppPath & "crd_logoa.jpg")
            oUI._SaveRegistry(Registry.LocalMachine, sKey, "LastPic", "1")
        ElseIf LastPic = "1" Then
            PictureBox1.Image = System.Drawing.Image.FromFile(sAppPath & "crd_logob.jpg")
            oUI._SaveRegistry(Registry.LocalMachine, sKey, "LastPic", "0")
        End If

    End Sub

    Private Sub frmSplash_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oRs As ADODB.Recordset

        Dim oData As clsMarsData

        Me.LoadPic()

        Dim fvInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(sAppPath & "crd5.exe")

        ' For example, file version 5.2 with comments "Beta" shows "5.2 Beta".
        lblVersion.Text = fvInfo.FileMajorPart & "." & fvInfo.FileMinorPart & " " & fvInfo.Comments

        lblEdition.Text = gsEdition & " Edition"

        FormatForWinXP(Me)

        Dim oUI As clsMarsUI = New clsMarsUI

        oData = New clsMarsData
        ' The forward-only cursor is enough because only the first user flagged for auto-login is
        ' read.
        oRs = oData._GetData("SELECT * FROM CRDUsers WHERE AutoLogin = 1", ADODB.CursorTypeEnum.adOpenForwardOnly)

        Try
            If oRs IsNot Nothing Then

                If oRs.EOF = False Then
                    ' The timer is enabled only after the boxes and check box are filled, because
                    ' their TextChanged and CheckedChanged handlers each disable it.
                    txtUserID.Text = oRs("userid").Value
                    txtPassword.Text = Decrypt(oRs("password").Value, "qwer][po")

                    chkRem.Checked = True
                    tmAutoClose.Enabled = True
                Else
                    ' With no auto-login user, the box is pre-filled with the last user saved by
                    ' SavePrevUser.
                    txtUserID.Text = oUI._ReadRegistry(Registry.LocalMachine, sKey, "LastUserID", String.Empty)
                End If

                oRs.Close()
            Else
                txtUserID.Text = oUI._ReadRegistry(Registry.LocalMachine, sKey, "LastUserID", String.Empty)
            End If
        Catch : End Try

        Dim oSec As clsMarsSecurity = New clsMarsSecurity
        Dim CustNo As String
        Dim RegUser, RegCo, RegNo As String

        With oUI
            CustNo = ._ReadRegistry(Registry.LocalMachine, sKey, "CustNo", "")
            RegUser = ._ReadRegistry(Registry.LocalMachine, sKey, "RegUser", "")
            RegCo = ._ReadRegistry(Registry.LocalMachine, sKey, "RegCo", "")
            RegNo = ._ReadRegistry(Registry.LocalMachine, sKey, "RegNo", "")
        End With


        ' When the stored registration fails the licence check, the label shows "Not Licensed"
        ' instead of the stored number.
        If oSec._CheckLicense(RegNo, RegCo, RegUser) = False Then
            RegNo = "Not Licensed"
        End If

        lblCustomerNo.Text = "Customer Number: " & CustNo
        lblUserName.Text = RegUser
        lblCompany.Text = RegCo
        lblReg.Text = RegNo

        ' The prompt appears for Enterprise Pro or Evaluation editions when the customer number
        ' does not start with "10" or is shorter than seven characters. For example, "1012345"
        ' passes both tests and shows no prompt, while "123" fails both and shows it.
        If (CustNo.StartsWith("10") = False Or CustNo.Length < 7) And _
        (gnEdition = gEdition.ENTERPRISEPRO Or gnEdition = gEdition.EVALUATION) Then

            Dim ans As DialogResult

            ans = MessageBox.Show("You have not yet registered your evaluation edition.  Register now and get Free technical and pre-sales support", Application.ProductName, MessageBoxButtons.OKCancel, MessageBoxIcon.Information)

            If ans = DialogResult.OK Then
                Process.Start("http://www.selretor.example/crd/purchase/preregister.htm")
            End If

        End If

        ' Evaluation builds show the remaining days as a progress bar and label, and need the
        ' taller 480 panel. The form height then follows the panel.
        If gsEdition = "Evaluation" Then
            pgEval.Value = nTimeLeft
            pgEval.Visible = True
            lblEval.Visible = True
            lblEval.Text = nTimeLeft & " Days left"
            Panel1.Height = 480
        Else
            Panel1.Height = 440
        End If

        Me.Height = Panel1.Height

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        IsValidated = False
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim oSec As clsMarsSecurity = New clsMarsSecurity

        ' The timer is stopped first so that an auto-login attempt fires at most once, whether or
        ' not it succeeds.
        tmAutoClose.Enabled = False

        If oSec._ValidatePassword(txtUserID.Text, txtPassword.Text) = True Then
            gUser = txtUserID.Text
            Me.CloseInStyle()
            Me.SavePrevUser()

            IsValidated = True

            Dim oData As New clsMarsData

            Dim sSQL As String

            ' Stores the check box state as 1 or 0 for this user only.
            sSQL = "UPDATE CRDUsers SET [AutoLogin] =" & Convert.ToInt32(chkRem.Checked) & " WHERE [UserID] = '" & SQLPrepare(txtUserID.Text) & "'"

            oData._WriteData(sSQL, False, False)

            If chkRem.Checked = True Then
                ' When remember is ticked, the flag is cleared for every other user, so the next
                ' load finds this user as the auto-login row.
                sSQL = "UPDATE CRDUsers SET [AutoLogin] =" & 0 & " WHERE [UserID] <> '" & SQLPrepare(txtUserID.Text) & "'"

                oData._WriteData(sSQL, False, False)
            End If

        Else
            MessageBox.Show("Invalid password provided", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtPassword.Focus()
            txtPassword.SelectAll()
            IsValidated = False
        End If
    End Sub

    ''' <summary>
    ''' Closes the form. cmdOK_Click calls it after a successful login.
    ''' </summary>
    Public Sub CloseInStyle()
        Me.Close()
    End Sub
    Private Sub SavePrevUser()
        Dim oUI As New clsMarsUI

        oUI._SaveRegistry(Registry.LocalMachine, sKey, "LastUserID", txtUserID.Text)
    End Sub

    Private Sub lblEval_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblEval.LinkClicked
        Process.Start("http://www.selretor.example/purchase_mars.htm")
    End Sub

    ''' <summary>
    ''' Runs the same login path as pressing OK, using the credentials that frmSplash_Load filled
    ''' in.
    ''' </summary>
    Private Sub tmAutoClose_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmAutoClose.Elapsed
        Call Me.cmdOK_Click(sender, e)

        tmAutoClose.Enabled = False

    End Sub

    ''' <summary>
    ''' Any edit by the user cancels the pending automatic login.
    ''' </summary>
    Private Sub txtUserID_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserID.TextChanged
        tmAutoClose.Enabled = False
    End Sub

    Private Sub txtPassword_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPassword.TextChanged
        tmAutoClose.Enabled = False
    End Sub

    ''' <summary>
    ''' Opens the target read from link.xml when that file has text. When the file is empty or
    ''' cannot be read, the default site opens instead.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Try
            Dim link As String

            link = ReadTextFromFile(sAppPath & "link.xml")

            If link.Length > 0 Then
                Process.Start(link)
            Else
                Process.Start("http://www.selretor.example/main.htm")
            End If
        Catch
            Process.Start("http://www.selretor.example/main.htm")
        End Try
    End Sub

    Private Sub chkRem_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRem.CheckedChanged
        tmAutoClose.Enabled = False
    End Sub
End Class
