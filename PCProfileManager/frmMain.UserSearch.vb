Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Friend DBLocation As String

    ''' <summary>
    ''' Rebuilds the connection string on every call, so a change to sWorkingDirectory takes effect
    ''' on the next search.
    ''' </summary>
    Private Sub Get_User_Search()
        DBLocation = sWorkingDirectory & "\pmdb.mdb"
        DataSource = "Data Source=" & DBLocation
        Dim sngDate As String
        Dim dtmDate As Date
        Dim tspDeltaT As TimeSpan
        Dim intDate As Integer
        Dim lvUsers As System.Windows.Forms.ListViewItem
        Dim Count As Integer = 0
        Dim DBEmpty As Boolean = False
        ListView9.Items.Clear()
        ToolStripStatusLabel1.Visible = False
        ToolStripStatusLabel2.Visible = True
        ToolStripStatusLabel3.Visible = False
        ToolStripStatusLabel2.Text = "Searching database and loading results..."
        ' The bar is zeroed because the row count is not known until the counting pass finishes.
        tsPBar1.Maximum = 0
        tsPBar1.Step = 0
        Me.Update()
        ' Closes any connection left open by an earlier call so that Open below does not fail. The
        ' error raised when it is already closed is ignored.
        Try
            ObjConn.Close()
            Catch ex As Exception
        End Try
        With ObjConn
            .ConnectionTimeout = 30
            .CommandTimeout = 30
            .Provider = "Microsoft.Jet.OLEDB.4.0"
            .ConnectionString = DataSource
        End With
        ObjConn.Open()
        ObjRS.Open(strRequest3, ObjConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
        Try
            ' An exception here is taken to mean the table has no rows. After the message,
            ' execution continues, Count stays 0, and the loading block is skipped.
            ObjRS.MoveFirst()
            Catch ex As Exception
            MsgBox("The database does not contain any user records. Run a User Scan.", MsgBoxStyle.Information, "User Table Empty")
        End Try
        Try
            ' Counting pass. It leaves the cursor at EOF, which is why MoveFirst is called again
            ' before loading.
            Do While Not ObjRS.EOF
                ObjRS.MoveNext()
                Count = Count + 1
            Loop
            Catch ex As Exception
        End Try
        If Count > 0 Then
            Try
                ObjRS.MoveFirst()
                Catch vbEx As System.Exception
                ' On this failure the method closes the connection and restores the status bar
                ' itself, because the cleanup at the end is skipped by Exit Sub.
                MsgBox(vbEx.Message, MsgBoxStyle.Critical, "DB First Record")
                ObjConn.Close()
                tsPBar1.Visible = False
                ToolStripStatusLabel1.Visible = True
                ToolStripStatusLabel2.Visible = False
                Exit Sub
            End Try
            tsPBar1.Visible = True
            tsPBar1.Maximum = Count
            tsPBar1.Step = 1
            Me.Update()
            ' DBEmpty does not describe the database. It is true only when both bounds are zero,
            ' and it selects the 1/1/1601 mode.
            If YoungerDays = 0 And OlderDays = 0 Then
                DBEmpty = True
            Else
                DBEmpty = False
            End If
            Do While Not ObjRS.EOF
                If DBEmpty = True Then
                    ' The ToString test skips null dates, since DBNull converts to an empty
                    ' string, before the value is compared to the date.
                    If ObjRS.Fields(3).Value.ToString() > "" AndAlso ObjRS.Fields(3).Value = CDate("1/1/1601") Then
                        sngDate = ObjRS.Fields(3).Value
                        ListView9.Sorting = SortOrder.None
                        ListView9.BeginUpdate()
                        lvUsers = New ListViewItem(ObjRS.Fields(0).Value.ToString)
                        ' Each blank field gets an empty sub-item so that later values keep their
                        ' column positions.
                        If ObjRS.Fields(1).Value.ToString = "" Then
                            lvUsers.SubItems.Add("")
                        Else
                            lvUsers.SubItems.Add(ObjRS.Fields(1).Value)
                        End If
                        If ObjRS.Fields(3).Value.ToString = "" Then
                            lvUsers.SubItems.Add("")
                        Else
                            lvUsers.SubItems.Add(ObjRS.Fields(3).Value)
                        End If
                        If ObjRS.Fields(4).Value.ToString = "" Then
                            lvUsers.SubItems.Add("")
                        Else
                            lvUsers.SubItems.Add(ObjRS.Fields(4).Value)
                        End If
                        If ObjRS.Fields(2).Value.ToString = "" Then
                            lvUsers.SubItems.Add("")
                        Else
                            lvUsers.SubItems.Add(ObjRS.Fields(2).Value)
                        End If
                        If ObjRS.Fields(5).Value.ToString = "" Then
                            lvUsers.SubItems.Add("")
                        Else
                            lvUsers.SubItems.Add(ObjRS.Fields(5).Value)
                        End If
                        ListView9.Items.AddRange(New ListViewItem() {lvUsers})
                        ListView9.EndUpdate()
                    End If
                End If
                If DBEmpty = False Then
                    If ObjRS.Fields(3).Value.ToString() > "" Then
                        sngDate = ObjRS.Fields(3).Value
                    Else
                        sngDate = ""
                    End If
                    ' Rows with no date are never listed when a day range is set.
                    If sngDate > "" Then
                        dtmDate = CDate(sngDate)
                        tspDeltaT = Now.Subtract(dtmDate)
                        ' TimeSpan.Days keeps only whole days. For example, a date 45 days and 10
                        ' hours before Now gives 45.
                        intDate = tspDeltaT.Days
                        If YoungerDays = 0 And OlderDays <> 0 Then
                            ' Lower-bound-only case. With OlderDays = 30, a row 45 days old is
                            ' listed and a row 29 days old is not. Rows dated 1/1/1601 are
                            ' excluded.
                            If intDate >= OlderDays And dtmDate <> New Date(1601, 1, 1) Then
                                ListView9.Sorting = SortOrder.None
                                ListView9.BeginUpdate()
                                lvUsers = New ListViewItem(ObjRS.Fields(0).Value.ToString)
                                If ObjRS.Fields(1).Value.ToString = "" Then
                                    lvUsers.SubItems.Add("")
                                Else
                                    lvUsers.SubItems.Add(ObjRS.Fields(1).Value)
                                End If
                                If ObjRS.Fields(3).Value.ToString = "" Then
                                    lvUsers.SubItems.Add("")
                                Else
                                    lvUsers.SubItems.Add(ObjRS.Fields(3).Value)
                                End If
                                If ObjRS.Fields(4).Value.ToString = "" Then
                                    lvUsers.SubItems.Add("")
                                Else
                                    lvUsers.SubItems.Add(ObjRS.Fields(4).Value)
                                End If
                                If ObjRS.Fields(2).Value.ToString = "" Then
                                    lvUsers.SubItems.Add("")
                                Else
                                    lvUsers.SubItems.Add(ObjRS.Fields(2).Value)
                                End If
                                If ObjRS.Fields(5).Value.ToString = "" Then
                                    lvUsers.SubItems.Add("")
                                Else
                                    lvUsers.SubItems.Add(ObjRS.Fields(5).Value)
                                End If
                                ListView9.Items.AddRange(New ListViewItem() {lvUsers})
                                ListView9.EndUpdate()
                            End If
                        Else
                            ' Inclusive range. With YoungerDays = 10 and OlderDays = 30, ages 10
                            ' through 30 are listed, while 9 and 31 are not.
                            If intDate >= YoungerDays And intDate <= OlderDays Then
                                ListView9.Sorting = SortOrder.None
                                ListView9.BeginUpdate()
                                lvUsers = New ListViewItem(ObjRS.Fields(0).Value.ToString)
                                lvUsers = New ListViewItem(ObjRS.Fields(0).Value.ToString)
                                If ObjRS.Fields(1).Value.ToString = "" Then
                                    lvUsers.SubItems.Add("")
                                Else
                                    lvUsers.SubItems.Add(ObjRS.Fields(1).Value)
                                End If
                                If ObjRS.Fields(3).Value.ToString = "" Then
                                    lvUsers.SubItems.Add("")
                                Else
                                    lvUsers.SubItems.Add(ObjRS.Fields(3).Value)
                                End If
                                If ObjRS.Fields(4).Value.ToString = "" Then
                                    lvUsers.SubItems.Add("")
                                Else
                                    lvUsers.SubItems.Add(ObjRS.Fields(4).Value)
                                End If
                                If ObjRS.Fields(2).Value.ToString = "" Then
                                    lvUsers.SubItems.Add("")
                                Else
                                    lvUsers.SubItems.Add(ObjRS.Fields(2).Value)
                                End If
                                If ObjRS.Fields(5).Value.ToString = "" Then
                                    lvUsers.SubItems.Add("")
                                Else
                                    lvUsers.SubItems.Add(ObjRS.Fields(5).Value)
                                End If
                                ListView9.Items.AddRange(New ListViewItem() {lvUsers})
                                ListView9.EndUpdate()
                            End If
                        End If
                    End If
                End If
                ' The move and the step run for every row, matched or not, so the bar reaches
                ' exactly Count.
                ObjRS.MoveNext()
                tsPBar1.PerformStep()
            Loop
        End If
        ' The progress bar is hidden and the idle label is shown again, on both the empty and the
        ' loaded path.
        tsPBar1.Visible = False
        ToolStripStatusLabel1.Visible = True
        ToolStripStatusLabel2.Visible = False
        tsPBar1.Visible = False
        Me.Update()
        ' The recordset is closed before the connection it was opened on.
        ObjRS.Close()
        ObjConn.Close()
    End Sub

End Class
