' Sorts ListView rows by the text of one subitem column, comparing numerically when both cells
' parse as Integer and as strings otherwise. The public bAscending flag is read on every Compare,
' so flipping it and sorting again reverses the order.
Option Strict On
Imports System.Collections
Imports System.Windows.Forms

Public Class ColumnSort
    Implements IComparer

    Dim columnNum As Integer = 0   '排序列
    Public bAscending As Boolean = True  '排序顺序 True为正序 False为逆序

    Public Sub New(ByVal column_to_sort As Integer)
        columnNum = column_to_sort
    End Sub

    Private Function CompareInt(ByVal x As Integer, ByVal y As Integer) As Integer
        If x > y Then
            Return 1
        ElseIf x < y Then
            Return -1
        Else
            Return 0
        End If
    End Function

    Public Function Compare(ByVal a As Object, ByVal b As Object) As Integer Implements IComparer.Compare
        Dim ListItem_A As ListViewItem = DirectCast(a, ListViewItem)
        ' Index 0 is the item's own text. columnNum must be below the subitem count of every row,
        ' or Item throws.
        Dim a_string As String = ListItem_A.SubItems.Item(columnNum).Text
        Dim ListItem_B As ListViewItem = DirectCast(b, ListViewItem)
        Dim b_string As String = ListItem_B.SubItems.Item(columnNum).Text
        If bAscending Then
            Dim a_int As Integer
            Dim b_int As Integer
            '正序方式排序
            If Integer.TryParse(a_string, a_int) _
            AndAlso Integer.TryParse(b_string, b_int) Then
                ' Both cells are numeric here, so "10" versus "9" gives 1. A string comparison
                ' would place "10" first.
                Return CompareInt(a_int, b_int)
            Else
                ' If either cell is not an Integer, as with "5" against "abc", the pair falls back
                ' to culture-sensitive string order.
                Return String.Compare(a_string, b_string)
            End If
        Else
            '逆序方式排序时只需返回上面值的负数
            Dim a_int As Integer
            Dim b_int As Integer
            If Integer.TryParse(a_string, a_int) _
          AndAlso Integer.TryParse(b_string, b_int) Then
                Return -1 * CompareInt(a_int, b_int)
            Else
                Return -1 * String.Compare(a_string, b_string)
            End If
        End If
    End Function

End Class
