#Region "Imports"
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic
Imports System.Management
Imports System.Runtime.InteropServices
#End Region

Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills every control from stored settings when the form opens. Most values come from oReg
    ''' under sKey, but the service account comes from HKEY_LOCAL_MACHINE and the Excel export flags
    ''' come from a Crystal Reports key under HKEY_CURRENT_USER.
    ''' </summary>
    Private Sub frmOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any statement that fails is skipped and loading goes on with the next one, so a bad
        ' stored value leaves only its own control unset instead of stopping the form.
        On Error Resume Next
        Dim I As Int32 = 0
        ' Decrypts every stored password read below (service login, SMTP, MAPI, SMS and default
        ' login), each of which is kept as a byte array.
        Dim oSec As New clsMarsSecurity

        FormatForWinXP(Me)

        UcLogin.chkLogin.Text = "Use default database login credentials for schedules"

        ' Only the general group starts visible, so the form always opens on that page.
        grpGeneral.Visible = True
        grpMessaging.Visible = False
        grpScheduling.Visible = False
        grpHouseKeeping.Visible = False
        grpUserDefaults.Visible = False
        grpDefaultDest.Visible = False
        grpClustering.Visible = False

        'load the polling intervals
        For I = 1 To 250
            ' Both lists share the same 1 to 250 range: the poll interval and the housekeeping age
            ' value.
            cmbPollInt.Items.Add(I)
            cmbAgedValue.Items.Add(I)
        Next

        For I = 1 To 90
            cmbSMTPTimeout.Items.Add(I)
        Next

        ' The compaction controls apply only when gConType is "DAT"; for any other connection type
        ' they are disabled here, and auto-compact is also forced off further down.
        If gConType <> "DAT" Then
            chkCompact.Enabled = False
            GroupBox8.Enabled = False
        End If

        'General Options

        cmbPollInt.Text = oUI._ReadRegistry(oReg, sKey, "Poll", 30)
        cmbSMTPTimeout.Text = oUI._ReadRegistry(oReg, sKey, "SMTPTimeout", 30)
        ' Stored flags are numbers; after the Int32 conversion, 0 gives unchecked and any non-zero
        ' value gives checked.
        chkThreading.Checked = CType(oUI._ReadRegistry(oReg, sKey, "CRDThreading", 0), Int32)
        chkIgnoreSel.Checked = CType(oUI._ReadRegistry(oReg, sKey, "IgnoreSel", 0), Int32)
        chkCompact.Checked = CType(oUI._ReadRegistry(oReg, sKey, "DoNotAutoCompact", 0), Int32)

        ' A non-empty ErrorHandle value is mapped onto the option buttons and then deleted. The
        ' next load therefore takes the Else branch and reads the separate ErrorByLog, ErrorByMail
        ' and ErrorBySMS flags.
        Dim sErrorHandle As String = oUI._ReadRegistry(oReg, sKey, "ErrorHandle", "")

        If sErrorHandle.Length > 0 Then
            ' "Both" checks log and mail together, and any unrecognised value falls back to log
            ' only.
            Select Case sErrorHandle
                Case "Log"
                    optErrorLog.Checked = True
                Case "Email"
                    optErrorMail.Checked = True
                    txtErrorAlertWho.Text = oUI._ReadRegistry(oReg, sKey, "AlertWho", "")
                Case "Both"
                    optErrorMail.Checked = True
                    optErrorLog.Checked = True
                    txtErrorAlertWho.Text = oUI._ReadRegistry(oReg, sKey, "AlertWho", "")
                Case "SMS"
                    optErrorSMS.Checked = True
                    txtErrorAlertWho.Text = oUI._ReadRegistry(oReg, sKey, "AlertWho", "")
                Case Else
                    optErrorLog.Checked = True
            End Select

            ' AlertWho is read here for every case, including Log and unrecognised values.
            txtErrorAlertWho.Text = oUI._ReadRegistry(oReg, sKey, "AlertWho", "")
            oUI._DeleteRegistry(oReg, sKey, "ErrorHandle")
        Else
            optErrorLog.Checked = oUI._ReadRegistry(oReg, sKey, "ErrorByLog", 0)
            optErrorMail.Checked = oUI._ReadRegistry(oReg, sKey, "ErrorByMail", 0)
            optErrorSMS.Checked = oUI._ReadRegistry(oReg, sKey, "ErrorBySMS", 0)
            txtErrorAlertWho.Text = oUI._ReadRegistry(oReg, sKey, "AlertWho", "")
            txtAlertSMS.Text = oUI._ReadRegistry(oReg, sKey, "SMSAlertWho", "")
        End If

        'mail type
        Select Case oUI._ReadRegistry(oReg, sKey, "MailType", "NONE")
            ' Only the group for the chosen method is shown and brought to the front, and NONE
            ' hides both. A stored value outside these four leaves the combo and the groups as
            ' they were.
            Case "NONE"
                cmbMailType.Text = "NONE"
                grpSMTP.Visible = False
                grpMAPI.Visible = False
            Case "MAPI"
                cmbMailType.Text = "MAPI"
                grpMAPI.Visible = True
                grpMAPI.BringToFront()
            Case "SMTP"
                cmbMailType.Text = "SMTP"
                grpSMTP.Visible = True
                grpSMTP.BringToFront()
            Case "CRDMAIL"
                cmbMailType.Text = "CRDMAIL"
                ' The activation flag is stored as text. "0" keeps the sender and address boxes
                ' read-only, and any non-zero number makes them editable.
                Dim blnActivated As Boolean = CType(oUI._ReadRegistry(oReg, sKey, "CRDMailActivation", "0"), Int32)

                If blnActivated = True Then
                    'activate the senders stuff
                    txtCRDAddress.ReadOnly = False
                    txtCRDSender.ReadOnly = False
                Else
                    txtCRDAddress.ReadOnly = True
                    txtCRDSender.ReadOnly = True
                End If

        End Select

        chkEmailRetry.Checked = CType(oUI._ReadRegistry(oReg, sKey, "EmailRetry", 0), Int32)

        'Scheduling
        Select Case oUI._ReadRegistry(oReg, sKey, "CRDService", "NONE")
            ' With no scheduling, the service check box is forced off and disabled. The account
            ' fields are shown only in NT service mode.
            Case "NONE"
                optNoScheduling.Checked = True
                grpNTService.Visible = False
                chkCheckService.Checked = False
                chkCheckService.Enabled = False
            Case "WindowsApp"
                optBackgroundApp.Checked = True
                grpNTService.Visible = False
                chkCheckService.Checked = Convert.ToBoolean(oUI._ReadRegistry(oReg, sKey, "CheckScheduler", 0))
            Case "WindowsNT"
                optNTService.Checked = True
                grpNTService.Visible = True
                chkCheckService.Checked = Convert.ToBoolean(oUI._ReadRegistry(oReg, sKey, "CheckScheduler", 0))

                With oUI
                    ' The service account is read from HKEY_LOCAL_MACHINE rather than oReg, so it
                    ' is shared by every user of the machine.
                    txtWinUser.Text = ._ReadRegistry(Registry.LocalMachine, sKey, "NTLoginName", "")
                    txtWinPassword.Text = oSec._Decrypt(CType(._ReadRegistry(Registry.LocalMachine, sKey, "NTLoginPassword", ""), Byte()))
                    txtWinDomain.Text = ._ReadRegistry(Registry.LocalMachine, sKey, "NTDomain", "")
                End With
        End Select

        'housekeeping
        txtCustomerNo.Text = oUI._ReadRegistry(oReg, sKey, "CustNo", "")
        ' When nothing is stored, the temp folder defaults to "Output" under sAppPath and the aged
        ' limit to 28 Days.
        txtTempFolder.Text = oUI._ReadRegistry(oReg, sKey, "TempFolder", sAppPath & "Output")
        cmbAgedValue.Text = oUI._ReadRegistry(oReg, sKey, "AgedValue", "28")
        cmbAgedUnit.Text = oUI._ReadRegistry(oReg, sKey, "AgedUnit", "Days")

        'user defaults
        txtDefaultEmail.Text = oUI._ReadTextFile(sAppPath & "defmsg.crd")
        ' The default message body and signature come from files in the application folder, not
        ' from the registry.
        txtSig.Text = oUI._ReadTextFile(sAppPath & "defsig.crd")

        txtDefSubject.Text = oUI._ReadRegistry(oReg, sKey, "DefSubject", "")
        txtDefAttach.Text = oUI._ReadRegistry(oReg, sKey, "DefAttach", "")

        'we DO NOT want to enable this button on load
        cmdApply.Enabled = False
        cmdOK.Enabled = True

        ' Both service buttons start disabled on every load.
        cmdServiceApply.Enabled = False
        cmdServiceStart.Enabled = False


        txtSMTPUserID.Text = oUI._ReadRegistry(oReg, sKey, "SMTPUserID", "")
        ' Stored encrypted; the byte array is decrypted before it is shown. An empty stored value
        ' goes through the same cast and decrypt.
        txtSMTPPassword.Text = oSec._Decrypt(CType(oUI._ReadRegistry(oReg, sKey, "SMTPPassword", ""), Byte()))
        txtSMTPServer.Text = oUI._ReadRegistry(oReg, sKey, "SMTPServer", "")
        txtSMTPSenderAddress.Text = oUI._ReadRegistry(oReg, sKey, "SMTPSenderAddress", "")
        txtSMTPSenderName.Text = oUI._ReadRegistry(oReg, sKey, "SMTPSenderName", "")

        txtSig.Text = oUI._ReadTextFile(sAppPath & "defsig.crd")

        'retrieve MAPI Profile

        cmbMAPIProfile.Text = oUI._ReadRegistry(oReg, sKey, "MAPIProfile", "")
        txtMAPIPassword.Text = oSec._Decrypt(CType(oUI._ReadRegistry(oReg, sKey, "MAPIPassword", ""), Byte()))

        txtCRDSender.Text = oUI._ReadRegistry(oReg, sKey, "CRDSender", "")
        txtCRDAddress.Text = oUI._ReadRegistry(oReg, sKey, "CRDAddress", "")

        cmbEncoding.Text = oUI._ReadRegistry(oReg, sKey, "CharSetEncoding", "US-ASCII")

        With oUI
            cmbSMSDevice.Text = ._ReadRegistry(oReg, sKey, "SMSDevice", "")
            cmbSMSFormat.Text = ._ReadRegistry(oReg, sKey, "SMSDataFormat", "")
            cmbSMSSpeed.Text = ._ReadRegistry(oReg, sKey, "SMSSpeed", "")

            ' Any device type other than exactly "GSM", including a missing value, selects SMSC.
            If ._ReadRegistry(oReg, sKey, "SMSDeviceType", "SMSC") = "GSM" Then
                optUseGSM.Checked = True
            Else
                optUseSMSC.Checked = True
            End If

            txtSMSNumber.Text = ._ReadRegistry(oReg, sKey, "SMSCNumber", "")
            cmbSMSProtocol.Text = ._ReadRegistry(oReg, sKey, "SMSCProtocol", "")
            txtSMSPassword.Text = oSec._Decrypt(CType(._ReadRegistry(oReg, sKey, "SMSCPassword", ""), Byte()))

            txtSMSSender.Text = ._ReadRegistry(oReg, sKey, "SMSSender", "")
            chkUnicode.Checked = CType(._ReadRegistry(oReg, sKey, "UseUnicode", 0), Boolean)
        End With

        'backup
        chkArchive.Checked = Convert.ToBoolean(oUI._ReadRegistry(oReg, sKey, "Archive", 0))
        txtArchive.Value = oUI._ReadRegistry(oReg, sKey, "ArchiveAfter", 0)

        'load login
        With UcLogin
            ' The default "0" is a string; converted to Boolean, it leaves the box unchecked.
            .chkLogin.Checked = oUI._ReadRegistry(oReg, sKey, "DefUse", "0")
            ' Hands the login control a reference to this form's Apply button.
            .cmdApply = cmdApply
        End With

        ' The export options are stored as the strings "True" or "False", and anything other than
        ' exactly "True" unchecks its box.
        sCrystalKey = "Software\Crystal Decisions\10.0\Crystal Reports\Export\Crxf_xls"

        With oUI
            'use format in excel
            Select Case ._ReadRegistry(Registry.CurrentUser, sCrystalKey, "MaintainColumnAlignment", "False")
                Case "True"
                    chkMaintainColAlign.Checked = True
                Case Else
                    chkMaintainColAlign.Checked = False
            End Select

            Select Case ._ReadRegistry(Registry.CurrentUser, sCrystalKey, "UseFormatInDataOnly", "False")
                Case "True"
                    chkUseFormat.Checked = True
                Case Else
                    chkUseFormat.Checked = False
            End Select


            Select Case ._ReadRegistry(Registry.CurrentUser, sCrystalKey, "ExportImagesInDataOnly", "False")
                Case "True"
                    chkKeepImages.Checked = True
                Case Else
                    chkKeepImages.Checked = False
            End Select


        End With

        If gConType = "DAT" Then
            chkAutoCompact.Checked = Convert.ToBoolean(oUI._ReadRegistry(oReg, sKey, "AutoCompact", 0))
            ' CompactDue defaults to today at 18:30. The date and time text is built by
            ' concatenation and converted to a Date when assigned.
            dtAutoCompact.Value = oUI._ReadRegistry(oReg, sKey, "CompactDue", _
            Date.Now.Date & " 18:30:00")
        Else
            chkAutoCompact.Checked = False
            dtAutoCompact.Value = Date.Now.Date & " 18:30:00"
        End If

        ShowCompactMsg = True

        'import report info
        UcDest.nPackID = 2777
        ' Package and report IDs are set before LoadAll, and the import button is hidden, so the
        ' control loads with those values already in place.
        UcDest.nReportID = 2777

        UcDest.cmdImport.Visible = False

        UcDest.LoadAll()

        ' The default database login password is stored encrypted, like the other passwords.
        UcLogin.txtPassword.Text = oSec._Decrypt(CType(oUI._ReadRegistry(oReg, sKey, "DefPassword", ""), Byte()))

        txtReportLoc.Text = oUI._ReadRegistry(oReg, sKey, "ReportsLoc", "")

        ' Only the exact value "CRD Cluster" turns clustering on. The cluster type and its
        ' settings are read only in that case.
        If oUI._ReadRegistry(oReg, sKey, "SystemEnvironment", "") = "CRD Cluster" Then
            chkCluster.Checked = True
        Else
            chkCluster.Checked = False
        End If
        If chkCluster.Checked = True Then
            cmbClusterType.Text = oUI._ReadRegistry(oReg, sKey, "ClusterType", "")
            Select Case cmbClusterType.Text
                Case "Master"
                    ' Both the slave timeout and the slave poll default to 25 when nothing is
                    ' stored.
                    txtSlaveTimeout.Value = oUI._ReadRegistry(oReg, sKey, "SlaveTimeout", 25)
                    txtSlavePoll.Value = oUI._ReadRegistry(oReg, sKey, "SlavePoll", 25)
                    Dim oData As New clsMarsData
                    ' The table is read forward-only. Each row becomes one list item, with the
                    ' name as its text, the path as a sub-item and slaveid kept in Tag. The loop
                    ' ends at EOF, and the recordset is then closed.
                    Dim oRs As ADODB.Recordset = oData._GetData("SELECT * FROM Slaves", ADODB.CursorTypeEnum.adOpenForwardOnly)

                    Do While oRs IsNot Nothing AndAlso oRs.EOF = False
                        Dim oItem As ListViewItem = lsvSlaves.Items.Add(oRs("slavename").Value)
                        oItem.SubItems.Add(oRs("slavepath").Value)
                        oItem.Tag = oRs("slaveid").Value

                        oRs.MoveNext()
                    Loop

                    oRs.Close()
                Case "Slave"
                    txtMaster.Text = oUI._ReadRegistry(oReg, sKey, "ClusterMaster", "")
            End Select
        End If
        chkEmailRetry.Enabled = True

        ' OK is enabled again at the very end, so it stays usable whatever the reads above left
        ' behind.
        cmdOK.Enabled = True
    End Sub
End Class
