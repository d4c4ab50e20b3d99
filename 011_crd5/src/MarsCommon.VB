Imports System.IO
Imports System.Environment
Module MarsCommon

    Private Const WAIT_INFINITE = -1&
    Private Const SYNCHRONIZE = &H100000

    '*! SqlPrepare function. Used to escape the quotes in SQL values.
    Public Function SQLPrepare(ByVal sIn As Object) As String
        On Error Resume Next
        If sIn Is Nothing Then sIn = String.Empty
        Return sIn.Replace("'", "''")
    End Function

    '*! GetDelimitedWord function. Used to split a string according to a delimiter.
    Public Function GetDelimitedWord(ByVal strIn As String, ByVal lngIndex As Long, ByVal chrDelimit As String) As String

        On Error GoTo errorhandler

        Dim sKeyWord() As Object

        sKeyWord = strIn.Split(CChar(chrDelimit))

        Return sKeyWord(lngIndex - 1)

errorhandler:

        Return ""

    End Function
    Public Function GetDirectory(ByVal sIn As String) As String
        Dim nFileName As String

        On Error Resume Next

        nFileName = ExtractFileName(sIn)

        sIn = sIn.Substring(0, sIn.Length - nFileName.Length)

        If sIn Is Nothing = True Then sIn = ""

        Return sIn
    End Function

    Public Sub AppStatus(ByVal Busy As Boolean)
        On Error Resume Next

        Dim oItem As Object
        Dim oForm As Form

        If Busy = True Then
            Cursor.Current = Cursors.WaitCursor
            For Each oForm In oWindow
                Cursor.Current = Cursors.WaitCursor
            Next
            For Each oItem In oMain.MdiChildren
                Cursor.Current = Cursors.WaitCursor
            Next
        Else
            Cursor.Current = Cursors.Default
            For Each oForm In oWindow
                Cursor.Current = Cursors.Default
            Next
            For Each oItem In oMain.MdiChildren
                Cursor.Current = Cursors.Default
            Next
        End If


    End Sub

    Public Function IsNull(ByVal sIn As Object, Optional ByVal sDefault As Object = "") As Object
        Dim sOut As Object

        Try
            sOut = sIn & ""

            If sOut.length > 0 Then
                Return sOut
            Else
                Return sDefault
            End If
        Catch ex As Exception
            Return sIn & ""
        End Try

    End Function

    Public Function FindOccurence(ByVal strIn As String, ByVal Delimiter As String) As Integer
        Dim sKeyWord As Object

        Try
            sKeyWord = strIn.Split(CChar(Delimiter))
            Return UBound(sKeyWord)

        Catch : Return 0
        End Try

    End Function

    Public Function Decrypt(ByVal EncText, ByVal WatchWord)

        Dim PlainText, Key, DCode, ECode, i, x

        For i = 1 To Len(WatchWord)
            Key = Key + (Asc(Mid(WatchWord, i)) / 20)
        Next i


        For i = 1 To Len(EncText)
            ECode = Mid(EncText, i, 1)
            PlainText = PlainText & Chr(Asc(ECode) Xor Key)
        Next

        Return PlainText

    End Function
    Public Function ExtractFileName(ByVal FilePath As String) As String
        Return System.IO.Path.GetFileName(FilePath)
    End Function

    Public Function ConDateTime(ByVal iDate As DateTime) As String
        Return ConDate(iDate) & " " & ConTime(iDate)
    End Function

    Public Function ConTime(ByVal iTime As DateTime) As String
        Return iTime.ToString("HH:mm:ss")
    End Function
  

    Public Function ConDate(ByVal iDate As DateTime) As String
        On Error Resume Next

        Return iDate.ToString("yyyy-MM-dd")

    End Function

    Public Function Encrypt(ByVal PlainText, ByVal WatchWord)

        Dim EncText, KeyWord, Key, DCode, ECode, i, x

        For i = 1 To Len(WatchWord)
            Key = Key + (Asc(Mid(WatchWord, i)) / 20)
        Next i

        For i = 1 To Len(PlainText)
            DCode = Mid(PlainText, i, 1)

            EncText = EncText & Chr(Asc(DCode) Xor Key)
        Next

        Return EncText

    End Function
    Public Function ReadTextFromFile(ByVal sPath As String) As String


        On Error Resume Next
        Dim ofile As System.IO.StreamReader = System.IO.File.OpenText(sPath)

        ReadTextFromFile = ofile.ReadToEnd

        ofile.Close()
    End Function
    Public Function SaveTextToFile(ByVal strData As String, ByVal FullPath As String, Optional ByVal ErrInfo As String = "", Optional ByVal Append As Boolean = False) As Boolean
        Dim bAns As Boolean = False
        Dim Contents As String
        Dim objWriter As IO.StreamWriter = Nothing

        Try
            If Append = True Then
                If IO.File.Exists(FullPath) = True Then
                    Contents = IO.File.ReadAllText(FullPath)

                    objWriter = New IO.StreamWriter(FullPath)
                    strData = Contents & Environment.NewLine & strData
                Else
                    objWriter = New IO.StreamWriter(FullPath)
                End If

                objWriter.Write(strData)
            Else
                If IO.File.Exists(FullPath) = True Then IO.File.Delete(FullPath)

                objWriter = New IO.StreamWriter(FullPath)
                objWriter.Write(strData)
            End If

            objWriter.Close()

            bAns = True

        Catch ex As Exception

            ErrInfo = ex.Message
        Finally
            If objWriter IsNot Nothing Then objWriter.Close()
        End Try

        Return bAns

    End Function

    Public Function SuperShell(ByVal sCmd As String)
        On Error Resume Next

        Cursor.Current = Cursors.WaitCursor

        'If this process doesn't exist, it's was done processing
        Dim lProcHandle As IntPtr
        Dim lPID As Long

        lPID = Shell(sCmd, AppWinStyle.Hide, False, WAIT_INFINITE)
        lProcHandle = OpenProcess(SYNCHRONIZE, WAIT_INFINITE, lPID)
        WaitForSingleObject(lProcHandle, WAIT_INFINITE)
        CloseHandle(lProcHandle)

        Cursor.Current = Cursors.Default

    End Function

    Public Function MergeHTMLFiles(ByVal sPath As String)
        Const BREAK_TXT As String = ">first</a> <"
        Dim oData As New clsMarsData
        Dim FullPath As String

        For Each File As String In Directory.GetFiles(sPath)

            Dim nStart As Integer


            Dim sHTML As String = ReadTextFromFile(File)

            nStart = sHTML.ToLower.IndexOf(BREAK_TXT, 0)

            If nStart < 0 Then Continue For

            sHTML = sHTML.Substring(0, nStart)

            Dim iLen As Integer = sHTML.Length

            Do While iLen > 0
                iLen -= 1

                If sHTML.Substring(iLen, 1) = "<" Then Exit Do
            Loop

            sHTML = sHTML.Substring(0, iLen)

            FullPath &= sHTML


        Next


        sPath &= oData._CreateDataID & ".html"

        SaveTextToFile(FullPath, sPath)

        Return sPath

    End Function

    Public Function _CheckScheduleCount() As Boolean
        Dim SQL As String
        Dim oData As clsMarsData = New clsMarsData
        Dim nCount As Int32

        If gnEdition >= gEdition.ENTERPRISEPRO Then Return True

        SQL = "SELECT COUNT(*) FROM ReportAttr WHERE Status =1"

        Dim oRs As ADODB.Recordset = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Try
            nCount = oRs.Fields(0).Value

            If nCount >= nMax Then
                MessageBox.Show("You have now reached the maximum number of schedules allowed in a " & gsEdition & " edition.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Return True
        End Try


    End Function
    Public Sub _NeedUpgrade(ByVal oEdition As gEdition)
        Dim ans As DialogResult = MessageBox.Show("The feature you are trying to access is not available in this edition of CRD. You need to upgrade to " & oEdition.ToString & " Edition. Would you like to view your upgrade options now?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If ans = DialogResult.Yes Then
            Process.Start("http://www.vendor.example/purchase_mars.htm")
        End If
    End Sub

    Private Declare Function WaitForSingleObject Lib "kernel32" (ByVal hHandle As IntPtr, ByVal dwMilliseconds As Integer) As Integer
    Private Declare Function OpenProcess Lib "kernel32" (ByVal dwDesiredAccess As Integer, ByVal bInheritHandle As Integer, ByVal dwProcessId As Integer) As IntPtr


    Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As IntPtr) As Integer

    Public Function _GetLineNumber(ByVal sIn As String) As Integer
        Try
            With sIn
                Dim sError As String = .Substring(.LastIndexOf(":line") + 5)

                Return CType(sError, Integer)
            End With
        Catch
            Return 0
        End Try
    End Function

    Public Function _CreateUNC(ByVal sPath As String) As String
        Try
            Dim oUNC As New GetUNC.clsUNC
            Return oUNC.GetUncFullPathFromMappedDrive(sPath)
        Catch ex As Exception
            Return sPath
        End Try
    End Function

    Public Function _EncryptDBValue(ByVal sValue As String) As String
        Dim sNew As String

        sNew = Encrypt(sValue, "ENCRYPTION_KEY_PLACEHOLDER")

        If sNew Is Nothing Then Return String.Empty
        Return sNew

    End Function

    Public Function _DecryptDBValue(ByVal sValue As String) As String
        Dim sNew As String

        sNew = Decrypt(sValue, "ENCRYPTION_KEY_PLACEHOLDER")

        If sNew Is Nothing Then Return String.Empty
        Return sNew

    End Function

End Module
