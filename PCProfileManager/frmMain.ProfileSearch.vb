Option Strict Off
Option Explicit On

Imports WPMADScn.ActiveDirectoryScan
Imports ADODB
Imports SELLAVO.ComputerInfo
Imports WPMprDlt.ProfileDelete
Imports ZALNEBEX.PCScan
Imports ELVETRO.UserScan

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills ListView10 with profile rows from the database, choosing one of two filters from the
    ''' YoungerDays and OlderDays values. When both values are zero, it lists every row whose field
    ''' 10 contains "Invalid". Otherwise it lists rows without that marker whose field 11 timestamp
    ''' falls inside the chosen age window. It reopens ObjConn and ObjRS against DataSource and
    ''' strRequest4, then walks the recordset once to count rows for the progress bar and again to
    ''' build the list items. Status labels 1 and 2 swap visibility while it runs, and every exit
    ''' path puts them back.
    ''' </summary>
    Private Sub Get_Profile_Search()


        ' Set by the counting pass, then used both as the guard for the load pass and as the
        ' progress bar maximum.
        Dim RecCount As Integer = 0
        ' True selects the "Invalid" listing mode; it is decided once from the day limits before
        ' the load loop starts.
        Dim blAll As Boolean = False
        Dim strTimeStamp As String
        Dim Date2 As System.DateTime
        Dim DateDiff As Integer
        Dim ProfileListViewItem As ListViewItem

        ' Old results are cleared so each search shows only its own matches.
        ListView10.Items.Clear()
        ToolStripStatusLabel1.Visible = False
        ToolStripStatusLabel2.Visible = True
        ToolStripStatusLabel3.Visible = False
        ToolStripStatusLabel2.Text = "Searching database and loading results..."
        ' Zeroing Maximum and Step keeps the bar from showing stale progress until the row count
        ' is known.
        tsPBar1.Maximum = 0
        tsPBar1.Step = 0
        ' Forces a repaint now, because the rest of the method runs on the UI thread without
        ' yielding and the status text would not appear until the end.
        Me.Update()

        'Clean up database objects
        Try
            ' Objects left open by an earlier search must be closed before the connection
            ' properties are set again; on the first call they are not open and the error is
            ' ignored.
            ObjRS.Close()
            ObjConn.Close()
        Catch es As Exception

        End Try

        ' Both timeouts are in seconds; the Jet provider opens the file named in DataSource.
        With ObjConn
            .ConnectionTimeout = 30
            .CommandTimeout = 30
            .Provider = "Microsoft.Jet.OLEDB.4.0"
            .ConnectionString = DataSource
        End With
        'Opens a connection to the database
        ObjConn.Open()
        'Create a recordset based on a search of the Profile Table
        ObjRS.Open(strRequest4, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)


        'Starts at the first record and creates the list of profiles for selection
        Try
            ' If the recordset is empty, MoveFirst fails and the message is shown, but the method
            ' keeps going: the count stays at zero and the load pass is skipped.
            ObjRS.MoveFirst()
        Catch y As Exception
            MsgBox("The database does not contain any profile records. Run a Profile Scan.", MsgBoxStyle.Information, "Profile Table Empty")
        End Try

        'Determine the number of Records in recordset
        Try
            ' The recordset's own count is not used; every row is visited and counted instead, so
            ' a table of 500 rows gives RecCount 500 and leaves the cursor at EOF. If a move fails
            ' partway, the count gathered so far is kept.
            Do While ObjRS.EOF = False
                ObjRS.MoveNext()
                RecCount += 1
            Loop
        Catch es As Exception
            'error recordcount

        End Try

        If RecCount > 0 Then
            Try
                ' The counting pass left the cursor at EOF, so it must return to the first row
                ' before loading.
                ObjRS.MoveFirst()
            Catch err As Exception
                ' On failure the connection is closed and the status bar restored before leaving,
                ' so the form does not stay in its searching state.
                MsgBox(err.Message, MsgBoxStyle.Critical, "DB First Record")
                ObjConn.Close()
                tsPBar1.Visible = False
                ToolStripStatusLabel1.Visible = True
                ToolStripStatusLabel2.Visible = False
                Exit Sub
            End Try
            tsPBar1.Visible = True
            ' One step for each row read, matched or not, so the bar reaches its maximum when the
            ' last row has been visited.
            tsPBar1.Maximum = RecCount
            tsPBar1.Step = 1
            Me.Update()

            ' Both limits at zero means no age window was chosen, which switches the search to
            ' listing rows marked "Invalid" in field 10.
            If YoungerDays = 0 And OlderDays = 0 Then
                'Repopulate listview 10 with all old terminated users that are still active
                blAll = True
            Else
                blAll = False
            End If

            Do While ObjRS.EOF = False

                If blAll = True Then
                    ' Contains is case-sensitive, so only this exact spelling and capitalisation
                    ' selects a row.
                    If ObjRS.Fields(10).Value.ToString.Contains("Invalid") Then


                        strTimeStamp = ""
                        blAll = True
                        ' Turning sorting off before inserting keeps the list from re-sorting
                        ' after each added item, so items stay in recordset order.
                        Me.ListView10.Sorting = Windows.Forms.SortOrder.None
                        ListView10.BeginUpdate()
                        ' Field 1 becomes the first column; fields 0 and 2 are never shown.
                        ProfileListViewItem = New ListViewItem(ObjRS.Fields(1).Value.ToString)

                        ' A null field gives an empty string from ToString, so null and empty
                        ' values both become a blank column and every item keeps the same number
                        ' of sub-items.
                        If ObjRS.Fields(3).Value.ToString = "" Then
                            ProfileListViewItem.SubItems.Add("")
                        Else
                            ProfileListViewItem.SubItems.Add(ObjRS.Fields(3).Value)
                        End If
                        If ObjRS.Fields(4).Value.ToString = "" Then
                            ProfileListViewItem.SubItems.Add("")
                        Else
                            ProfileListViewItem.SubItems.Add(ObjRS.Fields(4).Value)
                        End If
                        If ObjRS.Fields(5).Value.ToString = "" Then
                            ProfileListViewItem.SubItems.Add("")
                        Else
                            ProfileListViewItem.SubItems.Add(ObjRS.Fields(5).Value)
                        End If

                        If ObjRS.Fields(6).Value.ToString = "" Then
                            ProfileListViewItem.SubItems.Add("")
                        Else
                            ProfileListViewItem.SubItems.Add(ObjRS.Fields(6).Value.ToString)
                        End If
                        If ObjRS.Fields(7).Value.ToString = "" Then
                            ProfileListViewItem.SubItems.Add("")
                        Else
                            ProfileListViewItem.SubItems.Add(ObjRS.Fields(7).Value)
                        End If
                        If ObjRS.Fields(8).Value.ToString = "" Then
                            ProfileListViewItem.SubItems.Add("")
                        Else
                            ProfileListViewItem.SubItems.Add(ObjRS.Fields(8).Value)
                        End If
                        If ObjRS.Fields(9).Value.ToString = "" Then
                            ProfileListViewItem.SubItems.Add("")
                        Else
                            ProfileListViewItem.SubItems.Add(ObjRS.Fields(9).Value)
                        End If

                        ' Field 11 is added before field 10, so the column order here differs from
                        ' the field order; the other two branches use the same order, and all
                        ' three must match the list's columns.
                        If ObjRS.Fields(11).Value.ToString = "" Then
                            ProfileListViewItem.SubItems.Add("")
                        Else
                            ProfileListViewItem.SubItems.Add(ObjRS.Fields(11).Value)
                        End If

                        If ObjRS.Fields(10).Value.ToString = "" Then
                            ProfileListViewItem.SubItems.Add("")
                        Else
                            ProfileListViewItem.SubItems.Add(ObjRS.Fields(10).Value)
                        End If

                        If ObjRS.Fields(12).Value.ToString = "" Then
                            ProfileListViewItem.SubItems.Add("")
                        Else
                            ProfileListViewItem.SubItems.Add(ObjRS.Fields(12).Value)
                        End If

                        ' Pairs with the BeginUpdate above for each item, so the list redraws once
                        ' per added row, not once per sub-item.
                        ListView10.Items.AddRange(New ListViewItem() {ProfileListViewItem})
                        ListView10.EndUpdate()
                    End If
                Else

                    ' A row with no timestamp gets a fixed early date, which produces a very large
                    ' day count, so that row passes the older-than filter for any realistic
                    ' OlderDays value.
                    If ObjRS.Fields(11).Value.ToString > "" Then
                        strTimeStamp = ObjRS.Fields(11).Value
                    Else
                        strTimeStamp = New System.DateTime(1600, 12, 31).ToString
                    End If
                    If strTimeStamp > "" Then
                        ' The text is converted using the current culture; a value that cannot be
                        ' read as a date raises an exception that this loop does not handle.
                        Date2 = CType(strTimeStamp, System.DateTime)
                        Dim span As System.TimeSpan = Now.Subtract(Date2)
                        ' Days counts whole elapsed days and drops the remainder, so a timestamp
                        ' 100 days and 23 hours ago gives 100.
                        DateDiff = span.Days
                        ' YoungerDays 0 with a nonzero OlderDays is the open-ended case: any row
                        ' at least OlderDays old matches. With OlderDays 90, a row last used 90 or
                        ' 120 days ago is listed, but one used 89 days ago is not.
                        If YoungerDays = 0 And OlderDays <> 0 Then
                            ' Rows marked "Invalid" appear only in the all-zero mode, so both age
                            ' filters show only rows without that marker.
                            If Not ObjRS.Fields(10).Value.ToString.Contains("Invalid") Then
                                If DateDiff >= OlderDays Then
                                    Me.ListView10.Sorting = Windows.Forms.SortOrder.None
                                    ListView10.BeginUpdate()
                                    ProfileListViewItem = New ListViewItem(ObjRS.Fields(1).Value.ToString)

                                    If ObjRS.Fields(3).Value.ToString = "" Then
                                        ProfileListViewItem.SubItems.Add("")
                                    Else
                                        ProfileListViewItem.SubItems.Add(ObjRS.Fields(3).Value)
                                    End If
                                    If ObjRS.Fields(4).Value.ToString = "" Then
                                        ProfileListViewItem.SubItems.Add("")
                                    Else
                                        ProfileListViewItem.SubItems.Add(ObjRS.Fields(4).Value)
                                    End If
                                    If ObjRS.Fields(5).Value.ToString = "" Then
                                        ProfileListViewItem.SubItems.Add("")
                                    Else
                                        ProfileListViewItem.SubItems.Add(ObjRS.Fields(5).Value)
                                    End If

                                    If ObjRS.Fields(6).Value.ToString = "" Then
                                        ProfileListViewItem.SubItems.Add("")
                                    Else
                                        ProfileListViewItem.SubItems.Add(ObjRS.Fields(6).Value.ToString)
                                    End If
                                    If ObjRS.Fields(7).Value.ToString = "" Then
                                        ProfileListViewItem.SubItems.Add("")
                                    Else
                                        ProfileListViewItem.SubItems.Add(ObjRS.Fields(7).Value)
                                    End If
                                    If ObjRS.Fields(8).Value.ToString = "" Then
                                        ProfileListViewItem.SubItems.Add("")
                                    Else
                                        ProfileListViewItem.SubItems.Add(ObjRS.Fields(8).Value)
                                    End If
                                    If ObjRS.Fields(9).Value.ToString = "" Then
                                        ProfileListViewItem.SubItems.Add("")
                                    Else
                                        ProfileListViewItem.SubItems.Add(ObjRS.Fields(9).Value)
                                    End If

                                    If ObjRS.Fields(11).Value.ToString = "" Then
                                        ProfileListViewItem.SubItems.Add("")
                                    Else
                                        ProfileListViewItem.SubItems.Add(ObjRS.Fields(11).Value)
                                    End If

                                    If ObjRS.Fields(10).Value.ToString = "" Then
                                        ProfileListViewItem.SubItems.Add("")
                                    Else
                                        ProfileListViewItem.SubItems.Add(ObjRS.Fields(10).Value)
                                    End If

                                    If ObjRS.Fields(12).Value.ToString = "" Then
                                        ProfileListViewItem.SubItems.Add("")
                                    Else
                                        ProfileListViewItem.SubItems.Add(ObjRS.Fields(12).Value)
                                    End If

                                    ListView10.Items.AddRange(New ListViewItem() {ProfileListViewItem})
                                    ListView10.EndUpdate()
                                End If
                            End If
                        Else
                            ' Both bounds are inclusive: YoungerDays 30 and OlderDays 60 list ages
                            ' 30 through 60 and skip 29 and 61. A nonzero YoungerDays with
                            ' OlderDays 0 matches no row.
                            If DateDiff >= YoungerDays And DateDiff <= OlderDays Then
                                If Not ObjRS.Fields(10).Value.ToString.Contains("Invalid") Then
                                    Me.ListView10.Sorting = Windows.Forms.SortOrder.None
                                    ListView10.BeginUpdate()
                                    ProfileListViewItem = New ListViewItem(ObjRS.Fields(1).Value.ToString)

                                    ' Builds the columns the same way as the other two branches;
                                    ' any change to the columns has to be made in all three
                                    ' places.
                                    If ObjRS.Fields(3).Value.ToString = "" Then
                                        ProfileListViewItem.SubItems.Add("")
                                    Else
                                        ProfileListViewItem.SubItems.Add(ObjRS.Fields(3).Value)
                                    End If
                                    If ObjRS.Fields(4).Value.ToString = "" Then
                                        ProfileListViewItem.SubItems.Add("")
                                    Else
                                        ProfileListViewItem.SubItems.Add(ObjRS.Fields(4).Value)
                                    End If
                                    If ObjRS.Fields(5).Value.ToString = "" Then
                                        ProfileListViewItem.SubItems.Add("")
                                    Else
                                        ProfileListViewItem.SubItems.Add(ObjRS.Fields(5).Value)
                                    End If

                                    If ObjRS.Fields(6).Value.ToString = "" Then
                                        ProfileListViewItem.SubItems.Add("")
                                    Else
                                        ProfileListViewItem.SubItems.Add(ObjRS.Fields(6).Value.ToString)
                                    End If
                                    If ObjRS.Fields(7).Value.ToString = "" Then
                                        ProfileListViewItem.SubItems.Add("")
                                    Else
                                        ProfileListViewItem.SubItems.Add(ObjRS.Fields(7).Value)
                                    End If
                                    If ObjRS.Fields(8).Value.ToString = "" Then
                                        ProfileListViewItem.SubItems.Add("")
                                    Else
                                        ProfileListViewItem.SubItems.Add(ObjRS.Fields(8).Value)
                                    End If
                                    If ObjRS.Fields(9).Value.ToString = "" Then
                                        ProfileListViewItem.SubItems.Add("")
                                    Else
                                        ProfileListViewItem.SubItems.Add(ObjRS.Fields(9).Value)
                                    End If

                                    If ObjRS.Fields(11).Value.ToString = "" Then
                                        ProfileListViewItem.SubItems.Add("")
                                    Else
                                        ProfileListViewItem.SubItems.Add(ObjRS.Fields(11).Value)
                                    End If

                                    If ObjRS.Fields(10).Value.ToString = "" Then
                                        ProfileListViewItem.SubItems.Add("")
                                    Else
                                        ProfileListViewItem.SubItems.Add(ObjRS.Fields(10).Value)
                                    End If

                                    If ObjRS.Fields(12).Value.ToString = "" Then
                                        ProfileListViewItem.SubItems.Add("")
                                    Else
                                        ProfileListViewItem.SubItems.Add(ObjRS.Fields(12).Value)
                                    End If

                                    ListView10.Items.AddRange(New ListViewItem() {ProfileListViewItem})
                                    ListView10.EndUpdate()
                                End If
                            End If
                        End If
                    End If
                End If

                ' The cursor advances for every row, matched or not, which ends the loop at EOF
                ' and keeps the progress bar in step with RecCount.
                ObjRS.MoveNext()
                tsPBar1.PerformStep()

            Loop
        End If

        ' Restores the idle status bar once all rows have been read.
        tsPBar1.Visible = False

        ToolStripStatusLabel1.Visible = True
        ToolStripStatusLabel2.Visible = False
        tsPBar1.Visible = False
        ' Only the connection is closed here; ObjRS is closed by the cleanup step at the start of
        ' the next search.
        Me.Update()
        'close connection
        ObjConn.Close()
        Exit Sub


    End Sub


End Class
