Imports System
Public Class clsExcelMan
    ''' <summary>
    ''' Opens the workbook in a hidden automation instance, renames the worksheet at the one-based
    ''' position WorkSheetLoc (default 1, the first sheet) and saves it. Any exception, such as a
    ''' missing file or an index past the last sheet, makes it return False.
    ''' </summary>
    Public Function _SetWorkSheetName(ByVal sFile As String, ByVal sName As String, Optional ByVal WorkSheetLoc As Integer = 1) As Boolean
        Try
            Dim xlapp As Object = CreateObject("Excel.Application")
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
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Finds processes by image name EXCEL and kills each one.
    ''' </summary>
    Private Function _KillExcel()
        Dim p() As Process = System.Diagnostics.Process.GetProcessesByName("EXCEL")
        For Each Process As Process In p
            Process.Kill()
        Next
    End Function
    ''' <summary>
    ''' Reads the name of the sheet at the one-based position WorkSheetNumber. A failure is reported
    ''' as an empty string rather than an exception.
    ''' </summary>
    Public Function _GetWorkSheetName(ByVal sFile As String, Optional ByVal WorkSheetNumber As Integer = 1) As String
        Try
            Dim xlapp As Object = CreateObject("Excel.Application")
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
            Return String.Empty
        End Try
    End Function
    Public Function _SetWorkBookPassword(ByVal sFile As String, ByVal sPassword As String) As Boolean
        Try
            Dim xlapp As Object = CreateObject("Excel.Application")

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
            Return False
        End Try
    End Function
End Class
