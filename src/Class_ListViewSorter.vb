' Compares two rows of a ListView by the text of one column: as numbers where both texts are
' numbers (the padded sizes, the file counts), else as text; reversed for Descending.
Public Class Class_ListViewSorter
    Implements IComparer

    Private PRV_Column As Integer
    Private PRV_Order As SortOrder

    Public Sub New(ByVal my_Column As Integer, ByVal my_Order As SortOrder)
        PRV_Column = my_Column
        PRV_Order = my_Order
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim xText As String = CType(x, ListViewItem).SubItems(PRV_Column).Text
        Dim yText As String = CType(y, ListViewItem).SubItems(PRV_Column).Text
        Dim xNum, yNum As Double
        Dim cRes As Integer

        If Double.TryParse(xText, Globalization.NumberStyles.Any, Nothing, xNum) AndAlso Double.TryParse(yText, Globalization.NumberStyles.Any, Nothing, yNum) Then
            cRes = xNum.CompareTo(yNum)
        Else
            cRes = String.Compare(xText, yText)
        End If

        If PRV_Order = SortOrder.Descending Then cRes = -cRes
        Return cRes
    End Function
End Class
