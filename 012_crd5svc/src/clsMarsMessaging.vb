Imports Microsoft.Win32
Imports Redemption

''' <summary>
''' Sends report mail through a CDO session wrapped by a Redemption SafeMailItem, records each sent
''' mail in EmailLog, and parks mail in the SendWait table for later sending. The rptFileNames field
''' carries the attachment list of a package send. AddToMailQueue serialises it into the queue row,
''' and ProcessEmailQueue rebuilds it from each row before calling SendMAPI, so the field must be
''' set before a package is sent or queued. Under the EmailRetry registry flag, ProcessEmailQueue
''' deletes a row only after a successful send; otherwise it deletes every row after one attempt.
''' ResolveEmailAddress expands file, contact-group and data-item placeholders in an address list
''' into plain semicolon-terminated addresses.
''' </summary>
Public Class clsMarsMessaging
    Dim oUI As New clsMarsUI
    Dim oSec As New clsMarsSecurity
    ''' <summary>
    ''' Package attachment paths shared between the queue methods and SendMAPI; empty entries are
    ''' skipped when attaching.
    ''' </summary>
    Dim rptFileNames() As String
    ''' <summary>
    ''' Registry path under LocalMachine from which every mail setting is read.
    ''' </summary>
    Dim sKey As String = "Software\SelreTor\CRD"
    ''' <summary>
    ''' Contact groups currently being expanded by ResolveEmailAddress.
    ''' </summary>
    Dim resolvingGroups As New System.Collections.Generic.List(Of String)

    ''' <summary>
    ''' Settings come from the registry, with the password decrypted. Logon uses the stored profile
    ''' when MAPIType is "Single"; otherwise it passes server and alias joined by a line feed. The
    ''' outbox message is wrapped in a SafeMailItem, and recipients are added with CDO types 1, 2
    ''' and 3 for To, CC and BCC. A "Single" send attaches Attach, while a "Package" send attaches
    ''' each non-empty rptFileNames entry. On success the mail is logged to EmailLog and True is
    ''' returned.
    ''' </summary>
    Public Function SendMAPI(ByVal Addresses As String, _
    ByVal Subject As String, _
    ByVal Body As String, _
    ByVal SendType As String, _
    Optional ByVal Attach As String = "", _
    Optional ByVal Numattach As Integer = 0, _
    Optional ByVal Extras As String = "", _
    Optional ByVal SendCC As String = "", _
    Optional ByVal SendBCC As String = "", _
    Optional ByVal InBody As Boolean = False, _
    Optional ByVal sFormat As String = "", _
    Optional ByVal sName As String = "", _
    Optional ByVal LogFailure As Boolean = True) As Boolean

        Dim oSend As MAPI.Message
        Dim oRecips As MAPI.Recipients
        Dim NumAdd As Integer
        Dim x As Integer
        Dim oSession As MAPI.Session
        Dim sType As String
        Dim sProfile As String
        Dim sPassword As String
        Dim sAttach As String
        Dim rEmail() As String
        Dim bRetry As Boolean
        Dim exchangeMessage As SafeMailItem
        Dim sAlias As String
        Dim sFrom As Object
        Dim sServer As String
        Dim sService As String
        Dim oUt As MAPIUtils

        ' Any failure at logon, addressing, attaching or sending lands in the handler and makes
        ' the result False. The numeric labels are what Erl hands to _ErrorHandle to locate the
        ' failing step.
        Try

10:         sService = oUI._ReadRegistry(Registry.LocalMachine, sKey, "CRDService", "")

20:         sProfile = oUI._ReadRegistry(Registry.LocalMachine, sKey, "MAPIProfile", "")

30:         sPassword = oSec._Decrypt(oUI._ReadRegistry(Registry.LocalMachine, sKey, "MAPIPassword", ""))

40:         sType = oUI._ReadRegistry(Registry.LocalMachine, sKey, "MAPIType", "")

50:         sAlias = oUI._ReadRegistry(Registry.LocalMachine, sKey, "MAPIAlias", "")

60:         sServer = oUI._ReadRegistry(Registry.LocalMachine, sKey, "MAPIServer", "")

            ' The value is parsed as an integer, non-zero meaning True; a missing or non-numeric
            ' value falls back to False.
            Try

70:             bRetry = Convert.ToBoolean(Convert.ToInt32(oUI._ReadRegistry(Registry.LocalMachine, sKey, "EmailRetry", 0)))
            Catch
                bRetry = False
            End Try

80:         oSession = New MAPI.Session

90:         If sType = "Single" Then
100:            oSession.Logon(sProfile, sPassword, False, True)
110:
            Else
120:            oSession.Logon(, , , True, , True, sServer & vbLf & sAlias)
130:
            End If

140:        oSend = oSession.Outbox.Messages.Add

150:        oRecips = oSend.Recipients

160:        exchangeMessage = New SafeMailItem

170:        With exchangeMessage

180:            sFrom = oSession.GetDefaultFolder(3).ID

190:            .Fields(&HE01000B) = True
200:            .Item = oSend

210:            NumAdd = FindOccurence(Addresses, ";")

220:            If NumAdd = 0 Then NumAdd = 1

230:            ReDim rEmail(NumAdd)

240:            For x = 1 To NumAdd

250:                rEmail(x) = GetDelimitedWord(Addresses, x, ";")

260:                oRecips.Add(rEmail(x), , 1)

270:
                Next

280:            If SendCC <> "" Then
290:                NumAdd = FindOccurence(SendCC, ";")
300:                ReDim rEmail(NumAdd)

310:                For x = 1 To NumAdd
320:                    rEmail(x) = GetDelimitedWord(SendCC, x, ";")
330:                    oRecips.Add(rEmail(x), , 2)
340:
                    Next
350:
                End If
360:            If SendBCC <> "" Then
370:                NumAdd = FindOccurence(SendBCC, ";")
380:                ReDim rEmail(NumAdd)

390:                For x = 1 To NumAdd
400:                    rEmail(x) = GetDelimitedWord(SendBCC, x, ";")
410:                    oRecips.Add(rEmail(x), , 3)
420:
                    Next
430:
                End If

440:            If Body IsNot Nothing Then .Text = Body

450:            .Subject = Subject

460:            If SendType = "Single" Then

470:                .Attachments.Add(Attach)
480:

                ElseIf SendType = "Package" Then

490:                For Each sAttach In rptFileNames
500:                    If sAttach.Length > 0 Then
                            ' With rptFileNames still Nothing, this loop throws and the send
                            ' returns False, so a package needs the list set first.
                            .Attachments.Add(sAttach)
                        End If
510:
                    Next
520:
                End If

530:            If Extras <> "" Then
                    Dim intExNum As Integer

540:                intExNum = FindOccurence(Extras, ";")
                    ' The loop runs as many times as FindOccurence reports. Unlike the To list,
                    ' the count is not raised to one.
                    For z As Integer = 1 To intExNum
550:                    .Attachments.Add(GetDelimitedWord(Extras, z, ";"))
560:
                    Next
570:
                End If
580:
                ' Copies one property from the session's default folder onto the message before
                ' sending. DeliverNow then pushes outgoing mail at once, and Cleanup releases
                ' Redemption's MAPI resources.
                oUt = New MAPIUtils
590:            oUt.HrSetOneProp(oSend, &HE0A0102, oUt.HrGetOneProp(oSession.GetDefaultFolder(3), &HFFF0102))
600:            .Send()
610:            oUt.DeliverNow()
620:            oUt.Cleanup()
630:
            End With
640:        SendMAPI = True

650:        EmailLog(Addresses, Subject, sName)
660:
        Catch ex As Exception
670:        SendMAPI = False
680:        _ErrorHandle(ex.Message, Err.Number, "clsMarsMessaging.SendMAPI", Erl, "")
            Try
                If oUt IsNot Nothing Then oUt.Cleanup()
            Catch
            End Try
        Finally
            Try
                If oSession IsNot Nothing Then oSession.Logoff()
            Catch
            End Try
        End Try

    End Function


    ''' <summary>
    ''' On Error Resume Next means a failed log write never turns a sent mail into a failure. Single
    ''' quotes are doubled so a name such as O'Neil becomes 'O''Neil' inside the SQL literal. The ID
    ''' comes from _CreateDataID, so each log costs at least a second.
    ''' </summary>
    Public Sub EmailLog(ByVal SendTo As String, ByVal Subject As String, Optional ByVal sName As String = "")
        On Error Resume Next

        Dim oData As New clsMarsData


        Dim SQL As String
        Dim sCols As String = "LogID,ScheduleName,SendTo,Subject,DateSent"
        Dim sVals As String = oData._CreateDataID & ",'" & sName.Replace("'", "''") & "','" & SendTo.Replace("'", "''") & "','" & Subject.Replace("'", "''") & "', Now()"

        SQL = "INSERT INTO EmailLog (" & sCols & ") VALUES (" & sVals & ")"

        oData._WriteData(SQL)

    End Sub

    ''' <summary>
    ''' Stores every send argument as one SendWait row so ProcessEmailQueue can replay the call
    ''' later.
    ''' </summary>
    Public Sub AddToMailQueue(ByVal Addresses As String, _
    ByVal Subject As String, _
    ByVal Body As String, _
    ByVal SendType As String, _
    Optional ByVal Attach As String = "", _
    Optional ByVal Numattach As Integer = 0, _
    Optional ByVal Extras As String = "", _
    Optional ByVal SendCC As String = "", _
    Optional ByVal SendBCC As String = "", _
    Optional ByVal sName As String = "", _
    Optional ByVal InBody As Boolean = False, _
    Optional ByVal sFormat As String = "", _
    Optional ByVal sError As String = "")

        Dim oData = New clsMarsData
        Dim sFiles As String
        Dim sCol As String
        Dim sVals As String
        Dim SQL As String
        Dim sFile As String


        ' Each file is followed by "|", so {"a.pdf","b.pdf"} becomes "a.pdf|b.pdf|". The reader
        ' drops empty pieces, so the trailing pipe is harmless.
        If rptFileNames Is Nothing = False Then

            For Each sFile In rptFileNames
                sFiles &= sFile & "|"
            Next

        End If

        ' Column order must match the value order built below.
        sCol = "QueueNumber,Addresses,Subject,Body,SendType,Attach,NumAttach,Extras,SendCC,SendBcc,sName,InBody,sFormat,FileList,LastResult,LastAttempt"

        ' Text goes through SQLPrepare, and Numattach is left unquoted as a number. InBody is
        ' written as the text True or False, which ProcessEmailQueue parses back with
        ' Convert.ToBoolean.
        sVals = oData._CreateDataID & ",'" & SQLPrepare(Addresses) & "','" & SQLPrepare(Subject) & "','" & SQLPrepare(Body) & "','" & _
        SQLPrepare(SendType) & "','" & SQLPrepare(Attach) & "'," & Numattach & ",'" & _
        SQLPrepare(Extras) & "','" & SQLPrepare(SendCC) & "','" & SQLPrepare(SendBCC) & "','" & _
        SQLPrepare(sName) & "','" & InBody & "','" & SQLPrepare(sFormat) & "','" & SQLPrepare(sFiles) & "','" & SQLPrepare(sError) & "',Now()"

        SQL = "INSERT INTO SendWait (" & sCol & ") VALUES(" & sVals & ")"

        oData._WriteData(SQL)

    End Sub

    ''' <summary>
    ''' Replays every queued row through SendMAPI with LogFailure False, then removes the row
    ''' according to the EmailRetry rule.
    ''' </summary>
    Public Function ProcessEmailQueue()
        Try
            Dim sAddress As String
            Dim sAttach As String
            Dim sBody As String
            Dim sExtras As String
            Dim sFile As String
            Dim sFiles As String
            Dim sSubject As String
            Dim sNumAttach As String
            Dim sFormat As String
            Dim sType As String

            Dim oData As New clsMarsData
            Dim oRs As ADODB.Recordset
            Dim SQL As String

            Dim nID As Integer

            Dim sCC As String
            Dim sBCC As String
            Dim sName As String
            Dim bInBody As Boolean
            Dim Success As Boolean

            Dim bRetry As Boolean

            Dim nCount As Integer = 0

            Try
                bRetry = Convert.ToBoolean(Convert.ToInt32(oUI._ReadRegistry(Registry.LocalMachine, sKey, "EmailRetry", 0)))
            Catch
                bRetry = False
            End Try

            SQL = "SELECT * FROM SendWait"

            oRs = oData._GetData(SQL)

            ' _GetData returns Nothing when the table cannot be read, and then no row is
            ' processed.
            If Not oRs Is Nothing Then
                Do While oRs.EOF = False
                    ' Cleared per row so one row's package files never reach the next send.
                    rptFileNames = Nothing

                    nCount = 0

                    sAddress = oRs("addresses").Value
                    sSubject = oRs("subject").Value
                    sBody = oRs("body").Value
                    sType = oRs("sendtype").Value
                    sAttach = oRs("attach").Value
                    sNumAttach = oRs("numattach").Value
                    sFormat = RemoveNull(oRs("mailformat").Value)

                    ' A non-numeric count becomes 0 so the later CInt cannot throw.
                    If IsNumeric(sNumAttach) = False Then sNumAttach = 0

                    sExtras = oRs("extras").Value
                    sCC = oRs("sendcc").Value
                    sBCC = oRs("sendbcc").Value
                    sName = oRs("sname").Value

                    ' Any inbody value Convert.ToBoolean cannot parse counts as False.
                    Try
                        bInBody = Convert.ToBoolean(oRs("inbody").Value)
                    Catch
                        bInBody = False
                    End Try

                    sFormat = oRs("sformat").Value
                    sFiles = oRs("filelist").Value

                    ' "a.pdf||b.pdf|" splits into "a.pdf", "", "b.pdf" and "", giving
                    ' {"a.pdf","b.pdf"}. An empty list leaves one empty entry, which the package
                    ' loop skips.
                    ReDim rptFileNames(0)

                    If sFiles.Length > 0 Then
                        For Each sFile In sFiles.Split("|")
                            If sFile.Length > 0 Then
                                ReDim Preserve rptFileNames(nCount)
                                rptFileNames(nCount) = sFile
                                nCount += 1
                            End If
                        Next
                    End If

                    nID = oRs("queuenumber").Value

                    Success = SendMAPI(sAddress, sSubject, sBody, sType, sAttach, CInt(sNumAttach), sExtras, sCC, sBCC, bInBody, sFormat, sName, False)

                    ' With retry on, a failed row stays queued for the next pass. With retry off,
                    ' the row is removed whatever the result.
                    If bRetry = True Then
                        If Success = True Then
                            oData._WriteData("DELETE FROM SendWait WHERE QueueNumber =" & nID)
                        End If
                    Else
                        oData._WriteData("DELETE FROM SendWait WHERE QueueNumber =" & nID)
                    End If

                    oRs.MoveNext()
                Loop
            End If

            If oRs IsNot Nothing Then oRs.Close()

            oRs = Nothing

        Catch ex As Exception
            ' The reported line is taken from the exception's stack trace.
            _ErrorHandle(ex.Message, Err.Number, System.Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "")
        End Try
    End Function

    Public Function ResolveEmailAddress(ByVal sIn As String) As String
        Dim intDelim As Integer = 0
        Dim oData As New clsMarsData

        If sIn.Length = 0 Then Return String.Empty

        Dim arrValues() As String

        'loop through each TO value
        For Each s As String In sIn.Split(";")
            If s.Length > 0 Then
                Dim sToken As String

                sToken = Left(s, 4).ToLower

                ReDim Preserve arrValues(intDelim)

                Select Case sToken
                    Case "<[f]"
                        ' Removes the marker and every ">", so "<[f]list.txt>" reads the file
                        ' list.txt.
                        s = s.Replace("<[f]", String.Empty).Replace(">", String.Empty)
                        If IO.File.Exists(s) Then arrValues(intDelim) = ReadTextFromFile(s)
                    Case "<[a]"
                        s = s.Replace("<[a]", String.Empty).Replace(">", String.Empty)
                        Dim SQL As String
                        ' Joins each contact's details on ContactID, so a group name yields one
                        ' row per stored address.
                        SQL = "SELECT * FROM ContactAttr c INNER JOIN ContactDetail d ON c.ContactID = d.ContactID WHERE c.ContactName = '" & SQLPrepare(s) & "'"
                        Dim oRs As ADODB.Recordset = oData._GetData(SQL)
                        Dim tempString As String

                        If oRs IsNot Nothing Then
                            Dim groupKey As String = s.ToLower
                            resolvingGroups.Add(groupKey)
                            Try
                            Do While oRs.EOF = False
                                tempString = oRs("emailaddress").Value & ";"

                                ' An entry without "@" is taken as another group name and expanded
                                ' recursively, its addresses replacing the entry.
                                If tempString.IndexOf("@") < 0 Then
                                    tempString = tempString.Replace(";", String.Empty)
                                    If resolvingGroups.Contains(tempString.ToLower) Then
                                        tempString = String.Empty
                                    Else
                                        tempString = ResolveEmailAddress("<[a]" & tempString & ">" & ";")
                                    End If
                                End If

                                oRs.MoveNext()

                                ' Every address of the group accumulates in the same slot.
                                arrValues(intDelim) &= tempString
                            Loop
                            oRs.Close()
                            Finally
                                resolvingGroups.Remove(groupKey)
                            End Try
                        End If

                    Case "<[d]"
                        Dim oItems As New frmDataItems
                        ' The whole entry, marker included, is passed to _GetDataItemValue.
                        arrValues(intDelim) = oItems._GetDataItemValue(s) & ";"
                    Case Else
                        arrValues(intDelim) = s
                End Select

                ' Slots are normalised so that every non-empty piece ends in exactly one trailing
                ' ";" before joining.
                If arrValues(intDelim) Is Nothing Then arrValues(intDelim) = String.Empty

                If arrValues(intDelim).EndsWith(";") = False And arrValues(intDelim).Length > 0 Then
                    arrValues(intDelim) &= ";"
                End If

                intDelim += 1
            End If
        Next

        ' When every entry was empty, as in ";;", arrValues stays Nothing and the loop throws; the
        ' handler then returns an empty string.
        Try
            For Each sVal As String In arrValues
                If sVal.Length > 0 Then
                    ResolveEmailAddress &= sVal
                End If
            Next
        Catch
            ResolveEmailAddress = String.Empty
        End Try

    End Function
End Class
