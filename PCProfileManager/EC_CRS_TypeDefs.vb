''' <summary>
''' Orders ListViewItems for a list whose columns 1, 6 and 9 hold dates, column 5 holds a number,
''' and columns 0, 2, 3, 4, 7, 8 and 10 hold text. Because it implements IComparer, it can be
''' assigned to a ListView's ListViewItemSorter.
''' </summary>
Public Class ListViewComparer2

  Implements IComparer
  ''' <summary>
  ''' This is an index into SubItems, where index 0 is the item's own text. Both fields are set only
  ''' by the constructor, so sorting by another column or in another direction needs a new instance.
  ''' </summary>
  Private m_ColumnNumber As Integer
  Private m_SortOrder As SortOrder

  ''' <summary>
  ''' No range check is made here. Any column index is accepted, and Compare decides per column how
  ''' to treat it.
  ''' </summary>
  Public Sub New(ByVal column_number As Integer, ByVal sort_order As SortOrder)
    m_ColumnNumber = column_number
    m_SortOrder = sort_order
  End Sub

  ''' <summary>
  ''' Returns a negative, zero or positive value. Descending order is produced by swapping the
  ''' arguments, not by negating the result. A column missing from every branch, or SortOrder.None,
  ''' reaches End Function and returns the Integer default 0, so every pair compares equal.
  ''' </summary>
  Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
  Implements System.Collections.IComparer.Compare
    Dim item_x As ListViewItem = CType(x, ListViewItem)
    Dim item_y As ListViewItem = CType(y, ListViewItem)

    Dim string_x As String
    ' A row with fewer subitems than the column index counts as an empty cell rather than indexing
    ' out of range. For example, column 9 on an item with 5 subitems gives "".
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

    If m_SortOrder = SortOrder.Descending Then
      If m_ColumnNumber = 0 Or m_ColumnNumber = 2 Or m_ColumnNumber = 3 Or _
      m_ColumnNumber = 4 Or m_ColumnNumber = 7 Or m_ColumnNumber = 8 Or _
      m_ColumnNumber = 10 Then
        ' String.Compare with two strings is culture-aware and case-sensitive, so in a text column
        ' "10" sorts before "9".
        Return String.Compare(string_y, string_x)
      ElseIf m_ColumnNumber = 1 Or m_ColumnNumber = 6 Or _
      m_ColumnNumber = 9 Then
        ' Substituting a fixed early date keeps an empty cell parseable, so empties land last in
        ' this branch and first in the ascending one. CType to Date parses with the current
        ' culture and throws InvalidCastException for any other text that isn't a date.
        If string_x = "" Then string_x = "1/1/1600"
        If string_y = "" Then string_y = "1/1/1600"
        Return CType(string_y, Date).CompareTo(CType(string_x, Date))
      ElseIf m_ColumnNumber = 5 Then
        ' Val reads leading numeric characters and stops at the first one it can't use, so "12MB"
        ' gives 12 and "" or "n/a" give 0. Comparing the resulting Doubles puts 10 after 9, unlike
        ' a text compare.
        Return Val(string_y).CompareTo(Val(string_x))
      End If
    End If

    ' This block mirrors the descending one with the arguments in natural order, so the same
    ' column sets must be kept in step in both blocks.
    If m_SortOrder = SortOrder.Ascending Then
      If m_ColumnNumber = 0 Or m_ColumnNumber = 2 Or m_ColumnNumber = 3 Or _
      m_ColumnNumber = 4 Or m_ColumnNumber = 7 Or m_ColumnNumber = 8 Or _
      m_ColumnNumber = 10 Then
        Return String.Compare(string_x, string_y)
      ElseIf m_ColumnNumber = 1 Or m_ColumnNumber = 6 Or _
      m_ColumnNumber = 9 Then
        If string_x = "" Then string_x = "1/1/1600"
        If string_y = "" Then string_y = "1/1/1600"
        Return CType(string_x, Date).CompareTo(CType(string_y, Date))
      ElseIf m_ColumnNumber = 5 Then
        Return Val(string_x).CompareTo(Val(string_y))
      End If
    End If

  End Function
End Class

''' <summary>
''' Orders ListViewItems for a list whose column 4 is numeric, columns 8 and 10 are dates, and
''' columns 0 to 3, 5, 6, 7 and 9 are text.
''' </summary>
Public Class ListViewComparer3

  Implements IComparer
  Private m_ColumnNumber As Integer
  Private m_SortOrder As SortOrder

  Public Sub New(ByVal column_number As Integer, ByVal sort_order As SortOrder)
    m_ColumnNumber = column_number
    m_SortOrder = sort_order
  End Sub

  Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
  Implements System.Collections.IComparer.Compare
    Dim item_x As ListViewItem = CType(x, ListViewItem)
    Dim item_y As ListViewItem = CType(y, ListViewItem)

    Dim string_x As String
    ' A missing subitem becomes "". That is harmless for text and dates, but in column 4 it
    ' reaches CDbl below.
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

    ' Every Return in this block passes y before x, which reverses the order. For example, cells
    ' "2" and "7" in column 4 return a positive value, putting 7 first.
    If m_SortOrder = SortOrder.Descending Then
      If m_ColumnNumber = 0 Or m_ColumnNumber = 1 Or m_ColumnNumber = 2 Or _
      m_ColumnNumber = 3 Or m_ColumnNumber = 5 Or m_ColumnNumber = 6 Or _
      m_ColumnNumber = 7 Or m_ColumnNumber = 9 Then
        Return String.Compare(string_y, string_x)
      ElseIf m_ColumnNumber = 4 Then
        ' CDbl does the parsing with the current culture and throws InvalidCastException for an
        ' empty or non-numeric cell. This differs from Val alone in ListViewComparer2, which
        ' yields 0. Val then receives a value that is already numeric.
        Return Val(CDbl(string_y)).CompareTo(Val(CDbl(string_x)))
      ElseIf m_ColumnNumber = 8 Or m_ColumnNumber = 10 Then
        If string_x = "" Then string_x = "1/1/1600"
        If string_y = "" Then string_y = "1/1/1600"
        ' An empty date cell is replaced with the early date before parsing, so it sorts after
        ' every real date in this descending branch.
        Return CType(string_y, Date).CompareTo(CType(string_x, Date))
      End If
    End If

    If m_SortOrder = SortOrder.Ascending Then
      If m_ColumnNumber = 0 Or m_ColumnNumber = 1 Or _
      m_ColumnNumber = 2 Or m_ColumnNumber = 3 Or m_ColumnNumber = 5 Or _
      m_ColumnNumber = 6 Or m_ColumnNumber = 7 Or m_ColumnNumber = 9 Then
        Return String.Compare(string_x, string_y)
      ElseIf m_ColumnNumber = 4 Then
        ' A cell such as "3.5" gives 3.5 and "12" gives 12, so 3.5 sorts first here.
        Return Val(CDbl(string_x)).CompareTo(Val(CDbl(string_y)))
      ElseIf m_ColumnNumber = 8 Or m_ColumnNumber = 10 Then
        If string_x = "" Then string_x = "1/1/1600"
        If string_y = "" Then string_y = "1/1/1600"
        Return CType(string_x, Date).CompareTo(CType(string_y, Date))
      End If
    End If

  End Function
End Class

''' <summary>
''' Orders ListViewItems for a list whose columns 2 and 5 hold dates and columns 0, 1, 3 and 4 hold
''' text. There is no numeric branch, so any higher column index returns 0.
''' </summary>
Public Class ListViewComparer4

  Implements IComparer
  Private m_ColumnNumber As Integer
  Private m_SortOrder As SortOrder

  Public Sub New(ByVal column_number As Integer, ByVal sort_order As SortOrder)
    m_ColumnNumber = column_number
    m_SortOrder = sort_order
  End Sub

  Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
  Implements System.Collections.IComparer.Compare
    Dim item_x As ListViewItem = CType(x, ListViewItem)
    Dim item_y As ListViewItem = CType(y, ListViewItem)

    Dim string_x As String
    ' Reading an absent cell as "" lets rows with short SubItems collections sort without an
    ' exception.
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

    If m_SortOrder = SortOrder.Descending Then
      If m_ColumnNumber = 0 Or m_ColumnNumber = 1 Or _
      m_ColumnNumber = 3 Or m_ColumnNumber = 4 Then
        ' Text is compared as displayed, so a leading space or a difference in case changes the
        ' position of a row.
        Return String.Compare(string_y, string_x)
      ElseIf m_ColumnNumber = 2 Or m_ColumnNumber = 5 Then
        If string_x = "" Then string_x = "1/1/1600"
        If string_y = "" Then string_y = "1/1/1600"
        ' Only an empty cell gets the substitute date. Text like "unknown" still fails in CType
        ' and aborts the sort with InvalidCastException.
        Return CType(string_y, Date).CompareTo(CType(string_x, Date))
      End If
    End If

    If m_SortOrder = SortOrder.Ascending Then
      If m_ColumnNumber = 0 Or m_ColumnNumber = 1 Or _
      m_ColumnNumber = 3 Or m_ColumnNumber = 4 Then
        Return String.Compare(string_x, string_y)
      ElseIf m_ColumnNumber = 2 Or m_ColumnNumber = 5 Then
        If string_x = "" Then string_x = "1/1/1600"
        If string_y = "" Then string_y = "1/1/1600"
        ' This is the ascending counterpart, so empty date cells come first.
        Return CType(string_x, Date).CompareTo(CType(string_y, Date))
      End If
    End If

  End Function
End Class

''' <summary>
''' Orders ListViewItems for a list whose column 4 is numeric via CDbl, columns 7 and 9 are dates,
''' and columns 0 to 3, 5, 6 and 8 are text.
''' </summary>
Public Class ListViewComparer5

  Implements IComparer
  Private m_ColumnNumber As Integer
  Private m_SortOrder As SortOrder

  Public Sub New(ByVal column_number As Integer, ByVal sort_order As SortOrder)
    m_ColumnNumber = column_number
    m_SortOrder = sort_order
  End Sub

  Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
  Implements System.Collections.IComparer.Compare
    Dim item_x As ListViewItem = CType(x, ListViewItem)
    Dim item_y As ListViewItem = CType(y, ListViewItem)

    Dim string_x As String
    ' The same missing-cell rule applies as in the other comparers, so every column index reads a
    ' string even when the row is short.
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

    If m_SortOrder = SortOrder.Descending Then
      If m_ColumnNumber = 0 Or m_ColumnNumber = 1 Or m_ColumnNumber = 2 Or _
      m_ColumnNumber = 3 Or m_ColumnNumber = 5 Or m_ColumnNumber = 6 Or _
      m_ColumnNumber = 8 Then
        Return String.Compare(string_y, string_x)
      ElseIf m_ColumnNumber = 4 Then
        ' As in ListViewComparer3, an empty or non-numeric cell in column 4 makes CDbl throw
        ' instead of sorting as zero.
        Return Val(CDbl(string_y)).CompareTo(Val(CDbl(string_x)))
      ElseIf m_ColumnNumber = 7 Or m_ColumnNumber = 9 Then
        If string_x = "" Then string_x = "1/1/1600"
        If string_y = "" Then string_y = "1/1/1600"
        ' Parsing follows the current culture, so the same cell text can give a different date,
        ' and a different order, under another regional setting.
        Return CType(string_y, Date).CompareTo(CType(string_x, Date))
      End If
    End If

    If m_SortOrder = SortOrder.Ascending Then
      If m_ColumnNumber = 0 Or m_ColumnNumber = 1 Or _
      m_ColumnNumber = 2 Or m_ColumnNumber = 3 Or m_ColumnNumber = 5 Or _
      m_ColumnNumber = 6 Or m_ColumnNumber = 8 Then
        Return String.Compare(string_x, string_y)
      ElseIf m_ColumnNumber = 4 Then
        ' For example, "5" against "40" compares 5 to 40 and returns a negative value, while a
        ' text compare would place "40" first.
        Return Val(CDbl(string_x)).CompareTo(Val(CDbl(string_y)))
      ElseIf m_ColumnNumber = 7 Or m_ColumnNumber = 9 Then
        If string_x = "" Then string_x = "1/1/1600"
        If string_y = "" Then string_y = "1/1/1600"
        Return CType(string_x, Date).CompareTo(CType(string_y, Date))
      End If
    End If

  End Function
End Class

''' <summary>
''' Orders ListViewItems for a list whose column 4 is numeric, column 6 is a date, and columns 0 to
''' 3 and 5 are text.
''' </summary>
Public Class ListViewComparer6

  Implements IComparer
  Private m_ColumnNumber As Integer
  Private m_SortOrder As SortOrder

  Public Sub New(ByVal column_number As Integer, ByVal sort_order As SortOrder)
    m_ColumnNumber = column_number
    m_SortOrder = sort_order
  End Sub

  Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
  Implements System.Collections.IComparer.Compare
    Dim item_x As ListViewItem = CType(x, ListViewItem)
    Dim item_y As ListViewItem = CType(y, ListViewItem)

    Dim string_x As String
    ' A missing subitem is read as "", so a short row can take part in text and date sorting.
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

    If m_SortOrder = SortOrder.Descending Then
      If m_ColumnNumber = 0 Or m_ColumnNumber = 1 Or m_ColumnNumber = 2 Or _
      m_ColumnNumber = 3 Or m_ColumnNumber = 5 Then
        Return String.Compare(string_y, string_x)
      ElseIf m_ColumnNumber = 4 Then
        ' Column 4 must hold text that CDbl accepts in every row, otherwise the whole sort throws.
        Return Val(CDbl(string_y)).CompareTo(Val(CDbl(string_x)))
      ElseIf m_ColumnNumber = 6 Then
        If string_x = "" Then string_x = "1/1/1600"
        If string_y = "" Then string_y = "1/1/1600"
        ' An empty cell in column 6 is parsed as the early substitute date, so such rows go to the
        ' bottom in descending order.
        Return CType(string_y, Date).CompareTo(CType(string_x, Date))
      End If
    End If

    If m_SortOrder = SortOrder.Ascending Then
      If m_ColumnNumber = 0 Or m_ColumnNumber = 1 Or _
      m_ColumnNumber = 2 Or m_ColumnNumber = 3 Or m_ColumnNumber = 5 Then
        ' Equal text returns 0 here, and the relative order of tied rows then depends on the sort
        ' algorithm the ListView uses.
        Return String.Compare(string_x, string_y)
      ElseIf m_ColumnNumber = 4 Then
        Return Val(CDbl(string_x)).CompareTo(Val(CDbl(string_y)))
      ElseIf m_ColumnNumber = 6 Then
        If string_x = "" Then string_x = "1/1/1600"
        If string_y = "" Then string_y = "1/1/1600"
        Return CType(string_x, Date).CompareTo(CType(string_y, Date))
      End If
    End If

  End Function
End Class

''' <summary>
''' Uses the same column mapping as ListViewComparer2: dates in 1, 6 and 9, a Val number in 5, and
''' text elsewhere up to 10.
''' </summary>
Public Class ListViewComparer8

  Implements IComparer
  Private m_ColumnNumber As Integer
  Private m_SortOrder As SortOrder

  Public Sub New(ByVal column_number As Integer, ByVal sort_order As SortOrder)
    m_ColumnNumber = column_number
    m_SortOrder = sort_order
  End Sub

  Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
  Implements System.Collections.IComparer.Compare
    Dim item_x As ListViewItem = CType(x, ListViewItem)
    Dim item_y As ListViewItem = CType(y, ListViewItem)

    Dim string_x As String
    ' An index past the last subitem reads as "", which the date branches then turn into the
    ' substitute date.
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

    If m_SortOrder = SortOrder.Descending Then
      If m_ColumnNumber = 0 Or m_ColumnNumber = 2 Or _
      m_ColumnNumber = 3 Or m_ColumnNumber = 4 Or m_ColumnNumber = 7 Or _
      m_ColumnNumber = 8 Or m_ColumnNumber = 10 Then
        Return String.Compare(string_y, string_x)
      ElseIf m_ColumnNumber = 1 Or m_ColumnNumber = 6 Or _
      m_ColumnNumber = 9 Then
        If string_x = "" Then string_x = "1/1/1600"
        If string_y = "" Then string_y = "1/1/1600"
        Return CType(string_y, Date).CompareTo(CType(string_x, Date))
      ElseIf m_ColumnNumber = 5 Then
        ' Because Val is used without CDbl, an empty or non-numeric cell in column 5 counts as 0
        ' instead of raising an error. For example, "" and "0" compare equal.
        Return Val(string_y).CompareTo(Val(string_x))
      End If
    End If

    If m_SortOrder = SortOrder.Ascending Then
      If m_ColumnNumber = 0 Or m_ColumnNumber = 2 Or _
      m_ColumnNumber = 3 Or m_ColumnNumber = 4 Or m_ColumnNumber = 7 Or _
      m_ColumnNumber = 8 Or m_ColumnNumber = 10 Then
        Return String.Compare(string_x, string_y)
      ElseIf m_ColumnNumber = 1 Or m_ColumnNumber = 6 Or _
      m_ColumnNumber = 9 Then
        If string_x = "" Then string_x = "1/1/1600"
        If string_y = "" Then string_y = "1/1/1600"
        Return CType(string_x, Date).CompareTo(CType(string_y, Date))
      ElseIf m_ColumnNumber = 5 Then
        ' Ascending numeric order puts 0 and unparseable cells before positive values.
        Return Val(string_x).CompareTo(Val(string_y))
      End If
    End If

  End Function
End Class

''' <summary>
''' Uses the same column mapping as ListViewComparer4: dates in 2 and 5 and text in 0, 1, 3 and 4,
''' with 0 returned for any other column.
''' </summary>
Public Class ListViewComparer9

  Implements IComparer
  Private m_ColumnNumber As Integer
  Private m_SortOrder As SortOrder

  Public Sub New(ByVal column_number As Integer, ByVal sort_order As SortOrder)
    m_ColumnNumber = column_number
    m_SortOrder = sort_order
  End Sub

  Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
  Implements System.Collections.IComparer.Compare
    Dim item_x As ListViewItem = CType(x, ListViewItem)
    Dim item_y As ListViewItem = CType(y, ListViewItem)

    Dim string_x As String
    ' An absent cell reads as "", so for columns 2 and 5 it takes the early-date substitute below.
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

    If m_SortOrder = SortOrder.Descending Then
      If m_ColumnNumber = 0 Or m_ColumnNumber = 1 Or _
      m_ColumnNumber = 3 Or m_ColumnNumber = 4 Then
        Return String.Compare(string_y, string_x)
      ElseIf m_ColumnNumber = 2 Or m_ColumnNumber = 5 Then
        If string_x = "" Then string_x = "1/1/1600"
        If string_y = "" Then string_y = "1/1/1600"
        ' With the arguments swapped, later dates come first and empty cells come last.
        Return CType(string_y, Date).CompareTo(CType(string_x, Date))
      End If
    End If

    If m_SortOrder = SortOrder.Ascending Then
      If m_ColumnNumber = 0 Or m_ColumnNumber = 1 Or _
      m_ColumnNumber = 3 Or m_ColumnNumber = 4 Then
        Return String.Compare(string_x, string_y)
      ElseIf m_ColumnNumber = 2 Or m_ColumnNumber = 5 Then
        If string_x = "" Then string_x = "1/1/1600"
        If string_y = "" Then string_y = "1/1/1600"
        ' In ascending order, empty cells come first, followed by real dates from earliest to
        ' latest.
        Return CType(string_x, Date).CompareTo(CType(string_y, Date))
      End If
    End If

  End Function
End Class
