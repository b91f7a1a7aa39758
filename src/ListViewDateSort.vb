' Compares two ListView items by the date text in the column given at construction, for use as a
' ListView sorter; the Windows Forms SortOrder passed in decides whether the result is negated.
Imports System
Imports System.Collections.Generic
Imports System.Collections
Imports System.Windows.Forms

Public Class ListViewDateSort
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


        ' Negating reverses the order: if x's date is earlier, DateTime.Compare gives -1 and
        ' descending returns 1, placing x after y.
        If mSortOrder = SortOrder.Descending Then
            compareResult *= -1
        End If

        Return compareResult
    End Function
End Class
