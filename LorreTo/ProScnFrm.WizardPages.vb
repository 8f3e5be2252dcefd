Imports ADODB

Partial Public Class ProScnFrm
    Inherits System.Windows.Forms.Form

    'ADODB Fields
    'Machinecount Fields
    'Collection Fields
    'Form Switches
    'File Access Fields
    'Thread Fields

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        '## Profile Erase Section Begins###
        'When Cancel is selected all traces of work done are removed.
        Try
            ' All six closes share one Try, so the first close that throws skips the rest of them.
            SW1.Close()
            FS1.Close()
            SW2.Close()
            FS2.Close()
            SW3.Close()
            FS3.Close()
        Catch ex As Exception
        End Try
        Try
            ObjConn.Close()
        Catch ex As Exception
        End Try
        Try
            ' A separate Try also absorbs the case where oThread is Nothing.
            If oThread.IsAlive Then
                oThread.Abort()
            End If
        Catch
        End Try
        If System.IO.File.Exists(TempFile) Then
            System.IO.File.Delete(TempFile)
        End If
        If System.IO.File.Exists(TempFile2) Then
            System.IO.File.Delete(TempFile2)
        End If
        If System.IO.File.Exists(ProfileCountFile) Then
            System.IO.File.Delete(ProfileCountFile)
        End If
        ' Closing is done only after the files are deleted, so a cancelled run leaves none of them
        ' behind.
        Me.Close()
        '## Profile Erase Section Ends###
    End Sub

    ''' <summary>
    ''' Acts only from page 1: it reloads the exclusions and switches the wizard to the editing page
    ''' (TabPage3).
    ''' </summary>
    Private Sub cmdAdvanced_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdvanced.Click
        '## Profile Erase Section Begins###
        If TabControl1.SelectedTab Is TabPage1 Then

            'Clear listview positions
            lvExclusions.Items.Clear()
            'Load the listview with Profile Exclusions
            Load_Profile_Exclusions()
            'Format the page for editing exclusions
            ToolStripStatusLabel1.Text = "PC Profile Exclusion Configuration"
            TabPage3.Visible = True
            TabPage1.Visible = False
            TabControl1.SelectedTab = TabPage3
            cmdCancel.Visible = False
            ' On page 3 the Next button serves as Cancel; cmdNext_Click then returns to page 1 and
            ' drops pending additions.
            cmdNext.Text = "&Cancel"

            'Format the listview with contents of collections
            For x As Integer = 1 To PROFILEEXCLUSIONS.Count
                lvExclusions.Items.Add(PROFILEEXCLUSIONS.Item(x))
                lvExclusions.Items.Item(x - 1).SubItems.Add(STANDARD.Item(x))
            Next x
            'Move cursor to textbox to add or edit exlusions
            lvExclusions.Refresh()
            tbExclusions.Focus()
            ' Add and Remove stay disabled until text is typed or a row is selected; Update stays
            ' disabled until there is something to write.
            cmdAdd.Enabled = False
            cmdRemove.Enabled = False
            cmdUpdate.Text = "&Update"
            cmdUpdate.Enabled = False
        End If
        '## Profile Erase Section Ends###
    End Sub

    Private Sub cmdAdd_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        '## Profile Erase Section Begins###
        Dim LVWUserItem As ListViewItem
        cmdUpdate.Text = "&Update"

        For x As Integer = 1 To PROFILEEXCLUSIONS.Count

            'User Exclusions Used by ALL OPERATING SYSTEMS
            'Already exists within the exclusions
            If UCase(tbExclusions.Text) = PROFILEEXCLUSIONS.Item(x) Then
                MsgBox("The Profile User Name already exists as an exclusion.", MsgBoxStyle.Exclamation, "Name Already Exists")
                tbExclusions.Text = ""
                cmdAdd.Enabled = False
                tbExclusions.Focus()
                Return
            End If
        Next x

        ' Pending additions are checked too, so the same name can't be queued twice before it is
        ' saved.
        If PresentUser.Count > 0 Then
            For x As Integer = 1 To PresentUser.Count
                If UCase(tbExclusions.Text) = PresentUser.Item(x) Then
                    MsgBox("The Profile User Name already exists as an exclusion.", MsgBoxStyle.Exclamation, "Name Already Exists")
                    tbExclusions.Text = ""
                    cmdAdd.Enabled = False
                    tbExclusions.Focus()
                    Return
                End If
            Next x
        End If

        ' A string comparison with the empty string, which is true for any non-empty text.
        If tbExclusions.Text > "" Then
            LVWUserItem = New ListViewItem(UCase(tbExclusions.Text))
            LVWUserItem.SubItems.Add("No")
            lvExclusions.Items.AddRange(New ListViewItem() {LVWUserItem})
            ' The name and its "No" flag are queued at the same position; cmdUpdate_Click_1 later
            ' writes them out as fields 0 and 1.
            PresentUser.Add(UCase(tbExclusions.Text))
            NONSTANDARD.Add("No")
            tbExclusions.Text = ""
            tbExclusions.Focus()
            cmdAdd.Enabled = False
            cmdRemove.Enabled = True
            cmdUpdate.Enabled = True
            bOpsPending = True
        End If
        '## Profile Erase Section Ends###
    End Sub

    Private Sub cmdRemove_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        '## Profile Erase Section Begins###
        If bRemoveExisting = False Then
            Dim selecteditem As ListViewItem
            Dim Index As Integer
            Dim LVSelected As ListView.SelectedListViewItemCollection

            If lvExclusions.SelectedItems.Count > 0 Then
                LVSelected = lvExclusions.SelectedItems
            Else
                MsgBox("No items have been selected from the list. Select the items you want to delete and then try again.", MsgBoxStyle.Exclamation, "No Items Selected for Deletion")
                Exit Sub
            End If
            For Each selecteditem In LVSelected
                Index = selecteditem.Index

                'Check if Standard Exclusion Selected
                If lvExclusions.Items(Index).SubItems(1).Text = "Yes" Then
                    MsgBox("You cannot remove a Standard Exclusion from the list.", MsgBoxStyle.Exclamation, "Standard Exclusions Removal")
                    Exit Sub
                End If

                'Additions made by operator
                If PresentUser.Count > 0 Then
                    ' The first pending entry with the row's name is removed by position from both
                    ' parallel collections, which keeps them aligned.
                    For x As Integer = 1 To PresentUser.Count
                        If lvExclusions.Items(Index).Text = PresentUser.Item(x) Then
                            PresentUser.Remove(x)
                            NONSTANDARD.Remove(x)
                            Exit For
                        End If
                    Next x
                    ' The row is removed only while there are pending additions; otherwise it
                    ' stays in the list.
                    lvExclusions.Items(Index).Remove()
                End If
            Next
            If PresentUser.Count = 0 Then
                cmdRemove.Enabled = False
                cmdRemove.Enabled = False
            End If
        End If

        'REMOVE USER EXCLUSION BY OPERATOR FROM DATABASE AND FROM COLLECTION
        If bRemoveExisting = True Then
            DB_Remove_Item()
            'REFRESH COLLECTIONS AND RELOAD
            lvExclusions.Items.Clear()
            Load_Profile_Exclusions()
            For x As Integer = 1 To PROFILEEXCLUSIONS.Count
                lvExclusions.Items.Add(PROFILEEXCLUSIONS.Item(x))
                lvExclusions.Items.Item(x - 1).SubItems.Add(STANDARD.Item(x))
            Next x
            'Move cursor to textbox to add or edit exlusions
            lvExclusions.Refresh()
            tbExclusions.Focus()
            cmdAdd.Enabled = False
            cmdRemove.Enabled = False
            cmdUpdate.Enabled = True
            ' The Update button becomes Exit; because bOpsPending is cleared, clicking it writes
            ' nothing, and cmdUpdate_Click_1 then discards any additions still queued in
            ' PresentUser.
            cmdUpdate.Text = "&Exit"
            cmdNext.Visible = False
            bRemoveExisting = False
            bOpsPending = False
        End If

        '## Profile Erase Section Ends###
    End Sub

    Private Sub cmdUpdate_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        '## Profile Erase Section Begins###
        If bOpsPending = True Then
            'Push updates to the database as new exclusions from the user
            With ObjConn
                .ConnectionTimeout = 30
                .CommandTimeout = 30
                .Provider = "Microsoft.Jet.OLEDB.4.0"
                .ConnectionString = DataSource
            End With

            ObjConn.Open()
            ' A dynamic cursor with pessimistic locking is opened so that AddNew and Update can
            ' write to the table.
            ObjRS.Open(strRequest2, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            Try
                ' MoveFirst throws when the query returns no rows; the method then closes the
                ' recordset and connection and returns with the wizard still on page 3.
                ObjRS.MoveFirst()
            Catch ex As Exception
                MsgBox(ex.ToString)
                ObjRS.Close()
                ObjConn.Close()
                Return
            End Try
            If PresentUser.Count > 0 Then
                For x As Integer = 1 To PresentUser.Count
                    Try
                        ObjRS.AddNew()
                    Catch ex As Exception
                    End Try
                    ' The upper-cased name goes into field 0 and its "No" flag into field 1, both
                    ' taken from position x of the parallel collections.
                    ObjRS.Fields(0).Value = UCase(PresentUser.Item(x))
                    ObjRS.Fields(1).Value = NONSTANDARD.Item(x)
                    ' A failed AddNew or Update is ignored, and the loop goes on to the next
                    ' pending name.
                    Try
                        ObjRS.Update()
                    Catch ex As Exception
                    End Try
                Next x
            End If
            ObjRS.Close()
            ObjConn.Close()
            bOpsPending = False
        End If
        ToolStripStatusLabel1.Text = "PC Profile Scan Wizard - Page 1"
        TabPage3.Visible = False
        TabPage1.Visible = True
        TabControl1.SelectedTab = TabPage1
        cmdNext.Text = "&Start Scan>>"
        cmdNext.Visible = True
        cmdCancel.Visible = True
        PresentUser.Clear()
        '## Profile Erase Section Ends###
    End Sub

    ''' <summary>
    ''' Walks every row of the exclusion table once. For each row, field 0 is compared exactly with
    ''' each REMOVEUSER name; on a match the row is deleted and saved, and the name is dropped, so
    ''' each name deletes at most one row. Example: with REMOVEUSER = {"TEMPUSER"}, the TEMPUSER row
    ''' is deleted, the list becomes empty, and every later row skips the inner loop.
    ''' </summary>
    Private Sub DB_Remove_Item()
        '## Profile Erase Section Begins###
        With ObjConn
            .ConnectionTimeout = 30
            .CommandTimeout = 30
            .Provider = "Microsoft.Jet.OLEDB.4.0"
            .ConnectionString = DataSource
        End With
        ObjConn.Open()
        ObjRS.Open(strRequest2, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        Try
            ObjRS.MoveFirst()
        Catch ex As Exception
            MsgBox(ex.ToString)
            ObjRS.Close()
            ObjConn.Close()
            Return
        End Try
        ' As on the add path, an empty table makes MoveFirst throw and the method close the
        ' connection and return.
        While ObjRS.EOF = False
            If REMOVEUSER.Count > 0 Then
                For x As Integer = 1 To REMOVEUSER.Count
                    If REMOVEUSER.Item(x) = ObjRS.Fields(0).Value Then
                        ObjRS.Delete(AffectEnum.adAffectCurrent)
                        ObjRS.Update()
                        REMOVEUSER.Remove(x)
                        Exit For
                    End If
                Next x
            End If
            ObjRS.MoveNext()
        End While
        ObjRS.Close()
        ObjConn.Close()
        REMOVEUSER.Clear()
        '## Profile Erase Section Ends###
    End Sub

    Private Sub tbExclusions_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbExclusions.TextChanged
        '## Profile Erase Section Begins###
        If tbExclusions.Text > "" Then
            cmdAdd.Enabled = True
        Else
            cmdAdd.Enabled = False
        End If
        '## Profile Erase Section Ends###
    End Sub

    ''' <summary>
    ''' Does two jobs, depending on the page: from page 1 it loads the data and starts the scan, and
    ''' from page 3 it acts as Cancel back to page 1.
    ''' </summary>
    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        '## Profile Erase Section Begins###
        If TabControl1.SelectedTab Is TabPage1 Then
            TabPage1.Visible = False
            TabPage2.Visible = True
            TabPage3.Visible = False
            cmdNext.Visible = False
            ToolStripStatusLabel1.Text = "PC Profile Scan - Page 2"
            TabControl1.SelectedTab = TabPage2

            ' The order matters: machines, then directory users, then exclusions; the scan thread
            ' starts only if users and both exclusion lists are non-empty.
            Load_Computer_Names()
            Load_AD_Users()
            ' Empty user data leaves the thread unstarted and offers only Close.
            If ADUSERNAME.Count = 0 Then
                bNoUserData = True
                MsgBox("Profile Scan aborted, you must first load Active Directory Users into the Database?", MsgBoxStyle.Exclamation, "No User Data")
                cmdClose.Visible = True
                cmdClose.Enabled = True
                Return
            End If
            Load_Profile_Exclusions()
            If VISTAEXCLUSIONS.Count = 0 Then
                MsgBox("Missing Vista Exclusions. Contact Technical Support for help.", MsgBoxStyle.Critical, "Missing Vista Exclusions")
                Me.Close()
                Return
            End If
            If PROFILEEXCLUSIONS.Count = 0 Then
                MsgBox("Missing Profile Exclusions. Contact Technical Support for help.", MsgBoxStyle.Critical, "Missing Profile Exclusions")
                Me.Close()
                Return
            End If
            'LAUNCH SCAN THREAD
            oThread.Start()
        End If

        ' After the first branch the selected tab is TabPage2, so this check can't also fire on
        ' the same click.
        If TabControl1.SelectedTab Is TabPage3 Then
            ToolStripStatusLabel1.Text = "PC Profile Scan Wizard - Page 1"
            TabPage1.Visible = True
            TabPage2.Visible = False
            TabPage3.Visible = False
            cmdNext.Text = "&Start Scan>>"
            cmdNext.Visible = True
            cmdCancel.Visible = True
            TabControl1.SelectedTab = TabPage1
            ' Pending additions are dropped without being written.
            PresentUser.Clear()
        End If
        '## Profile Erase Section Ends###
    End Sub

    ''' <summary>
    ''' Resets the counters and reads the machine file through VB file number 1, one entry per line,
    ''' blank lines included; Scan_Machines skips blank entries later.
    ''' </summary>
    Private Sub Load_Computer_Names()
        '## Profile Erase Section Begins###
        MachineCount = 0
        MachinesRemaining = 0
        MachinesSuccessful = 0
        Dim index As Integer = 0

        If System.IO.File.Exists(ProfileScanFile) Then
            FileOpen(1, ProfileScanFile, OpenMode.Input)
            Do Until EOF(1)
                ' Machines is not cleared here, so each call appends to what is already in it.
                Machines.Add(LineInput(1))
            Loop
            FileClose(1)
        Else
            MsgBox("Missing Computer to scan file. Operation aborted.", MsgBoxStyle.Critical, "Missing Scan File")
            Me.Close()
        End If

        '## Profile Erase Section Ends###
    End Sub

    ''' <summary>
    ''' Loads every directory user row into the three parallel collections, repainting the status
    ''' bar per row because the work runs on the form's thread.
    ''' </summary>
    Private Sub Load_AD_Users()
        '## Profile Erase Section Begins###
        With ObjConn
            .ConnectionTimeout = 30
            .CommandTimeout = 30
            .Provider = "Microsoft.Jet.OLEDB.4.0"
            .ConnectionString = DataSource
        End With
        ToolStripStatusLabel1.Text = "Loading AD Users"
        Me.Update()
        ' If the open fails, the message is shown and the collections stay empty, so cmdNext_Click
        ' then reports that there is no user data.
        Try
            ObjConn.Open()
        Catch ex As Exception
            MsgBox(ex.Message)
            ToolStripStatusLabel1.Text = "PC Profile Scan - Page 2"
            Me.Update()
            Return
        End Try
        Try
            ObjRS.Open(strRequest4, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        Catch ex As Exception
            MsgBox(ex.Message)
            ToolStripStatusLabel1.Text = "PC Profile Scan - Page 2"
            Me.Update()
            Return
        End Try
        ' MoveFirst fails on an empty result; this is recorded in bNoUserData, and the method
        ' returns without loading anything.
        Try
            ObjRS.MoveFirst()
        Catch ex As Exception
            bNoUserData = True
            ToolStripStatusLabel1.Text = "PC Profile Scan - Page 2"
            Me.Update()
            ObjRS.Close()
            ObjConn.Close()
            Return
        End Try
        While ObjRS.EOF = False
            ToolStripStatusLabel1.Text = "Loading UserName " + ObjRS.Fields(0).Value + " FullName " + ObjRS.Fields(1).Value + "GUID " + ObjRS.Fields(2).Value
            Me.Update()
            ' Each field is added or replaced with "", so all three collections grow by one per
            ' row; a row with a blank full name adds "" to ADFULLNAME at the matching position.
            If ObjRS.Fields(0).Value > "" Then
                ADUSERNAME.Add(ObjRS.Fields(0).Value)
            Else
                ADUSERNAME.Add("")
            End If
            If ObjRS.Fields(1).Value > "" Then
                ADFULLNAME.Add(ObjRS.Fields(1).Value)
            Else
                ADFULLNAME.Add("")
            End If
            If ObjRS.Fields(2).Value > "" Then
                ADGUID.Add(ObjRS.Fields(2).Value)
            Else
                ADGUID.Add("")
            End If
            ObjRS.MoveNext()
        End While
        ObjRS.Close()
        ObjConn.Close()
        ToolStripStatusLabel1.Text = "PC Profile Scan - Page 2"
        Me.Update()
        '## Profile Erase Section Ends###
    End Sub

    ''' <summary>
    ''' Acts only when exactly one row is selected, so with zero or several rows selected the flags
    ''' from the previous selection stay in place.
    ''' </summary>
    Private Sub lvExclusions_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvExclusions.SelectedIndexChanged
        '## Profile Erase Section Begins###
        If lvExclusions.SelectedItems.Count = 1 Then

            Dim selecteditem As ListViewItem
            Dim Index As Integer
            Dim LVSelected As ListView.SelectedListViewItemCollection
            LVSelected = lvExclusions.SelectedItems
            REMOVEUSER.Clear()
            For Each selecteditem In LVSelected
                Index = selecteditem.Index
                REMOVEUSER.Add(lvExclusions.Items(Index).Text)
                ' A "No" row arms Remove, in database mode unless the name is a pending addition;
                ' a standard row clears REMOVEUSER and disables Remove, because standard names
                ' can't be deleted.
                If lvExclusions.Items(Index).SubItems(1).Text = "No" Then
                    cmdRemove.Enabled = True
                    bRemoveExisting = Not PresentUser.Cast(Of String).Contains(lvExclusions.Items(Index).Text)
                Else
                    REMOVEUSER.Clear()
                    cmdRemove.Enabled = False
                    bRemoveExisting = False
                    Return
                End If
            Next
        End If
        '## Profile Erase Section Ends###
    End Sub

    ''' <summary>
    ''' Shows the counts, then calls Scan_Registry for each non-blank machine in list order,
    ''' resetting per-machine state after each call.
    ''' </summary>
    Private Sub Scan_Machines()
        ' Started on oThread, the job hands itself to the form's thread, the only one that may change the form.
        If InvokeRequired Then Invoke(New MethodInvoker(AddressOf Scan_Machines)) : Return
        '## Profile Erase Section Begins###
        MachineCount = 0
        MachinesRemaining = 0
        MachinesSuccessful = 0
        IndexCounter = 0
        SidCounter = 0
        Dim index As Integer = 0
        If Machines.Count > 0 Then
            MachineCount = Machines.Count
            MachinesRemaining = Machines.Count
            lblSelected.Text = "Machines Selected=" & MachineCount.ToString
            lblRemaining.Text = "Machines Remaining=" & MachinesRemaining.ToString
            lblSuccessful.Text = "Machines Successful=" & MachinesSuccessful.ToString
            lblSelected.Visible = True
            lblRemaining.Visible = True
            lblSuccessful.Visible = True
            Me.Update()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' The loop runs one-based over Machines; IndexCounter gives Scan_Registry the matching
            ' zero-based position.
            For index = 1 To Machines.Count
                If Machines.Item(index) > "" Then
                    'ENABLE CANCEL MODE
                    cmdCancel.Visible = True
                    ToolStripStatusLabel1.Text = "PC Profile Scan - Page 2"
                    lblRemaining.Text = "Machines Remaining=" & MachinesRemaining.ToString
                    ' bLostConnection, lblStat and bVista are reset around each machine, so
                    ' nothing carries over from one machine to the next.
                    bLostConnection = False
                    IndexCounter = index - 1
                    Me.Update()
                    Scan_Registry(Machines.Item(index))
                    lblStat.Visible = False
                    bVista = False
                End If
            Next
            ' The completion text appears only when MachinesRemaining is zero after the loop, but
            ' Close is enabled either way.
            If MachinesRemaining = 0 Then
                lblSelected.Visible = True
                lblRemaining.Visible = True
                lblSuccessful.Visible = True
                Me.Update()
                cmdCancel.Visible = False
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                ToolStripStatusLabel1.Text = "PC Profile Scan - Page 2 - OPERATION COMPLETE"
                Me.Update()
            End If
            cmdCancel.Visible = False
            cmdClose.Visible = True
            cmdClose.Enabled = True
            Me.Update()
        End If
        '## Profile Erase Section Ends###
    End Sub

End Class
