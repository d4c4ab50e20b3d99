#Region "Option Declarations"
Option Explicit On
#End Region

Imports Microsoft.Win32
Imports efa = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports System.Environment


Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs each time the mail type changes. It shows only the group box for the chosen type and
    ''' refills that group's fields from the registry, so any unsaved edits in those fields are
    ''' replaced by the saved values whenever the user switches type and back.
    ''' </summary>
    Private Sub cmbMailType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMailType.SelectedIndexChanged
        ' With this in effect, a runtime error in any step skips to the next statement, so the
        ' remaining visibility and enabling steps still run.
        On Error Resume Next
        Dim oSec As New clsMarsSecurity

        ' Apply is enabled first for every type; the CRDMAIL case later turns it off again, so the
        ' order of these steps matters.
        cmdApply.Enabled = True
        cmdOK.Enabled = True
        cmdActivate.Visible = False

        ' Clears any error marker that ep shows on the combo box.
        oUI._ResetError(sender, ep)

        'the mail type code

        Select Case cmbMailType.Text
            ' Each case hides the other two groups so only one set of mail fields is visible at a
            ' time.
            Case "SMTP"
                grpSMTP.Visible = True
                grpMAPI.Visible = False
                grpCRDMail.Visible = False

                ' Raises the group above the others, which share the same area of the form.
                grpSMTP.BringToFront()

                txtSMTPUserID.Text = oUI._ReadRegistry(oReg, sKey, "SMTPUserID", "")
                ' The password is stored encrypted; the saved value is passed through
                ' oSec._Decrypt before it is shown.
                txtSMTPPassword.Text = oSec._Decrypt(oUI._ReadRegistry(oReg, sKey, "SMTPPassword", ""))
                txtSMTPServer.Text = oUI._ReadRegistry(oReg, sKey, "SMTPServer", "")
                txtSMTPSenderAddress.Text = oUI._ReadRegistry(oReg, sKey, "SMTPSenderAddress", "")
                txtSMTPSenderName.Text = oUI._ReadRegistry(oReg, sKey, "SMTPSenderName", "")
                ' Retry, clear and test are enabled again here because choosing NONE disables
                ' them.
                chkEmailRetry.Enabled = True
                cmdClearSettings.Enabled = True
                cmdMailTest.Enabled = True

                ' GroupBox11 is enabled for every mail type and disabled only for NONE.
                GroupBox11.Enabled = True

            Case "MAPI"
                grpMAPI.Visible = True
                grpSMTP.Visible = False

                grpMAPI.BringToFront()

                grpCRDMail.Visible = False

                cmbMAPIProfile.Text = oUI._ReadRegistry(oReg, sKey, "MAPIProfile", "")
                txtMAPIPassword.Text = oSec._Decrypt(oUI._ReadRegistry(oReg, sKey, "MAPIPassword", ""))
                chkEmailRetry.Enabled = True
                cmdClearSettings.Enabled = True
                cmdMailTest.Enabled = True

                GroupBox11.Enabled = True


            ' Unlike SMTP and MAPI, this case disables Apply and OK and shows cmdActivate, leaving
            ' that button as the visible action while this type is chosen.
            Case "CRDMAIL"

                txtCRDSender.Text = oUI._ReadRegistry(oReg, sKey, "CRDSender", "")
                txtCRDAddress.Text = oUI._ReadRegistry(oReg, sKey, "CRDAddress", "")

                cmdMailTest.Enabled = True
                cmdApply.Enabled = False
                cmdOK.Enabled = False
                cmdActivate.Visible = True

                grpCRDMail.BringToFront()

                grpCRDMail.Visible = True
                grpMAPI.Visible = False
                grpSMTP.Visible = False

                ' In the evaluation edition, fixed sender values overwrite the ones just read from
                ' the registry and both fields are made read-only.
                If gnEdition = gEdition.EVALUATION Then
                    txtCRDAddress.Text = "evaluation@trialmail.example"
                    txtCRDSender.Text = "CRD Evaluation"
                    Me.txtCRDAddress.ReadOnly = True
                    Me.txtCRDSender.ReadOnly = True

                End If

                ' Here retry and clear are made visible and enabled.
                cmdClearSettings.Visible = True
                chkEmailRetry.Visible = True
                cmdClearSettings.Enabled = True
                chkEmailRetry.Enabled = True
                GroupBox11.Enabled = True

            ' With no mail type, every mail group is hidden and the mail-dependent controls are
            ' disabled.
            Case "NONE"
                grpSMTP.Visible = False
                grpMAPI.Visible = False
                grpCRDMail.Visible = False

                chkEmailRetry.Enabled = False
                ' Unticking retry keeps it from staying on while no mail is sent; this also raises
                ' chkEmailRetry_CheckedChanged, which enables Apply again.
                chkEmailRetry.Checked = False
                cmdClearSettings.Enabled = False

                cmdMailTest.Enabled = False

                GroupBox11.Enabled = False

        End Select


    End Sub

    ''' <summary>
    ''' Any change to the poll interval enables Apply and clears that control's error marker.
    ''' </summary>
    Private Sub cmbPollInt_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPollInt.SelectedIndexChanged
        On Error Resume Next
        cmdApply.Enabled = True
        oUI._ResetError(sender, ep)

    End Sub

    Private Sub txtCustomerNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCustomerNo.TextChanged

        cmdApply.Enabled = True

    End Sub


    ''' <summary>
    ''' Multi-threading needs ENTERPRISEPROPLUS or above. If a lower edition ticks the box,
    ''' _NeedUpgrade is called and the box is unticked again.
    ''' </summary>
    Private Sub chkThreading_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkThreading.CheckedChanged

        If gnEdition < gEdition.ENTERPRISEPROPLUS And chkThreading.Checked = True Then
            _NeedUpgrade(gEdition.ENTERPRISEPROPLUS)
            ' Unticking raises this handler a second time; because Checked is now False, that call
            ' only enables Apply.
            chkThreading.Checked = False
        End If

        cmdApply.Enabled = True

    End Sub

    Private Sub optErrorLog_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optErrorLog.CheckedChanged
        cmdApply.Enabled = True
    End Sub

    Private Sub optErrorMail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optErrorMail.CheckedChanged
        On Error Resume Next

        cmdApply.Enabled = True

        ' The recipient box and cmdAlertWho follow the error-mail option: ticking it enables both,
        ' unticking disables both.
        txtErrorAlertWho.Enabled = optErrorMail.Checked
        cmdAlertWho.Enabled = optErrorMail.Checked

    End Sub

    Private Sub chkEmailRetry_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEmailRetry.CheckedChanged
        cmdApply.Enabled = True
    End Sub

    ''' <summary>
    ''' Enables Apply and clears any error marker on the temp folder box.
    ''' </summary>
    Private Sub txtTempFolder_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTempFolder.TextChanged
        cmdApply.Enabled = True
        oUI._ResetError(sender, ep)
    End Sub

    ''' <summary>
    ''' The aged value and aged unit combo boxes each enable Apply and clear their own error marker
    ''' when they change.
    ''' </summary>
    Private Sub cmbAgedValue_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAgedValue.SelectedIndexChanged
        cmdApply.Enabled = True
        oUI._ResetError(sender, ep)
    End Sub

    Private Sub cmbAgedUnit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAgedUnit.SelectedIndexChanged
        cmdApply.Enabled = True
        oUI._ResetError(sender, ep)
    End Sub


End Class
