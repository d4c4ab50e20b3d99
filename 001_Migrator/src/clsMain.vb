Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.IO
Imports ADODB
Imports Microsoft.Win32
Imports System.Windows.Forms

Partial Public Class clsMain

    ''' <summary>
    ''' Main window of the wizard; the move methods write their progress captions to its Text, and
    ''' _Action resets its start button when the run ends.
    ''' </summary>
    Public o As Form1
    ''' <summary>
    ''' Every _Status call writes here, even in the move methods that take their own ListBox
    ''' parameter, because _Status reads only this field.
    ''' </summary>
    Public lsv As ListBox
    ''' <summary>
    ''' Path of the version 4 database file; _CheckVersion and _MoveSettings find sibling files by
    ''' replacing the file name in the lowercased path.
    ''' </summary>
    Public crd4path As String
	Public crd5path As String
	''' <summary>
	''' Both connections must be opened by _Connect before any move method runs, since every query
	''' goes through them.
	''' </summary>
	Public ocrd4 As New ADODB.Connection
	Public ocrd5 As New ADODB.Connection
	''' <summary>
	''' Each import loop sets this to a percentage from 0 to 100.
	''' </summary>
	Public pb As ProgressBar
	''' <summary>
	''' Holds the last ID produced by _CreateDataID.
	''' </summary>
	Public gID As Integer = 0

    ''' <summary>
    ''' Shows the same notice before the wizard window opens and again after it closes;
    ''' Application.Run blocks until the form is closed.
    ''' </summary>
    <STAThread()> Public Shared Sub Main()
        Dim notice As String = "IMPORTANT MESSAGE:" & vbCrLf & vbCrLf & "This Migration Wizard has been developed to ease migration of schedules from CRD 4 to CRD 5. However, due to design changes between the two versions, not all properties required for CRD 5 can be populated by the Migration Wizard." & vbCrLf & "You are strongly advised to check all properties of migrated schedules and to test them thoroughly before going 'live'. In some rare cases you may need to delete and write them afresh." & vbCrLf & "Please ensure that all CRD 5 scheduling services are switched off before running the Migration Wizard.Do not turn them on again until you have fully manually tested the imported schedules."

        ' Visual styles must be enabled before any control is created, so this comes ahead of the
        ' first message box and the form.
        Application.EnableVisualStyles()
        Application.DoEvents()

        MessageBox.Show(notice, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Dim oMain As New clsMain
        oMain.o = New Form1
        Application.Run(oMain.o)

        MessageBox.Show(notice, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Renumbers any version 5 folder whose ID is also used by a version 4 folder, so that the old
    ''' IDs can later be inserted unchanged and the old parent links stay valid.
    ''' </summary>
    Sub _UpdateFolderID()
        Dim Scount As Int32
        Dim count As Int32
        Dim oROld As New ADODB.Recordset
        Dim oRNew As New ADODB.Recordset

        Dim SQL As String = "SELECT * FROM Folders"
        ' Cursor type 0 (forward-only) and lock type 1 (read-only) are enough here, because only a
        ' single pass is made. RecordCount is not reliable with this cursor, and Scount is never
        ' read.
        oROld.Open(SQL, ocrd4, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Scount = oROld.RecordCount


        Do While oROld.EOF = False
            Dim oldFolderID As Integer = oROld("folderid").Value
            Dim NewFolderID As Integer

            SQL = "SELECT * FROM Folders WHERE FolderID =" & oROld("folderid").Value
            oRNew.Open(SQL, ocrd5, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            ' A match means an ID collision. The clashing version 5 folder gets a new ID, and then
            ' its child folders and the four schedule attribute tables that point to it through
            ' Parent are moved to that ID. Each collision costs about one second, because
            ' _CreateDataID sleeps.
            If oRNew.EOF = False Then
                NewFolderID = _CreateDataID
                ocrd5.Execute("UPDATE Folders SET FolderID =" & NewFolderID & " WHERE FolderID =" & oldFolderID)
                ocrd5.Execute("UPDATE Folders SET Parent =" & NewFolderID & " WHERE Parent =" & oldFolderID)
                ocrd5.Execute("UPDATE ReportAttr SET Parent =" & NewFolderID & " WHERE Parent =" & oldFolderID)
                ocrd5.Execute("UPDATE PackageAttr SET Parent =" & NewFolderID & " WHERE Parent =" & oldFolderID)
                ocrd5.Execute("UPDATE AutomationAttr SET Parent =" & NewFolderID & " WHERE Parent =" & oldFolderID)
                ocrd5.Execute("UPDATE EventAttr SET Parent =" & NewFolderID & " WHERE Parent =" & oldFolderID)
            End If

            oRNew.Close()

            oROld.MoveNext()
        Loop

        oROld.Close()
    End Sub

    ''' <summary>
    ''' Returns the ID of the top-level folder with the fixed import name, creating it under Parent
    ''' 0 the first time, so repeated runs reuse one folder.
    ''' </summary>
    Function _CreateMainFolder() As Int32
        Dim oRS As New ADODB.Recordset
        Dim SQL As String
        Dim FolderID As Integer

        SQL = "SELECT Folderid FROM Folders WHERE FolderName ='Imported From CRD4'"
        oRS.Open(SQL, ocrd5, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        If oRS.EOF = False Then
            FolderID = oRS(0).Value
            oRS.Close()
        Else
            oRS.Close()

            FolderID = _CreateDataID()
            SQL = "INSERT INTO Folders (FolderID,FolderName,Parent) VALUES (" & FolderID & ",'Imported From CRD4',0)"
            ocrd5.Execute(SQL)
        End If

        Return FolderID
    End Function

    ''' <summary>
    ''' Copies the version 4 folder tree into version 5, keeping the old folder IDs and hanging
    ''' former top-level folders under the import folder. The steps must run in this order: find the
    ''' import folder, stop if it already has children, free the colliding IDs, then insert.
    ''' </summary>
    Sub _MoveFolders()
        Dim Scount, count As Int32

        Dim oRS As New ADODB.Recordset

        Try
            Dim oRStrue As New ADODB.Recordset
            Dim ParentID As Int32
            Dim folderID As Int32
            Dim sCols, FolderName, SQL, sFolders, sFolderValues As String

            lsv.Items.Clear()
            _Status("Importing directory structure...")
            Application.DoEvents()

            folderID = _CreateMainFolder()

            SQL = "SELECT * FROM Folders WHERE Parent =" & folderID

            oRS.Open(SQL, ocrd5, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            ' If the import folder already has children, folders are taken to have been imported
            ' before, and the method returns without inserting anything, so a second run does not
            ' duplicate the tree.
            If oRS.EOF = False Then
                oRS.Close()
                Return
            Else
                oRS.Close()
            End If

            SQL = "SELECT * FROM Folders"
            ' Cursor type 3 (static) makes RecordCount return the real row count, which the
            ' progress bar needs. If the count is 0, the loop body never runs and nothing is
            ' divided.
            oRS.Open(SQL, ocrd4, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
            Scount = oRS.RecordCount

            ' This has to run before the inserts below, otherwise inserting an old FolderID that
            ' already exists in version 5 would fail.
            _UpdateFolderID()

            Do While oRS.EOF = False
                count = count + 1
                ' Example: the 3rd of 12 folders gives (3 / 12) * 100 = 25.
                pb.Value = (count / Scount) * 100

                o.Text = "Folder " & count & " of " & Scount

                lsv.Items.Clear()
                _Status("Importing folder structure....")

                FolderName = oRS("foldername").Value
                ParentID = oRS("parent").Value

                ' Old root folders have Parent 0; moving them under the import folder keeps the
                ' whole imported tree inside that one folder.
                If ParentID = 0 Then ParentID = folderID
                sCols = "FolderID,FolderName,Parent"
                sFolderValues = oRS("folderid").Value & ",'" & SQLPrepare(FolderName) & "'," & ParentID

                SQL = "INSERT INTO Folders (" & sCols & ") VALUES (" & sFolderValues & ")"
                ' A failed insert only skips that folder; the loop goes on with the next row.
                Try
                    ocrd5.Execute(SQL)
                Catch : End Try
                oRS.MoveNext()
            Loop
            oRS.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & Err.Number & vbCrLf & _
            System.Reflection.MethodInfo.GetCurrentMethod.Name, Application.ProductName, _
            MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the ID of a folder by name. If several folders share the name, it picks the lowest
    ''' ID. If none exists, it creates one at the top level and returns the new ID.
    ''' </summary>
    Function _GetFolderID(ByVal sFolderName As String) As Int32
        Dim oRS As New ADODB.Recordset
        Dim SQL As String

        SQL = "SELECT FolderID FROM Folders WHERE FolderName = '" & SQLPrepare(sFolderName) & _
        "' AND FolderID = (SELECT MIN(FolderID) FROM Folders WHERE FolderName ='" & SQLPrepare(sFolderName) & "')"
		
		' If the open fails, both connections are opened again with _Connect and the query is
		' retried once; a second failure reaches the caller.
		Try
            oRS.Open(SQL, ocrd5, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Catch
            If ocrd4.State <> ObjectStateEnum.adStateClosed Then ocrd4.Close()
            If ocrd5.State <> ObjectStateEnum.adStateClosed Then ocrd5.Close()
            _Connect()
            oRS.Open(SQL, ocrd5, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        End Try

        If oRS.EOF = False Then
            Dim FoundID As Int32 = oRS(0).Value
            oRS.Close()
            Return FoundID
        Else
            oRS.Close()
            Dim FolderID As Integer = _CreateDataID()

            SQL = "INSERT INTO Folders(FolderID,FolderName,Parent) VALUES (" & _
            FolderID & ",'" & SQLPrepare(sFolderName) & "',0)"

            ocrd5.Execute(SQL)

            Return FolderID
        End If
    End Function

    ''' <summary>
    ''' Appends a status line, pumps pending window messages so the form repaints during the long
    ''' synchronous imports, and scrolls the list so the newest line shows. Errors here are ignored
    ''' so that a status failure never stops an import.
    ''' </summary>
    Sub _Status(ByVal sIn As String)
        On Error Resume Next

        lsv.Items.Add(sIn)
        Application.DoEvents()

		lsv.TopIndex = lsv.Items.Count - 1
    End Sub


    ''' <summary>
    ''' Concatenating with an empty string turns Nothing into "". Encrypt returns Nothing for empty
    ''' input, and that case is mapped to String.Empty, so callers always get a string.
    ''' </summary>
    Function _EncryptDBValue(ByVal sValue As Object) As String
        sValue = sValue & ""


        ' The word crd5's _DecryptDBValue reads the report passwords with.
        Dim sReturn As String = Encrypt(sValue, "ENCRYPTION_KEY_PLACEHOLDER")

        If sReturn Is Nothing = True Then
            Return String.Empty
        Else
            Return sReturn
        End If
    End Function

    ''' <summary>
    ''' Builds a single numeric code from the watch word and XORs it with each character of the
    ''' text. Mid without a length returns the rest of the string, and Asc reads only its first
    ''' character, so each step adds the count-th character divided by 20. Example with the watch
    ''' word "AB": 65/20 + 66/20 = 6.55, which the Xor rounds to 7, so "A" (65) becomes Chr(70),
    ''' "F". XOR is its own inverse, so Decrypt with the same watch word gives back the text. Empty
    ''' text leaves Result unset and returns Nothing.
    ''' </summary>
    Function Encrypt(ByVal PlainText, ByVal WatchWord)
        Dim Result
        Dim WWcode
        Dim count
        Dim x
        Dim n
        Dim Plainchar

        For count = 1 To Len(WatchWord)
            WWcode = WWcode + (Asc(Mid(WatchWord, count)) / 20)
        Next count

        For count = 1 To Len(PlainText)
            Plainchar = Mid(PlainText, count, 1)
            Result = Result & Chr(Asc(Plainchar) Xor WWcode)
        Next count
        Encrypt = Result
    End Function

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a quoted SQL literal, for example
    ''' O'Brien becomes O''Brien. Nothing becomes an empty string first.
    ''' </summary>
    Function SQLPrepare(ByVal sIn) As String
        sIn = sIn & ""
        Return sIn.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Makes an ID from the number of seconds between a fixed date and now. The one-second sleep
    ''' makes consecutive calls differ by at least one second, which keeps IDs from one run
    ''' distinct, but every ID costs a second: importing 100 address book entries takes at least 200
    ''' seconds, at two IDs per entry. TotalSeconds is rounded when it is stored in the Integer
    ''' field gID.
    ''' </summary>
    Function _CreateDataID() As Int64
        Dim DateVar1 As Date
        Dim DateVar2 As Date


        DateVar2 = #2/27/1977#
        DateVar1 = DateVar2

        System.Threading.Thread.Sleep(1000)
        gID = Date.Now.Subtract(DateVar1).TotalSeconds

        Return gID
    End Function

    ''' <summary>
    ''' Each version 4 address book row becomes one ContactAttr row and one ContactDetail row linked
    ''' by a new ContactID. Only the e-mail address is carried over; the phone and fax columns are
    ''' left empty.
    ''' </summary>
    Sub _MoveAddressBook(ByVal crd4path As String, ByVal crd5path As String, ByVal lsv As ListBox)
        Dim Scount, count As Int32
        Dim ContactID As Int32
        Dim DetailID As Int32

        Dim oRS As New ADODB.Recordset
        Dim sCols As String
        Dim sVals As String
        Dim sSQL As String = "SELECT * FROM AddressBook"

        Try
            lsv.Items.Clear()
            _Status("Importing address book...")
            Application.DoEvents()

            ' Static cursor so that RecordCount is valid for the progress percentage.
            oRS.Open(sSQL, ocrd4, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
            Scount = oRS.RecordCount

            Do While oRS.EOF = False
                count += 1

                pb.Value = (count / Scount) * 100

                o.Text = "Entry " & count & " of " & Scount

                ContactID = _CreateDataID()
                sCols = "contactid,contactname,contacttype"
                sVals = ContactID & ",'" & SQLPrepare(oRS("entryname").Value) & "','contact'"

                sSQL = "INSERT INTO ContactAttr (" & sCols & ") VALUES (" & sVals & ")"

                ocrd5.Execute(sSQL)

                sCols = "DetailID,ContactID,EmailAddress,PhoneNumber,FaxNumber"
                sVals = _CreateDataID & "," & ContactID & ",'" & SQLPrepare(oRS("emailaddress").Value) & "','',''"

                sSQL = "INSERT INTO ContactDetail (" & sCols & ") VALUES (" & sVals & ")"

                ocrd5.Execute(sSQL)

                oRS.MoveNext()
            Loop
            oRS.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & Err.Number & vbCrLf & _
            System.Reflection.MethodInfo.GetCurrentMethod.Name, Application.ProductName, _
            MessageBoxButtons.OK, MessageBoxIcon.Warning)

            ' The first error stops the whole import. Only the rows for the entry that failed,
            ' identified by the last ContactID, are removed; entries inserted earlier stay in
            ' place.
            ocrd5.Execute("DELETE FROM ContactDetail WHERE ContactID = " & ContactID)
            ocrd5.Execute("DELETE FROM ContactAttr WHERE ContactID =" & ContactID)
        End Try
    End Sub

    ''' <summary>
    ''' Copies each version 4 calendar row, a name and a date, into calendarattr with a fresh ID.
    ''' The first failing row shows a warning and ends the import, and rows already inserted stay.
    ''' </summary>
    Sub _MoveCalendar(ByVal crd4path As String, ByVal crd5path As String, ByVal lsv As ListBox)
        Dim count, Scount As Int32

        Dim oRS As New Recordset

        _Status("Importing custom calendars...")
        Application.DoEvents()

        Dim sCols As String
        Dim sVals As String
        Dim SQL As String

        Try
            SQL = "SELECT * FROM Calendar"
            oRS.Open(SQL, ocrd4, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
            Scount = oRS.RecordCount

            Do While oRS.EOF = False
                count += 1
                pb.Value = (count / Scount) * 100
                o.Text = "Entry " & count & " of " & Scount

                sCols = "calendarname,calendardate,calendarid"
                sVals = "'" & SQLPrepare(oRS("calendarname").Value) & "','" & SQLPrepare(oRS("calendardate").Value) & "'," & _
                _CreateDataID

                SQL = "insert into calendarattr (" & sCols & ") values (" & sVals & ")"

                ocrd5.Execute(SQL)

                oRS.MoveNext()
            Loop

            oRS.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & Err.Number & vbCrLf & _
            System.Reflection.MethodInfo.GetCurrentMethod.Name, Application.ProductName, _
            MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End Try
    End Sub

    ''' <summary>
    ''' Copies each version 4 formula into formulaattr with a fresh ID, mapping formuladefinition to
    ''' FormulaDef. It stops at the first error and keeps the rows already inserted.
    ''' </summary>
    Sub _MoveFormulas(ByVal crd4path As String, ByVal crd5path As String, ByVal lsv As ListBox)
        Dim count, Scount As Int32
        Dim sCols As String
        Dim sVals As String
        Dim SQL As String
        Dim oRS As New Recordset

        _Status("Importing custom formulas...")
        Application.DoEvents()

        Try
            SQL = "SELECT * FROM Formula"
            sCols = "FormulaID,FormulaName,FormulaDef"

            oRS.Open(SQL, ocrd4, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
            Scount = oRS.RecordCount

            Do While oRS.EOF = False
                count += 1
                pb.Value = (count / Scount) * 100
                o.Text = "Entry " & count & " of " & Scount

                sVals = _CreateDataID & ",'" & SQLPrepare(oRS("formulaname").Value) & "','" & SQLPrepare(oRS("formuladefinition").Value) & "'"

                SQL = "insert into formulaattr (" & sCols & ") values (" & sVals & ")"

                ocrd5.Execute(SQL)

                oRS.MoveNext()
            Loop
            oRS.Close()


        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & Err.Number & vbCrLf & _
            System.Reflection.MethodInfo.GetCurrentMethod.Name, Application.ProductName, _
            MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the default mail file next to the version 5 database, then copies application
    ''' settings from the old registry key to the new one under HKEY_LOCAL_MACHINE, renaming many
    ''' values along the way. On Error Resume Next means any failing step is skipped and the copy
    ''' goes on with the next value.
    ''' </summary>
    Sub _MoveSettings(ByVal lsv As ListBox)
        On Error Resume Next
        Dim oldKey As String = "Software\SelreTor\Crystal Reports Distributor"
        Dim newKey As String = "Software\SelreTor\CRD"
        Dim X As RegistryKey
        Dim sMailPassword As String
        Dim oSecurity As New clsMarsSecurity

        X = Registry.LocalMachine

        Dim sSMTPPassword As String

        ' The source path comes from replacing the database file name in the lowercased path, so
        ' it only changes when the file carries exactly this name. The target is defmsg.crd in the
        ' folder of the version 5 database. An existing file in version 5 is overwritten.
        File.Copy(crd4path.ToLower.Replace("reportdesklive.dat", "defmail.crd"), Path.Combine(Path.GetDirectoryName(crd5path), "defmsg.crd"), True)

        lsv.Items.Clear()
        _Status("Importing application settings...")
        Application.DoEvents()

        ' Registry values read back as missing fall back to "", so every target value is written
        ' even when the old one does not exist.
        _SaveRegistry(X, newKey, "ErrorHandle", _ReadRegistry(X, oldKey, "AlertType", ""))

        _SaveRegistry(X, newKey, "AlertWho", _ReadRegistry(X, oldKey, "AlertWho", ""))
        _SaveRegistry(X, newKey, "Archive", _ReadRegistry(X, oldKey, "ArchiveOld", ""))
        _SaveRegistry(X, newKey, "ArchiveAfter", _ReadRegistry(X, oldKey, "ArchiveAfter", ""))
        _SaveRegistry(X, newKey, "ErrorHandle", _ReadRegistry(X, oldKey, "AlertType", ""))
        _SaveRegistry(X, newKey, "CRDAddress", _ReadRegistry(X, oldKey, "CRDAddress", ""))
        _SaveRegistry(X, newKey, "CRDSender", _ReadRegistry(X, oldKey, "CRDSender", ""))
        _SaveRegistry(X, newKey, "CRDService", _ReadRegistry(X, oldKey, "CRDservice", ""))
        _SaveRegistry(X, newKey, "Crystal Version", _ReadRegistry(X, oldKey, "Crystal Version", ""))
        _SaveRegistry(X, newKey, "CustNo", _ReadRegistry(X, oldKey, "CustNo", ""))
        _SaveRegistry(X, newKey, "DefDatabase", _ReadRegistry(X, oldKey, "DefDatabase", ""))
        _SaveRegistry(X, newKey, "DefPassword", _ReadRegistry(X, oldKey, "DefPassword", ""))
        _SaveRegistry(X, newKey, "DefPath", _ReadRegistry(X, oldKey, "DefPath", ""))
        _SaveRegistry(X, newKey, "DefServer", _ReadRegistry(X, oldKey, "DefServer", ""))
        _SaveRegistry(X, newKey, "DefUse", _ReadRegistry(X, oldKey, "DefUse", ""))
        _SaveRegistry(X, newKey, "DefUserName", _ReadRegistry(X, oldKey, "DefUserName", ""))

        _SaveRegistry(X, newKey, "ErrorHandle", _ReadRegistry(X, oldKey, "AlertType", ""))

        ' This is the last write of ErrorHandle, so it decides the final value: 1 when the old
        ' AlertType is the text "True", otherwise 0. The earlier copies of AlertType into
        ' ErrorHandle are overwritten.
        If _ReadRegistry(X, oldKey, "AlertType", "") = "True" Then
            _SaveRegistry(X, newKey, "ErrorHandle", 1)
        Else
            _SaveRegistry(X, newKey, "ErrorHandle", 0)
        End If

        _SaveRegistry(X, newKey, "AgedValue", _ReadRegistry(X, oldKey, "FMaint", ""))
        _SaveRegistry(X, newKey, "AgedUnit", _ReadRegistry(X, oldKey, "FUnit", ""))
        _SaveRegistry(X, newKey, "KeepAuto", _ReadRegistry(X, oldKey, "KeepAuto", ""))
        _SaveRegistry(X, newKey, "KeepMail", _ReadRegistry(X, oldKey, "KeepMail", ""))
        _SaveRegistry(X, newKey, "KeepPackage", _ReadRegistry(X, oldKey, "KeepPackage", ""))
        _SaveRegistry(X, newKey, "KeepSingle", _ReadRegistry(X, oldKey, "KeepSingle", ""))
        _SaveRegistry(X, newKey, "KeepTrigger", _ReadRegistry(X, oldKey, "KeepTrigger", ""))
        _SaveRegistry(X, newKey, "MailType", _ReadRegistry(X, oldKey, "MailType", ""))
        ' The old password is decoded with Decrypt and encrypted again with
        ' clsMarsSecurity._Encrypt. Decrypt returns Nothing for an empty or missing value, and in
        ' that case the guard below skips the write.
        sMailPassword = Decrypt(_ReadRegistry(X, oldKey, "MAPI_Password", ""), "chookoo")

        If sMailPassword Is Nothing = False Then
            _SaveRegistry(X, newKey, "MAPIPassword", oSecurity._Encrypt(sMailPassword))
        End If

        _SaveRegistry(X, newKey, "MAPIProfile", _ReadRegistry(X, oldKey, "MAPI_Profile", ""))
        _SaveRegistry(X, newKey, "MAPIAlias", _ReadRegistry(X, oldKey, "MAPIAlias", ""))
        _SaveRegistry(X, newKey, "MAPIType", _ReadRegistry(X, oldKey, "MAPIType", ""))
        _SaveRegistry(X, newKey, "MAPIServer", _ReadRegistry(X, oldKey, "MAPIServer", ""))
        _SaveRegistry(X, newKey, "MailType", _ReadRegistry(X, oldKey, "MailType", ""))
        _SaveRegistry(X, newKey, "MAPIDomain", _ReadRegistry(X, oldKey, "MAPIDomain", ""))
        _SaveRegistry(X, newKey, "MAPIUser", _ReadRegistry(X, oldKey, "MAPIUser", ""))

        _SaveRegistry(X, newKey, "Poll", _ReadRegistry(X, oldKey, "Poll", ""))
        _SaveRegistry(X, newKey, "PrintPage", _ReadRegistry(X, oldKey, "PrintPage", ""))
        _SaveRegistry(X, newKey, "RegCo", _ReadRegistry(X, oldKey, "RegCo", ""))
        _SaveRegistry(X, newKey, "RegUser", _ReadRegistry(X, oldKey, "RegUser", ""))
        _SaveRegistry(X, newKey, "RegNo", _ReadRegistry(X, oldKey, "Registration", ""))
        _SaveRegistry(X, newKey, "MailType", _ReadRegistry(X, oldKey, "MailType", ""))
        _SaveRegistry(X, newKey, "SMTPSenderName", _ReadRegistry(X, oldKey, "SenderName", ""))
        _SaveRegistry(X, newKey, "SMTPSenderAddress", _ReadRegistry(X, oldKey, "SMTP_User", ""))
        sSMTPPassword = Decrypt(_ReadRegistry(X, oldKey, "SMTP_Password", ""), "chookoo")

        If sSMTPPassword Is Nothing = False Then
            _SaveRegistry(X, newKey, "SMTPPassword", oSecurity._Encrypt(sSMTPPassword))
        End If

        _SaveRegistry(X, newKey, "SMTPProfile", _ReadRegistry(X, oldKey, "SMTP_Profile", ""))
        _SaveRegistry(X, newKey, "SMTPUserID", _ReadRegistry(X, oldKey, "SMTP_Profile", ""))
        _SaveRegistry(X, newKey, "SMTPServer", _ReadRegistry(X, oldKey, "SMTPServer", ""))
        _SaveRegistry(X, newKey, "SMTPTimeout", _ReadRegistry(X, oldKey, "SMTPTimeout", ""))
        _SaveRegistry(X, newKey, "TempFolder", _ReadRegistry(X, oldKey, "TempOutputFolder", ""))

        _SaveRegistry(X, newKey, "MailType", _ReadRegistry(X, oldKey, "MailType", ""))
    End Sub

    ''' <summary>
    ''' Same transformation as Encrypt: the watch-word code is XORed with each character, which
    ''' reverses Encrypt when the same watch word is used. Empty input returns Nothing.
    ''' </summary>
    Function Decrypt(ByVal EncText, ByVal WatchWord)
        Dim Result
        Dim WWcode
        Dim count
        Dim I
        Dim n
        Dim encchar


        For count = 1 To Len(WatchWord)
            WWcode = WWcode + (Asc(Mid(WatchWord, count)) / 20)
        Next count

        For count = 1 To Len(EncText)
            encchar = Mid(EncText, count, 1)
            Result = Result & Chr(Asc(encchar) Xor WWcode)
        Next count
        Decrypt = Result
    End Function

    ''' <summary>
    ''' Writes one value, creating the subkey path if it cannot be opened for writing. A Nothing
    ''' value is stored as "". On failure it shows the message and returns False.
    ''' </summary>
    Function _SaveRegistry(ByVal ParentKey As RegistryKey, ByVal SubKey As String, ByVal ValueName As String, ByRef Value As Object) As Boolean
        If Value Is Nothing Then Value = ""
        Dim X As RegistryKey
        Dim Origin = Value
        Try

            'open a reference to the desired sub key
            'the second variable allows you to write
            X = ParentKey.OpenSubKey(SubKey, True)

            'if the return value is nothing then the key didn't open
            'so it doesn't exist. if so, recreate the path.
            If X Is Nothing Then
                'in case the key didn't open, then simply recreate ALL the keys
                'just in case the parent path doesn't exist either...
                X = ParentKey
                ' CreateSubKey creates any missing intermediate keys as well, so a subkey path
                ' that is several levels deep works.
                X = X.CreateSubKey(SubKey)
            End If

            'write the new value
            X.SetValue(ValueName, Value)
            X.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Returns the stored value, or the default passed in Value when the key cannot be opened, the
    ''' value is missing, or any exception occurs. The key is opened for write, so read-only access
    ''' sends every read to the default.
    ''' </summary>
    Function _ReadRegistry(ByVal ParentKey As RegistryKey, ByVal SubKey As String, ByVal ValueName As String, ByRef Value As Object) As Object
        Dim X As RegistryKey
        Dim Origin = Value
        Try
            X = ParentKey.OpenSubKey(SubKey, True)

            If X Is Nothing Then
                Return Origin
            Else
                Value = X.GetValue(ValueName)
                X.Close()

                If Value Is Nothing Then
                    Return Origin
                Else
                    Return Value
                End If
            End If
        Catch ex As Exception
            Return Origin
        End Try
    End Function

    ''' <summary>
    ''' Checks that the executable sits beside the version 4 database and that its product version
    ''' is at least 4.5; otherwise it warns and ends the whole application with End.
    ''' </summary>
    Sub _CheckVersion(ByVal spath As String)
        On Error Resume Next
        ' The executable path comes from replacing the database file name in the lowercased path,
        ' so the check only works when the database keeps that exact name.
        spath = spath.ToLower.Replace("reportdesklive.dat", "crd.exe")

        If File.Exists(spath) = False Then
            MessageBox.Show("Could not obtain the version of the previous CRD installation." + vbCrLf + "Please make sure that the path you have selected for 'reportdesklive.dat' also contains the 'crd.exe'", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End
        End If
        Dim ver As Double

        Dim VersionInfo As System.Diagnostics.FileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(spath)

        ' Major and minor parts are joined and parsed as a Double. Example: 4.2 gives 4.2, below
        ' 4.5, so the program exits; 5.0 gives 5, which passes.
        ver = CType(VersionInfo.ProductMajorPart & "." & _
        VersionInfo.ProductMinorPart, Double)

        If ver < 4.5 Then
            MessageBox.Show("Please upgrade to the latest version of Crystal Reports Distributor 4 (4.5) before attempting to migrate to version 5", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End
        End If
    End Sub

    ''' <summary>
    ''' Runs the migration: folders are always imported first, then each other part is asked for
    ''' with a Yes/No prompt in fixed order. Each part runs only if the user answers Yes.
    ''' </summary>
    Sub _Action()
        _MoveFolders()

        If MessageBox.Show("Import single schedules?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            _MoveSingles()
        End If

        If MessageBox.Show("Import package schedules?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            _MovePackages(crd4path, crd5path, lsv)
        End If

        If MessageBox.Show("Import address book?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            _MoveAddressBook(crd4path, crd5path, lsv)
        End If

        If MessageBox.Show("Import custom calendars?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            _MoveCalendar(crd4path, crd5path, lsv)
        End If

        If MessageBox.Show("Import custom formulas?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            _MoveFormulas(crd4path, crd5path, lsv)
        End If

        If MessageBox.Show("Import applicaton settings?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            _MoveSettings(lsv)
        End If

        MessageBox.Show("Migration completed", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        o.cmdStart.Text = "Start"
    End Sub
    ''' <summary>
    ''' Copies the custom tasks of one version 4 schedule (AlertID = OldID, filtered by
    ''' ScheduleType) onto the version 5 schedule ScheduleID. Each version 4 task type is read in
    ''' its own Try block, so an error skips the rest of that type only. Every task gets a fresh
    ''' TaskID, and the old OrderID and ExecuteWhen are kept.
    ''' </summary>
    Sub _MoveTasks(ByVal ScheduleType As String, ByVal OldID As Int32, ByVal ScheduleID As Int32, ByVal lsv As ListBox)

        Dim oRS2 As New Recordset
        Dim SQL, sCols, sVals As String
        Dim sAfterType, SQL2 As String
        Dim sWhere As String = " AND AlertID =" & OldID
        _Status("Importing custom actions...")
        Application.DoEvents()

        Try
            SQL = "SELECT * FROM Tasks WHERE TaskType = 'Email' AND ReportType ='" & SQLPrepare(ScheduleType) & "'" & sWhere
            Try
                oRS2.Open(SQL, ocrd4, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                Do While oRS2.EOF = False
                    ' AfterType mapping used by every block: "delivered" in any case becomes
                    ' Delivery, and any other value becomes Production.
                    sAfterType = SQLPrepare(oRS2("aftertype").Value)
                    If sAfterType.ToLower = "delivered" Then
                        sAfterType = "Delivery"
                    Else
                        sAfterType = "Production"
                    End If

                    ' Email tasks become SendMail. Attachments go to FileList, and ProgramPath is
                    ' set to the constant TEXT.
                    sCols = "TaskID,ScheduleID,TaskType,TaskName,Msg,SendTo,CC,Bcc,Subject,OrderID,RunWhen,AfterType,ProgramPath,FileList"
                    sVals = _CreateDataID & "," & ScheduleID & ",'SendMail','" & SQLPrepare(oRS2("taskdesc").Value) & "','" & _
                    SQLPrepare(oRS2("body").Value) & "','" & _
                    SQLPrepare(oRS2("sendto").Value) & "','" & _
                    SQLPrepare(oRS2("sendcc").Value) & "','" & _
                    SQLPrepare(oRS2("sendbcc").Value) & "','" & _
                    SQLPrepare(oRS2("subject").Value) & "'," & _
                    oRS2("orderid").Value & ",'" & _
                    SQLPrepare(oRS2("executewhen").Value) & "','" & _
                    sAfterType & "','" & "TEXT','" & _
                    SQLPrepare(oRS2("attach").Value) & "'"

                    SQL2 = "INSERT INTO Tasks (" & sCols & ") VALUES (" & sVals & ")"

                    ocrd5.Execute(SQL2)


                    oRS2.MoveNext()
                Loop
                oRS2.Close()
            Catch
            End Try

            Try

                ' Program tasks keep their type; the path and arguments are copied and the window
                ' style is always Normal.
                SQL = "SELECT * FROM Tasks WHERE TaskType = 'Program' AND ReportType ='" & SQLPrepare(ScheduleType) & "'" & sWhere
                If oRS2.State <> ObjectStateEnum.adStateClosed Then oRS2.Close()
                oRS2.Open(SQL, ocrd4, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                Do While oRS2.EOF = False
                    sAfterType = SQLPrepare(oRS2("aftertype").Value)
                    If sAfterType.ToLower = "delivered" Then
                        sAfterType = "Delivery"
                    Else
                        sAfterType = "Production"
                    End If

                    sCols = "TaskID,ScheduleID,TaskType,TaskName,ProgramPath,ProgramParameters,WindowStyle,OrderID,RunWhen,AfterType"
                    sVals = _CreateDataID & "," & ScheduleID & ",'Program','" & SQLPrepare(oRS2("taskdesc").Value) & _
                    "','" & SQLPrepare(oRS2("apppath").Value) & _
                    "','" & SQLPrepare(oRS2("argument").Value) & "','Normal'," & oRS2("orderid").Value & ",'" & _
                    SQLPrepare(oRS2("executewhen").Value) & "','" & _
                    sAfterType & "'"
                    SQL2 = "INSERT INTO Tasks (" & sCols & ") VALUES (" & sVals & ")"
                    ocrd5.Execute(SQL2)


                    oRS2.MoveNext()
                Loop
                oRS2.Close()
            Catch
            End Try

            Try

                ' Rename File tasks become RenameFile, with attach stored in ProgramPath and body
                ' in FileList.
                SQL = "SELECT * FROM Tasks WHERE TaskType = 'Rename File' AND ReportType ='" & SQLPrepare(ScheduleType) & "'" & sWhere
                If oRS2.State <> ObjectStateEnum.adStateClosed Then oRS2.Close()
                oRS2.Open(SQL, ocrd4, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                Do While oRS2.EOF = False
                    sAfterType = SQLPrepare(oRS2("aftertype").Value)
                    If sAfterType.ToLower = "delivered" Then
                        sAfterType = "Delivery"
                    Else
                        sAfterType = "Production"
                    End If


                    sCols = "TaskID,ScheduleID,TaskType,TaskName,ProgramPath,FileList,OrderID,RunWhen,AfterType"
                    sVals = _CreateDataID & "," & ScheduleID & ",'RenameFile','" & SQLPrepare(oRS2("taskdesc").Value) & _
                    "','" & SQLPrepare(oRS2("attach").Value) & _
                    "','" & SQLPrepare(oRS2("body").Value) & _
                    "'," & oRS2("orderid").Value & ",'" & _
                    SQLPrepare(oRS2("executewhen").Value) & "','" & _
                    sAfterType & "'"


                    SQL2 = "INSERT INTO Tasks (" & sCols & ") VALUES (" & sVals & ")"
                    ocrd5.Execute(SQL2)
                    oRS2.MoveNext()
                Loop
                oRS2.Close()
            Catch
            End Try

            Try
                ' Wait tasks become Pause, and taskdelay is inserted unquoted into PauseInt.
                SQL = "SELECT * FROM Tasks WHERE TaskType = 'Wait' AND ReportType ='" & SQLPrepare(ScheduleType) & "'" & sWhere
                If oRS2.State <> ObjectStateEnum.adStateClosed Then oRS2.Close()
                oRS2.Open(SQL, ocrd4, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
                Do While oRS2.EOF = False
                    sAfterType = SQLPrepare(oRS2("aftertype").Value)
                    If sAfterType.ToLower = "delivered" Then
                        sAfterType = "Delivery"
                    Else
                        sAfterType = "Production"
                    End If


                    sCols = "TaskID,ScheduleID,TaskType,TaskName,PauseInt,OrderID,RunWhen,AfterType"
                    sVals = _CreateDataID & "," & ScheduleID & ",'Pause','" & _
                    SQLPrepare(oRS2("taskdesc").Value) & "'," & _
                    oRS2("taskdelay").Value & "," & _
                    oRS2("orderid").Value & ",'" & _
                    SQLPrepare(oRS2("executewhen").Value) & "','" & _
                    sAfterType & "'"

                    SQL2 = "INSERT INTO Tasks (" & sCols & ") VALUES (" & sVals & ")"
                    ocrd5.Execute(SQL2)
                    oRS2.MoveNext()

                Loop
                oRS2.Close()
            Catch
            End Try

            Try

                SQL = "SELECT * FROM Tasks WHERE TaskType = 'File' AND ReportType ='" & SQLPrepare(ScheduleType) & "'" & sWhere
                If oRS2.State <> ObjectStateEnum.adStateClosed Then oRS2.Close()
                oRS2.Open(SQL, ocrd4, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                Do While oRS2.EOF = False
                    sAfterType = SQLPrepare(oRS2("aftertype").Value)
                    If sAfterType.ToLower = "delivered" Then
                        sAfterType = "Delivery"
                    Else
                        sAfterType = "Production"
                    End If

                    Dim iReplace As Integer

                    ' ReplaceFiles is 1 when the old filetype is create or delete in any case, and
                    ' 0 otherwise.
                    If SQLPrepare(oRS2("filetype").Value).ToLower = "create" Or SQLPrepare(oRS2("filetype").Value).ToLower = "delete" Then
                        iReplace = 1
                    Else
                        iReplace = 0
                    End If
                    sCols = "TaskID,ScheduleID,TaskType,TaskName,ProgramPath,ReplaceFiles,Msg,OrderID,RunWhen,AfterType"
                    sVals = _CreateDataID & "," & ScheduleID & ",'WriteFile','" & _
                    SQLPrepare(oRS2("taskdesc").Value) & "','" & _
                    SQLPrepare(oRS2("apppath").Value) & "'," & _
                    iReplace & ",'" & _
                    SQLPrepare(oRS2("body").Value) & "'," & _
                    oRS2("orderid").Value & ",'" & _
                    SQLPrepare(oRS2("executewhen").Value) & "','" & _
                    sAfterType & "'"


                    SQL2 = "INSERT INTO Tasks (" & sCols & ") VALUES (" & sVals & ")"


                    ocrd5.Execute(SQL2)

                    oRS2.MoveNext()

                Loop
                oRS2.Close()
            Catch
            End Try
            Try
                SQL = "SELECT * FROM Tasks WHERE TaskType = 'SQL' AND ReportType ='" & SQLPrepare(ScheduleType) & "'" & sWhere
                If oRS2.State <> ObjectStateEnum.adStateClosed Then oRS2.Close()
                oRS2.Open(SQL, ocrd4, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                Do While oRS2.EOF = False
                    sAfterType = SQLPrepare(oRS2("aftertype").Value)
                    If sAfterType.ToLower = "delivered" Then
                        sAfterType = "Delivery"
                    Else
                        sAfterType = "Production"
                    End If

                    ' Takes the second space-separated word of the body; for example, "run
                    ' C:\q.sql" gives "C:\q.sql". A body with no space throws, which ends the SQL
                    ' block.
                    Dim files As String = oRS2("body").Value
                    files = files.Split(" ")(1).Trim

                    Dim odbc As String = oRS2("updateodbc").Value

                    ' Fields 1 to 3 of the semicolon-separated ODBC string lose their DSN=, UID=
                    ' and PWD= prefixes and are joined with pipes. For example,
                    ' "ODBC;DSN=Sales;UID=u;PWD=p" becomes "Sales|u|p|", which is stored in
                    ' ProgramParameters.
                    Dim DSN As String = odbc.Split(";")(1).Replace("DSN=", String.Empty)
                    Dim uid As String = odbc.Split(";")(2).Replace("UID=", String.Empty)
                    Dim pwd As String = odbc.Split(";")(3).Replace("PWD=", String.Empty)

                    odbc = DSN & "|" & uid & "|" & pwd & "|"

                    sCols = "TaskID,ScheduleID,TaskType,TaskName,ProgramPath,ProgramParameters,FileList,Msg,SendTo,OrderID,RunWhen,AfterType"
                    sVals = _CreateDataID & "," & ScheduleID & ",'DBUpdate','" & _
                    SQLPrepare(oRS2("taskdesc").Value) & "','" & _
                    SQLPrepare(files) & "','" & _
                    SQLPrepare(odbc) & "','','" & _
                    SQLPrepare(oRS2("body").Value) & "','',"
                    sVals = sVals & oRS2("orderid").Value & ",'" & _
                    SQLPrepare(oRS2("executewhen").Value) & "','" & _
                    sAfterType & "'"


                    SQL2 = "INSERT INTO Tasks (" & sCols & ") VALUES (" & sVals & ")"

                    ocrd5.Execute(SQL2)

                    oRS2.MoveNext()

                Loop
                oRS2.Close()

            Catch ex As Exception
                ' Unlike the other task blocks, a failure here is written to the console instead
                ' of being silently ignored.
                Console.WriteLine(ex.Message)
            End Try


        Catch
        End Try

    End Sub

    Public Function GetLineNumber(ByVal sIn As String) As Int32
        Try
            Return sIn.Substring(sIn.LastIndexOf(":line") + 5)
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Opens both Jet databases from the stored paths with no user name or password. It must run
    ''' before any import, and _GetFolderID calls it again when a query fails.
    ''' </summary>
    Public Sub _Connect()
        ocrd4.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & crd4path & ";Persist Security Info=False", "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
        ocrd5.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & crd5path & ";Persist Security Info=False", "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
    End Sub
End Class
