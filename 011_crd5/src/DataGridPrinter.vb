Imports System.Drawing.Printing

''' <summary>
''' Prints the rows of a DataGrid's table page by page for frmSmartReport: a heading row with the
''' column names, then as many rows as fit, from RowCount on. The caller resets PageNumber and
''' RowCount before each job and calls DrawDataGrid once for each page.
''' </summary>
Public Class DataGridPrinter
    Public PageNumber As Integer = 1
    Public RowCount As Integer = 0

    Private oGrid As DataGrid
    Private oDocument As PrintDocument
    Private oTable As DataTable
    Private Const nCellLeeway As Integer = 10

    Public Sub New(ByVal oDataGrid As DataGrid, ByVal oPrintDocument As PrintDocument, ByVal oDataTable As DataTable)
        oGrid = oDataGrid
        oDocument = oPrintDocument
        oTable = oDataTable
    End Sub

    ''' <summary>
    ''' Draws one page below the title and returns True while rows are left for another page.
    ''' </summary>
    Public Function DrawDataGrid(ByVal g As Graphics) As Boolean
        Dim oSettings As PageSettings = oDocument.DefaultPageSettings
        Dim nLeft As Single = oSettings.Margins.Left
        Dim nTop As Single = oGrid.Location.Y + oSettings.Margins.Top
        Dim nBottom As Single = oSettings.Bounds.Height - oSettings.Margins.Bottom
        Dim nCols As Integer = Math.Max(oTable.Columns.Count, 1)
        Dim nWidth As Single = (oSettings.Bounds.Width - oSettings.Margins.Left - oSettings.Margins.Right) / nCols
        Dim oFont As Font = oGrid.Font
        Dim nHeight As Single = oFont.GetHeight(g) + nCellLeeway
        Dim oFormat As New StringFormat(StringFormatFlags.NoWrap)
        Dim y As Single = nTop
        Dim i As Integer

        oFormat.Trimming = StringTrimming.EllipsisCharacter

        ' The heading row.
        g.FillRectangle(New SolidBrush(oGrid.HeaderBackColor), nLeft, y, nWidth * nCols, nHeight)

        For i = 0 To oTable.Columns.Count - 1
            g.DrawString(oTable.Columns(i).ColumnName, oGrid.HeaderFont, New SolidBrush(oGrid.HeaderForeColor), _
            New RectangleF(nLeft + i * nWidth, y + nCellLeeway / 2, nWidth, nHeight), oFormat)
        Next

        y += nHeight

        ' The rows that fit on this page.
        Do While RowCount < oTable.Rows.Count And y + nHeight <= nBottom
            For i = 0 To oTable.Columns.Count - 1
                g.DrawString(Convert.ToString(oTable.Rows(RowCount)(i)), oFont, Brushes.Black, _
                New RectangleF(nLeft + i * nWidth, y + nCellLeeway / 2, nWidth, nHeight), oFormat)
            Next

            y += nHeight
            g.DrawLine(Pens.LightGray, nLeft, y, nLeft + nWidth * nCols, y)
            RowCount += 1
        Loop

        g.DrawRectangle(Pens.Black, nLeft, nTop, nWidth * nCols, y - nTop)
        g.DrawString("Page " & PageNumber, oFont, Brushes.Black, nLeft, nBottom + nCellLeeway)

        Return RowCount < oTable.Rows.Count
    End Function

End Class
