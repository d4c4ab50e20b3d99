' Exercises clsExcelMan against a real two-sheet workbook, written with the Open XML SDK to a
' unique temp file that Dispose deletes. The tests rename a sheet and read names back. They set a
' workbook password and read the stored protection value straight from the file. They also check
' what the calls give for a missing file or a sheet index that does not exist.
Imports System.IO
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Spreadsheet

Public Class ExcelManTests
    Implements IDisposable
    Private ReadOnly sFile As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xlsx")

    ''' <summary>Writes a workbook with the sheets Sheet1 and Sheet2.</summary>
    Public Sub New()
        Using doc = SpreadsheetDocument.Create(sFile, DocumentFormat.OpenXml.SpreadsheetDocumentType.Workbook)
            Dim wbPart = doc.AddWorkbookPart()
            wbPart.Workbook = New Workbook(New Sheets())
            For i As UInteger = 1 To 2
                Dim wsPart = wbPart.AddNewPart(Of WorksheetPart)()
                wsPart.Worksheet = New Worksheet(New SheetData())
                ' SheetId runs 1 and 2 and the names become Sheet1 and Sheet2; the Id links each
                ' entry to its worksheet part.
                wbPart.Workbook.Sheets.Append(New Sheet With {.Id = wbPart.GetIdOfPart(wsPart), .SheetId = i, .Name = "Sheet" & i})
            Next
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(sFile)
    End Sub

    <Fact>
    Public Sub SheetNameSetIsReadBackFromTheFile()
        Assert.True(New ExcelMan.clsExcelMan()._SetWorkSheetName(sFile, "Sales", 2))
        Assert.Equal("Sales", New ExcelMan.clsExcelMan()._GetWorkSheetName(sFile, 2))
        ' With no index, the first sheet's name is read.
        Assert.Equal("Sheet1", New ExcelMan.clsExcelMan()._GetWorkSheetName(sFile))
    End Sub

    <Fact>
    Public Sub PasswordIsSavedInTheWorkbook()
        Assert.True(New ExcelMan.clsExcelMan()._SetWorkBookPassword(sFile, "secret"))
        Using doc = SpreadsheetDocument.Open(sFile, False)
            Assert.Equal("DAA7", doc.WorkbookPart.Workbook.WorkbookProtection.WorkbookPassword.Value)
        End Using
    End Sub

    <Fact>
    Public Sub MissingFileOrSheetFails()
        Dim oXL As New ExcelMan.clsExcelMan()
        Dim sMissing As String = sFile & ".none"
        Assert.False(oXL._SetWorkSheetName(sMissing, "Sales"))
        Assert.Equal(String.Empty, oXL._GetWorkSheetName(sMissing))
        Assert.False(oXL._SetWorkBookPassword(sMissing, "secret"))
        ' Index 3 is past the two sheets, so renaming fails and the first sheet keeps its name.
        Assert.False(oXL._SetWorkSheetName(sFile, "Sales", 3))
        Assert.Equal("Sheet1", oXL._GetWorkSheetName(sFile))
    End Sub
End Class
