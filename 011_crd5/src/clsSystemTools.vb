Imports Microsoft.Win32


''' <summary>
''' Groups the maintenance actions that act on the local Jet file crdlive.dat and the folders beside
''' it under sAppPath. Compacting and restoring close the shared data connection before touching
''' that file, and they end by starting a fresh copy of the executable. The folder dialog is a
''' field, so backup and restore share one dialog and its last SelectedPath.
''' </summary>
Public Class clsSystemTools
    Dim oData As New clsMarsData
    ''' <summary>
    ''' Shared by _BackupSystem and _RestoreSystem. Both stop when the dialog is cancelled or the
    ''' SelectedPath is empty.
    ''' </summary>
    Dim ofd As New FolderBrowserDialog

    ''' <summary>
    ''' Reads every ReportID with a forward-only cursor and passes each one to _RefreshReport with
    ''' an empty second argument, one report at a time in the order the query returns them.
    ''' </summary>
    Public Sub _RefreshAll()
        Dim oReport As New clsMarsReport
        Dim oRs As ADODB.Recordset
        Dim SQL As String

        SQL = "SELECT ReportID FROM ReportAttr"

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Do While oRs.EOF = False
            oReport._RefreshReport(oRs(0).Value, "")
            oRs.MoveNext()
        Loop

        oRs.Close()

    End Sub

    ''' <summary>
    ''' Skipping the prompt (ShowPrompt False) counts as a Yes. The scheduler is stopped before the
    ''' helper runs.
    ''' </summary>
    Public Sub _DeactivateSystem(ByVal ShowPrompt As Boolean)
        Dim oRes As DialogResult
        Dim oSC As New clsServiceController
        Dim sMsg As String

        If ShowPrompt = True Then
            sMsg = "Deactivation means you will no longer be able to use CRD on this machine. Are you sure you want to Deactivate CRD?"

            oRes = MessageBox.Show(sMsg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        Else
            oRes = Windows.Forms.DialogResult.Yes
        End If

        If oRes = DialogResult.Yes Then

            oSC._StopScheduler()

            Dim oProc As New Process

            ' The helper is started with the "unregister" argument. Start does not wait for it, so
            ' the kill loop below runs while the helper may still be working.
            With oProc.StartInfo
                .FileName = sAppPath & "link.exe"
                .Arguments = "unregister"
            End With

            oProc.Start()

            ' Ends every running process with this name, whichever session or window opened it.
            For Each ooProc As Process In Process.GetProcessesByName("crd5")
                ooProc.Kill()
            Next
        Else
            Return
        End If
    End Sub

    ''' <summary>
    ''' Works like _DeactivateSystem, but uses OK/Cancel and the "regwiz" argument. Running
    ''' processes are killed only when ExitAfter is True, so a caller can activate and keep going.
    ''' </summary>
    Public Sub _ActivateSystem(ByVal ShowPrompt As Boolean, ByVal ExitAfter As Boolean)
        Dim oRes As DialogResult
        Dim sMsg As String
        Dim oSC As New clsServiceController

        If ShowPrompt = True Then
            oRes = MessageBox.Show("CRD will now close all sessions and the scheduling services in order to complete this process.", Application.ProductName, MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
        Else
            oRes = Windows.Forms.DialogResult.OK
        End If

        If oRes = Windows.Forms.DialogResult.OK Then

            oSC._StopScheduler()

            Dim oProc As New Process

            With oProc.StartInfo
                .FileName = sAppPath & "link.exe"
                .Arguments = "regwiz"
            End With

            oProc.Start()

            If ExitAfter = True Then
                For Each ooProc As Process In Process.GetProcessesByName("crd5")
                    ooProc.Kill()
                Next
            End If
        Else
            Return
        End If
    End Sub

    ''' <summary>
    ''' With no sLoc the user picks a folder. Each call writes a new timestamped subfolder holding
    ''' crdlive.dat, the Cache files and one level of "Cached Data" subfolders. Any exception goes
    ''' to _ErrorHandle and no success message is shown.
    ''' </summary>
    Public Sub _BackupSystem(Optional ByVal sLoc As String = "", Optional ByVal ShowMsg As Boolean = True)
        Try
            Dim oParse As New clsMarsParser
            Dim oFile As GetUNC.clsUNC = New GetUNC.clsUNC
            Dim oSys As frmSQLAdmin
            Dim sTemp As String

            ' With a non-DAT connection, _ReturntoDat must succeed first; otherwise there is no
            ' backup.
            If gConType <> "DAT" Then
                oSys = New frmSQLAdmin

                If oSys._ReturntoDat(False, "") = False Then Exit Sub
            End If

            If sLoc = "" Then
                With ofd
                    .Description = "Please select the folder to backup to"
                    .ShowNewFolderButton = True
                    If .ShowDialog() <> DialogResult.OK Then Exit Sub

                    sLoc = .SelectedPath
                End With
            End If

            ' This also protects the Substring call below, which would throw on an empty string.
            If sLoc = "" Then Exit Sub

            ' Makes sure the folder ends with a separator before file names are appended, e.g.
            ' "D:\Backups" becomes "D:\Backups\".
            If sLoc.Substring(sLoc.Length - 1, 1) <> "\" Then
                sLoc &= "\"
            End If

            sLoc = oFile.GetUncFullPathFromMappedDrive(sLoc)

            oParse._ParseDirectory(sLoc)

            ' The format gives twelve digits down to the minute. Two backups in the same minute
            ' aim at the same folder, and the non-overwriting File.Copy of crdlive.dat then throws
            ' into the Catch.
            sLoc = sLoc & "Backup" & Now.ToString("yyyyMMddHHmm") & "\"

            IO.Directory.CreateDirectory(sLoc)

            IO.File.Copy(sAppPath & "crdlive.dat", sLoc & "crdlive.dat")

            If IO.Directory.Exists(sLoc & "Cache") = False Then
                IO.Directory.CreateDirectory(sLoc & "Cache")
            End If

            ' Copies only the top-level files of Cache; subfolders inside Cache are not included.
            For Each sFile As String In IO.Directory.GetFiles(sAppPath & "Cache")
                Dim sOnly As String = ExtractFileName(sFile)

                IO.File.Copy(sFile, sLoc & "Cache\" & sOnly)
            Next

            If IO.Directory.Exists(sAppPath & "Cached Data") = True Then
                If IO.Directory.Exists(sLoc & "Cached Data") = False Then
                    IO.Directory.CreateDirectory(sLoc & "Cached Data")
                End If

                ' Copies each subfolder's own files, one level deep. Deeper subfolders are
                ' skipped.
                For Each sDir As String In IO.Directory.GetDirectories(sAppPath & "Cached Data")
                    ' Takes the last path segment as the folder name, e.g. "...\Cached Data\17"
                    ' gives "17".
                    Dim sOnly As String = sDir.Split(CChar("\"))(sDir.Split(CChar("\")).GetUpperBound(0))
                    Dim sDirStruct As String = sLoc & "Cached Data\" & sOnly

                    If IO.Directory.Exists(sDirStruct) = False Then IO.Directory.CreateDirectory(sDirStruct)

                    For Each sFile As String In IO.Directory.GetFiles(sDir)
                        IO.File.Copy(sFile, sDirStruct & "\" & ExtractFileName(sFile))
                    Next
                Next
            End If

            If ShowMsg = True Then MessageBox.Show("System backed up successfully", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodBase.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try
    End Sub

    ''' <summary>
    ''' A backup folder counts as valid only if it holds both crdlive.dat and a Cache folder. After
    ''' the copies succeed, the program relaunches itself and ends with End, so no code after this
    ''' call runs.
    ''' </summary>
    Public Sub _RestoreSystem()
        Dim sPath As String

        With ofd
            .Description = "Please select the folder containing the backup files"
            .ShowNewFolderButton = False
            If .ShowDialog() <> DialogResult.OK Then Exit Sub

            sPath = .SelectedPath
        End With

        If sPath.Length = 0 Then Exit Sub

        If IO.File.Exists(sPath & "\crdlive.dat") = False Or IO.Directory.Exists(sPath & "\Cache") = False Then
            MessageBox.Show("Cannot find crdlive.dat.This back up is invalid" & _
            " or corrupt.  Please try restoring from another backup", Application.ProductName, _
            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim oRes As DialogResult

        Try
            oRes = MessageBox.Show("This will overwrite the existing system files and cached report files. Continue to restore?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If oRes = Windows.Forms.DialogResult.Yes Then
                AppStatus(True)
                ' The main connection is closed before the copy so the open Jet file can be
                ' overwritten. If this fails, the Catch reminds the user to stop the scheduler.
                Dim oData As New clsMarsData

                oData._CloseMainDataConnection()

                IO.File.Copy(sPath & "\crdlive.dat", sAppPath & "\crdlive.dat", True)

                ' Clears the live cache first so files missing from the backup do not survive.
                ' Files that cannot be deleted are skipped silently; the overwrite flag on the
                ' copy below covers those that are also in the backup.
                For Each s As String In IO.Directory.GetFiles(sAppPath & "Cache")
                    Try
                        IO.File.Delete(s)
                    Catch : End Try
                Next

                For Each sFile As String In IO.Directory.GetFiles(sPath & "\Cache")
                    IO.File.Copy(sFile, sAppPath & "\Cache\" & ExtractFileName(sFile), True)
                Next

                ' Unlike Cache, "Cached Data" is replaced only when the backup has it. The whole
                ' live tree is deleted and rebuilt one subfolder level deep.
                If IO.Directory.Exists(sPath & "\Cached Data") = True Then
                    Dim sAppDir As String = sAppPath & "Cached Data\"
                    Dim sDirOnly As String

                    If IO.Directory.Exists(sAppDir) = True Then
                        IO.Directory.Delete(sAppDir, True)
                    End If

                    IO.Directory.CreateDirectory(sAppDir)

                    For Each sDir As String In IO.Directory.GetDirectories(sPath & "\Cached Data")
                        sDirOnly = sDir.Split(CChar("\"))(sDir.Split(CChar("\")).GetUpperBound(0))
                        IO.Directory.CreateDirectory(sAppDir & sDirOnly)
                        For Each sFile As String In IO.Directory.GetFiles(sDir)
                            IO.File.Copy(sFile, sAppDir & sDirOnly & "\" & ExtractFileName(sFile))
                        Next
                    Next
                End If


            Else
                Exit Sub
            End If
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodBase.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "Please make sure that the scheduler has been stopped", False)
            Exit Sub
        End Try

        ' For a non-DAT setup, the restored Jet file is only a source. The method opens it, reads
        ' the destination connection string from the ConString registry value, and copies the data
        ' across once _CreateDataTables succeeds.
        If gConType <> "DAT" Then
            Dim oSys As New frmSQLAdmin
            Dim oUI As New clsMarsUI
            Dim sDestCon As String

            sCon = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\crdlive.dat;Persist Security Info=False"

            oData._OpenMainDataConnection()

            sDestCon = oUI._ReadRegistry(Registry.LocalMachine, sKey, "ConString", "")

            If oSys._CreateDataTables(sDestCon, False) = True Then
                oData._UpgradeCRDDb(sDestCon)
                oSys._CopyData(sDestCon)
            End If

            oData._CloseMainDataConnection()
        End If

        MessageBox.Show("Restore completed. CRD will now exit so that the changes can be applied", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' Starts a new instance before End stops this one, so the restored files are loaded fresh.
        Process.Start(Application.ExecutablePath)
        End
    End Sub

    ''' <summary>
    ''' Stops the scheduler in whichever mode the CRDService registry value names, compacts a copy
    ''' of crdlive.dat, swaps the result into place, restarts the scheduler and relaunches the
    ''' program. crdlive.bak keeps the pre-compact file.
    ''' </summary>
    Public Sub _CompactSystem()
        Dim oRes As DialogResult
        Dim oUI As New clsMarsUI

        oRes = MessageBox.Show("To obtain optimum results, CRD will shutdown the back scheduling applications. Proceed?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

        If oRes = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        ' This local hides any shared connection string of the same name and holds only the
        ' provider prefix; each file path is appended to it below.
        Dim sCon As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="
        Dim nTime As DateTime
        Dim oRs As ADODB.Recordset
        Dim sAppTime As String
        Dim SQL As String

        Dim CRDMode As String = oUI._ReadRegistry(Registry.LocalMachine, sKey, "CRDService", "NONE")

        If CRDMode = "WindowsApp" Then
            ' Only the first matching scheduler process is killed.
            For Each oProc As Process In Process.GetProcesses
                If oProc.ProcessName = "crd5app" Then
                    oProc.Kill()
                    Exit For
                End If
            Next
        ElseIf CRDMode = "WindowsNT" Then
            ' Failures to reach or stop the service are ignored, so compaction goes ahead even if
            ' the service could not be stopped.
            Try
                Dim oCrd As New ServiceProcess.ServiceController("CRD5")

                If oCrd.Status = ServiceProcess.ServiceControllerStatus.Running Then
                    oCrd.Stop()
                End If
            Catch : End Try
        End If

        Try
            If gConType <> "DAT" Then
                Dim oSys As New frmSQLAdmin

                If oSys._ReturntoDat(False, "") = False Then
                    RestartScheduler(CRDMode)
                    Exit Sub
                End If
            End If

            Dim jJ As New JRO.JetEngine
            Dim oData1 As New clsMarsData

            oUI._BusyProgress(10, "Closing data connection...", False)
            oData1._CloseMainDataConnection()

            AppStatus(True)

            ' Waits up to 60 seconds for the Jet lock file to disappear, pumping messages so the
            ' UI stays responsive. When the time runs out, the method goes on regardless.
            nTime = Now.AddSeconds(60)

            Do
                Application.DoEvents()
            Loop Until IO.File.Exists(sAppPath & "\crdlive.ldb") = False Or nTime < Now

            oUI._BusyProgress(25, "Validating file system...", False)

            ' Removes leftovers from an earlier run. File.Copy without overwrite, and JRO's
            ' CompactDatabase, both fail if their target already exists.
            If IO.File.Exists(sAppPath & "crdlive.bak") = True Then
                IO.File.Delete(sAppPath & "crdlive.bak")
            End If

            If IO.File.Exists(sAppPath & "temp.tmp") = True Then
                IO.File.Delete(sAppPath & "temp.tmp")
            End If

            If IO.File.Exists(sAppPath & "temp1.tmp") = True Then
                IO.File.Delete(sAppPath & "temp1.tmp")
            End If

            oUI._BusyProgress(50, "Creating backup of system...", False)


            IO.File.Copy(sAppPath & "crdlive.dat", sAppPath & "crdlive.bak")

            oUI._BusyProgress(60, "Creating working file...", False)

            IO.File.Copy(sAppPath & "crdlive.dat", sAppPath & "temp.tmp")

            oUI._BusyProgress(80, "Compacting system database...", False)

            ' Compacts the working copy into temp1.tmp, so the live file is never the compaction
            ' source.
            jJ.CompactDatabase(sCon & sAppPath & "temp.tmp", sCon & sAppPath & "temp1.tmp")

            oUI._BusyProgress(90, "Cleaning up...", False)

            ' Swaps the files: the live file is deleted and the compacted copy takes its name.
            ' crdlive.bak stays as the fallback.
            IO.File.Delete(sAppPath & "temp.tmp")
            IO.File.Delete(sAppPath & "crdlive.dat")
            IO.File.Move(sAppPath & "temp1.tmp", sAppPath & "crdlive.dat")

            oUI._BusyProgress(95, "Restoring data connection...", False)

            oUI._BusyProgress(0, "Ready", True)

            MessageBox.Show("System compacted and repaired successfully! CRD will now exit so that the update can be applied", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

            RestartScheduler(CRDMode)
            Process.Start(Application.ExecutablePath)
            Application.Exit()
        Catch ex As Exception
            If IO.File.Exists(sAppPath & "crdlive.dat") = False AndAlso IO.File.Exists(sAppPath & "crdlive.bak") = True Then
                IO.File.Copy(sAppPath & "crdlive.bak", sAppPath & "crdlive.dat")
            End If
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodBase.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "Please make sure that the background scheduler or the NT Service have been stopped. If this does not solve the problem then please restart your pc.", False)
            ' On failure, reconnects through the field oData, because the connection was closed
            ' above.
            oData._OpenMainDataConnection()
        End Try

    End Sub

    ''' <summary>
    ''' Restarts the scheduler in the same mode it was stopped in. Start failures are ignored.
    ''' </summary>
    Private Sub RestartScheduler(ByVal CRDMode As String)
        If CRDMode = "WindowsApp" Then
            Try
                Process.Start(sAppPath & "crd5app.exe")
            Catch : End Try
        ElseIf CRDMode = "WindowsNT" Then
            Try
                Dim oCrd As New ServiceProcess.ServiceController("CRD5")

                If oCrd.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
                    oCrd.Start()
                End If
            Catch : End Try
        End If
    End Sub

    ''' <summary>
    ''' Offers compaction only for DAT setups when the DoNotAutoCompact registry value is 0 or
    ''' missing.
    ''' </summary>
    Public Sub _CheckSysSize()
        Dim dec As Double
        Dim oInfo As System.IO.FileInfo
        Dim oUI As New clsMarsUI

        If gConType <> "DAT" Then Exit Sub

        If Convert.ToBoolean(Convert.ToInt32(oUI._ReadRegistry(Registry.LocalMachine, sKey, "DoNotAutoCompact", 0))) = True Then Exit Sub

        oInfo = New System.IO.FileInfo(sAppPath & "crdlive.dat")

        dec = oInfo.Length

        ' Uses decimal megabytes: a file of 52,000,000 bytes gives 52, which is over 50 and
        ' triggers the prompt; 50,000,000 bytes does not.
        dec = dec / 1000000

        If dec > 50 Then
            If MessageBox.Show("The system database is now more than 50MB in size, would like to compact it now?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                _CompactSystem()
            End If
        End If

    End Sub

    Public Sub _CheckSysIntegrity()
        'check for a Jet bug that makes the system crash by trying
        'a simple select
        Dim oRs As ADODB.Recordset
        Dim sqL As String
        Dim Test As Object
        Dim bIsOK As Boolean

        If gConType <> "DAT" Then Exit Sub

        sqL = "SELECT TOP 1 Status FROM ScheduleAttr "

        ' This query runs outside the Try. Only failures reading the first row's value or closing
        ' the recordset count as a failed check.
        oRs = oData._GetData(sqL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Try
            If oRs.EOF = False Then
                Test = oRs(0).Value
            End If

            oRs.Close()

            bIsOK = True
        Catch ex As Exception
            bIsOK = False
        End Try

        oRs = Nothing

        If bIsOK = False Then
            If MessageBox.Show("The CRD system files have become fragmented and this might be affecting system stability." & vbCrLf & _
            "Would you like to compact and defragment the system file now?", Application.ProductName, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                _CompactSystem()
            End If
        End If
    End Sub

    ''' <summary>
    ''' With DestinationID 0, the age limit, unit and folder come from the registry, and every aged
    ''' file in the folder is deleted. Otherwise the age comes from HouseKeepingAttr, and only files
    ''' whose names contain sTitle (case-insensitive) are removed. Subfolders are judged by age
    ''' alone in both cases. Every exception is swallowed.
    ''' </summary>
    Public Function _HouseKeeping(Optional ByVal DestinationID As Integer = 0, Optional ByVal sPath As String = "", Optional ByVal sTitle As String = "")
        Dim oUI As New clsMarsUI
        Dim sOnly As String
        Dim lVal As Long
        Dim nTestVal As Integer
        Dim sInterval As String
        Dim oRs As ADODB.Recordset
        Dim SQL As String

        Try
            If DestinationID = 0 Then
                nTestVal = oUI._ReadRegistry(Registry.LocalMachine, sKey, "AgedValue", "2")
                sInterval = oUI._ReadRegistry(Registry.LocalMachine, sKey, "AgedUnit", "Days")
                sPath = oUI._ReadRegistry(Registry.LocalMachine, sKey, "TempFolder", sAppPath & "Output\")
            Else
                ' DestinationID is an Integer, so joining it into the SQL text can only add
                ' digits.
                SQL = "SELECT * FROM HouseKeepingAttr WHERE DestinationID =" & DestinationID

                oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

                ' With no HouseKeepingAttr row for the destination, nothing is deleted and the
                ' method returns Nothing.
                If oRs.EOF = False Then
                    nTestVal = oRs("agevalue").Value
                    sInterval = oRs("ageunit").Value
                    oRs.Close()
                Else
                    oRs.Close()
                    Return Nothing
                End If
            End If

            ' Maps the stored unit to a DateDiff interval code. Hours become minutes so "n" serves
            ' both: 3 Hours gives a threshold of 180, so a file written 200 minutes ago gives 200
            ' > 180 and is deleted. Any other unit text goes to DateDiff as is.
            Select Case sInterval
                Case "Minutes"
                    sInterval = "n"
                Case "Hours"
                    sInterval = "n"
                    nTestVal = nTestVal * 60
                Case "Days"
                    sInterval = "d"
                Case "Weeks"
                    sInterval = "ww"
                Case "Months"
                    sInterval = "m"
            End Select

            For Each oS As String In IO.Directory.GetFiles(sPath)
                Try
                Dim dDate As Date = IO.File.GetLastWriteTime(oS)

                ' DateDiff counts interval boundaries crossed, not elapsed whole units. With "d",
                ' a file from late yesterday already counts as 1.
                lVal = DateDiff(sInterval, dDate, Date.Now())

                If DestinationID = 0 Then
                    If lVal > nTestVal Then
                        IO.File.Delete(oS)
                    End If
                Else
                    sOnly = ExtractFileName(oS)

                    ' An empty sTitle matches every file name, because IndexOf of an empty string
                    ' returns 0.
                    If sOnly.ToLower.IndexOf(sTitle.ToLower) > -1 Then
                        If lVal > nTestVal Then
                            IO.File.Delete(oS)
                        End If
                    End If
                End If

                Catch : End Try

            Next

            ' Folders are deleted recursively when their own last-write time is old, whatever
            ' their name or contents.
            For Each oS As String In IO.Directory.GetDirectories(sPath)
                Try
                Dim dDate As Date = IO.Directory.GetLastWriteTime(oS)

                lVal = DateDiff(sInterval, dDate, Date.Now)

                If lVal > nTestVal Then
                    IO.Directory.Delete(oS, True)
                End If
                Catch : End Try
            Next
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Writes four lines (product name, the four-part file version of crd5.exe, its Comments field
    ''' as the build, and the connection type) through SaveTextToFile. Any exception, such as the
    ''' executable not being found, returns False.
    ''' </summary>
    Public Function _CreateSysInfoFile(ByVal sPath As String) As Boolean
        Try
            Dim oInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(sAppPath & "crd5.exe")
            Dim sData As String = "Product Name: " & Application.ProductName & vbCrLf & _
            "Version: " & oInfo.FileMajorPart & "." & oInfo.FileMinorPart & "." & oInfo.FileBuildPart & "." & oInfo.FilePrivatePart & vbCrLf & _
            "Build: " & oInfo.Comments & vbCrLf & _
            "File Type: " & gConType

            SaveTextToFile(sData, sPath, "", False)

            Return True
        Catch
            Return False
        End Try
    End Function
End Class
