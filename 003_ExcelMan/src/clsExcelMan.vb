Imports System
Public Class clsExcelMan
    Private Declare Function GetWindowThreadProcessId Lib "user32" (ByVal hWnd As IntPtr, ByRef lpdwProcessId As Integer) As Integer
    Private _xlPid As Integer
    ''' <summary>
    ''' Opens the workbook in a hidden automation instance, renames the worksheet at the one-based
    ''' position WorkSheetLoc (default 1, the first sheet) and saves it. Any exception, such as a
    ''' missing file or an index past the last sheet, makes it return False.
    ''' </summary>
    Public Function _SetWorkSheetName(ByVal sFile As String, ByVal sName As String, Optional ByVal WorkSheetLoc As Integer = 1) As Boolean
        Dim xlapp As Object = Nothing
        Try
            xlapp = CreateObject("Excel.Application")
            _FindExcelPid(xlapp)
            xlapp.Visible = False
            Dim xlBook As Object = xlapp.Workbooks.Open(sFile)

            With xlBook.Worksheets.Item(WorkSheetLoc)
                .Name = sName
            End With

            xlBook.Save()

            ' Passing True asks Excel to save on close, after the explicit Save has already
            ' written the new name.
            xlBook.Close(True)
            xlapp.Quit()

            Call _KillExcel()

            Return True
        Catch
            If xlapp IsNot Nothing Then Call _KillExcel()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Keeps the process id of the automation instance, or 0 where its window gives none.
    ''' </summary>
    Private Sub _FindExcelPid(ByVal xlapp As Object)
        _xlPid = 0
        Try
            GetWindowThreadProcessId(New IntPtr(CInt(xlapp.Hwnd)), _xlPid)
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Finds processes by image name EXCEL and kills the one started by this class.
    ''' </summary>
    Private Function _KillExcel()
        Dim oProcs() As Process = System.Diagnostics.Process.GetProcessesByName("EXCEL")
        For Each oProc As Process In oProcs
            If oProc.Id = _xlPid Then oProc.Kill()
        Next
    End Function
    ''' <summary>
    ''' Reads the name of the sheet at the one-based position WorkSheetNumber. A failure is reported
    ''' as an empty string rather than an exception.
    ''' </summary>
    Public Function _GetWorkSheetName(ByVal sFile As String, Optional ByVal WorkSheetNumber As Integer = 1) As String
        Dim xlapp As Object = Nothing
        Try
            xlapp = CreateObject("Excel.Application")
            _FindExcelPid(xlapp)
            Dim sReturn As String
            xlapp.Visible = False
            Dim xlBook As Object = xlapp.Workbooks.Open(sFile)


            sReturn = CStr(xlBook.Worksheets.Item(WorkSheetNumber).Name)

            ' False discards changes, since the workbook was only read.
            xlBook.Close(False)
            xlapp.Quit()

            Call _KillExcel()

            Return sReturn
        Catch
            If xlapp IsNot Nothing Then Call _KillExcel()
            Return String.Empty
        End Try
    End Function
    Public Function _SetWorkBookPassword(ByVal sFile As String, ByVal sPassword As String) As Boolean
        Dim xlapp As Object = Nothing
        Try
            xlapp = CreateObject("Excel.Application")
            _FindExcelPid(xlapp)

            xlapp.Visible = False

            Dim xlBook As Object = xlapp.Workbooks.Open(sFile)

            ' The password takes effect in the file only when Save writes the workbook below.
            xlBook.Password = sPassword

            xlBook.Save()
            xlBook.Close()
            xlapp.Quit()

            Call _KillExcel()

            Return True

        Catch
            If xlapp IsNot Nothing Then Call _KillExcel()
            Return False
        End Try
    End Function
End Class
