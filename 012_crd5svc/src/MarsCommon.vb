''' <summary>
''' Shared helpers for a service: string splitting and path handling, SQL quote escaping, a
''' reversible XOR cipher, text file reading and writing, running a hidden process and waiting on
''' it, merging HTML pages, and error logging. The path helpers build on one another:
''' ExtractFileName counts backslashes with FindOccurence and takes the last piece with
''' GetDelimitedWord, and GetDirectory strips that name off. SaveTextToFile uses ReadTextFromFile
''' when appending, and both MergeHTMLFiles and _ErrorHandle write their output through
''' SaveTextToFile.
''' </summary>
Module MarsCommon
    Private Const WAIT_INFINITE = -1&
    Private Const SYNCHRONIZE = &H100000

    Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As IntPtr) As Integer
    Private Declare Function OpenProcess Lib "kernel32" (ByVal dwDesiredAccess As Integer, ByVal bInheritHandle As Integer, ByVal dwProcessId As Integer) As IntPtr
    Private Declare Function WaitForSingleObject Lib "kernel32" (ByVal hHandle As IntPtr, ByVal dwMilliseconds As Integer) As Integer

#Region "Common Database Functions"
    
    Public Function SQLPrepare(ByVal sIn As String) As String
        On Error Resume Next

        ' Doubles each single quote so the text can sit inside a SQL string literal, e.g. O'Brien
        ' becomes O''Brien.
        SQLPrepare = sIn.Replace("'", "''")
    End Function

#End Region

    Public Function GetDelimitedWord(ByVal strIn As String, ByVal lngIndex As Long, ByVal chrDelimit As String) As String
        Dim strTemp As Object

        On Error GoTo L0

        strTemp = strIn.Split(CChar(chrDelimit))
        ' The index is 1-based; an index past the last piece, or zero, throws and falls through to
        ' L0, giving an empty string.
        Return strTemp(lngIndex - 1)

L0:
        Return ""
    End Function

    Public Function GetDirectory(ByVal sIn As String) As String
        Dim sFileName As String

        On Error Resume Next

        sFileName = ExtractFileName(sIn)

        ' Removes the trailing file name and keeps the separator, e.g. "C:\a\b.txt" gives "C:\a\".
        Return sIn.Substring(0, sIn.Length - sFileName.Length)
    End Function

    Public Function RemoveNull(ByVal sIn As Object) As Object
        ' Concatenating with an empty string turns Nothing into "".
        Return sIn & ""
    End Function

    Public Function FindOccurence(ByVal strIn As String, ByVal Delimiter As String) As Integer
        Try

            Dim arrTemp As Object

            arrTemp = strIn.Split(CChar(Delimiter))

            ' UBound of the split array equals the number of delimiters, e.g. "C:\a\b.txt" has two
            ' backslashes and gives 2.
            Return UBound(arrTemp)

        Catch : Return 0

        End Try
    End Function

#Region "Date/Time & Timing Functions"
    Public Function Decrypt(ByVal EncText, ByVal WatchWord)
        Dim Count
        Dim i
        Dim DecChar
        Dim DecText

        For i = 1 To Len(WatchWord)
            ' Count is the sum of each character code divided by 20; it is a Double and is rounded
            ' to a whole number when used with Xor.
            Count = Count + (Asc(Mid(WatchWord, i)) / 20)
        Next i

        For i = 1 To Len(EncText) Step 1
            DecChar = Mid(EncText, i, 1)
            ' XOR with the same key undoes Encrypt, so the two functions are inverses for the same
            ' WatchWord.
            DecText = DecText & Chr(Asc(DecChar) Xor Count)
        Next i

        Decrypt = DecText
    End Function

    Public Function ExtractFileName(ByVal FilePath) As String
        Dim i As Integer

        Dim sPath As String

        ' Number of backslashes plus one is the 1-based index of the last piece, e.g. 3 for
        ' "C:\a\b.txt", which yields "b.txt".
        i = FindOccurence(FilePath, "\") + 1

        sPath = GetDelimitedWord(FilePath, i, "\")

        Return sPath

    End Function

    Public Function ConTime(ByVal iTime As Date) As String
        ' 24-hour clock, e.g. 14:05:09.
        Return iTime.ToString("HH:mm:ss")
    End Function

    Public Function ConDate(ByVal iDate As Date) As String
        On Error Resume Next
        Return iDate.ToString("yyyy-MM-dd")
    End Function
#End Region

#Region "Security Functions"
    Public Function Encrypt(ByVal PlainText, ByVal WatchWord)
        Dim Count
        Dim i
        Dim EncChar
        Dim EncText

        For i = 1 To Len(WatchWord)
            Count = Count + (Asc(Mid(WatchWord, i)) / 20)
        Next i

        For i = 1 To Len(PlainText) Step 1
            EncChar = Mid(PlainText, i, 1)
            EncText = EncText & Chr(Asc(EncChar) Xor Count)
        Next i

        Encrypt = EncText
    End Function
#End Region

#Region "File Functions"
    'reads text from a text file
    Public Function ReadTextFromFile(ByVal sPath As String) As String
        Dim oRead As System.IO.StreamReader
        Dim sResults As String

        oRead = System.IO.File.OpenText(sPath)
        Try
            sResults = oRead.ReadToEnd
        Finally
            ' Finally closes the reader even when the read throws.
            oRead.Close()
        End Try

        Return sResults
    End Function

    'saves text to a text file
    Public Function SaveTextToFile(ByVal strData As String, ByVal FullPath As String, Optional ByVal ErrInfo As String = "", Optional ByVal Append As Boolean = False) As Boolean

        Dim bAns As Boolean = False
        Dim SW As IO.StreamWriter = Nothing
        Try
            Dim Contents As String

            ' Append mode reads the whole existing file, then rewrites it with a newline between
            ' the old contents and the new data.
            If Append = True Then
                If IO.File.Exists(FullPath) Then
                    Contents = ReadTextFromFile(FullPath)
                    SW = New IO.StreamWriter(FullPath)
                    strData = Contents & Environment.NewLine & strData

                Else
                    SW = New IO.StreamWriter(FullPath)
                End If

                SW.Write(strData)
            Else
                ' Overwrite mode deletes any existing file before creating a new one.
                If IO.File.Exists(FullPath) Then
                    IO.File.Delete(FullPath)
                End If
                SW = New IO.StreamWriter(FullPath)
                SW.Write(strData)
            End If

            SW.Close()
            ' True is returned only when the write and the close both succeed.
            bAns = True

        Catch ex As Exception
            ErrInfo = ex.Message
        Finally
            If SW IsNot Nothing Then SW.Close()
        End Try

        Return bAns
    End Function

#End Region

    Public Function SuperShell(ByVal sCmd As String)
        On Error Resume Next
        Dim lResult As Long
        Dim hProg As IntPtr

        ' Shell returns the process id; the process runs with a hidden window and without waiting.
        lResult = Shell(sCmd, AppWinStyle.Hide, False)
        hProg = OpenProcess(SYNCHRONIZE, WAIT_INFINITE, lResult)
        ' Blocks until the started process exits.
        WaitForSingleObject(hProg, WAIT_INFINITE)
        CloseHandle(hProg)
    End Function

    Public Function MergeHTMLFiles(ByVal sPath As String)
        Dim val As String
        Dim s As String
        Dim i As Integer
        Dim oData As New clsMarsData
        ' The list is taken before the merged file is written, so that file is not read back in
        ' the same call.
        Dim oFiles() As String = System.IO.Directory.GetFiles(sPath)

        For Each file As String In oFiles
            val = ReadTextFromFile(file)

            ' Marks where the page content ends; files without the marker are skipped.
            i = val.ToLower.IndexOf(">first</a> <", 0)

            If i < 0 Then Continue For

            val = val.Substring(0, i)

            i = val.Length

            ' Walks back to the last "<" before the marker so the opening anchor tag is dropped
            ' too, e.g. "...</p><a href='1'" is cut to "...</p>".
            While i > 0
                i = i - 1
                If val.Substring(i, 1) = "<" Then Exit While
            End While

            val = val.Substring(0, i)

            s = s & val
        Next

        ' sPath is joined directly to the new id, so it needs a trailing backslash for the file to
        ' land inside the folder.
        sPath = sPath & oData._CreateDataID & ".html"

        SaveTextToFile(s, sPath, , False)

        Return sPath
    End Function

    Public Sub _Delay(ByVal nHowMuch As Double)
        Dim nTime As Long

        ' Seconds to milliseconds, e.g. 1.5 becomes 1500.
        nTime = nHowMuch * 1000

        System.Threading.Thread.Sleep(CInt(nTime))
    End Sub

    Public Function _GetLineNumber(ByVal sIn As String) As Integer
        Try
            Dim lineNo As Integer

            With sIn
                ' Reads the number after the last ":line" in stack trace text; a missing marker or
                ' non-numeric text throws and returns 0.
                lineNo = CInt(.Substring(.LastIndexOf(":line") + 5))
            End With

            Return lineNo
        Catch
            Return 0
        End Try

    End Function

    Public Sub _ErrorHandle(ByVal sMsg As String, ByVal nNumber As Long, ByVal sSource As String, ByVal nLine As Integer, Optional ByVal sSuggest As String = "")
        Dim s As String
        Dim sPath As String
        Dim oUI As New clsMarsUI

        ' An empty message is not logged at all.
        If sMsg.Length = 0 Then Return 'better to be safe...not sorry

        s = "PC Name: " & System.Environment.MachineName & vbCrLf & _
            "Date: " & Date.Now() & Environment.NewLine & _
            "Error Description: " & sMsg & Environment.NewLine & _
            "Error Number: " & nNumber & Environment.NewLine & _
            "Error Source: " & sSource & Environment.NewLine & _
            "Line Number: " & nLine

        s = "-----------------------------------------------------" & _
        Environment.NewLine & s & Environment.NewLine & "-----------------------------------------------------"

        sPath = System.Reflection.Assembly.GetExecutingAssembly.Location()
        ' The log file is placed in the executable's folder by removing the executable name from
        ' its full path.
        sPath = sPath.Replace("crd5svc.exe", String.Empty)

        sPath = sPath & "crderror.log"

        ' Appends so earlier entries are kept.
        SaveTextToFile(s, sPath, , True)

        ' The same block also goes to the Windows event log as an error under the source "CRD5".
        System.Diagnostics.EventLog.WriteEntry("CRD5", s, EventLogEntryType.Error)
    End Sub
End Module
