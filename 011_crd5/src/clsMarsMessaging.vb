Imports Redemption
Imports System.Text
Imports Microsoft.Win32
''' <summary>
''' Sends finished report output to recipients by SMS, fax modem, MAPI mail, SMTP mail or FTP, and
''' reports every failure through the shared gError* fields instead of raising. The SMS and fax
''' senders first pass their recipient lists through ResolveEmailAddress, which turns contact,
''' group, file and data-item tokens into plain semicolon-terminated lists. A failed SMTP send tries
''' backup servers from the SMTPServers table by calling itself again, and then hands the mail to
''' AddToMailQueue, which stores it in SendWait for ProcessEmailQueue to resend later. Package sends
''' read the shared rptFileNames array, so callers must fill it first. Fax sending waits for the
''' oFax completion event, which sets FaxComplete and sFaxError.
''' </summary>
Public Class clsMarsMessaging
    Dim oUI As New clsMarsUI
    Dim oSec As New clsMarsSecurity
    ''' <summary>
    ''' Contact groups currently being expanded by ResolveEmailAddress.
    ''' </summary>
    Dim resolvingGroups As New System.Collections.Generic.List(Of String)

    ''' <summary>
    ''' Declared WithEvents so that oSMTP_SMTPStatus receives progress while a message is sent;
    ''' SendSMTP and _TestSMTP each create a new instance before sending.
    ''' </summary>
    Private WithEvents oSMTP As Quiksoft.EasyMail.SMTP.SMTP
    Dim smtpStatus As String = ""
    Dim smtpProgress As Object = 0
    Dim sSMTPErr As String = ""
    ''' <summary>
    ''' SMTPID of the last backup server tried. The backup query only selects servers with a higher
    ''' ID, and nothing in this class resets it, so it keeps its value between calls on the same
    ''' instance.
    ''' </summary>
    Dim nBackID As Integer = 0

    ''' <summary>
    ''' Declared WithEvents so that oFax_Status and oFax_CompletionStatus are raised for each fax;
    ''' SendFax creates a new instance for every number.
    ''' </summary>
    Friend WithEvents oFax As FaxmanJr.FaxmanJr
    ''' <summary>
    ''' Cleared by SendFax just before dialling and set by oFax_CompletionStatus; SendFax pumps
    ''' messages until it becomes True.
    ''' </summary>
    Dim FaxComplete As Boolean = False
    ''' <summary>
    ''' Written by oFax_CompletionStatus on every completion and read by SendFax once all numbers
    ''' have been processed.
    ''' </summary>
    Dim sFaxError As String = ""
    ''' <summary>
    ''' Created anew on each SendSMS call, so settings from one call are not carried into the next.
    ''' </summary>
    Private oSMSC As ASMSCTRLLib.SMSC

    ''' <summary>
    ''' Reads the SMS settings from the registry under sKey, sets up the SMS control, adds as much
    ''' report text as fits, then sends to each number in the semicolon-separated list after
    ''' resolving tokens. It returns True on a successful send. Every failure returns False and
    ''' fills the gError* fields.
    ''' </summary>
    Public Function SendSMS(ByVal sCellNumber As String, ByVal sMsg As String, Optional ByVal sFile As String = "") As Boolean
        Dim SMSDeviceType As String
        Dim oReg As RegistryKey = Registry.LocalMachine
        Dim oParser As New clsMarsParser
        Dim SMSDevice As String
        Dim SMSCNumber As String
        Dim SMSCDataFormat As String
        Dim SMSCPassword As String
        Dim SMSCSpeed As String
        Dim SMSCProtocol As String
        Dim SMSCSender As String
        Dim bUseUnicode As Boolean
        Dim oSMSCon As clsSMSConstants
        Dim iCount As Integer

        Try
            oUI._BusyProgress(50, "Activating SMS Engine...", False)

            oSMSC = New ASMSCTRLLib.SMSCClass

            ' The control is activated before any of its properties are set.
            oSMSC.Activate("YOUR-SMS-ACTIVATION-KEY")

            oUI._BusyProgress(70, "Configuring SMS settings..", False)

            With oUI
                SMSDevice = ._ReadRegistry(oReg, sKey, "SMSDevice", "")
                SMSCDataFormat = ._ReadRegistry(oReg, sKey, "SMSDataFormat", "")
                ' Speed is read as text with a default of 0 and parsed at the Int32.Parse call
                ' below; a non-numeric value throws there and ends in the outer Catch with a False
                ' result.
                SMSCSpeed = ._ReadRegistry(oReg, sKey, "SMSSpeed", 0)

                ' Only the exact value "GSM" selects the GSM modem path; a missing or any other
                ' value falls back to SMSC dial-up.
                If ._ReadRegistry(oReg, sKey, "SMSDeviceType", "SMSC") = "GSM" Then
                    SMSDeviceType = "GSM"
                Else
                    SMSDeviceType = "SMSC"
                End If

                SMSCNumber = ._ReadRegistry(oReg, sKey, "SMSCNumber", "")
                SMSCProtocol = ._ReadRegistry(oReg, sKey, "SMSCProtocol", "")
                ' The password is stored encrypted and is decrypted through clsMarsSecurity before
                ' use.
                SMSCPassword = oSec._Decrypt(._ReadRegistry(oReg, sKey, "SMSCPassword", ""))
                SMSCSender = ._ReadRegistry(oReg, sKey, "SMSSender", "")

                If SMSDeviceType = "GSM" Then
                    Try
                        ' The Unicode flag is read only for GSM devices, and a value that will not
                        ' convert is treated as False.
                        bUseUnicode = Convert.ToBoolean(._ReadRegistry(oReg, sKey, "UseUnicode", 0))
                    Catch
                        bUseUnicode = False
                    End Try
                End If
            End With

            Me.oSMSC.Device = SMSDevice
            Me.oSMSC.LogFile = sAppPath & "sms.log"
            Me.oSMSC.DeviceSpeed = Int32.Parse(SMSCSpeed)

            ' The comparison is lower-cased, so "Default" or "8,N,1" also match; any other value
            ' leaves DeviceSettings as the control had it.
            Select Case SMSCDataFormat.ToLower
                Case "default"
                    Me.oSMSC.DeviceSettings = ASMSCTRLLib.asDEVICE_SETTINGS.asDEVICE_SETTINGS_DEFAULT
                Case "8,n,1"
                    Me.oSMSC.DeviceSettings = ASMSCTRLLib.asDEVICE_SETTINGS.asDEVICE_SETTINGS_8n1
                Case "7,e,1"
                    Me.oSMSC.DeviceSettings = ASMSCTRLLib.asDEVICE_SETTINGS.asDEVICE_SETTINGS_7e1
            End Select

            Me.oSMSC.Sender = SMSCSender

            oUI._BusyProgress(80, "Reading report file...", False)

            If sFile.Length > 0 Then
                ' The message is given a budget of 159 characters. For example, a 40-character
                ' message leaves 119, so a space and the first 119 characters of the report file
                ' are appended (160 in all). A message of 159 or more characters gets nothing
                ' added.
                iCount = 159 - sMsg.Length

                If iCount > 0 Then sMsg &= " " & Left(ReadTextFromFile(sFile), iCount)

                ' Trimming removes the space added above when the file text is empty, and any
                ' surrounding whitespace.
                sMsg = sMsg.Trim
            End If

            oSMSC.MessageText = sMsg

            oSMSCon = New clsSMSConstants

            ' Only the exact text "UCP" selects the UCP protocol; anything else, including empty,
            ' uses the default TAP provider type.
            If SMSCProtocol = "UCP" Then
                Me.oSMSC.ProviderType = oSMSCon.asPROVIDER_TYPE_UCP
            Else
                Me.oSMSC.ProviderType = oSMSCon.asPROVIDER_TYPE_TAP_DEFAULT
            End If

            ' set the SMSC Number to dial
            Me.oSMSC.ProviderDialString = SMSCNumber

            ' An empty password leaves the provider password unset.
            If SMSCPassword.Length > 0 Then
                ' set the SMSC password 
                Me.oSMSC.ProviderPassword = SMSCPassword
            End If

            oUI._BusyProgress(95, "Sending SMS text...", False)

            ' The cell number list is split on ";", and each entry may be a literal number or a
            ' token that ResolveEmailAddress expands.
            Dim pNo() As String = sCellNumber.Split(";")
            Dim ph As String

            SendSMS = True

            For Each ph In pNo
                ' set the recipient
                Me.oSMSC.Recipient = ResolveEmailAddress(ph).Replace(";", "")

                ' Empty entries, such as the one after a trailing ";", are not sent.
                If ph.Length > 0 Then
                    ' GSM devices send through the attached modem; every other device type sends
                    ' through the message provider dialled above.
                    If SMSDeviceType <> "GSM" Then
                        Me.oSMSC.SendMessage(oSMSCon.asMESSAGE_PROVIDER)
                    Else
                        Me.oSMSC.SendMessage(oSMSCon.asMESSAGE_GSM)
                    End If

                    ' LastError is compared with the control's success constant after each
                    ' number; every number is sent to, and one failure makes the result False.
                    If Me.oSMSC.LastError <> oSMSCon.asERR_SUCCESS Then
                        Dim errNumber As Integer = Me.oSMSC.LastError

                        ' The description has the form "number (library description)", using the
                        ' control's own error text for LastError.
                        gErrorDesc = errNumber.ToString & " (" & Me.oSMSC.GetErrorDescription _
                        (Me.oSMSC.LastError) & ")"
                        gErrorNumber = -187
                        gErrorLine = 111
                        gErrorSource = "SendSMS"

                        SendSMS = False
                    End If
                End If
            Next
        Catch ex As Exception
            ' Any exception, including a bad speed value or a failing activation, ends here with
            ' the line taken from the stack trace.
            gErrorDesc = ex.Message
            gErrorNumber = Err.Number
            gErrorLine = _GetLineNumber(ex.StackTrace)
            gErrorSource = Reflection.MethodInfo.GetCurrentMethod.Name

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Works out the modem port and fax class from sDevice, resolves the fax numbers, then for each
    ''' number imports the report files into one fax file, dials, and pumps Windows messages until
    ''' the completion event arrives. It returns False on the first exception, or when the last
    ''' completion reported an error.
    ''' </summary>
    Public Function SendFax(ByVal sFaxNumber As String, ByVal sDevice As String, _
    ByVal sType As String, ByVal sFaxTo As String, ByVal sFaxFrom As String, _
    ByVal sFaxComments As String, ByVal sFile As String) As Boolean
        Dim FaxFileNames As String
        Dim sClass As String
        Dim iPort As Integer
        Dim oData As New clsMarsData

        Dim sNumber As String

        Try
            ' The port is the text after the first ":" and the class is the first space-separated
            ' word with "class" removed. For example, "Class20 COM:3" gives port 3 and class "20",
            ' which selects CD_2_0.
            iPort = CType(sDevice.Split(":")(1), Integer)
            sClass = sDevice.Split(" ")(0).ToLower.Replace("class", String.Empty)
        Catch dex As Exception
            gErrorDesc = "Could not obtain a valid device port. Please check the fax setup"
            gErrorNumber = "-104044"
            Return False
        End Try


        ' Tokens are expanded first; a "<[z]" contact token yields that contact's fax numbers.
        sFaxNumber = ResolveEmailAddress(sFaxNumber)

        Dim sSplit() As String = sFaxNumber.Split(";")

        For Each sNumber In sSplit
            If sNumber.Length > 0 Then
                Try
                    ' A fresh control per number means each fax raises its own Status and
                    ' CompletionStatus events.
                    oFax = New FaxmanJr.FaxmanJrClass

                    With oFax
                        .Port = iPort

                        ' A class other than "1", "2" or "20" leaves the control's class setting
                        ' unchanged.
                        Select Case sClass
                            Case "1"
                                .Class = FaxmanJr.FAX_DEV_CLASS.CD_1
                            Case "2"
                                .Class = FaxmanJr.FAX_DEV_CLASS.CD_2
                            Case "20"
                                .Class = FaxmanJr.FAX_DEV_CLASS.CD_2_0
                        End Select

                        ' Spaces are removed from the dial string, so "01 23 45" is dialled as
                        ' "012345".
                        .FaxNumber = sNumber.Replace(" ", String.Empty).Trim
                        .FaxResolution = FaxmanJr.Resolution.FMR_FINE
                        .UserCompany = sFaxFrom
                        .FaxCompany = sFaxTo
                        .FaxComments = sFaxComments

                        Dim sDir As String

                        ' The fax file goes in the configured temp folder, and a trailing "\" is
                        ' added when it is missing.
                        sDir = oUI._ReadRegistry(Registry.LocalMachine, sKey, "TempFolder", sAppPath & "\Output\")

                        If sDir.EndsWith("\") = False Then sDir &= "\"

                        ' Every number reuses the same Fax0.fmf name. Deleting it first makes
                        ' ImportFiles write a fresh file instead of adding to the previous one.
                        sDir &= "Fax0.fmf"

                        If IO.File.Exists(sDir) Then IO.File.Delete(sDir)

                        ' "Single" imports only sFile. "Package" imports every non-empty entry of
                        ' the shared rptFileNames array. Any other sType imports nothing.
                        If sType = "Single" Then

                            .ImportFiles(sDir, sFile)

                            .FaxFiles = sDir
                        ElseIf sType = "Package" Then
                            ' Each package file is quoted and followed by "+". For example, a.pdf
                            ' and b.pdf give "a.pdf"+"b.pdf"+ (each name in quotes) before the
                            ' last "+" is removed below.
                            FaxFileNames = String.Empty

                            For Each RptFile As String In rptFileNames
                                If RptFile.Length > 0 Then
                                    FaxFileNames &= """" & RptFile & """" & "+"
                                End If
                            Next

                            ' Removes the trailing "+" left by the loop.
                            FaxFileNames = FaxFileNames.Substring(0, FaxFileNames.Length - 1)

                            .ImportFiles(sDir, FaxFileNames)


                            .FaxFiles = sDir

                        End If

                        ' Reset just before dialling so that the wait loop below ends only on this
                        ' fax's completion event.
                        Me.FaxComplete = False

                        .SendFax()

                    End With

                    ' DoEvents lets the control's events run on this thread. The loop has no time
                    ' limit and ends only when oFax_CompletionStatus sets FaxComplete.
                    Do While Me.FaxComplete = False
                        Application.DoEvents()
                    Loop

                Catch ex As Exception

                    ' A modem that gives no response to commands gets a hardware suggestion
                    ' attached to the error.
                    Dim sSugg As String = ""

                    If ex.Message = "No Response to Command" Then
                        sSugg = "CRD was unable to connect to your Fax Modem, initikize it or receive a positive esponse from it.  Check that your modem is configured correctly and theat the modem cable is attached to the correct port and also to a phone line."
                    End If

                    gErrorDesc = ex.Message
                    gErrorNumber = Err.Number
                    gErrorSource = Reflection.MethodInfo.GetCurrentMethod.Name
                    gErrorLine = _GetLineNumber(ex.StackTrace)
                    gErrorSuggest = sSugg

                    Me.oUI._BusyProgress(0, "Ready", True)

                    ' An exception on any number stops the whole batch, so later numbers are not
                    ' dialled.
                    Return False
                End Try

            End If
        Next


        ' Each completion overwrites sFaxError, so only the error from the last completed fax is
        ' checked here.
        If Me.sFaxError.Length > 0 Then
            Dim sSugg As String = ""

            gErrorDesc = Me.sFaxError
            gErrorNumber = -507
            gErrorSource = "clsMarsMessaging.SendFax"
            gErrorLine = "97"

            ' Here the match is case-insensitive, unlike the exact match in the Catch above.
            If Me.sFaxError.ToLower.IndexOf("no response to command") > -1 Then
                sSugg = "CRD was unable to connect to your Fax Modem, initikize it or receive a positive esponse from it.  Check that your modem is configured correctly and theat the modem cable is attached to the correct port and also to a phone line."
            End If
            gErrorSuggest = sSugg

            Me.oUI._BusyProgress(0, "Ready", True)

            Return False
        Else
            Me.oUI._BusyProgress(0, "Ready", True)

            Return True
        End If
    End Function

    ''' <summary>
    ''' Sends through a CDO session, with the message wrapped in a Redemption SafeMailItem.
    ''' Unstructured On Error handling and numbered labels let Erl() report which step failed. When
    ''' the program runs as the Windows service, the mail is put in the queue instead of being
    ''' delivered. The To, CC and BCC lists are split on ";" and added with recipient types 1, 2 and
    ''' 3.
    ''' </summary>
    Public Function SendMAPI(ByVal Addresses As String, ByVal Subject As String, _
    ByVal Body As String, Optional ByVal SendType As String = "", _
    Optional ByVal Attach As String = "", _
    Optional ByVal Numattach As Integer = 0, _
    Optional ByVal Extras As String = "", _
    Optional ByVal SendCC As String = "", _
    Optional ByVal SendBCC As String = "", _
    Optional ByVal InBody As Boolean = False, _
         Optional ByVal sFormat As String = "", _
            Optional ByVal sName As String = "", _
            Optional ByVal LogFailure As Boolean = True, _
            Optional ByVal sEmbedFile As String = "") As Boolean

        ' Every runtime error from here on jumps to ErrGoTo; the numbered labels in the body are
        ' what Erl() reports there.
        On Error GoTo ErrGoTo

        ' When the program was started with command-line arguments and CRDService is "WindowsNT",
        ' the mail is queued through AddToMailQueue and True is returned without any MAPI logon.
        Dim sService As String
        Dim oCmd() As String
        Dim oMsg As MAPI.Message
        Dim oRecips As MAPI.Recipients
        Dim oSess As MAPI.Session
        Dim TotCount As Integer
        Dim oSend As Redemption.SafeMailItem
        ' The SafeMailItem is given the CDO message through its Item property, and the body,
        ' subject, attachments and Send all go through it.
        Dim oSafeMsg As Redemption.SafeMailItem
        Dim oDefaultFolder As Object
        ' Filled from index 1 using GetDelimitedWord, with the count from FindOccurence. For the
        ' To list the count is forced to at least 1, so a single address with no ";" is still
        ' added.
        Dim sSep() As String
        Dim a As Integer
        ' The embedded file's text replaces Body only when InBody is True and sEmbedFile is not
        ' empty. Otherwise Body is used if it is not Nothing.
        Dim embedReadText As String
        ' Copies a property of default folder 3 onto the message before Send, then calls
        ' DeliverNow and Cleanup after it.
        Dim mymapiutils As Redemption.MAPIUtils
        ' Holds the error text taken at ErrGoTo before any other statement can change Err.
        Dim errDesc As String

10:     sService = oUI._ReadRegistry(Registry.LocalMachine, sKey, "CRDService", "")
20:     oCmd = System.Environment.GetCommandLineArgs
30:     If oCmd.Length > 1 And sService = "WindowsNT" Then
            'if run from within crdservice, queue all emails, do not
            'deliver
40:         Me.AddToMailQueue(Addresses, Subject, Body, SendType, Attach, Numattach, _
                Extras, SendCC, SendBCC, sName, InBody, sFormat, "", "TEXT", True, "Default")

50:         Return True
        End If

70:     Dim Profile As String = _
        oUI._ReadRegistry(Registry.LocalMachine, sKey, "MAPIProfile", "")
80:     Dim Password As String = oSec._Decrypt( _
        oUI._ReadRegistry(Registry.LocalMachine, sKey, "MAPIPassword", ""))
90:     Dim [Type] As String = _
        oUI._ReadRegistry(Registry.LocalMachine, sKey, "MAPIType", "")
100:    Dim sServerEmailAlias As String = _
        oUI._ReadRegistry(Registry.LocalMachine, sKey, "MAPIAlias", "")
110:    Dim sServerAddress As String = _
        oUI._ReadRegistry(Registry.LocalMachine, sKey, "MAPIServer", "")
120:    Dim sRetry As Boolean = Convert.ToBoolean(Convert.ToInt32(oUI._ReadRegistry(Registry.LocalMachine, sKey, "EmailRetry", 0)))

130:    oSess = New MAPI.Session

140:    If [Type] = "Single" Then
150:        oSess.Logon(Profile, Password, False, True)
160:    Else
170:        oSess.Logon(, , , True, , True, sServerAddress & vbLf & sServerEmailAlias)
180:    End If

        'Add the new message to the Outbox folder
190:    oMsg = oSess.Outbox.Messages.Add

        'Declare and define a Recipient component
200:    oRecips = oMsg.Recipients

210:    oSend = New Redemption.SafeMailItem
220:    oSafeMsg = oSend
230:    oDefaultFolder = oSess.GetDefaultFolder(3).ID
240:    oSafeMsg.Fields(&HE01000B) = True
250:    oSafeMsg.Item = oMsg

260:    TotCount = FindOccurence(Addresses, ";")
270:    If TotCount = 0 Then TotCount = 1
280:    ReDim sSep(TotCount)

290:    For a = 1 To TotCount
300:        sSep(a) = GetDelimitedWord(Addresses, a, ";")
310:        oRecips.Add(sSep(a), , 1)
320:    Next

        ' if SendCC
330:    If SendCC <> "" Then
340:        TotCount = FindOccurence(SendCC, ";")
350:        ReDim sSep(TotCount)

360:        For a = 1 To TotCount
370:            sSep(a) = GetDelimitedWord(SendCC, a, ";")
380:            oRecips.Add(sSep(a), , 2)
390:        Next
400:    End If

        ' if SendBCC
410:    If SendBCC <> "" Then
420:        TotCount = FindOccurence(SendBCC, ";")
430:        ReDim sSep(TotCount)

440:        For a = 1 To TotCount
450:            sSep(a) = GetDelimitedWord(SendBCC, a, ";")
460:            oRecips.Add(sSep(a), , 3)
470:        Next
480:    End If

        'Sets the subject and Text
490:    If InBody = True And sEmbedFile.Length > 0 Then
500:        embedReadText = ReadTextFromFile(sEmbedFile)
510:        oSafeMsg.Text = embedReadText
520:    Else
530:        If Not Body Is Nothing Then oSafeMsg.Text = Body
540:    End If

550:    oSafeMsg.Subject = Subject

560:    If SendType = "Single" Then
570:        For Each sValue As String In Attach.Split(";")
580:            If sValue.Length > 0 Then oSafeMsg.Attachments.Add(sValue)
590:        Next
600:    ElseIf SendType = "Package" Then
610:        For Each s As String In rptFileNames
620:            If s.Length > 0 Then oSafeMsg.Attachments.Add(s)
630:        Next
640:    End If

650:    If Extras <> "" Then
660:        For Each sValue As String In Extras.Split(";")
670:            If sValue.Length > 0 Then
680:                If sValue.EndsWith("*.*") Then
690:                    For Each file As String In IO.Directory.GetFiles(GetDirectory(sValue))
700:                        oSafeMsg.Attachments.Add(file)
710:                    Next
720:                Else
730:                    oSafeMsg.Attachments.Add(sValue)
740:                End If
750:            End If
760:        Next
770:    End If

780:    mymapiutils = New Redemption.MAPIUtils

790:    mymapiutils.HrSetOneProp(oMsg, &HE0A0102, mymapiutils.HrGetOneProp(oSess.GetDefaultFolder(3), &HFFF0102), False)

800:    oSafeMsg.Send()

810:    mymapiutils.DeliverNow(0, 0)

820:    mymapiutils.Cleanup()
825:    oSess.Logoff()

830:    oSafeMsg = Nothing
840:    oSend = Nothing
850:    oMsg = Nothing
860:    oSess = Nothing
870:    mymapiutils = Nothing

880:    oUI._BusyProgress(0, "Ready", True)

890:    SendMAPI = True
900:    Exit Function

' Reached on any failure after On Error is set. The mail is queued only when LogFailure is True
' and the EmailRetry registry value was non-zero. ProcessEmailQueue calls with LogFailure False,
' so a replayed mail is never queued a second time.
ErrGoTo:
        SendMAPI = False

        ' Err.Description is captured first, because later calls could overwrite Err.
        errDesc = Err.Description

        ' An error raised before EmailRetry is read leaves sRetry False, so such a failure is
        ' reported but not queued.
        If LogFailure = True And sRetry = True Then
            Me.AddToMailQueue(Addresses, Subject, Body, SendType, Attach, Numattach, _
Extras, SendCC, SendBCC, sName, InBody, sFormat, errDesc, "TEXT", True, "Default")
            gErrorDesc = SendType & " Schedule:" & sName & "Report(s) were produced successfully but email to " & Addresses & " failed with the following error: " & errDesc
            gErrorSource = "SendMAPI"
            gErrorNumber = -214790210
            ' Erl() gives the last numbered label reached before the error, which places the
            ' failure within the steps above.
            gErrorLine = Erl()
        Else
            gErrorDesc = SendType & " Schedule:" & sName & "Report(s) were produced successfully but email to " & Addresses & " failed with the following error: " & errDesc
            gErrorNumber = -214790210

            gErrorSource = "SendMAPI"
            gErrorLine = Erl()

        End If

        ' The session and the MAPI utilities are released on failure too.
        On Error GoTo -1
        On Error Resume Next
        mymapiutils.Cleanup()
        oSess.Logoff()

        Return False

    End Function

    ''' <summary>
    ''' Checks POP3 credentials by connecting, logging in and disconnecting. SendSMTP uses it to
    ''' confirm the CRDMAIL account before sending.
    ''' </summary>
    Public Function _Pop3Login(ByVal sUser As String, ByVal sPassword As String, _
    ByVal sServer As String) As Boolean
        Dim oPop As New Quiksoft.EasyMail.POP3.POP3

        ' The license is set before the POP3 object is used.
        Quiksoft.EasyMail.POP3.License.Key = "YOUR-EASYMAIL-LICENSE-KEY"

        Try


            ' Any failure to connect or log in throws and ends up returning False.
            oPop.Connect(sServer)

            oPop.Login(sUser, sPassword, Quiksoft.EasyMail.POP3.AuthMode.AuthLogin)

            oPop.Disconnect()

            Return True
        Catch ex As Exception
            ' Disconnecting can itself fail when the connection never opened, so that error is
            ' ignored.
            Try
                oPop.Disconnect()
            Catch

            End Try

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Finds the server settings (the registry for "Default", a named SMTPServers row, or the fixed
    ''' CRDMAIL host), builds a Quiksoft EasyMail message, and sends it. If an SMTP-type send fails,
    ''' it calls itself with the next backup server. If that also fails, it attaches a suggestion
    ''' and, when LogFailure and the EmailRetry setting allow, queues the mail. A successful send is
    ''' written to EmailLog. The variable a is updated before each step as a progress marker.
    ''' </summary>
    Public Function SendSMTP(ByVal Addresses As String, ByVal Subject As String, ByVal Body As String, Optional ByVal SendType As String = "", Optional ByVal Attach As String = "", _
             Optional ByVal Numattach As Integer = 0, _
             Optional ByVal Extras As String = "", _
             Optional ByVal SendCC As String = "", _
             Optional ByVal SendBCC As String = "", _
            Optional ByVal sName As String = "", _
            Optional ByVal InBody As Boolean = False, _
            Optional ByVal sFormat As String = "", _
            Optional ByVal LogFailure As Boolean = True, Optional ByVal IncludeAttach As Boolean = True, Optional ByVal MailFormat As String = "TEXT", Optional ByVal SMTPName As String = "Default", Optional ByVal sEmbedFile As String = "") As Boolean

        ' oDefault is never assigned, so it passes Nothing as the registry default for missing
        ' values.
        Dim oDefault As Object
        Dim sSQL As String
        Dim nRetry As Integer
        Dim sServerAddress As String
        Dim sServerAuth As String
        Dim sServerPassword As String
        ' Holds the timeout in seconds read from SMTPTimeout or the smtptimeout column; it is
        ' later put into oTo.Timeout.
        Dim nServerTimeout As Integer
        Dim sServerSend As String
        Dim sServerReply As String
        Dim sAttach As String = ""
        Dim CharSetEncoding As String
        Dim bHandle As Boolean
        Dim sSuggestion As String
        Dim a As Integer = 10

        Quiksoft.EasyMail.SMTP.License.Key = "YOUR-EASYMAIL-LICENSE-KEY"
        a = 20

        Try
            a = 30
            a = 40

            ' EmailRetry defaults to "1". Any non-zero number enables queuing, and a value that
            ' will not convert also enables it through the Catch.
            nRetry = CInt(oUI._ReadRegistry(Registry.LocalMachine, sKey, "EmailRetry", "1"))
            a = 50
            bHandle = Convert.ToBoolean(nRetry)
        Catch
            a = 60
            bHandle = True
        End Try
        a = 70

        SMTPErr = ""
        a = 80
        a = 90
        ' Only the SMTP type reads stored settings. CRDMAIL uses the fixed host below. Any other
        ' type leaves the server fields empty before the send is attempted.
        If MailType = gMailType.SMTP Then
            a = 100

            ' A named server skips ahead to load its row from SMTPServers; "Default" reads the
            ' registry.
            If SMTPName <> "Default" Then
                GoTo nextstep
            End If
' Also the fallback target when a named server has no row or its lookup throws, so a missing name
' still sends with the default settings.
normal:
            a = 110

            sServerAddress = oUI._ReadRegistry(Registry.LocalMachine, sKey, "SMTPServer", oDefault)
            a = 120

            sServerSend = oUI._ReadRegistry(Registry.LocalMachine, sKey, "SMTPSenderName", "")
            a = 130

            sServerAuth = oUI._ReadRegistry(Registry.LocalMachine, sKey, "SMTPUserID", "")
            a = 160

            ' The stored password is decrypted through clsMarsSecurity.
            sServerPassword = oSec._Decrypt(oUI._ReadRegistry(Registry.LocalMachine, sKey, "SMTPPassword", ""))
            a = 170

            sServerReply = oUI._ReadRegistry(Registry.LocalMachine, sKey, "SMTPSenderAddress", "")
            a = 171

            ' Any value other than "US-ASCII" later switches the message, and any imported HTML
            ' body, to shift_jis.
            CharSetEncoding = oUI._ReadRegistry(Registry.LocalMachine, sKey, "CharSetEncoding", "US-ASCII")

            Try
                a = 180
                ' A non-numeric timeout falls back to 30 seconds.
                nServerTimeout = oUI._ReadRegistry(Registry.LocalMachine, sKey, "SMTPTimeout", "30")
            Catch
                a = 190
                nServerTimeout = 30
            End Try

            ' The default settings are complete, so the SMTPServers lookup is skipped.
            GoTo step2
nextstep:
            a = 200

            a = 210

            a = 220
            Dim oData As New clsMarsData
            a = 230

            ' The name is escaped with SQLPrepare before it is placed in the query.
            sSQL = "SELECT * FROM SMTPServers WHERE SMTPName = '" & _
            SQLPrepare(SMTPName) & "'"
            a = 240

            ' A forward-only recordset is enough because only the first matching row is read.
            Dim oRs As ADODB.Recordset = oData._GetData(sSQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            Try
                a = 250
                If oRs.EOF = False Then
                    a = 260
                    sServerAddress = oRs("smtpserver").Value
                    a = 270
                    sServerSend = oRs("smtpsendername").Value
                    a = 280
                    sServerAuth = oRs("smtpuser").Value
                    a = 290
                    ' The table's password column is decrypted with the shared Decrypt helper and
                    ' a fixed passphrase, not with clsMarsSecurity.
                    sServerPassword = Decrypt(oRs("smtppassword").Value, "KalEidoscOpe")
                    a = 300
                    sServerReply = oRs("smtpsenderaddress").Value
                    a = 310
                    nServerTimeout = oRs("smtptimeout").Value
                Else
                    ' No row for the name: the recordset is closed and the registry settings are
                    ' used.
                    a = 320
                    oRs.Close()
                    a = 330
                    GoTo normal
                End If

                a = 350
                oRs.Close()
            Catch ex As Exception
                a = 360
                ' Any error while reading the row's columns also falls back to the registry
                ' settings.
                GoTo normal
            End Try
step2:

        ElseIf MailType = gMailType.CRDMAIL Then
            ' CRDMAIL uses a fixed host and the reply address from CRDAddress, with a 120-second
            ' timeout.
            a = 370
            sServerAddress = "mail.hosted-mailer.example"
            a = 380
            sServerReply = oUI._ReadRegistry(Registry.LocalMachine, sKey, "CRDAddress", "")
            a = 390
            ' Evaluation editions use fixed evaluation credentials. Other editions use CustID as
            ' both the account and the password, and read the sender name from CRDSender.
            If gnEdition = gEdition.EVALUATION Then
                a = 400
                sServerPassword = "YOUR-EVALUATION-PASSWORD"
                a = 410
                sServerAuth = "evaluation@hosted-mailer.example"
            Else
                a = 420
                sServerAuth = CustID & "@hosted-mailer.example"
                a = 430
                sServerPassword = CustID
                a = 440
                sServerSend = oUI._ReadRegistry(Registry.LocalMachine, sKey, "CRDSender", oDefault)
            End If
            a = 450
            nServerTimeout = 120
        End If

        Try

            a = 460
            ' For CRDMAIL the account is checked with a POP3 login first, and a failure is raised
            ' as an exception with an activation hint. The credentials are then cleared so that
            ' the SMTP session below uses no authentication.
            If MailType = gMailType.CRDMAIL Then
                a = 470
                If Me._Pop3Login(sServerAuth, sServerPassword, sServerAddress) = False Then
                    a = 480
                    Throw New Exception("Could not log into CRDMail Server. Please make sure that you have activated your CRDMail Account")
                End If
                a = 500
                sServerAuth = String.Empty
                a = 510
                sServerPassword = String.Empty
            End If

            '*************SMTP Method Here***************
            a = 520
            ' With no sender name configured, the reply address is also used as the display name.
            If sServerSend = "" Then sServerSend = sServerReply

            a = 530
            ' A new SMTP object for every send keeps servers added by an earlier call out of this
            ' one; Reset is also called after each send.
            Me.oSMTP = New Quiksoft.EasyMail.SMTP.SMTP

            a = 540
            ' The server object is added to oSMTP only after the whole message has been built.
            Dim oTo As Quiksoft.EasyMail.SMTP.SMTPServer = New Quiksoft.EasyMail.SMTP.SMTPServer(sServerAddress)

            a = 550
            Dim oMsg As Quiksoft.EasyMail.SMTP.EmailMessage = New Quiksoft.EasyMail.SMTP.EmailMessage

            a = 560
            With oMsg
                a = 570
                .From.Email = sServerReply
                a = 580
                .From.Name = sServerSend
                a = 590
                .ReplyTo = sServerReply

                a = 600
                ' The To list is split on ";" and empty entries are skipped. Each address is also
                ' used as its own display name.
                Dim sAddresses() As String = Addresses.Split(";")
                Dim sAdd As String

                For Each sAdd In sAddresses
                    a = 610
                    If sAdd.Length > 0 Then
                        a = 620
                        .Recipients.Add(sAdd, sAdd, Quiksoft.EasyMail.SMTP.RecipientType.MessageTo)
                        a = 630
                    End If
                    a = 640
                Next

                Try
                    a = 641
                    ' Appends a timestamped line to email_debug.log in the application folder; a
                    ' failure to write it is ignored.
                    SaveTextToFile(Now & " Addresses for email: " & Addresses, sAppPath & "email_debug.log", "", True)
                Catch
                End Try

                a = 650
                ' CC and BCC follow the same split-and-skip-empties rule as the To list.
                If SendCC.Length > 0 Then
                    a = 660
                    Dim sAddresses2() As String = SendCC.Split(";")
                    Dim sAdd2 As String

                    For Each sAdd2 In sAddresses2
                        a = 670
                        If sAdd2.Length > 0 Then
                            a = 680
                            .Recipients.Add(sAdd2, sAdd2, Quiksoft.EasyMail.SMTP.RecipientType.CC)
                            a = 690
                        End If
                        a = 700

                    Next
                End If

                a = 710
                If SendBCC.Length > 0 Then
                    a = 720
                    Dim sAddresses2() As String = SendBCC.Split(";")
                    Dim sAdd2 As String

                    For Each sAdd2 In sAddresses2
                        a = 730
                        If sAdd2.Length > 0 Then
                            a = 740
                            .Recipients.Add(sAdd2, sAdd2, Quiksoft.EasyMail.SMTP.RecipientType.BCC)
                            a = 750
                        End If
                        a = 760
                    Next
                    a = 770
                End If

                a = 780
                ' Login authentication is used only when an account name is present. CRDMAIL
                ' always gets AuthNone because its credentials were cleared above.
                If sServerAuth.Length > 0 Then
                    a = 790
                    oTo.AuthMode = Quiksoft.EasyMail.SMTP.SMTPAuthMode.AuthLogin
                    a = 800
                    oTo.Account = sServerAuth
                    a = 810
                    oTo.Password = sServerPassword
                    a = 820
                Else
                    a = 830
                    oTo.AuthMode = Quiksoft.EasyMail.SMTP.SMTPAuthMode.AuthNone
                    a = 840
                End If

                a = 850
                ' A zero or negative timeout falls back to 30 seconds.
                If nServerTimeout > 0 Then
                    a = 860
                    oTo.Timeout = nServerTimeout
                    a = 870
                Else
                    a = 890
                    oTo.Timeout = 30
                    a = 900
                End If
                a = 910
                ' "Single" attaches the files in Attach only when IncludeAttach is True. "Package"
                ' attaches every entry of the shared rptFileNames array. Extras are attached in
                ' either case.
                If SendType = "Single" Then
                    a = 920
                    If IncludeAttach = True And Attach.Length > 0 Then
                        a = 930
                        sAttach = Attach
                        a = 940
                        For Each s As String In Attach.Split(";")
                            a = 950
                            If s.Length > 0 Then .Attachments.Add(s)
                            a = 960
                        Next
                        a = 970
                    End If
                    a = 980
                ElseIf SendType = "Package" Then
                    a = 990
                    ' Package entries are added without the empty check used for Single, so every
                    ' element of rptFileNames must be a real path.
                    For Each RptFile As String In rptFileNames
                        a = 1000
                        oMsg.Attachments.Add(RptFile)
                        a = 1010
                    Next
                    a = 1020
                End If
                a = 1030
                If Extras.Length > 0 Then
                    a = 1040
                    Dim sExtras() As String = Extras.Split(";")
                    Dim sExtra As String

                    For Each sExtra In sExtras
                        a = 1050
                        If sExtra.Length > 0 Then

                            a = 1060
                            ' An entry ending in "*.*" attaches every file in the folder that
                            ' GetDirectory extracts from it, and does not look into subfolders.
                            If sExtra.EndsWith("*.*") Then
                                a = 1070
                                For Each file As String In _
                                IO.Directory.GetFiles(GetDirectory(sExtra))
                                    a = 1080
                                    .Attachments.Add(file)
                                    a = 1090
                                Next
                                a = 1100
                            Else
                                a = 1110
                                .Attachments.Add(sExtra)
                                a = 1120
                            End If
                            a = 1130
                        End If
                        a = 1140
                    Next
                    a = 1150
                End If
                a = 1160
                .Subject = Subject
                a = 1170

                ' TEXT mail uses Body, or the embedded file's text when InBody is True. Any other
                ' MailFormat builds an HTML body.
                If MailFormat = "TEXT" Then
                    a = 1180
                    If InBody = False Then
                        a = 1190
                        .BodyParts.Add(Body, Quiksoft.EasyMail.SMTP.BodyPartFormat.Text)
                        a = 1200
                    Else
                        a = 1210
                        Dim sEmBody As String

                        a = 1220
                        Dim oText As Quiksoft.EasyMail.SMTP.BodyPart = New Quiksoft.EasyMail.SMTP.BodyPart
                        a = 1230
                        sEmBody = ReadTextFromFile(sEmbedFile)
                        a = 1240
                        oText.Format = Quiksoft.EasyMail.SMTP.BodyPartFormat.Text
                        a = 1250
                        oText.Body = sEmBody
                        a = 1260
                        .BodyParts.Add(oText)
                        a = 1270
                    End If
                    a = 1280
                Else
                    a = 1290

                    ' The HTML body comes from the embedded file when InBody is True and a file is
                    ' given; otherwise Body is used as HTML.
                    If InBody = True And sEmbedFile.Length > 0 Then
                        a = 1300

                        Try
                            Dim sEmBody As String
                            a = 1311

                            ' For a non-ASCII charset the file on disk is rewritten with its
                            ' "charset=UTF-8" declaration changed to shift_jis before import, so
                            ' the change persists in the file.
                            If CharSetEncoding <> "US-ASCII" Then
                                a = 1312
                                a = 1313
                                sEmBody = ReadTextFromFile(sEmbedFile)
                                a = 1314
                                sEmBody = sEmBody.Replace("charset=UTF-8", "charset=shift_jis")
                                a = 1315
                                SaveTextToFile(sEmBody, sEmbedFile, "", False)
                                a = 1316
                            End If
                            a = 1317
                            a = 1318
                            ' ImportBody brings in the HTML file. If the import throws, the Catch
                            ' below builds the body by hand.
                            .ImportBody(sEmbedFile, Quiksoft.EasyMail.SMTP.BodyPartFormat.HTML, Quiksoft.EasyMail.SMTP.ImportBodyFlags.Default)
                            a = 1320
                        Catch
                            ' Fallback: the file's text becomes the HTML body part, and every file
                            ' in the same folder that does not end in ".htm" is attached. For
                            ' example, a folder holding report.htm and chart1.png gives the HTML
                            ' body plus chart1.png as an attachment.
                            a = 1330
                            a = 1340
                            Dim oText As Quiksoft.EasyMail.SMTP.BodyPart = New Quiksoft.EasyMail.SMTP.BodyPart
                            Dim sEmBody As String

                            a = 1350
                            sEmBody = ReadTextFromFile(sEmbedFile)

                            If CharSetEncoding <> "US-ASCII" Then sEmBody = sEmBody.Replace("charset=UTF-8", "charset=shift_jis")

                            a = 1360
                            oText.Format = Quiksoft.EasyMail.SMTP.BodyPartFormat.HTML
                            a = 1370
                            oText.Body = sEmBody

                            a = 1380
                            .BodyParts.Add(oText)
                            a = 1381

                            ' Files are compared in lower case, so .HTM files are also left out;
                            ' .html files are attached.
                            For Each file As String In IO.Directory.GetFiles(GetDirectory(sEmbedFile))
                                a = 1382
                                If file.ToLower.EndsWith(".htm") = False Then
                                    a = 1383
                                    .Attachments.Add(file)
                                    a = 1384
                                End If
                                a = 1385
                            Next
                            a = 1390
                        End Try

                        a = 1400
                    Else
                        a = 1410
                        Dim oText As Quiksoft.EasyMail.SMTP.BodyPart = New Quiksoft.EasyMail.SMTP.BodyPart
                        a = 1420
                        oText.Format = Quiksoft.EasyMail.SMTP.BodyPartFormat.HTML
                        a = 1430
                        oText.Body = Body
                        a = 1440
                        .BodyParts.Add(oText)
                        a = 1450
                    End If
                    a = 1460
                End If
                a = 1470
                oSMTP.SMTPServers.Add(oTo)

                ' Any configured charset other than US-ASCII, including UTF-8, sets shift_jis on
                ' the whole message.
                If CharSetEncoding <> "US-ASCII" Then
                    a = 1472
                    oMsg.CharsetEncoding = Encoding.GetEncoding("shift_jis")
                End If
                a = 1480

                ' Progress during the send arrives through oSMTP_SMTPStatus.
                oSMTP.Send(oMsg)
                a = 1490
            End With
            a = 1500

            oUI._BusyProgress(100, "", True)
            a = 1510

            ' Only successful sends are logged, under the original To list and schedule name.
            EmailLog(Addresses, Subject, sName)
            a = 1520
            ' Reset clears the server list and state so the object does not carry them into
            ' another use.
            oSMTP.Reset()
            a = 1530
            Return True
        Catch ex As Exception
            a = 1540
            Try
                oSMTP.Reset()
            Catch
            End Try
            a = 1550
            ' Only the SMTP type tries backup servers; CRDMAIL failures go straight to the
            ' suggestion and queue steps.
            If MailType = gMailType.SMTP Then
                a = 1560


                a = 1570
                Dim oData As New clsMarsData
                a = 1580
                Dim sTmp As String
                a = 1590

                ' The query asks for backup rows with an SMTPID above the last one tried, and the
                ' first row returned is used. For example, with backups 3 and 7 and nBackID 0,
                ' server 3 is tried; if it fails, that nested call looks for IDs above 3 and tries
                ' 7.
                sTmp = "SELECT * FROM SMTPServers WHERE SMTPID >" & nBackID & " AND IsBackup = 1"
                a = 1600
                Dim oRs As ADODB.Recordset = oData._GetData(sTmp, ADODB.CursorTypeEnum.adOpenForwardOnly)

                a = 1610
                If oRs.EOF = False Then
                    a = 1620
                    ' Recording the ID before the nested call stops the same backup from being
                    ' chosen again by the nested failure path.
                    nBackID = oRs("smtpid").Value
                    a = 1630
                    Me.oUI._BusyProgress(50, "Using backup SMTP server [" & oRs("smtpname").Value & "]", False)
                    a = 1640
                    ' The nested call passes LogFailure False, so only this outermost call queues
                    ' the mail. The queued row keeps the original SMTPName.
                    If SendSMTP(Addresses, Subject, Body, SendType, Attach, Numattach, Extras, SendCC, SendBCC, sName, InBody, sFormat, False, IncludeAttach, MailFormat, oRs("smtpname").Value, sEmbedFile) = True Then
                        a = 1650
                        oRs.Close()
                        a = 1660
                        Return True
                    End If
                    a = 1680
                End If
                a = 1690
                oRs.Close()
                a = 1700
            End If
            a = 1710
            sSuggestion = ""
            a = 1720
            ' The suggestion is chosen by matching the server's error text; the first match in
            ' this order wins.
            If ex.Message.IndexOf("503 AUTH") > -1 Or ex.Message.ToLower.IndexOf("authentication") > -1 Then
                a = 1730
                sSuggestion = "Your SMTP server is not configured to use a username, password or both. Please remove the username and password and try again"
                a = 1740
            ElseIf ex.Message.IndexOf("535 authorization failed") > -1 Or ex.Message.IndexOf("not implemented") > -1 Then
                a = 1750
                sSuggestion = "Please check the provided userid and password. Also, some SMTP servers are not configured to use a username, password or both."
                a = 1760
            ElseIf ex.Message.IndexOf("GetHostByName") > -1 Then
                a = 1770
                sSuggestion = "CRD cannot find a connection to your server.  Please ensure that you have a connection to your server, or that the mail server name has been entered correctly."
                a = 1780
            ElseIf ex.Message.IndexOf("Administrative prohibition") > -1 Then
                a = 1790
                sSuggestion = "This message has been retrun by your SMTP server. Please speak to you email administrator to enausre that you have the required permissions.  Also ensure that your SMTP server allows relaying"
            ElseIf ex.Message.ToLower.IndexOf("message size exceeds fixed maximum") > -1 Then
                sSuggestion = "Your SMTP server has placed a liimit on the size of email that can be sent using your account.  Please approach your SMTP server administrator to raise this limit, or try zipping the files before sending."
                a = 1800
            Else
                a = 1810
                sSuggestion = ""
            End If

            a = 1820
            ' Queuing needs both the caller's LogFailure and the EmailRetry setting. The error
            ' fields are filled either way, so the caller sees the failure.
            If LogFailure = True And bHandle = True Then

                a = 1830
                Me.AddToMailQueue(Addresses, Subject, Body, SendType, Attach, Numattach, _
Extras, SendCC, SendBCC, sName, InBody, sFormat, ex.Message, MailFormat, IncludeAttach, SMTPName)
                a = 1840
                gErrorDesc = SendType & " Schedule:" & sName & "Report(s) were produced successfully but email failed with the following error: " & ex.Message
                a = 1850
                gErrorNumber = Err.Number
                a = 1860
                gErrorSource = Reflection.MethodInfo.GetCurrentMethod.Name
                a = 1870
                gErrorLine = Erl()
                a = 1880
                gErrorSuggest = sSuggestion
            Else
                a = 1890
                gErrorDesc = SendType & " Schedule:" & sName & "Report(s) produced successfully but email failed with the " _
                    & "following error: " & ex.Message
                a = 1900
                gErrorNumber = Err.Number
                a = 1910
                gErrorSource = Reflection.MethodInfo.GetCurrentMethod.Name
                a = 1920
                gErrorLine = Erl()
                a = 1930
                gErrorSuggest = sSuggestion
                a = 1940
            End If

            a = 1950
            Return False
        End Try

    End Function

    Public Function FTPReport(ByVal sServerName As String, ByVal sUserID As String, _
    ByVal sPassword As String, ByVal sFilename As String, ByVal sPath As String, ByVal sTitle As String) As Boolean
        Dim oFTP As NIBLACK.ASPFTP = New NIBLACK.ASPFTP

        oFTP.sServerName = Replace(sServerName, "ftp://", "")
        oFTP.sUserID = sUserID
        oFTP.sPassword = sPassword

        ' The folder is changed and the transfer type set only after a successful connection. The
        ' upload result alone decides the return value.
        If oFTP.bConnect() Then
            oFTP.bSetCurrentDir(sPath)
            oFTP.lTransferType = 1
            If oFTP.bPutFile(sFilename, ExtractFileName(sFilename)) Then
                FTPReport = True
            Else
                FTPReport = False
                ' A failed upload records the library's error text with its own error number.
                gErrorDesc = "Put Failed: " & oFTP.sError
                gErrorNumber = -24051976
            End If

            oFTP = Nothing
        Else
            FTPReport = False

            Dim sErr As String = oFTP.sError & ": Connection failure. " & _
            oFTP.sErrorDesc
        End If
    End Function

    ''' <summary>
    ''' Logs on with the MAPI profile and the encrypted password stored under the product's registry
    ''' key, opens the address book dialog, and appends each chosen recipient's name followed by ";"
    ''' to the text box.
    ''' </summary>
    Public Sub OutlookAddresses(ByVal txtBox As TextBox)
        Dim sAlias As Object
        Dim nCount As Integer
        Dim oAttach As MAPI.Field
        Dim oMsg As MAPI.Message
        Dim oResolve As MAPI.Recipient
        Dim oSess As MAPI.Session
        Dim oSec As clsMarsSecurity
        Dim Password As String
        Dim sProfile As String

        Try
            oSec = New clsMarsSecurity
            sAlias = &H800F101E

            ' These settings are read from a path built from Application.ProductName rather than
            ' from sKey.
            sProfile = oUI._ReadRegistry(Registry.LocalMachine, "Software\SelreTor\" & Application.ProductName, "MAPIProfile", "")
            Password = oSec._Decrypt(oUI._ReadRegistry(Registry.LocalMachine, "Software\SelreTor\" & Application.ProductName, "MAPIPassword", ""))

            oSess = CreateObject("MAPI.Session")
            oSess.Logon(sProfile, Password, False, True)

            oMsg = oSess.Outbox.Messages.Add
            ' The Outbox message only holds the recipients chosen in the dialog; it is not sent
            ' here.
            oMsg.Recipients = oSess.AddressBook(, , False)

            ' CDO collections start at 1, so the loop runs from 1 to Count.
            For nCount = 1 To oMsg.Recipients.Count
                txtBox.Text &= oMsg.Recipients(nCount).Name & ";"
            Next

            oSess = Nothing
            oMsg = Nothing
            oResolve = Nothing
            oAttach = Nothing

        Catch ex As Exception
            ' A logon failure is reported with a short message. A user cancel ends quietly. Any
            ' other error is reported with instructions for installing CDO.
            If ex.Message Like "*MAPI_E_LOGON_FAILED*" Then
                _ErrorHandle("Logon into MAPI system failed.", Err.Number, _
                Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
                Exit Sub
            ElseIf ex.Message.ToLower.IndexOf("user_cancel") > -1 Then
                Exit Sub
            End If

            Dim sTemp As String = "Error initialising Collaborative Data Objects (CDO)." & vbCrLf & _
            "CDO might not be installed correctly on your pc." & vbCrLf & _
            "You can install CDO from your Microsoft Office as follows:" & vbCrLf & _
            "1. Run your Office Setup" & vbCrLf & _
            "2. Select 'Add or Remove Features'..." & vbCrLf & _
            "3. In the next screen, Open the 'Microsoft Outlook for Windows' node" & vbCrLf & _
            "4. Open 'Collaboration Data Objects' and select 'Run from My Computer'" & vbCrLf & _
            "5. Click the 'Update' button"

            _ErrorHandle(sTemp, Err.Number, Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
            Return
        End Try

        Return

    End Sub

    ''' <summary>
    ''' Writes one EmailLog row per sent mail, with a new ID and the current time formatted by
    ''' ConDateTime.
    ''' </summary>
    Public Sub EmailLog(ByVal SendTo As String, ByVal Subject As String, _
      Optional ByVal sName As String = "")
        ' Resume Next means a logging failure never stops the send that called it.
        On Error Resume Next
        Dim oData As New clsMarsData
        Dim sCols As String
        Dim sVals As String
        Dim sSQL As String

        sCols = "LogID,ScheduleName,SendTo,Subject,DateSent"


        ' Single quotes are doubled so names and subjects containing apostrophes stay inside their
        ' SQL literals.
        sVals = oData._CreateDataID() & _
        ",'" & sName.Replace("'", "''") & "','" & SendTo.Replace("'", "''") & _
        "','" & Subject.Replace("'", "''") & "', '" & ConDateTime(Date.Now) & "'"

        sSQL = "INSERT INTO EmailLog (" & sCols & ") VALUES (" & sVals & ")"

        oData._WriteData(sSQL, False, False)
    End Sub

    ''' <summary>
    ''' Stores a failed or deferred mail in SendWait for ProcessEmailQueue. Attachments and package
    ''' files are first copied under TempFolder\EmailQueue, so the queued mail does not depend on
    ''' the original output files still existing.
    ''' </summary>
    Public Sub AddToMailQueue(ByVal Addresses As String, ByVal Subject As String, _
        ByVal Body As String, ByVal SendType As String, _
        Optional ByVal Attach As String = "", _
        Optional ByVal Numattach As Integer = 0, _
        Optional ByVal Extras As String = "", _
        Optional ByVal SendCC As String = "", _
        Optional ByVal SendBCC As String = "", _
        Optional ByVal sName As String = "", _
        Optional ByVal InBody As Boolean = False, _
             Optional ByVal sFormat As String = "", Optional ByVal sError As String = "", Optional ByVal MailFormat As String = "TEXT", Optional ByVal IncludeAttach As Boolean = True, Optional ByVal SMTPName As String = "Default")

        Dim oData As New clsMarsData
        Dim sSQL As String
        Dim sCols As String
        Dim sVals As String
        ' Defaults to the Output folder under the application path, and a trailing "\" is added
        ' when it is missing.
        Dim sOutput As String = oUI._ReadRegistry(Registry.LocalMachine, sKey, "TempFolder", sAppPath & "Output\")
        Dim sMailQueue As String
        Dim sFileList As String
        Dim sAttach As String
        Dim sFilename As String

        If sOutput.EndsWith("\") = False Then sOutput &= "\"

        sMailQueue = sOutput & "EmailQueue\"

        If IO.Directory.Exists(sMailQueue) = False Then IO.Directory.CreateDirectory(sMailQueue)

        ' Attach files are copied into a new {ID} folder, and Attach is replaced by the
        ' semicolon-terminated list of the copies.
        If Attach.Length > 0 Then
            sMailQueue &= "{" & oData._CreateDataID & "}\"
            IO.Directory.CreateDirectory(sMailQueue)
            For Each s As String In Attach.Split(";")
                If s.Length > 0 Then
                    sFilename = ExtractFileName(s)
                    IO.File.Copy(s, sMailQueue & sFilename)
                    sAttach &= sMailQueue & sFilename & ";"
                End If
            Next

            Attach = sAttach
        End If

        ' Package files get a second {ID} folder. When attachments were also copied, sMailQueue
        ' still points at the first one, so the new folder is created inside it, for example
        ' EmailQueue\{id1}\{id2}\.
        If rptFileNames Is Nothing = False Then
            sMailQueue &= "{" & oData._CreateDataID & "}\"
            IO.Directory.CreateDirectory(sMailQueue)

            For Each s As String In rptFileNames

                sFilename = ExtractFileName(s)

                IO.File.Copy(s, sMailQueue & sFilename)

                s = sMailQueue & sFilename

                ' Copied package paths are joined with "|" and a trailing "|"; ProcessEmailQueue
                ' splits on "|" and skips empty entries.
                sFileList &= s & "|"

            Next

        End If


        sCols = "QueueNumber,Addresses,Subject,Body,SendType,Attach,NumAttach,Extras," & _
        "SendCC,SendBcc,sName,InBody,sFormat,FileList,LastResult,LastAttempt,MailFormat,IncludeAttach,SMTPName"
        ' InBody is stored as the quoted text "True" or "False", and IncludeAttach as 0 or 1; both
        ' are read back with Convert.ToBoolean.
        sVals = oData._CreateDataID() & ",'" & SQLPrepare(Addresses) & _
         "','" & SQLPrepare(Subject) & "','" & SQLPrepare(Body) & _
         "','" & SQLPrepare(SendType) & "','" & SQLPrepare(Attach) & "'," & _
         Numattach & _
         ",'" & SQLPrepare(Extras) & "','" & SQLPrepare(SendCC) & _
         "','" & SQLPrepare(SendBCC) & "','" & SQLPrepare(sName) & "','" & _
         InBody & "','" & SQLPrepare(sFormat) & "','" & SQLPrepare(sFileList) & _
         "','" & SQLPrepare(sError) & "','" & ConDateTime(Date.Now) & _
         "','" & SQLPrepare(MailFormat) & "'," & Convert.ToInt32(IncludeAttach) & _
         ",'" & SQLPrepare(SMTPName) & "'"

        sSQL = "INSERT INTO SendWait (" & sCols & ") VALUES(" & sVals & ")"

        oData._WriteData(sSQL, True, False)

    End Sub

    ''' <summary>
    ''' Replays every SendWait row using the current MailType, passing LogFailure False so a failure
    ''' updates the row instead of adding another one. A sent row is deleted; a failed row gets the
    ''' time and error and is reported through _ErrorHandle. An exception anywhere ends the run and
    ''' is written to the console.
    ''' </summary>
    Public Function ProcessEmailQueue()
        Try
            Dim cnt As Int32 = 0
            Dim oData As New clsMarsData
            Dim Addresses As String
            Dim Subject As String
            Dim Body As String
            Dim SendType As String
            Dim Attach As String
            Dim NumAttach As String
            Dim Extras As String
            Dim SendCC As String
            Dim SendBcc As String
            Dim sName As String
            Dim InBody As Boolean
            Dim sFormat As String
            Dim fileList As String
            Dim oRs As ADODB.Recordset
            Dim sMsg As String
            Dim MailFormat As String
            Dim IncludeAttach As Boolean
            Dim SMTPName As String
            Dim TheNumber As Integer
            Dim success As Boolean

            cnt = 0

            sMsg = "SELECT * FROM SendWait"

            oRs = oData._GetData(sMsg, ADODB.CursorTypeEnum.adOpenForwardOnly)

            If oRs Is Nothing = False Then

                Do While oRs.EOF = False

                    cnt = 0

                    ' rptFileNames is shared state read by Package sends, so it is rebuilt for
                    ' each row and a row cannot reuse the previous row's files.
                    rptFileNames = Nothing

                    Addresses = oRs("addresses").Value
                    Subject = oRs("subject").Value
                    Body = oRs("body").Value
                    SendType = oRs("sendtype").Value
                    Attach = oRs("attach").Value
                    NumAttach = oRs("numattach").Value
                    MailFormat = IsNull(oRs("mailformat").Value, "")

                    ' A non-numeric attachment count is replaced by 0.
                    If IsNumeric(NumAttach) = False Then NumAttach = 0

                    Extras = oRs("extras").Value
                    SendCC = oRs("sendcc").Value
                    SendBcc = oRs("sendbcc").Value
                    sName = oRs("sname").Value
                    ' Rows saved without a server name replay through the default settings.
                    SMTPName = IsNull(oRs("smtpname").Value, "Default")

                    Try
                        IncludeAttach = Convert.ToBoolean(oRs("includeattach").Value)
                    Catch ex As Exception
                        IncludeAttach = True
                    End Try

                    Try
                        InBody = Convert.ToBoolean(oRs("inbody").Value)
                    Catch
                        InBody = False
                    End Try

                    sFormat = oRs("sformat").Value
                    fileList = oRs("filelist").Value

                    ' Starts as a one-element array with an empty slot. It is replaced as soon as
                    ' the stored list contains a path. For example, "a.pdf|b.pdf|" gives two
                    ' entries.
                    rptFileNames = New String(0) {}

                    If fileList.Length > 0 Then

                        For Each s As String In fileList.Split("|")
                            If s.Length > 0 Then
                                ReDim Preserve rptFileNames(cnt)

                                rptFileNames(cnt) = s

                                cnt += 1
                            End If
                        Next
                    End If


                    TheNumber = oRs("queuenumber").Value

                    ' MAPI rows go through SendMAPI; SMTP and CRDMAIL rows go through SendSMTP
                    ' with the stored format, attachment flag and server name. No embed file is
                    ' passed on replay.
                    If MailType = gMailType.MAPI Then
                        success = SendMAPI(Addresses, Subject, Body, SendType, _
                            Attach, NumAttach, Extras, SendCC, SendBcc, InBody, sFormat, _
                            sName, False, "")
                    ElseIf MailType = gMailType.SMTP Or _
                    MailType = gMailType.CRDMAIL Then
                        success = SendSMTP(Addresses, Subject, Body, SendType, _
                            Attach, NumAttach, Extras, SendCC, SendBcc, sName, InBody, sFormat, False, IncludeAttach, MailFormat, SMTPName, "")
                    End If

                    ' The row is removed only after a successful send, so an unsent mail stays
                    ' queued for the next run.
                    If success = True Then
                        oData._WriteData("DELETE FROM SendWait WHERE QueueNumber =" & _
                            TheNumber, True, False)
                    Else
                        ' The gError* fields set by the failed send supply the stored error text.
                        oData._WriteData("UPDATE SendWait SET LastAttempt = '" & ConDateTime(Date.Now) & _
                    "', LastResult ='" & SQLPrepare(gErrorDesc) & "' WHERE QueueNumber = " & TheNumber, False, False)

                        Dim bHandle As Boolean

                        Try
                            ' OneEmailPerFailure defaults to 1, and an unreadable value counts as
                            ' True; the result is passed to _ErrorHandle.
                            bHandle = oUI._ReadRegistry(Registry.LocalMachine, sKey, "OneEmailPerFailure", 1)
                        Catch
                            bHandle = True
                        End Try

                        _ErrorHandle(gErrorDesc, gErrorNumber, gErrorSource, gErrorLine, "", bHandle)
                    End If

                    oRs.MoveNext()

                Loop
            End If
            oData._DisposeRecordset(oRs)
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Expands a semicolon-separated list in which each entry may be a token chosen by its first
    ''' four characters, compared in lower case: "&lt;[f]" is a file's text, "&lt;[a]" is a
    ''' contact's e-mail addresses, "&lt;[d]" is a data item value, "&lt;[z]" is fax numbers,
    ''' "&lt;[y]" is phone numbers, and anything else is kept as written. Each piece ends with ";".
    ''' For example, a contact with e-mail values E1 and E2 followed by a literal L gives
    ''' "E1;E2;L;".
    ''' </summary>
    Public Function ResolveEmailAddress(ByVal sIn As String) As String
        Dim I As Integer = 0
        Dim oRs As ADODB.Recordset
        Dim SQL As String
        Dim oData As New clsMarsData
        Dim tempArr() As String
        Dim delimAddress() As String
        Dim sTmp As String
        Dim sFinal As String
        Dim sEntry As String

        ' Empty input returns an empty string without touching the database.
        If sIn.Length = 0 Then Return String.Empty

        delimAddress = sIn.Split(";")

        For Each address As String In delimAddress
            ' Empty entries are skipped before they take a slot in tempArr.
            If address.Length > 0 Then sTmp = Left(address, 4).ToLower Else Continue For

            ReDim Preserve tempArr(I)

            Select Case sTmp
                ' The "<[f]" prefix and every ">" are removed, leaving the path of the file whose
                ' text becomes this entry.
                Case "<[f]"
                    address = address.Replace("<[f]", String.Empty).Replace(">", String.Empty)
                    tempArr(I) = ReadTextFromFile(address)

                ' A contact name can match several ContactDetail rows, and each row's e-mail value
                ' is appended with ";".
                Case "<[a]"
                    address = address.Replace("<[a]", String.Empty).Replace(">", String.Empty)

                    SQL = "SELECT * FROM ContactAttr c INNER JOIN ContactDetail d " & _
                        "ON c.ContactID = d.ContactID WHERE c.ContactName = '" & _
                        SQLPrepare(address) & "'"

                    oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

                    If oRs Is Nothing = False Then
                        resolvingGroups.Add(address.ToLower)
                        Try
                        If oRs.EOF = True Then
                            tempArr(I) = String.Empty
                        Else
                            Do While oRs.EOF = False
                                sEntry = oRs("emailaddress").Value & ";"

                                ' A value without "@" is taken as another contact name and
                                ' resolved with a nested "<[a]" lookup, unless that group is being
                                ' expanded already. The nested result already ends in ";".
                                If sEntry.IndexOf("@") < 0 Then
                                    sEntry = sEntry.Replace(";", String.Empty)
                                    If resolvingGroups.Contains(sEntry.ToLower) Then sEntry = String.Empty Else sEntry = ResolveEmailAddress("<[a]" & sEntry & ">;")
                                End If

                                oRs.MoveNext()

                                tempArr(I) &= sEntry
                            Loop
                        End If

                        oRs.Close()
                        Finally
                            resolvingGroups.Remove(address.ToLower)
                        End Try
                    End If

                ' The whole entry, prefix included, is passed to _GetDataItemValue.
                Case "<[d]"
                    Dim oDataItems As New frmDataItems

                    tempArr(I) = oDataItems._GetDataItemValue(address) & ";"

                ' Same join as "<[a]", but it takes each row's faxnumber column and has no nested
                ' lookup.
                Case "<[z]"

                    address = address.Replace("<[z]", String.Empty).Replace(">", String.Empty)

                    SQL = "SELECT * FROM ContactAttr c INNER JOIN ContactDetail d " & _
                                "ON c.ContactID = d.ContactID WHERE c.ContactName = '" & _
                                SQLPrepare(address) & "'"

                    oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

                    If oRs Is Nothing = False Then
                        If oRs.EOF = True Then
                            tempArr(I) = String.Empty
                        Else
                            Do While oRs.EOF = False
                                sEntry = oRs("faxnumber").Value & ";"
                                oRs.MoveNext()

                                tempArr(I) &= sEntry
                            Loop
                        End If

                        oRs.Close()
                    End If

                ' Same join again, taking each row's phonenumber column.
                Case "<[y]"

                    address = address.Replace("<[y]", String.Empty).Replace(">", String.Empty)

                    SQL = "SELECT * FROM ContactAttr c INNER JOIN ContactDetail d " & _
                                "ON c.ContactID = d.ContactID WHERE c.ContactName = '" & _
                                SQLPrepare(address) & "'"

                    oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

                    If oRs Is Nothing = False Then
                        If oRs.EOF = True Then
                            tempArr(I) = String.Empty
                        Else
                            Do While oRs.EOF = False
                                sEntry = oRs("phonenumber").Value & ";"
                                oRs.MoveNext()

                                tempArr(I) &= sEntry
                            Loop
                        End If

                        oRs.Close()
                    End If

                ' Literal entries, such as plain addresses or numbers, pass through unchanged.
                Case Else
                    tempArr(I) = address
            End Select

            ' Adds the ";" terminator that callers rely on when they split or strip the result.
            If tempArr(I).EndsWith(";") = False And tempArr(I).Length > 0 Then
                tempArr(I) &= ";"
            End If


            I += 1

        Next

        ' When every entry was empty, tempArr was never created, so the loop throws and the Catch
        ' returns an empty string.
        Try
            For Each s As String In tempArr
                If s.Length > 0 Then sFinal &= s
            Next
        Catch
            sFinal = String.Empty
        End Try


        Return sFinal

    End Function

    ''' <summary>
    ''' Connects to a POP3 mailbox and saves every message to a new .eml file under
    ''' TempFolder\Downloaded Emails. A message is a trigger when its subject contains SearchSubject
    ''' or its HTML text contains SearchBody, ignoring case. When Download is True the trigger
    ''' messages are deleted from the server. The result is True if any message matched, and False
    ''' on any exception.
    ''' </summary>
    Public Function DownloadMessageToMemoryStream(ByVal mailserver As String, _
    ByVal username As String, ByVal password As String, ByVal _
    Download As Boolean, ByVal SearchSubject As String, ByVal SearchBody As String) As Boolean

        Dim emailDownloaded As Boolean

        Quiksoft.EasyMail.POP3.License.Key = "YOUR-EASYMAIL-LICENSE-KEY"
        Quiksoft.EasyMail.Parse.License.Key = "YOUR-EASYMAIL-LICENSE-KEY"

        Dim Pop As New Quiksoft.EasyMail.POP3.POP3
        Dim MessageCount As Integer
        Dim emailFile As String
        Dim emailFolder As String
        Dim files(1) As String
        Dim oData As New clsMarsData
        Dim tempArray() As Integer
        Dim I As Integer


        emailDownloaded = False

        Dim SearchSubj As String
        Dim triggerCount As Integer = 0

        Dim fs As IO.FileStream
        Dim oMsg As Quiksoft.EasyMail.Parse.EmailMessage
        Dim oParts As Quiksoft.EasyMail.Parse.BodyPart
        Dim startDownload As Boolean
        Dim msgBody As String

        Try

            ' Every downloaded message stays on disk in this folder, whether or not it matched.
            emailFolder = oUI._ReadRegistry(Registry.LocalMachine, _
            sKey, "TempFolder", sAppPath & "Output\")

            emailFolder &= "Downloaded Emails\"

            If IO.Directory.Exists(emailFolder) = False Then _
            IO.Directory.CreateDirectory(emailFolder)

            ' The POP3 licence must be set before this point, which happens at the top of the
            ' method.
            Pop.Connect(mailserver)

            Pop.Login(username, password, Quiksoft.EasyMail.POP3.AuthMode.AuthLogin)

            MessageCount = Pop.GetMessageCount()

            ' POP3 message numbers start at 1.
            For I = 1 To MessageCount


                startDownload = False

                ' A new data ID in the file name gives each downloaded message a unique file.
                emailFile = emailFolder & "{" & oData._CreateDataID & "}.eml"

                fs = New IO.FileStream(emailFile, IO.FileMode.Create, IO.FileAccess.ReadWrite)

                Pop.DownloadMessage(I, fs)

                ' The stream is rewound after the download so the parser reads the message from
                ' its start.
                fs.Position = 0

                oMsg = New Quiksoft.EasyMail.Parse.EmailMessage(fs)

                ' Both the subject and the search text are lower-cased, so the match ignores case.
                SearchSubj = oMsg.Subject.ToLower

                If SearchSubject.Length > 0 Then
                    Try
                        If SearchSubj.IndexOf(SearchSubject.ToLower) > -1 Then
                            emailDownloaded = True
                            startDownload = True
                        End If
                    Catch
                    End Try
                End If

                msgBody = String.Empty

                ' Only HTML body parts are searched, so a message with only plain text never
                ' matches on SearchBody.
                For Each oParts In oMsg.BodyParts
                    If oParts.Format = Quiksoft.EasyMail.Parse.BodyPartFormat.HTML Then
                        msgBody &= oParts.BodyText.ToLower
                    End If
                Next


                ' An empty search string is ignored, so with both empty nothing matches.
                If SearchBody.Length > 0 Then
                    Try
                        If msgBody.IndexOf(SearchBody.ToLower) > -1 Then
                            emailDownloaded = True
                            startDownload = True
                        End If
                    Catch
                    End Try

                End If

                fs.Close()

                ' Matching message numbers are collected; for example, if messages 2 and 4 of 5
                ' match, tempArray holds {2, 4}.
                If startDownload = True Then
                    ReDim Preserve tempArray(triggerCount)
                    tempArray(triggerCount) = I
                    triggerCount += 1
                End If
            Next

            ' With no matches tempArray was never created and the loop throws; the empty Catch
            ' ignores that.
            Try
                If Download = True Then
                    For Each row As Integer In tempArray
                        Pop.DeleteMessage(row)
                    Next
                End If
            Catch

            End Try

            ' Under POP3, messages marked for deletion are removed when the session is closed
            ' here.
            Pop.Disconnect()

            Return emailDownloaded
        Catch ex As Exception

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Turns byte counts into a percentage for the busy indicator. For example, 50,000 of 200,000
    ''' bytes shows 25% and "50 Kbytes sent...".
    ''' </summary>
    Private Sub oSMTP_SMTPStatus(ByVal TotalSent As Long, ByVal TotalSize As Long) Handles oSMTP.SMTPStatus

        Try
            ' Any error in the calculation or the display is swallowed, so progress reporting
            ' cannot make a send fail.
            Dim perc As Double = ((TotalSent / TotalSize) * 100)

            oUI._BusyProgress(perc, TotalSent / 1000 & _
                " Kbytes sent...", False)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Asks for a recipient, offering the last one used, and sends a fixed plain-text test message
    ''' through the given server. Success and failure are both shown to the user. The result is
    ''' False when no valid address is entered or the send fails.
    ''' </summary>
    Public Function _TestSMTP(ByVal szServer As String, ByVal sUserID As String, _
        ByVal sPassword As String, ByVal nTimeout As Integer, _
        ByVal szSenderName As String, ByVal szSenderAddress As String) As Boolean

        Dim szAddress As String

        szAddress = InputBox("Please enter an email address to send to", _
        Application.ProductName, oUI._ReadRegistry(Registry.LocalMachine, sKey, _
        "TestSMTPAddress", ""))

        ' The entered text is saved as the next default even when it is empty or has no "@".
        oUI._SaveRegistry(Registry.LocalMachine, sKey, _
        "TestSMTPAddress", szAddress)

        ' An empty address or one without "@" sends nothing, and the function returns its default
        ' False.
        If szAddress = "" Or szAddress.IndexOf("@") = -1 Then
        Else
            oSMTP = New Quiksoft.EasyMail.SMTP.SMTP

            Try
                Dim oMsg As Quiksoft.EasyMail.SMTP.EmailMessage = New Quiksoft.EasyMail.SMTP.EmailMessage

                Quiksoft.EasyMail.SMTP.License.Key = "YOUR-EASYMAIL-LICENSE-KEY"

                oMsg.Recipients.Add(szAddress, "", Quiksoft.EasyMail.SMTP.RecipientType.MessageTo)

                oMsg.Subject = "Test SMTP Email From CRD5"

                oMsg.BodyParts.Add("This is a test SMTP email sent by CRD5", Quiksoft.EasyMail.SMTP.BodyPartFormat.Text)

                Dim oTo As Quiksoft.EasyMail.SMTP.SMTPServer = New Quiksoft.EasyMail.SMTP.SMTPServer(szServer)

                ' Login authentication and the timeout are set only when a user ID is given;
                ' otherwise the server object keeps its defaults.
                If sUserID.Length > 0 Then
                    With oTo
                        .AuthMode = Quiksoft.EasyMail.SMTP.SMTPAuthMode.AuthLogin
                        .Account = sUserID
                        .Password = sPassword
                        .Timeout = nTimeout
                    End With
                End If

                oMsg.From.Email = szSenderAddress
                oMsg.From.Name = szSenderName

                oSMTP.SMTPServers.Add(oTo)

                oSMTP.Send(oMsg)

                MessageBox.Show("Email sent successfully!", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

                oSMTP.Reset()

                oUI._BusyProgress(0, "Ready", True)

                Return True
            Catch ex As Exception

                ' Reset runs before the suggestion is chosen, so the SMTP object is cleared on
                ' every failure.
                oSMTP.Reset()
                Dim suggestion As String
                suggestion = ""

                ' The suggestions match the same server messages as in SendSMTP, apart from the
                ' relaying and size-limit cases.
                If ex.Message.IndexOf("503 AUTH") > -1 Or ex.Message.ToLower.IndexOf("authentication") > -1 Then
                    suggestion = "Your SMTP server is not configured to use a username, password or both. Please remove the username and password and try again"
                ElseIf ex.Message.IndexOf("535 authorization failed") > -1 Or ex.Message.IndexOf("not implemented") > -1 Then
                    suggestion = "Please check the provided userid and password. Also, some SMTP servers are not configured to use a username, password or both."
                ElseIf ex.Message.IndexOf("GetHostByName") > -1 Then
                    suggestion = "CRD cannot find a connection to your server.  Please ensure that you have a connection to your server, or that the mail server name has been entered correctly."
                Else
                    suggestion = ""
                End If

                _ErrorHandle(ex.Message, Err.Number, Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), suggestion, False)

                Return False

            End Try

        End If
    End Function

    ''' <summary>
    ''' Shows each status text from the fax control on the busy indicator, fixed at 50%.
    ''' </summary>
    Private Sub oFax_Status(ByVal pStatObj As FaxmanJr.FaxStatusObj) Handles oFax.Status

        oUI._BusyProgress(50, pStatObj.CurrentStatusDesc, False)

    End Sub

    ''' <summary>
    ''' Ends SendFax's wait loop by setting FaxComplete, then records this fax's result in
    ''' sFaxError.
    ''' </summary>
    Private Sub oFax_CompletionStatus(ByVal pStatObj As FaxmanJr.FaxStatusObj) Handles oFax.CompletionStatus
        Me.FaxComplete = True

        ' A positive error code stores the control's description. Anything else clears sFaxError,
        ' so an earlier error is lost once a later fax succeeds.
        If pStatObj.ErrorCode > 0 Then
            Me.sFaxError = pStatObj.ErrorDesc
        Else
            Me.sFaxError = String.Empty
        End If

        oUI._BusyProgress(0, "Ready", True)
    End Sub
End Class
