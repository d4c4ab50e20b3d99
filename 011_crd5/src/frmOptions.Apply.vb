#Region "CrystalReports Options"

Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks the options form and saves it to the registry, then sets up, changes or removes
    ''' this machine's part in a processing cluster. A chain of checks runs first; each failure
    ''' shows its settings page and exits before anything is written. Values then go to the
    ''' registry through oUI under oReg and sKey. Passwords pass through oSec first, and the
    ''' default message and signature go to files. Cluster work runs last: a master shares its
    ''' folder and records its slaves, a slave stores its master's path, and leaving a cluster
    ''' removes this machine from the master's Slaves table.
    ''' </summary>
    Private Sub cmdApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApply.Click
        ' Any runtime error moves on to the next statement, so a failed registry write or file
        ' save does not stop the remaining settings from being written.
        On Error Resume Next

        ' Used only to encrypt the MAPI, SMTP, SMS and default database passwords before they
        ' are written.
        Dim oSec As New clsMarsSecurity
        Dim nMailType As gMailType
        Dim sCon As String
        Dim oData As clsMarsData
        Dim sType As String

        ' Each failed check shows the matching group, sets Label1 to that page's name, flags
        ' the control through ep and returns, so only the first problem found is reported and
        ' nothing has been saved yet.
        If cmbPollInt.Text = "" Then
            grpGeneral.Visible = True
            grpGeneral.BringToFront()
            Label1.Text = "General"

            ep.SetError(cmbPollInt, "Please enter the polling interval")
            cmbPollInt.Focus()

            Exit Sub
        ElseIf optErrorMail.Checked = True And txtErrorAlertWho.Text = "" Then
            grpGeneral.Visible = True
            grpGeneral.BringToFront()
            Label1.Text = "General"

            ep.SetError(txtErrorAlertWho, "Please enter the email address for the error alerts")
            txtErrorAlertWho.Focus()
            Exit Sub
        ElseIf optErrorSMS.Checked = True And txtAlertSMS.Text.Length = 0 Then
            grpGeneral.Visible = True
            grpGeneral.BringToFront()
            Label1.Text = "General"

            ep.SetError(txtAlertSMS, "Please enter the cellphone number for the error alerts")
            txtAlertSMS.Focus()
            Exit Sub
        ElseIf cmbMailType.Text = "" Then
            grpMessaging.Visible = True
            grpMessaging.BringToFront()
            Label1.Text = "Messaging"

            ep.SetError(cmbMailType, "Please select the mail type")
            cmbMailType.Focus()
            Exit Sub
        ElseIf cmbMailType.Text = "MAPI" Then
            If cmbMAPIProfile.Text = "" Then
                grpMessaging.Visible = True
                Label1.Text = "Messaging"
                grpMessaging.BringToFront()

                ep.SetError(cmbMAPIProfile, "Please enter the MAPI profile")
                cmbMAPIProfile.Focus()
                Exit Sub
            ElseIf txtMAPIPassword.Text = "" Then
                grpMessaging.Visible = True
                Label1.Text = "Messaging"
                grpMessaging.BringToFront()
                ep.SetError(txtMAPIPassword, "Please enter your Windows NT password here")
                txtMAPIPassword.Focus()
                Exit Sub
            End If
        ElseIf cmbMailType.Text = "SMTP" Then
            If txtSMTPServer.Text = "" Then
                grpMessaging.Visible = True
                Label1.Text = "Messaging"
                grpMessaging.BringToFront()
                ep.SetError(txtSMTPServer, "Please enter the SMTP Server name here")
                txtSMTPServer.Focus()
                Exit Sub
            ElseIf txtSMTPSenderAddress.Text = "" Then
                grpMessaging.Visible = True
                Label1.Text = "Messaging"
                grpMessaging.BringToFront()
                ep.SetError(txtSMTPSenderAddress, "Please enter your sender address")
                txtSMTPSenderAddress.Focus()
                Exit Sub
            ElseIf txtSMTPSenderName.Text = "" Then
                grpMessaging.Visible = True
                Label1.Text = "Messaging"
                grpMessaging.BringToFront()
                ep.SetError(txtSMTPSenderName, "Please enter your sender name")
                txtSMTPSenderName.Focus()
                Exit Sub
            End If
        End If

        If txtTempFolder.Text = "" Then
            grpHouseKeeping.Visible = True
            Label1.Text = "House Keeping"
            grpHouseKeeping.BringToFront()
            ep.SetError(txtTempFolder, "Please specify the temporary output folder")
            txtTempFolder.Focus()
            Exit Sub
        ElseIf cmbAgedValue.Text = "" Then
            grpHouseKeeping.Visible = True
            Label1.Text = "House Keeping"
            grpHouseKeeping.BringToFront()
            ep.SetError(cmbAgedValue, "Please specify the interval to keep old reports")
            cmbAgedValue.Focus()
            Exit Sub
        ElseIf cmbAgedUnit.Text.Length = 0 Then
            grpHouseKeeping.Visible = True
            Label1.Text = "House Keeping"
            grpHouseKeeping.BringToFront()
            ep.SetError(cmbAgedUnit, "Please specify the interval")
            cmbAgedUnit.Focus()
            Exit Sub
        End If

        ' The cluster checks run only after every general, messaging and housekeeping check
        ' has passed.
        If chkCluster.Checked = True Then
            If cmbClusterType.Text.Length = 0 Then
                ep.SetError(cmbClusterType, "Please select the role this machine will play in the cluster")
                cmbClusterType.Focus()
                grpClustering.Visible = True
                grpClustering.BringToFront()
                Label1.Text = "Clustering"

                Exit Sub
            ElseIf cmbClusterType.Text = "Master" And lsvSlaves.Items.Count = 0 Then
                ep.SetError(lsvSlaves, "Please add some slaves to the cluster")
                grpClustering.Visible = True
                grpClustering.BringToFront()
                Label1.Text = "Clustering"
                Exit Sub
            ElseIf cmbClusterType.Text = "Slave" And txtMaster.Text.Length = 0 Then
                ep.SetError(txtMaster, "Please select the path to the Master's system file")
                txtMaster.Focus()
                grpClustering.Visible = True
                grpClustering.BringToFront()
                Label1.Text = "Clustering"
                Exit Sub
            End If
        End If

        If optErrorLog.Checked = True Then
            sType = "Log"
        ElseIf optErrorMail.Checked = True Then
            sType = "Email"
        ElseIf optErrorSMS.Checked = True Then
            sType = "SMS"
        Else
            sType = "Both"
        End If

        ' The comparison ignores case, so "SMTP" and "smtp" map the same way. The local value
        ' and the shared MailType are both set; if the text matches none of the four names,
        ' neither is assigned here.
        If cmbMailType.Text.ToLower = "none" Then
            nMailType = gMailType.NONE
            MailType = gMailType.NONE
        ElseIf cmbMailType.Text.ToLower = "mapi" Then
            nMailType = gMailType.MAPI
            MailType = gMailType.MAPI
        ElseIf cmbMailType.Text.ToLower = "smtp" Then
            nMailType = gMailType.SMTP
            MailType = gMailType.SMTP
        ElseIf cmbMailType.Text.ToLower = "crdmail" Then
            nMailType = gMailType.CRDMAIL
            MailType = gMailType.CRDMAIL
        End If

        ' Every write in this block goes to oReg under sKey unless another root and key are
        ' passed.
        With oUI
            ._SaveRegistry(oReg, sKey, "Poll", Me.cmbPollInt.Text)
            ._SaveRegistry(oReg, sKey, "CustNo", Me.txtCustomerNo.Text)
            ' Check boxes are stored as 1 or 0 through Convert.ToInt32, so a checked box
            ' becomes 1.
            ._SaveRegistry(oReg, sKey, "CRDThreading", Convert.ToInt32(Me.chkThreading.Checked))
            ._SaveRegistry(oReg, sKey, "AlertWho", Me.txtErrorAlertWho.Text)
            ._SaveRegistry(oReg, sKey, "IgnoreSel", Convert.ToInt32(Me.chkIgnoreSel.Checked))
            ._SaveRegistry(oReg, sKey, "DoNotAutoCompact", Convert.ToInt32(Me.chkCompact.Checked))
            ._SaveRegistry(oReg, sKey, "ErrorByLog", Convert.ToInt32(Me.optErrorLog.Checked))
            ._SaveRegistry(oReg, sKey, "ErrorByMail", Convert.ToInt32(Me.optErrorMail.Checked))
            ._SaveRegistry(oReg, sKey, "ErrorBySMS", Convert.ToInt32(Me.optErrorSMS.Checked))
            ._SaveRegistry(oReg, sKey, "SMSAlertWho", Me.txtAlertSMS.Text)

            ' The shared CustID is updated as well, so the new customer number takes effect
            ' without reading the registry again.
            CustID = Me.txtCustomerNo.Text

            ._SaveRegistry(oReg, sKey, "MailType", Me.cmbMailType.Text)
            ._SaveRegistry(oReg, sKey, "MAPIProfile", Me.cmbMAPIProfile.Text)
            ' MAPIType is always stored as "Single"; the form offers no other choice.
            ._SaveRegistry(oReg, sKey, "MAPIPassword", oSec._Encrypt(Me.txtMAPIPassword.Text))
            ._SaveRegistry(oReg, sKey, "MAPIType", "Single")
            ' EmailRetry is stored as the string "1" or "0", not as a number.
            ._SaveRegistry(oReg, sKey, "EmailRetry", Convert.ToString(Convert.ToInt32(Me.chkEmailRetry.Checked)))
            ._SaveRegistry(oReg, sKey, "SMTPUserID", Me.txtSMTPUserID.Text)
            ._SaveRegistry(oReg, sKey, "SMTPPassword", oSec._Encrypt(txtSMTPPassword.Text))
            ._SaveRegistry(oReg, sKey, "SMTPServer", Me.txtSMTPServer.Text)
            ._SaveRegistry(oReg, sKey, "SMTPSenderAddress", Me.txtSMTPSenderAddress.Text)
            ._SaveRegistry(oReg, sKey, "SMTPSenderName", Me.txtSMTPSenderName.Text)
            ._SaveRegistry(oReg, sKey, "SMTPTimeout", Me.cmbSMTPTimeout.Text)
            ._SaveRegistry(oReg, sKey, "CRDSender", Me.txtCRDSender.Text)
            ._SaveRegistry(oReg, sKey, "CRDAddress", Me.txtCRDAddress.Text)
            ._SaveRegistry(oReg, sKey, "CharSetEncoding", Me.cmbEncoding.Text)

            ._SaveRegistry(oReg, sKey, "SMSDevice", Me.cmbSMSDevice.Text)
            ._SaveRegistry(oReg, sKey, "SMSDataFormat", Me.cmbSMSFormat.Text)
            ._SaveRegistry(oReg, sKey, "SMSSpeed", Me.cmbSMSSpeed.Text)

            ' The SMS device type is stored as "GSM" when that option is chosen and as "SMSC"
            ' otherwise.
            If Me.optUseGSM.Checked = True Then
                ._SaveRegistry(oReg, sKey, "SMSDeviceType", "GSM")
            Else
                ._SaveRegistry(oReg, sKey, "SMSDeviceType", "SMSC")
            End If

            ._SaveRegistry(oReg, sKey, "SMSCNumber", Me.txtSMSNumber.Text)
            ._SaveRegistry(oReg, sKey, "SMSCProtocol", Me.cmbSMSProtocol.Text)
            ._SaveRegistry(oReg, sKey, "SMSCPassword", oSec._Encrypt(Me.txtSMSPassword.Text))
            ._SaveRegistry(oReg, sKey, "SMSSender", Me.txtSMSSender.Text)
            ' UseUnicode is stored as a Boolean rather than 1 or 0, unlike the other check
            ' boxes.
            ._SaveRegistry(oReg, sKey, "UseUnicode", Me.chkUnicode.Checked)

            ._SaveRegistry(oReg, sKey, "CheckScheduler", Convert.ToInt32(Me.chkCheckService.Checked))

            ._SaveRegistry(oReg, sKey, "TempFolder", Me.txtTempFolder.Text)
            ._SaveRegistry(oReg, sKey, "AgedValue", Me.cmbAgedValue.Text)
            ._SaveRegistry(oReg, sKey, "AgedUnit", Me.cmbAgedUnit.Text)

            ' The auto-compact settings are written only when UpdateAutoCompact is set.
            ' CompactDue joins today's date with the time from dtAutoCompact; a picker showing
            ' 02:30 yields today's date followed by 02:30, in the formats ConDate and ConTime
            ' produce.
            If UpdateAutoCompact = True Then
                If Me.chkAutoCompact.Checked = True Then
                    ._SaveRegistry(oReg, sKey, "AutoCompact", 1)
                    ._SaveRegistry(oReg, sKey, "CompactDue", _
                    ConDate(Now.Date) & " " & ConTime(dtAutoCompact.Value))
                Else
                    ._SaveRegistry(oReg, sKey, "AutoCompact", 0)
                End If
            End If

            ' The default message body and signature are kept in files under sAppPath rather
            ' than in the registry.
            SaveTextToFile(txtDefaultEmail.Text, sAppPath & "defmsg.crd", "", False)
            SaveTextToFile(txtSig.Text, sAppPath & "defsig.crd", "", False)
            ._SaveRegistry(oReg, sKey, "DefSubject", txtDefSubject.Text)
            ._SaveRegistry(oReg, sKey, "DefAttach", txtDefAttach.Text)

            ._SaveRegistry(oReg, sKey, "Archive", _
            Convert.ToInt32(Me.chkArchive.Checked))
            ._SaveRegistry(oReg, sKey, "ArchiveAfter", _
            Me.txtArchive.Value)

            ' The login details are written only when the default login is on; turning it off
            ' writes DefUse as "0" and leaves any earlier username, password, server and
            ' database values in place.
            If UcLogin.chkLogin.Checked = True Then
                ._SaveRegistry(oReg, sKey, "DefUse", "1")
                ._SaveRegistry(oReg, sKey, "DefUsername", UcLogin.txtUserID.Text)
                Dim enPass As Byte() = oSec._Encrypt(UcLogin.txtPassword.Text)
                ._SaveRegistry(oReg, sKey, "DefPassword", enPass)
                ._SaveRegistry(oReg, sKey, "DefServer", UcLogin.txtServer.Text)
                ._SaveRegistry(oReg, sKey, "DefDatabase", UcLogin.txtDatabase.Text)
            Else
                ._SaveRegistry(oReg, sKey, "DefUse", "0")
            End If

            ._SaveRegistry(oReg, sKey, "ReportsLoc", Me.txtReportLoc.Text)

            ' These three export options live under the current user's hive at sCrystalKey.
            ' Turning one off deletes the value instead of writing "False", so a missing value
            ' means off.
            If chkMaintainColAlign.Checked = True Then
                oUI._SaveRegistry(Microsoft.Win32.Registry.CurrentUser, sCrystalKey, "MaintainColumnAlignment", "True")
            Else
                oUI._DeleteRegistry(Microsoft.Win32.Registry.CurrentUser, sCrystalKey, "MaintainColumnAlignment")
            End If

            If chkUseFormat.Checked = True Then
                oUI._SaveRegistry(Microsoft.Win32.Registry.CurrentUser, sCrystalKey, "UseFormatInDataOnly", "True")
            Else
                oUI._DeleteRegistry(Microsoft.Win32.Registry.CurrentUser, sCrystalKey, "UseFormatInDataOnly")
            End If

            If chkKeepImages.Checked = True Then
                oUI._SaveRegistry(Microsoft.Win32.Registry.CurrentUser, sCrystalKey, "ExportImagesInDataOnly", "True")
            Else
                oUI._DeleteRegistry(Microsoft.Win32.Registry.CurrentUser, sCrystalKey, "ExportImagesInDataOnly")
            End If
        End With

        ' Apply is disabled once the settings are saved, before any cluster work starts.
        Me.cmdApply.Enabled = False

        If chkCluster.Checked = True Then
            oData = New clsMarsData

            ' As master, the machine shares its current directory as CRD and marks itself and
            ' each slave as cluster members.
            If cmbClusterType.Text = "Master" Then
                oUI._BusyProgress(75, "Creating share of CRD folder", False)
                AppStatus(True)

                ' From here until L0, an error skips the remaining share steps and jumps to
                ' L0, and does not move on to the next statement.
                On Error GoTo L0

                Dim oWinNT As ActiveDs.IADsFileService
                Dim oShare As ActiveDs.IADsFileShare

                ' The ADSI WinNT provider binds to the lanmanserver service on the local
                ' machine; Create adds a share named CRD, and SetInfo commits it.
                oWinNT = GetObject("WinNT://" & Environment.MachineName & "/lanmanserver")

                oShare = oWinNT.Create("fileshare", "CRD")
                ' The share points at the process's current directory, which may differ from
                ' sAppPath.
                oShare.Path = Environment.CurrentDirectory
                oShare.SetInfo()
                oShare = Nothing

' Control also reaches L0 when the share was created without error, so the steps below run on both
' paths.
L0:

                ' The text is empty when no error occurred.
                Console.WriteLine(Err.Description)

                On Error GoTo -1
                On Error Resume Next

                AppStatus(False)

                ' The progress display started at 75 is finished and closed here.
                oUI._BusyProgress(100, "", True)

                With oUI
                    ' The master stores the role chosen on the form, together with the timeout
                    ' and polling values used for its slaves.
                    ._SaveRegistry(oReg, sKey, "SystemEnvironment", "CRD Cluster")

                    ._SaveRegistry(oReg, sKey, "ClusterType", Me.cmbClusterType.Text)
                    ._SaveRegistry(oReg, sKey, "SlaveTimeout", Me.txtSlaveTimeout.Text)
                    ._SaveRegistry(oReg, sKey, "SlavePoll", Me.txtSlavePoll.Text)

                    Dim li As ListViewItem
                    Dim sPc As String
                    Dim sFolder As String
                    Dim sSQL As String

                    ' Each item's text is the slave's machine name and its second column is
                    ' that slave's folder; items with an empty folder are skipped.
                    For Each li In (Me.lsvSlaves.Items)
                        sPc = li.Text
                        sFolder = li.SubItems(1).Text

                        If sFolder.Length > 0 Then
                            ' The row's ID comes from _CreateDataID, and the name and folder
                            ' pass through SQLPrepare before being placed inside the quoted
                            ' values.
                            sSQL = "INSERT INTO Slaves(SlaveID,SlaveName, SlavePath) " & _
                            "VALUES (" & oData._CreateDataID & ",'" & SQLPrepare(sPc) & "','" & _
                               SQLPrepare(sFolder) & "')"

                            ' gPCName holds the current slave's name while the writes below
                            ' run and is cleared after every item, including skipped ones.
                            gPCName = sPc

                            ' The remaining writes and the table changes run only if this
                            ' first write reports success.
                            If ._SaveRegistry(oReg, sKey, "SystemEnvironment", "CRD Cluster") = True Then
                                ._SaveRegistry(oReg, sKey, "ClusterType", "Slave")
                                ' The master path stored here is the UNC path of the CRD share
                                ' created above; with machine name SRV1 it is \\SRV1\CRD.
                                ._SaveRegistry(oReg, sKey, "ClusterMaster", "\\" & Environment.MachineName & "\" & "CRD")

                                ' The slave's Poll value is set from the slave polling
                                ' interval, not from the general polling interval.
                                ._SaveRegistry(oReg, sKey, "Poll", Me.txtSlavePoll.Text)

                                ' On each pass the Slaves table is emptied before the current
                                ' row is inserted.
                                oData._WriteData("DELETE FROM Slaves", True, False)
                                oData._WriteData(sSQL, True, False)
                            End If
                        End If

                        gPCName = String.Empty
                    Next
                End With

                ' Runs once, after every listed slave has been processed.
                SaveMailSettingsToSlaves()


            ElseIf cmbClusterType.Text = "Slave" Then
                ' As slave, the machine stores its role and the master path typed on the form;
                ' no share is created and no table is changed.
                With oUI
                    ._SaveRegistry(oReg, sKey, "SystemEnvironment", "CRD Cluster")

                    ._SaveRegistry(oReg, sKey, "ClusterType", "Slave")

                    ._SaveRegistry(oReg, sKey, "ClusterMaster", Me.txtMaster.Text)
                End With
            End If
        Else
            'remove the current cluster set up

            oUI._DeleteRegistry(oReg, sKey, "SystemEnvironment")
            ' With clustering turned off, the role and environment values are removed whether
            ' or not this machine was ever in a cluster.
            oUI._DeleteRegistry(oReg, sKey, "ClusterType")

            'if the user was indeed a slave
            'delete them out of the cluster
            If txtMaster.Text <> "" Then
                ' The master path is treated as a folder that holds crdlive.dat; for example,
                ' \\SRV1\CRD gives Data Source=\\SRV1\CRD\crdlive.dat, opened through the Jet
                ' OLE DB provider.
                sCon = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
                txtMaster.Text & _
                "\crdlive.dat;Persist Security Info=False"

                Dim oConn As New ADODB.Connection
                Dim sSQL As String = "DELETE FROM slaves WHERE slavename = ?"
                Dim oCmd As New ADODB.Command

                oConn.Open(sCon)

                oCmd.ActiveConnection = oConn
                oCmd.CommandText = sSQL
                ' The machine name is bound to the ? placeholder as a Unicode string of up to
                ' 255 characters, so only the row matching this machine is removed.
                oCmd.Parameters.Append(oCmd.CreateParameter("slavename", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, Environment.MachineName))
                oCmd.Execute()

                oConn.Close()

                ' On this path errors move on to the next statement, so ClusterMaster is
                ' deleted even if the connection or the delete command failed.
                oUI._DeleteRegistry(oReg, sKey, "ClusterMaster")
            End If
        End If

    End Sub

End Class
#End Region
