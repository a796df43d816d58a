''' <summary>
''' 按 _Col 列的文字排序，_Order 为 Descending 时倒序。
''' </summary>
Public Class ListViewSubItemComparerText
    Implements IComparer

    ''' <summary>
    ''' Both items must have a subitem at this index, or SubItems throws.
    ''' </summary>
    Public _Col As Integer
    Public _Order As SortOrder

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim Result As Integer = String.Compare(CType(x, ListViewItem).SubItems(_Col).Text, CType(y, ListViewItem).SubItems(_Col).Text)
        ' Negating the result reverses the order; equal items stay at 0.
        If _Order = SortOrder.Descending Then Return -Result
        Return Result
    End Function
End Class

''' <summary>
''' 按大小列排序：比较 TransformLength 文字所代表的字节数，如 "2Kb" 小于 "1.5Mb"。
''' </summary>
Public Class ListViewSubItemComparerFileLength
    Implements IComparer

    ''' <summary>
    ''' Defaults to column 1, the size column.
    ''' </summary>
    Public _Col As Integer = 1
    Public _Order As SortOrder

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim Result As Integer = GetLength(x).CompareTo(GetLength(y))
        If _Order = SortOrder.Descending Then Return -Result
        Return Result
    End Function

    ''' <summary>
    ''' 没有大小列（读不到大小）的项目按 0 计。
    ''' </summary>
    Private Function GetLength(ByVal Item As ListViewItem) As Decimal
        ' With _Col 1, an item holding only its name column has Count 1, so it is counted as 0.
        If Item.SubItems.Count <= _Col Then Return 0
        Dim Text As String = Item.SubItems(_Col).Text
        Dim Units() As String = {"B", "Kb", "Mb", "Gb"}
        ' TransformLength writes no unit from 1024 Gb on.
        Dim Power As Integer = Units.Length
        ' Scans from Gb down to B and takes the first unit that ends the text. "1.5Mb" matches at
        ' I = 2, which leaves "1.5". "2Kb" does not match "B", because EndsWith is case-sensitive.
        For I As Integer = Units.Length - 1 To 0 Step -1
            If Text.EndsWith(Units(I)) Then
                Power = I
                Text = Text.Substring(0, Text.Length - Units(I).Length)
                Exit For
            End If
        Next
        ' Decimal.Parse follows the current culture. "1.5Mb" becomes 1.5 × 1024^2 = 1572864, and
        ' "2Kb" becomes 2048.
        Return Decimal.Parse(Text) * CDec(1024 ^ Power)
    End Function
End Class
