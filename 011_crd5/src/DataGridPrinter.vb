Imports System.Drawing.Printing

''' <summary>
''' Prints the rows of a DataGrid's table page by page for frmSmartReport: a heading row with the
''' column names, then as many rows as fit, from RowCount on. The caller resets PageNumber and
''' RowCount before each job and calls DrawDataGrid once for each page.
''' </summary>
Public Class DataGridPrinter
    Public PageNumber As Integer = 1
    Public RowCount As Integer = 0

    Private TheDataGrid As DataGrid
    Private ThePrintDocument As PrintDocument
    Private TheTable As DataTable
    Private Const kCellLeeway As Integer = 10

    Public Sub New(ByVal aGrid As DataGrid, ByVal aPrintDocument As PrintDocument, ByVal aTable As DataTable)
        TheDataGrid = aGrid
        ThePrintDocument = aPrintDocument
        TheTable = aTable
    End Sub

    ''' <summary>
    ''' Draws one page below the title and returns True while rows are left for another page.
    ''' </summary>
    Public Function DrawDataGrid(ByVal g As Graphics) As Boolean
        Dim oSettings As PageSettings = ThePrintDocument.DefaultPageSettings
        Dim nLeft As Single = oSettings.Margins.Left
        Dim nTop As Single = TheDataGrid.Location.Y + oSettings.Margins.Top
        Dim nBottom As Single = oSettings.Bounds.Height - oSettings.Margins.Bottom
        Dim nCols As Integer = Math.Max(TheTable.Columns.Count, 1)
        Dim nWidth As Single = (oSettings.Bounds.Width - oSettings.Margins.Left - oSettings.Margins.Right) / nCols
        Dim oFont As Font = TheDataGrid.Font
        Dim nHeight As Single = oFont.GetHeight(g) + kCellLeeway
        Dim oFormat As New StringFormat(StringFormatFlags.NoWrap)
        Dim y As Single = nTop
        Dim i As Integer

        oFormat.Trimming = StringTrimming.EllipsisCharacter

        ' The heading row.
        g.FillRectangle(New SolidBrush(TheDataGrid.HeaderBackColor), nLeft, y, nWidth * nCols, nHeight)

        For i = 0 To TheTable.Columns.Count - 1
            g.DrawString(TheTable.Columns(i).ColumnName, TheDataGrid.HeaderFont, New SolidBrush(TheDataGrid.HeaderForeColor), _
            New RectangleF(nLeft + i * nWidth, y + kCellLeeway / 2, nWidth, nHeight), oFormat)
        Next

        y += nHeight

        ' The rows that fit on this page.
        Do While RowCount < TheTable.Rows.Count And y + nHeight <= nBottom
            For i = 0 To TheTable.Columns.Count - 1
                g.DrawString(Convert.ToString(TheTable.Rows(RowCount)(i)), oFont, Brushes.Black, _
                New RectangleF(nLeft + i * nWidth, y + kCellLeeway / 2, nWidth, nHeight), oFormat)
            Next

            y += nHeight
            g.DrawLine(Pens.LightGray, nLeft, y, nLeft + nWidth * nCols, y)
            RowCount += 1
        Loop

        g.DrawRectangle(Pens.Black, nLeft, nTop, nWidth * nCols, y - nTop)
        g.DrawString("Page " & PageNumber, oFont, Brushes.Black, nLeft, nBottom + kCellLeeway)

        Return RowCount < TheTable.Rows.Count
    End Function

End Class
