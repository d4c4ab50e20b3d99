Imports ExcelMan
Public Class ucXLConv

    Public Enum XLConvertTypes
        Lotus123_4 = 38
        Lotus123_3 = 15
        Lotus123_1 = 5
        Lotus123_S = 4
        dBaseIV = 11
        dBaseIII = 8
        dBaseII = 7
        DIF = 9
    End Enum
    Public Function _ConvertXLFile(ByVal sFile As String, ByVal sOutput As String, ByVal sFormat As XLConvertTypes) As Object()
        ' Two slots: index 0 receives the control's error text, index 1 the numeric conversion
        ' result.
        Dim arResults(1) As Object
        Dim nRes As Integer = 0
        XLConv.Key = "XLSCONVERTERX-LICENSE-KEY"
        ' The enum value is passed unchanged as the output format argument.
        nRes = XLConv.OpenXLSSaveAs(sFile, 1, sOutput, sFormat, 0)
        arResults(0) = XLConv.ErrorString
        arResults(1) = nRes
        ' The control is disposed once its results are read, so this is the last use of XLConv on
        ' this instance.
        XLConv.Dispose()
        Return arResults
    End Function
    ''' <summary>
    ''' Always returns True. Sheet 1 of each later non-empty file is copied into sFiles(0) itself,
    ''' which is then copied to the output path; for A, B, C, A gains the first sheets of B and C.
    ''' </summary>
    Public Function _MergeXLFiles(ByVal sFiles() As String, ByVal sOutputFile As String) As Boolean
        Dim xObj As New clsExcelMan

        Dim sSheetName As String
        Dim arFileName() As String
        Dim nFile As String = ""
        Dim nCount As Integer = 0
        Dim sOutName As String = sOutputFile
        Try
            ' A failed delete is ignored because the final copy overwrites anyway.
            If System.IO.File.Exists(sOutputFile) Then System.IO.File.Delete(sOutputFile)
        Catch : End Try

        sOutputFile = sFiles(0)
        For nCount = 1 To sFiles.GetUpperBound(0)
            If sFiles(nCount).Length > 0 Then
                sSheetName = xObj._GetWorkSheetName(sFiles(nCount), 1)
                _CopySheet(sFiles(nCount), sSheetName, sOutputFile)
            End If
        Next
        System.IO.File.Copy(sFiles(0), sOutName, True)
        Return True
    End Function

    Private Sub _CopySheet(ByVal sFile As String, ByVal sSheetName As String, ByVal sOutputFile As String)
        XLConv.Key = "XLSCONVERTERX-LICENSE-KEY"
        ' The copied sheet keeps its source name; the returned value is unused.
        Dim lFile As Long = XLConv.CopySheet(sFile, sSheetName, sOutputFile, sSheetName, "", "lastlast", 0)
    End Sub
    Private Sub ucXLConv_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        XLConv.Key = "XLSCONVERTERX-LICENSE-KEY"
    End Sub
End Class
