' Compares two ListView items by the text in the column chosen at construction, using
' String.CompareTo, and negates the result when the sort order is descending.
Imports System
Imports System.Collections
Imports System.Windows.Forms

Public Class ListViewStringSort
    Implements IComparer
    Private mSortColumn As Integer
    Private mSortOrder As SortOrder

    Public Sub New(ByVal sortColumn As Integer, ByVal sortOrder As SortOrder)
        mSortColumn = sortColumn
        mSortOrder = sortOrder
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
       Implements IComparer.Compare
        Dim listX As ListViewItem = x
        Dim listY As ListViewItem = y

        Dim compareResult As Integer

        ' Digits compare as characters, so "10" sorts before "9" because '1' precedes '9'.
        If mSortColumn = 0 Then

            ' Case sensitive string compare
            compareResult = listX.Text.CompareTo(listY.Text)

        Else
            ' Case sensitive string compare
            compareResult = listX.SubItems(mSortColumn).Text.CompareTo( _
                                          listY.SubItems(mSortColumn).Text)

        End If

        ' Only Descending negates; any other SortOrder value keeps ascending order.
        If mSortOrder = SortOrder.Descending Then
            compareResult *= -1
        End If

        Return compareResult
    End Function
End Class
