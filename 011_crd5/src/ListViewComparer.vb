Imports System.Collections
Imports System.Windows.Forms

''' <summary>
''' Orders ListView rows by the text of one column, for use as a ListView item sorter; the column
''' and the direction are fixed when the comparer is constructed.
''' </summary>
Friend Class ListViewComparer
    Implements IComparer


    Private m_ColumnNumber As Integer
    Private m_SortOrder As SortOrder

    Public Sub New(ByVal column_number As Integer, _
        ByVal sort_order As SortOrder)
        m_ColumnNumber = column_number
        m_SortOrder = sort_order
    End Sub

    ' Compare the items in the appropriate column
    ' for objects x and y.
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
        Implements System.Collections.IComparer.Compare
        Dim item_x As ListViewItem = DirectCast(x, ListViewItem)
        Dim item_y As ListViewItem = DirectCast(y, ListViewItem)

        ' Get the sub - item values.
        Dim string_x As String
        ' Rows with fewer sub-items than the column index compare as empty text, so short rows
        ' sort first in ascending order and last in descending order.
        If item_x.SubItems.Count <= m_ColumnNumber Then
            string_x = ""
        Else
            string_x = item_x.SubItems(m_ColumnNumber).Text
        End If

        Dim string_y As String
        If item_y.SubItems.Count <= m_ColumnNumber Then
            string_y = ""
        Else
            string_y = item_y.SubItems(m_ColumnNumber).Text
        End If

        ' Compare them.
        If m_SortOrder = SortOrder.Ascending Then
            Return String.Compare(string_x, string_y)
        Else
            ' Descending order comes from swapping the arguments rather than negating the result.
            Return String.Compare(string_y, string_x)
        End If
    End Function

End Class
