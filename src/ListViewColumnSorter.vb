' Sorts ListView rows by the date shown in one column: each comparison parses both items' text as
' Date, compares them, and negates the result for descending order, using the column and direction
' fixed at construction.
Imports System
Imports System.Collections
Imports System.Windows.Forms

Public Class ListViewColumnSorter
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
        If mSortColumn = 0 Then
            compareResult = DateTime.Compare(CType(listX.Text, Date), _
                          CType(listY.Text, Date))
        Else
            compareResult = DateTime.Compare( _
                      CType(listX.SubItems(mSortColumn).Text, Date), _
                      CType(listY.SubItems(mSortColumn).Text, Date))
        End If


        If mSortOrder = SortOrder.Descending Then
            compareResult *= -1
        End If

        Return compareResult
    End Function

    ''' <summary>
    ''' Within this class SortOrder means this nested enum, so constructor callers pass
    ''' ListViewColumnSorter.SortOrder values.
    ''' </summary>
    Public Enum SortOrder As Integer
        Ascending = 0
        Descending = 1
    End Enum
End Class
