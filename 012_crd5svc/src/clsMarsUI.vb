' Wraps registry access, text file reading and compaction of the crdlive.dat database that sits
' beside the service executable. The registry helpers turn exceptions into a return value: the
' caller's default for reads, and False for writes and deletes. _CompactSystem works on files in
' the executable's folder and keeps a .bak copy, so the live file can be restored if compaction
' fails midway.
Imports Microsoft.Win32
Public Class clsMarsUI
    Dim oData As New clsMarsData

    ' *************************************************************
    '  READ FROM/WRITE TO REGISTRY
    ' *************************************************************

    Public Function _ReadRegistry(ByVal ParentKey As Microsoft.Win32.RegistryKey, _
    ByVal SubKey As String, ByVal ValueName As String, _
    ByRef Value As Object) As Object

        Dim oReadKey As RegistryKey
        ' The incoming Value is kept as the fallback, returned when the subkey or value is missing
        ' or any exception occurs. Because Value is ByRef, once the subkey opens, the caller's
        ' variable holds whatever GetValue returned, which is Nothing for an absent name.
        Dim oDefaultValue As Object = Value

        Try
            'Open Key

            oReadKey = ParentKey.OpenSubKey(SubKey)

            If oReadKey Is Nothing Then
                Return oDefaultValue
            End If

            'Read Value
            Value = oReadKey.GetValue(ValueName)
            oReadKey.Close()


            If Value Is Nothing Then
                Return oDefaultValue
            Else
                Return Value
            End If

        Catch ex As Exception
            Return oDefaultValue
        End Try

    End Function



    Public Function _DeleteRegistry(ByVal ParentKey As Microsoft.Win32.RegistryKey, _
    ByVal SubKey As String, ByVal ValueName As String) As Boolean

        Dim oReadKey As RegistryKey

        Try

            oReadKey = ParentKey.OpenSubKey(SubKey, True)
            ' A missing subkey leaves the function with its default result, False.
            If oReadKey Is Nothing Then Exit Function

            ' With False as the second argument, a missing value raises no error, so the call
            ' still returns True.
            oReadKey.DeleteValue(ValueName, False)

            oReadKey.Close()

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function _SaveRegistry(ByVal ParentKey As Microsoft.Win32.RegistryKey, _
    ByVal SubKey As String, ByVal ValueName As String, _
    ByRef Value As Object) As Boolean

        ' Nothing is stored as an empty string.
        If Value Is Nothing Then Value = ""
        Dim oWriteKey As Microsoft.Win32.RegistryKey
        Dim oDefaultValue As Object = Value
        Try
            'Open Key
            oWriteKey = ParentKey.OpenSubKey(SubKey, True)
            ' A subkey that cannot be opened for writing is created under ParentKey, and the key
            ' returned by CreateSubKey is the one written and closed.
            If oWriteKey Is Nothing Then
                oWriteKey = ParentKey
                oWriteKey = oWriteKey.CreateSubKey(SubKey)
            End If

            'Write Value

            oWriteKey.SetValue(ValueName, Value)


            'Close Key
            oWriteKey.Close()

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function _ReadTextFile(ByVal sPath As String) As String
        ' Any failure, such as a missing file, jumps to the label and returns an empty string; the
        ' success path returns before reaching it.
        On Error GoTo ReadFail_Error
        Dim stream As System.IO.StreamReader
        Dim sCode As String

        stream = New System.IO.StreamReader(sPath)

        sCode = stream.ReadToEnd

        stream.Close()

        Return sCode

ReadFail_Error:
        Return ""

    End Function


    Public Sub _BusyProgress(Optional ByVal nValue As Integer = 0, Optional ByVal sMsg As String = "Ready", Optional ByVal Finish As Boolean = False)

    End Sub

    Public Sub _CompactSystem()
        Dim oEngine As JRO.JetEngine
        Dim Src As String
        Dim sCon As String = "Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source="
        Dim sKey As String = "Software\SelreTor\CRD"
        ' The folder is the executable's location with its file name removed, given a trailing
        ' backslash on the next line.
        Dim sPath As String = Reflection.Assembly.GetExecutingAssembly.Location.Replace("crd5svc.exe", "")
        Dim err As System.Exception

        If sPath.EndsWith("\") = False Then sPath = sPath & "\"

        Src = _ReadRegistry(Microsoft.Win32.Registry.LocalMachine, sKey, "CRDService", "NONE")

        Try

            oEngine = New JRO.JetEngine

            ' Leftovers from an earlier run are removed first, because File.Copy without overwrite
            ' fails when the target exists.
            If IO.File.Exists(sPath & "crdlive.bak") = True Then IO.File.Delete(sPath & "crdlive.bak")
            If IO.File.Exists(sPath & "temp.tmp") = True Then IO.File.Delete(sPath & "temp.tmp")
            If IO.File.Exists(sPath & "temp1.tmp") = True Then IO.File.Delete(sPath & "temp1.tmp")


            'make a copy of the datafile before compacting
            IO.File.Copy(sPath & "crdlive.dat", sPath & "crdlive.bak")

            'copy the datafile to the temp name so that we can 
            'compact it as JRO can only compact to a different name
            IO.File.Copy(sPath & "crdlive.dat", sPath & "temp.tmp")

            'compact to the temp1 name
            oEngine.CompactDatabase(sCon & sPath & "temp.tmp", _
            sCon & sPath & "temp1.tmp")

            'delete the temp copy
            IO.File.Delete(sPath & "temp.tmp")

            'delete the source file
            IO.File.Delete(sPath & "crdlive.dat")

            'rename the temp1 file to the source name
            IO.File.Move(sPath & "temp1.tmp", sPath & "crdlive.dat")


        Catch ex As Exception
            err = ex
            ' Restores the live file only when it has already been deleted and the backup exists.
            ' If the failure came before that deletion, the original stays in place, and leftover
            ' temp files are cleared at the start of the next run.
            If IO.File.Exists(sPath & "crdlive.dat") = False AndAlso IO.File.Exists(sPath & "crdlive.bak") = True Then
                IO.File.Copy(sPath & "crdlive.bak", sPath & "crdlive.dat")
            End If

        End Try

    End Sub

End Class
