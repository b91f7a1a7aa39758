Imports System
Imports System.Collections
Imports System.Windows.Forms

Public Class ListViewNumericSort
    Implements IComparer
    Private mSortColumn As Integer
    Private mSortOrder As SortOrder

    Public Sub New(ByVal sortColumn As Integer, ByVal sortOrder As SortOrder)
        mSortColumn = sortColumn
        mSortOrder = sortOrder
    End Sub

    ''' <summary>
    ''' Sorting as numbers puts "9" before "10", which a text sort would reverse. Empty or
    ''' non-numeric text throws InvalidCastException, and parsing follows the current culture.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
       Implements IComparer.Compare
        Dim listX As ListViewItem = x
        Dim listY As ListViewItem = y

        Dim compareResult As Integer

        ' Both numbers in a subitem in a ListView are strings. If we 
        ' need to use a number, we must first convert the number to a
        ' number, in this case, decimal. Then compare both values as 
        ' decimals.
        If mSortColumn = 0 Then
            ' Use decimals for numeric comparisons.
            compareResult = Decimal.Compare(CType(listX.Text, Decimal), _
                                         CType(listY.Text, Decimal))
        Else
            ' Use decimals for numeric comparisons.
            compareResult = Decimal.Compare( _
                 CType(listX.SubItems(mSortColumn).Text, Decimal), _
                 CType(listY.SubItems(mSortColumn).Text, Decimal))

        End If

        ' Ascending and None both sort ascending; only Descending flips the result.
        If mSortOrder = SortOrder.Descending Then
            ' Change the sign so that the comparison is reversed
            compareResult *= -1
        End If

        Return compareResult
    End Function
End Class
