Imports System.IO
Imports ADODB

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' For each selected row it removes the list item and deletes that profile's restore log. It
    ''' then opens the database, deletes every record whose name and model match, and closes the
    ''' connection before moving to the next row.
    ''' </summary>
    Private Sub mnuRestoreDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRestoreDelete.Click
        'This subroutine removes selected PC Profiles from the database
        Dim Skip As Boolean
        ' Stays Nothing when no row is selected, which sends the handler to the no-selection
        ' message after the prompt.
        Dim ObjK_Names As System.Windows.Forms.ListView.SelectedListViewItemCollection
        'Create a nonspecific instance of the item at the current list view index 
        Dim ObjK_Item As ListViewItem
        Dim strName As String
        Dim intX As Integer
        Dim strLogPath As String = "RestoreLog.txt"
        Dim strTModel As String
        Dim strTPCModel As String
        Dim strTSource As String
        Dim strTPCName As String
        Dim strTDateTime As String = ""

        strTModel = ""
        strName = ""
        strTSource = ""
        intX = 0

        'Use the collections as appropriate - in this case SelectedItems
        If ListView12.SelectedItems.Count > 0 Then
            ObjK_Names = Me.ListView12.SelectedItems
            strTSource = "LV12"
        End If
        'Prompt the user to see if they want to delete the highlighted items
        Dim Response As Integer
        ' The confirmation comes before the selection is checked, so with nothing selected the
        ' user answers Yes and then sees the no-selection message.
        Response = MsgBox("Continuing this action will remove the selections from the PC Profile Manager Database, are you sure you want to continue?", vbYesNo, "Delete Backup")
        If Response = vbNo Then
            Exit Sub
        End If
        ' Each selected row is handled from start to finish (list, log and database) before the
        ' next one begins.
        If ObjK_Names IsNot Nothing AndAlso ObjK_Names.Count > 0 Then
            For Each ObjK_Item In ObjK_Names
                ' Index is the item's position in ListView12 and is used to read its subitems
                ' directly.
                intX = ObjK_Item.Index
                If strTSource = "LV12" Then
                    ' Name and model are each read twice: the strName and strTModel copies drive
                    ' the record match, and the strTPC copies build the log path.
                    strName = ListView12.Items.Item(intX).SubItems(1).Text
                    strTModel = ListView12.Items.Item(intX).SubItems(4).Text
                    strTPCName = ListView12.Items.Item(intX).SubItems(1).Text
                    strTPCModel = ListView12.Items.Item(intX).SubItems(4).Text
                    strTDateTime = ListView12.Items.Item(intX).SubItems(6).Text
                    ' The list row is removed before the database work, so if the open fails
                    ' below, the handler exits with the row already gone from the view.
                    ListView12.Items.Item(intX).Remove()
                    'Remove the existing Log
                    strLogPath = strTDateTime & "\" & strTPCModel & "_" & strTPCName & "_" & "RestoreLog.txt"
                    ' The log sits in the repository folder (subitem 6) and joins target, profile
                    ' and a fixed suffix, so target PC7 and profile BOB give
                    ' <repository>\PC7_BOB_RestoreLog.txt.
                    If File.Exists(strLogPath) Then
                        'Delete the existing log
                        File.Delete(strLogPath)
                    End If
                    'Connect to the Database
                    'Use the ADO Connection and Recordset Objects
                    Try
                        ' Settings are applied fresh for every selected row because the connection
                        ' is closed after each scan. A failure here ends the whole handler, and
                        ' later selections are left untouched.
                        With ObjConn
                            .ConnectionTimeout = 30
                            .CommandTimeout = 30
                            .Provider = "Microsoft.Jet.OLEDB.4.0"   'Jet Provider
                            .ConnectionString = DataSource
                        End With
                    Catch Ex As Exception
                        'The Database cannot be opened.
                        MsgBox(Ex.Message, vbCritical, "Cannot open the database")
                        Exit Sub
                    End Try
                    'Try to open the table
                    Try
                        ' If either open fails, the connection is closed and the handler exits, so
                        ' the remaining selections are neither removed from the list nor deleted.
                        ObjConn.Open() 'Open the Connection to the Database Object
                        ' A dynamic cursor with pessimistic locking lets rows be deleted in place
                        ' while the loop walks forward.
                        ObjRS.Open(strRequest6, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Catch Ex As Exception
                        MsgBox(Ex.Message, vbCritical, "Database Connection Error")
                        If ObjConn.State <> ObjectStateEnum.adStateClosed Then ObjConn.Close()
                        Exit Sub
                    End Try
                    Skip = False
                    ' MoveFirst throws on an empty recordset; Skip then prevents the scan.
                    Try
                        'Try to move to the first row
                        ObjRS.MoveFirst()
                    Catch Ex As Exception
                        Skip = True
                    End Try
                    'Remove the highlighted item from the database
                    If Skip <> True Then
                        ' This second MoveFirst repositions at the first row; its failure is
                        ' ignored because the first attempt has already succeeded.
                        Try
                            'Try to move to the first row
                            ObjRS.MoveFirst()
                        Catch Ex As Exception
                            'Handle the Exception if movefirst fails...
                        End Try
                        'Use a Do Until loop to find the record you want to delete
                        Do Until ObjRS.EOF
                            ' Every record whose field 2 equals the PC name and field 3 equals the
                            ' model is deleted, so duplicate records for one profile all go in a
                            ' single pass.
                            If strName = ObjRS.Fields(2).Value And strTModel = ObjRS.Fields(3).Value Then
                                'Locate the Record row that has the same data at the current index of the list view item
                                'Delete the highlighted Record in the table
                                ObjRS.Delete(AffectEnum.adAffectCurrent)
                                ' Update commits the deletion of the current row before the cursor
                                ' moves on.
                                ObjRS.Update()
                            End If
                            ' MoveNext errors are ignored; the loop ends once EOF turns true.
                            Try
                                'Move to the next row
                                ObjRS.MoveNext()
                            Catch Ex As Exception
                                'Handle the Exception if movenext fails... (EOF most likely)...
                            End Try
                        Loop
                        'End the connection in this thread
                        ObjRS.Close()
                        ' Closing here lets the next selected row set the connection properties
                        ' and open it again.
                        ObjConn.Close()
                    Else
                        ObjRS.Close()
                        ObjConn.Close()
                    End If
                End If
            Next
        Else
            'No Computers were selected, Display a Message.
            'Give a brief message to the user
            'Set the type of Message Box as Critical
            'Supply a Message Box Title for Display
            MsgBox("No computers were selected.", vbCritical, "No Computers Selected")
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Shows the about box modally; the handler returns only after the box is closed.
    ''' </summary>
    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        'Prepare an instance of the about box
        Dim frmAbout As New HlpAbt
        'Show the about box
        frmAbout.ShowDialog()
    End Sub

    Private Sub ConteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConteToolStripMenuItem.Click
        'Load web help
        'Start Internet Explorer and Browse to the content page.
        'Declare strings for path
        Dim webhelp As String
        ' The quotes around the full path keep it a single argument to the browser when the
        ' working directory or the help folder name contains spaces.
        webhelp = """" & sWorkingDirectory & "\Web Help\Index.htm" & """"
        ' Any launch failure, such as the browser not being found, ends in one generic message.
        Try
            'Open Internet Explorer with the help page
            System.Diagnostics.Process.Start("IExplore.exe", webhelp)
        Catch
            MsgBox("Error launching Internet Explorer")
        End Try
    End Sub
End Class

''' <summary>
''' Sorts ListView rows by one column, choosing a text, numeric or date comparison from the column
''' index; Descending swaps the operands.
''' </summary>
Public Class ListViewComparer7
    Implements IComparer

    ''' <summary>
    ''' Zero-based subitem index to compare; an item with fewer subitems is read as blank.
    ''' </summary>
    Private m_ColumnNumber As Integer
    ''' <summary>
    ''' Chooses the direction; any other value, such as None, falls through the Select and returns
    ''' 0.
    ''' </summary>
    Private m_SortOrder As SortOrder

    Public Sub New(ByVal column_number As Integer, ByVal sort_order As SortOrder)
        m_ColumnNumber = column_number
        m_SortOrder = sort_order
    End Sub

    ''' <summary>
    ''' Columns not named in either branch return 0, so their rows are treated as equal.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim Item_x As ListViewItem = DirectCast(x, ListViewItem)
        Dim Item_y As ListViewItem = DirectCast(y, ListViewItem)

        ' Get the sub-item values.
        Dim string_x As String
        ' A missing subitem counts as an empty string, so short rows compare as blank rather than
        ' throwing.
        If Item_x.SubItems.Count <= m_ColumnNumber Then
            string_x = ""
        Else
            string_x = Item_x.SubItems(m_ColumnNumber).Text
        End If

        Dim string_y As String
        If Item_y.SubItems.Count <= m_ColumnNumber Then
            string_y = ""
        Else
            string_y = Item_y.SubItems(m_ColumnNumber).Text
        End If

        Select Case m_SortOrder
            Case SortOrder.Descending
                ' Text columns use String.Compare, so "10" sorts before "9".
                If m_ColumnNumber = 0 Or m_ColumnNumber = 1 Or m_ColumnNumber = 2 Or m_ColumnNumber = 3 Or m_ColumnNumber = 5 Or _
                    m_ColumnNumber = 6 Or m_ColumnNumber = 7 Or m_ColumnNumber = 9 Then _
                 Return String.Compare(string_y, string_x)
                ' Column 4 is compared as numbers, so ascending gives 9 then 10 where text order
                ' would give 10 then 9.
                If m_ColumnNumber = 4 Then Return Val(CDbl(string_y)).CompareTo(Val(CDbl(string_x)))
                If m_ColumnNumber = 8 Or m_ColumnNumber = 10 Then
                    ' Blank dates are replaced by a fixed early date, so they sort as the oldest
                    ' entries.
                    If string_x = "" Then string_x = "1/1/1600"
                    If string_y = "" Then string_y = "1/1/1600"
                    Return CDate(string_y).CompareTo(CDate(string_x))
                End If

            Case SortOrder.Ascending
                If m_ColumnNumber = 0 Or m_ColumnNumber = 1 Or m_ColumnNumber = 2 Or m_ColumnNumber = 3 Or m_ColumnNumber = 5 Or _
                    m_ColumnNumber = 6 Or m_ColumnNumber = 7 Or m_ColumnNumber = 9 Then _
                 Return String.Compare(string_x, string_y)
                If m_ColumnNumber = 4 Then Return Val(CDbl(string_x)).CompareTo(Val(CDbl(string_y)))
                If m_ColumnNumber = 8 Or m_ColumnNumber = 10 Then
                    If string_x = "" Then string_x = "1/1/1600"
                    If string_y = "" Then string_y = "1/1/1600"
                    Return CDate(string_x).CompareTo(CDate(string_y))
                End If
        End Select
    End Function

End Class
''' <summary>
''' Same scheme as ListViewComparer7 but for a different column layout, with dates in columns 1, 6
''' and 9 and a number in column 5.
''' </summary>
Public Class ListViewComparer1
    Implements IComparer

    Private m_ColumnNumber As Integer
    Private m_SortOrder As SortOrder

    Public Sub New(ByVal column_number As Integer, ByVal sort_order As SortOrder)
        m_ColumnNumber = column_number
        m_SortOrder = sort_order
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim Item_x As ListViewItem = DirectCast(x, ListViewItem)
        Dim Item_y As ListViewItem = DirectCast(y, ListViewItem)

        ' Get the sub-item values.
        Dim string_x As String
        If Item_x.SubItems.Count <= m_ColumnNumber Then
            string_x = ""
        Else
            string_x = Item_x.SubItems(m_ColumnNumber).Text
        End If

        Dim string_y As String
        If Item_y.SubItems.Count <= m_ColumnNumber Then
            string_y = ""
        Else
            string_y = Item_y.SubItems(m_ColumnNumber).Text
        End If

        Select Case m_SortOrder
            Case SortOrder.Descending
                If m_ColumnNumber = 0 Or m_ColumnNumber = 2 Or m_ColumnNumber = 3 Or m_ColumnNumber = 4 _
                Or m_ColumnNumber = 7 Or m_ColumnNumber = 8 Or m_ColumnNumber = 10 Then _
                 Return String.Compare(string_y, string_x)
                ' Column 1 is a date here, while ListViewComparer7 compares column 1 as text.
                If m_ColumnNumber = 1 Or m_ColumnNumber = 6 Or m_ColumnNumber = 9 Then
                    If string_x = "" Then string_x = "1/1/1600"
                    If string_y = "" Then string_y = "1/1/1600"
                    Return CDate(string_y).CompareTo(CDate(string_x))
                End If
                ' Val reads only the leading number, so "12 GB" gives 12 and a blank gives 0, and
                ' blank cells sort as zero.
                If m_ColumnNumber = 5 Then Return Val(string_y).CompareTo(Val(string_x))

            Case SortOrder.Ascending
                If m_ColumnNumber = 0 Or m_ColumnNumber = 2 Or m_ColumnNumber = 3 Or m_ColumnNumber = 4 _
                Or m_ColumnNumber = 7 Or m_ColumnNumber = 8 Or m_ColumnNumber = 10 Then _
                 Return String.Compare(string_x, string_y)
                If m_ColumnNumber = 1 Or m_ColumnNumber = 6 Or m_ColumnNumber = 9 Then
                    If string_x = "" Then string_x = "1/1/1600"
                    If string_y = "" Then string_y = "1/1/1600"
                    Return CDate(string_x).CompareTo(CDate(string_y))
                End If
                If m_ColumnNumber = 5 Then Return Val(string_x).CompareTo(Val(string_y))
        End Select
    End Function

End Class
''' <summary>
''' Same column layout and rules as ListViewComparer7, kept as a separate class for another list.
''' </summary>
Public Class ListViewComparer10
    Implements IComparer

    Private m_ColumnNumber As Integer
    Private m_SortOrder As SortOrder

    Public Sub New(ByVal column_number As Integer, ByVal sort_order As SortOrder)
        m_ColumnNumber = column_number
        m_SortOrder = sort_order
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim Item_x As ListViewItem = DirectCast(x, ListViewItem)
        Dim Item_y As ListViewItem = DirectCast(y, ListViewItem)

        ' Get the sub-item values.
        Dim string_x As String
        If Item_x.SubItems.Count <= m_ColumnNumber Then
            string_x = ""
        Else
            string_x = Item_x.SubItems(m_ColumnNumber).Text
        End If

        Dim string_y As String
        If Item_y.SubItems.Count <= m_ColumnNumber Then
            string_y = ""
        Else
            string_y = Item_y.SubItems(m_ColumnNumber).Text
        End If

        Select Case m_SortOrder
            Case SortOrder.Descending
                If m_ColumnNumber = 0 Or m_ColumnNumber = 1 Or m_ColumnNumber = 2 Or m_ColumnNumber = 3 Or m_ColumnNumber = 5 _
                    Or m_ColumnNumber = 6 Or m_ColumnNumber = 7 Or m_ColumnNumber = 9 Then _
                    Return String.Compare(string_y, string_x)
                If m_ColumnNumber = 4 Then Return Val(CDbl(string_y)).CompareTo(Val(CDbl(string_x)))

                If m_ColumnNumber = 8 Or m_ColumnNumber = 10 Then
                    If string_x = "" Then string_x = "1/1/1600"
                    If string_y = "" Then string_y = "1/1/1600"
                    Return CDate(string_y).CompareTo(CDate(string_x))
                End If

            Case SortOrder.Ascending
                If m_ColumnNumber = 0 Or m_ColumnNumber = 1 Or m_ColumnNumber = 2 Or m_ColumnNumber = 3 Or m_ColumnNumber = 5 _
                    Or m_ColumnNumber = 6 Or m_ColumnNumber = 7 Or m_ColumnNumber = 9 Then _
                    Return String.Compare(string_x, string_y)
                If m_ColumnNumber = 4 Then Return Val(CDbl(string_x)).CompareTo(Val(CDbl(string_y)))
                If m_ColumnNumber = 8 Or m_ColumnNumber = 10 Then
                    If string_x = "" Then string_x = "1/1/1600"
                    If string_y = "" Then string_y = "1/1/1600"
                    Return CDate(string_x).CompareTo(CDate(string_y))
                End If
        End Select
    End Function

End Class
