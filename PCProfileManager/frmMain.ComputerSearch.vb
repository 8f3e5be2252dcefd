Imports System
Imports System.EventArgs
Imports System.Object
Imports System.Security.Principal
Imports System.IO.FileStream
Imports System.IO.FileInfo
Imports Microsoft.Win32.Registry
Imports ADODB
Imports Microsoft.VisualBasic.Strings
Imports System.Data.Common
Imports Microsoft.VisualBasic.FileIO.FileSystem

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills ListView8 with computer records from the pmdb.mdb Jet database in the working
    ''' directory. Records are filtered by how many whole days have passed since the date in field
    ''' 3. It reads the form-level query strRequest1 and the day bounds YoungerDays and OlderDays,
    ''' so these must be set before the call, and it reuses the shared ObjConn and ObjRS objects.
    ''' The recordset is walked twice: once to count rows for the progress bar, then again to build
    ''' the list rows. The bounds pick one of three modes: both zero lists only rows dated 1/1/1601,
    ''' only OlderDays set lists rows at least that old, and otherwise rows between the two bounds
    ''' are listed.
    ''' </summary>
    Private Sub Get_PC_Search()
        ' The database path is rebuilt on each call from sWorkingDirectory, so a change to the
        ' working directory takes effect on the next search. DataSource becomes the connection
        ' string used below.
        DBLocation = sWorkingDirectory & "\pmdb.mdb"
        DataSource = "Data Source=" & DBLocation

        Dim strArrA As Array
        Dim XReg
        Dim i As Integer
        Dim Ctr As Integer

        Dim StrDate As String
        Dim strDate1 As String
        Dim strLast1 As Date
        Dim strLast2 As Integer
        Dim strLast3 As String
        Dim msTot As TimeSpan
        Dim LVImg As Integer
        Dim lvSpace As Integer
        Dim size As Integer
        Dim newitem As ListViewItem
        Dim lstItem As Object
        Dim strDName As String
        Dim ctrTot As Integer
        Dim NumRecs As Integer
        Dim tempme As String
        Dim DateValue As Boolean
        Dim LastLogon As Integer


        ' Ctr ends up as the record count and becomes the progress bar maximum. DateValue selects
        ' the filter mode further down.
        Ctr = 0
        DateValue = False

        ' Rows from any earlier search are removed so the list shows only this run.
        Call ListView8.Items.Clear()

        ToolStripStatusLabel1.Visible = False
        ToolStripStatusLabel2.Visible = True
        ToolStripStatusLabel3.Visible = False

        ToolStripStatusLabel2.Text = "Searching database and loading results..."
        ' The bar is zeroed until the record count is known. Me.Update repaints the status strip
        ' at once, because the rest of the method runs on the UI thread without yielding.
        tsPBar1.Maximum = 0
        tsPBar1.Step = 0
        Me.Update()

        ' ObjConn is shared at form level and may still be open from an earlier call. Close throws
        ' if it is not open, so that error is swallowed before the connection is reconfigured.
        Try
            ' Close connection if it already exists.
            ObjConn.Close()
        Catch ex As Exception
            ' Suppress exception
        End Try

        With ObjConn
            .ConnectionTimeout = 30
            .CommandTimeout = 30
            .Provider = "Microsoft.Jet.OLEDB.4.0"
            .ConnectionString = DataSource
        End With

        ' The Jet provider opens the .mdb file here. A failure to open is not caught within this
        ' method.
        ObjConn.Open()

        'Open the RecordSet object
        ObjRS.Open(strRequest1, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        ' After ObjRS is opened with strRequest1, MoveFirst fails on an empty result, which is
        ' reported as an empty computer table. Execution still continues, and the counting loop
        ' below then finds no rows.
        Try

            ObjRS.MoveFirst()

        Catch ex As Exception

            MsgBox("The database does not contain any computer records. Run a Computer Scan.", MsgBoxStyle.Information, "Computer Table Empty")

        End Try

        ' Rows are counted by stepping the cursor to EOF. If a move fails partway, the error is
        ' swallowed and Ctr keeps the rows counted so far.
        Try
            Do While Not ObjRS.EOF

                ObjRS.MoveNext()
                Ctr = Ctr + 1
            Loop

        Catch ex As Exception
            ' Suppress exception
        End Try

        ' With no rows counted, all of the listing is skipped and only the status strip is
        ' restored at the end.
        If Ctr > 0 Then

            ' The count left the cursor at EOF, so it must be rewound before listing. If that
            ' fails, the connection and status strip are restored and the method returns early.
            Try
                ObjRS.MoveFirst()
            Catch ex As Exception
                MsgBox(ex.Message(), MsgBoxStyle.Critical, "DB First Record")
                ' Close connection.
                ObjConn.Close()
                tsPBar1.Visible = False
                ToolStripStatusLabel1.Visible = True
                ToolStripStatusLabel2.Visible = False
                Exit Sub
            End Try

            ' Step 1 with Maximum = Ctr means one PerformStep per record fills the bar exactly
            ' when the loop ends; for example, 250 records give 250 steps.
            tsPBar1.Visible = True
            tsPBar1.Maximum = Ctr
            tsPBar1.Step = 1
            Me.Update()

            ' DateValue stays fixed for the whole loop. True, when both bounds are zero, lists
            ' only 1/1/1601 rows; False sends every record straight to the day-range test at
            ' Dblchk.
            If YoungerDays = 0 And OlderDays = 0 Then
                DateValue = True
            Else
                DateValue = False
            End If

            Do While Not ObjRS.EOF

                ' The expression parses as (DateValue = False) = True, so it jumps past the
                ' 1/1/1601 block whenever a day range is in use.
                If DateValue = False = True Then
                    GoTo Dblchk
                End If
                ' Only non-empty dates are compared, so a record with no date in field 3 is never
                ' listed in this mode.
                If ObjRS.Fields(3).Value.ToString > "" Then
                    If ObjRS.Fields(3).Value = CDate("1/1/1601") Then
                        strDate1 = "1/1/1601"
                        DateValue = True
                        ' Add This Value
                        ListView8.Sorting = Windows.Forms.SortOrder.None
                        ListView8.BeginUpdate()
                        ' Columns are laid out as field 0 for the item text, then fields 3 to 8,
                        ' field 11 (shown as Unknown when blank), field 1, field 10, and finally
                        ' field 9 as Manual or Automatic. The two other row-building blocks below
                        ' use the same order, so a column change has to be made in all three.
                        newitem = New ListViewItem(ObjRS.Fields(0).Value.ToString)
                        If ObjRS.Fields(3).Value.ToString = "" Then
                            newitem.SubItems.Add("")
                        Else
                            newitem.SubItems.Add(ObjRS.Fields(3).Value)
                        End If
                        If ObjRS.Fields(4).Value.ToString = "" Then
                            newitem.SubItems.Add("")
                        Else
                            newitem.SubItems.Add(ObjRS.Fields(4).Value)
                        End If
                        If ObjRS.Fields(5).Value.ToString = "" Then
                            newitem.SubItems.Add("")
                        Else
                            newitem.SubItems.Add(ObjRS.Fields(5).Value)
                        End If
                        If ObjRS.Fields(6).Value.ToString = "" Then
                            newitem.SubItems.Add("")
                        Else
                            newitem.SubItems.Add(ObjRS.Fields(6).Value)
                        End If
                        If ObjRS.Fields(7).Value.ToString = "" Then
                            newitem.SubItems.Add("")
                        Else
                            newitem.SubItems.Add(ObjRS.Fields(7).Value)
                        End If

                        If ObjRS.Fields(8).Value.ToString = "" Then
                            newitem.SubItems.Add("")
                        Else
                            newitem.SubItems.Add(ObjRS.Fields(8).Value)
                        End If

                        If ObjRS.Fields(11).Value.ToString = "" Then
                            newitem.SubItems.Add("Unknown")
                        Else
                            newitem.SubItems.Add(ObjRS.Fields(11).Value)
                        End If

                        If ObjRS.Fields(1).Value.ToString = "" Then
                            newitem.SubItems.Add("")
                        Else
                            newitem.SubItems.Add(ObjRS.Fields(1).Value)
                        End If

                        If ObjRS.Fields(10).Value.ToString = "" Then
                            newitem.SubItems.Add("")
                        Else
                            newitem.SubItems.Add(ObjRS.Fields(10).Value)
                        End If

                        ' Field 9 maps 0 to Manual and 1 to Automatic. Any other value adds no
                        ' column, which leaves that row one sub-item short.
                        If ObjRS.Fields(9).Value.ToString = "0" Then
                            newitem.SubItems.Add("Manual")
                        End If
                        If ObjRS.Fields(9).Value.ToString = "1" Then
                            newitem.SubItems.Add("Automatic")
                        End If
                        ListView8.Items.AddRange(New System.Windows.Forms.ListViewItem() {newitem})
                        ListView8.EndUpdate()
                    End If
                End If
Dblchk:

                ' Every record reaches this test when a day range is set. In the both-zero mode
                ' DateValue stays True and the test is skipped.
                If DateValue = False Then

                    ' A blank field 3 leaves strDate1 empty, because splitting an empty string
                    ' yields a single element, and the check below then passes the record over.
                    ' Otherwise the field's date is taken as text and parsed back with CDate.
                    If ObjRS.Fields(3).Value.ToString = "" Then
                        strDate1 = ""
                        strDName = strDate1
                        strArrA = Split(strDName, " ")
                        If strArrA.Length > 1 Then
                            strDate1 = strArrA(0)
                        End If
                    Else
                        strDate1 = ObjRS.Fields(3).Value
                    End If
                    If strDate1 > "" Then

                        strLast1 = CDate(strDate1)
                        ' Days is the whole number of elapsed days with the fraction dropped: a
                        ' logon 10 days and 20 hours ago gives 10.
                        msTot = Now.Subtract(strLast1)
                        strLast2 = msTot.Days
                        ' Find records older than Value
                        If YoungerDays = 0 And OlderDays <> 0 = True Then

                            ' With OlderDays = 90, a record last seen 90 or more days ago is
                            ' listed. Rows whose date text is 1/1/1601 are kept out of this mode.
                            If strLast2 >= OlderDays = True And strDate1 <> "1/1/1601" Then
                                ' Add This Value
                                ListView8.Sorting = Windows.Forms.SortOrder.None
                                ListView8.BeginUpdate()
                                newitem = New ListViewItem(ObjRS.Fields(0).Value.ToString)
                                If ObjRS.Fields(3).Value.ToString = "" Then
                                    newitem.SubItems.Add("")
                                Else
                                    newitem.SubItems.Add(ObjRS.Fields(3).Value)
                                End If
                                If ObjRS.Fields(4).Value.ToString = "" Then
                                    newitem.SubItems.Add("")
                                Else
                                    newitem.SubItems.Add(ObjRS.Fields(4).Value)
                                End If
                                If ObjRS.Fields(5).Value.ToString = "" Then
                                    newitem.SubItems.Add("")
                                Else
                                    newitem.SubItems.Add(ObjRS.Fields(5).Value)
                                End If

                                If ObjRS.Fields(6).Value.ToString = "" Then
                                    newitem.SubItems.Add("")
                                Else
                                    newitem.SubItems.Add(ObjRS.Fields(6).Value)
                                End If

                                If ObjRS.Fields(7).Value.ToString = "" Then
                                    newitem.SubItems.Add("")
                                Else
                                    newitem.SubItems.Add(ObjRS.Fields(7).Value)
                                End If

                                If ObjRS.Fields(8).Value.ToString = "" Then
                                    newitem.SubItems.Add("")
                                Else
                                    newitem.SubItems.Add(ObjRS.Fields(8).Value)
                                End If

                                If ObjRS.Fields(11).Value.ToString = "" Then
                                    newitem.SubItems.Add("Unknown")
                                Else
                                    newitem.SubItems.Add(ObjRS.Fields(11).Value)
                                End If

                                If ObjRS.Fields(1).Value.ToString = "" Then
                                    newitem.SubItems.Add("")
                                Else
                                    newitem.SubItems.Add(ObjRS.Fields(1).Value)
                                End If

                                If ObjRS.Fields(10).Value.ToString = "" Then
                                    newitem.SubItems.Add("")
                                Else
                                    newitem.SubItems.Add(ObjRS.Fields(10).Value)
                                End If

                                If ObjRS.Fields(9).Value.ToString = "0" Then
                                    newitem.SubItems.Add("Manual")
                                End If
                                If ObjRS.Fields(9).Value.ToString = "1" Then
                                    newitem.SubItems.Add("Automatic")
                                End If
                                ListView8.Items.AddRange(New System.Windows.Forms.ListViewItem() {newitem})
                                ListView8.EndUpdate()

                            End If

                        Else

                            ' In this mode both bounds are inclusive. With YoungerDays = 30 and
                            ' OlderDays = 90, a logon 45 days ago is listed, while ones 29 or 91
                            ' days ago are not.
                            If strLast2 >= YoungerDays = True And strLast2 <= OlderDays = True Then
                                ' Add This Value
                                ListView8.Sorting = Windows.Forms.SortOrder.None
                                ListView8.BeginUpdate()
                                newitem = New ListViewItem(ObjRS.Fields(0).Value.ToString)

                                If ObjRS.Fields(3).Value.ToString = "" Then
                                    newitem.SubItems.Add("")
                                Else
                                    newitem.SubItems.Add(ObjRS.Fields(3).Value)
                                End If

                                If ObjRS.Fields(4).Value.ToString = "" Then
                                    newitem.SubItems.Add("")
                                Else
                                    newitem.SubItems.Add(ObjRS.Fields(4).Value)
                                End If

                                If ObjRS.Fields(5).Value.ToString = "" Then
                                    newitem.SubItems.Add("")
                                Else
                                    newitem.SubItems.Add(ObjRS.Fields(5).Value)
                                End If

                                If ObjRS.Fields(6).Value.ToString = "" Then
                                    newitem.SubItems.Add("")
                                Else
                                    newitem.SubItems.Add(ObjRS.Fields(6).Value)
                                End If

                                If ObjRS.Fields(7).Value.ToString = "" Then
                                    newitem.SubItems.Add("")
                                Else
                                    newitem.SubItems.Add(ObjRS.Fields(7).Value)
                                End If

                                If ObjRS.Fields(8).Value.ToString = "" Then
                                    newitem.SubItems.Add("")
                                Else
                                    newitem.SubItems.Add(ObjRS.Fields(8).Value)
                                End If

                                If ObjRS.Fields(11).Value.ToString = "" Then
                                    newitem.SubItems.Add("Unknown")
                                Else
                                    newitem.SubItems.Add(ObjRS.Fields(11).Value)
                                End If

                                If ObjRS.Fields(1).Value.ToString = "" Then
                                    newitem.SubItems.Add("")
                                Else
                                    newitem.SubItems.Add(ObjRS.Fields(1).Value)
                                End If

                                If ObjRS.Fields(10).Value.ToString = "" Then
                                    newitem.SubItems.Add("")
                                Else
                                    newitem.SubItems.Add(ObjRS.Fields(10).Value)
                                End If

                                If ObjRS.Fields(9).Value.ToString = "0" Then
                                    newitem.SubItems.Add("Manual")
                                End If
                                If ObjRS.Fields(9).Value.ToString = "1" Then
                                    newitem.SubItems.Add("Automatic")
                                End If

                                ListView8.Items.AddRange(New System.Windows.Forms.ListViewItem() {newitem})
                                ListView8.EndUpdate()

                            End If

                        End If
                    End If
                End If
                ' The cursor advances and the bar steps for every record, listed or not, which
                ' keeps the bar in line with Ctr.
                ObjRS.MoveNext()
                tsPBar1.PerformStep()
            Loop

        End If
        ' The status strip returns to its idle label on every path that reaches the end, including
        ' an empty result. The shared connection is then closed so the next search can reopen it.
        tsPBar1.Visible = False
        ToolStripStatusLabel1.Visible = True
        ToolStripStatusLabel2.Visible = False

        tsPBar1.Visible = False
        Me.Update()

        ' Close connection.
        ObjConn.Close()

    End Sub

End Class
