Namespace Global.EldaRel.Utilities

    ''' <summary>
    ''' Compares two ListViewItems by the text in column SortColumn: "Number" as numbers, "Date"
    ''' as dates and "String" as text without regard to case. Descending reverses the result and
    ''' SortOrder.None leaves the order as it is.
    ''' </summary>
    Public Class ListViewColumnSorter
        Implements IComparer

        Public Property SortColumn As Integer
        Public Property Order As SortOrder = SortOrder.None
        Public Property ColumnDataType As String = "String"

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim strX As String = CType(x, ListViewItem).SubItems(SortColumn).Text
            Dim strY As String = CType(y, ListViewItem).SubItems(SortColumn).Text
            Dim intResult As Integer

            Select Case ColumnDataType
                Case "Number"
                    intResult = Val(strX).CompareTo(Val(strY))
                Case "Date"
                    intResult = Date.Compare(CDate(strX), CDate(strY))
                Case Else
                    intResult = String.Compare(strX, strY, True)
            End Select

            Select Case Order
                Case SortOrder.Ascending
                    Return intResult
                Case SortOrder.Descending
                    Return -intResult
                Case Else
                    Return 0
            End Select
        End Function

    End Class

End Namespace
