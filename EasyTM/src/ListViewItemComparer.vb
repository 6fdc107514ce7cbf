Imports System.Web


Class ListViewItemComparer
    Implements System.Collections.IComparer

    Private col As Integer
    Private msType As String
    ''' <summary>
    ''' Sort direction factor: 1 keeps the comparison order and -1 reverses it, so
    ''' String.Compare("a", "b") = -1 becomes 1.
    ''' </summary>
    Private miSens As Integer

    Public Sub New()
        col = 0
        miSens = 1
    End Sub

    Public Sub New(ByVal column As Integer, ByVal iSens As Integer, Optional ByVal sType As String = "")
        col = column
        miSens = iSens
        msType = sType
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        ' If a cast or CDate throws, the Catch falls through with no Return, so the function
        ' yields 0 and the pair counts as equal.
        Try
            ' DATE columns are parsed with CDate, so ordering follows the date values rather than
            ' the text.
            If msType = "DATE" Then
                Return miSens * DateTime.Compare(CDate(DirectCast(x, ListViewItem).SubItems(col).Text), CDate(DirectCast(y, ListViewItem).SubItems(col).Text))
            Else
                Return miSens * [String].Compare(DirectCast(x, ListViewItem).SubItems(col).Text, DirectCast(y, ListViewItem).SubItems(col).Text)
            End If
        Catch ex As Exception
        End Try
    End Function

End Class
