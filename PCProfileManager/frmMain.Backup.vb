Imports System.IO
Imports ADODB


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ' Variables for Database Section


    ''' <summary>
    ''' Writes the selected profiles to a work file, runs WPMPrfBU.Backup_Profile, then merges the
    ''' results file into the strRequest5 recordset and clicks mnuRefresh; every early Exit Sub
    ''' skips the database update and the refresh.
    ''' </summary>
    Private Sub mnuBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBackup.Click
        Dim allWords As Array, strRecLine As String
        Dim CollBackUpFolder As New Collection
        Dim existFileBU As String
        Dim ProfBU As New WPMPrfBU.WPMPrfBU
        Dim sTempFileBU As String
        Dim ucomputerColl As New Collection, ucomputerCollBU As New Collection
        Dim uprofileColl As New Collection
        Dim uusernameColl As New Collection, uprofileNameColl As New Collection
        Dim uPathColl As New Collection

        ' Build the work file paths
        sTempFileBU = sWorkingDirectory & "\ProfBU.tmp"
        ' The results file is read back after the backup, so a copy left from an earlier run is
        ' deleted below to keep stale lines from being merged.
        existFileBU = sWorkingDirectory & "\" & "DBM" & "\" & "BUData.mrg"

        Dim Temp_list As String
        Temp_list = ""
        Dim bNoDataFlag As Boolean = False

        ' If files exist Remove them
        If File.Exists(sTempFileBU) Then
            File.Delete(sTempFileBU)
        End If
        If File.Exists(existFileBU) Then
            File.Delete(existFileBU)
        End If


        ' Create Array of selected Items 
        ' depending upon source ListView
        Dim sourceProfileSelected As ListView.SelectedListViewItemCollection
        Dim sourceProfileItem As ListViewItem
        Dim indexNum As Integer
        ' Only the first ListView with a selection is used, in the order 3, 5, 6, 7, 10;
        ' selections in later lists are ignored. Any selection in ListView7 aborts the whole
        ' backup.
        If Me.ListView3.SelectedItems.Count > 0 Then
            sourceProfileSelected = ListView3.SelectedItems
            Temp_list = "LV3"
        ElseIf Me.ListView5.SelectedItems.Count > 0 Then
            sourceProfileSelected = ListView5.SelectedItems
            Temp_list = "LV5"
        ElseIf Me.ListView6.SelectedItems.Count > 0 Then
            sourceProfileSelected = ListView6.SelectedItems
            Temp_list = "LV6"
        ElseIf Me.ListView7.SelectedItems.Count > 0 Then
            MsgBox("You cannot Backup a Roaming Profile with Profile Manager.", MsgBoxStyle.Exclamation, "Roaming Profile")
            Exit Sub
        ElseIf Me.ListView10.SelectedItems.Count > 0 Then
            sourceProfileSelected = ListView10.SelectedItems
            Temp_list = "LV10"

        Else
            MsgBox("No items have been selected from the list. Select the profiles " & _
                   "that you want to Backup and then try again.", MsgBoxStyle.Exclamation, "No Items Selected for Backup Operations")
            Exit Sub
        End If


        ' Add Data to the collections from Source ListView
        ' So i can build a results files that can be fed
        ' into backup routine.
        If sourceProfileSelected.Count > 0 Then
            For Each sourceProfileItem In sourceProfileSelected
                indexNum = sourceProfileItem.Index
                If Temp_list = "LV3" Then
                    ' Column 5 holds the user type; rows typed "Unknown" or "Local User" are
                    ' reported and skipped, while the other selected rows still go ahead.
                    If ListView3.Items(indexNum).SubItems.Item(5).Text = "Unknown" Or _
                        ListView3.Items(indexNum).SubItems.Item(5).Text = "Local User" Then
                        MsgBox("Computer Name - " & ListView3.Items(indexNum).Text & _
                        " Profile Name - " & ListView3.Items(indexNum).SubItems.Item(2).Text & _
                        "; You cannot back up a profile with a User Type of " & ListView3.Items(indexNum).SubItems.Item(5).Text & _
                        ". Selection will be ignored.", MsgBoxStyle.Exclamation, "Backup Selections")
                        GoTo SkipRecord
                    End If

                    ' The five collections are filled in lockstep, so the same 1-based index i
                    ' refers to one selected profile in each. The loop at the database scan relies
                    ' on this, so an Add must never be left out for only some of them.
                    ucomputerCollBU.Add(ListView3.Items(indexNum).Text)
                    ucomputerColl.Add(ListView3.Items(indexNum).Text)
                    uprofileColl.Add(ListView3.Items(indexNum).SubItems.Item(2).Text)
                    uusernameColl.Add(ListView3.Items(indexNum).SubItems.Item(3).Text)
                    ' In ListView3 and ListView10 the profile name is column 6, but in ListView5
                    ' it is column 5.
                    uprofileNameColl.Add(ListView3.Items(indexNum).SubItems.Item(6).Text)
                    uPathColl.Add(indexNum)
                End If
                If Temp_list = "LV5" Then
                    ucomputerCollBU.Add(ListView5.Items(indexNum).Text)
                    ucomputerColl.Add(ListView5.Items(indexNum).Text)
                    uprofileColl.Add(ListView5.Items(indexNum).SubItems.Item(2).Text)
                    uusernameColl.Add(ListView5.Items(indexNum).SubItems.Item(3).Text)
                    uprofileNameColl.Add(ListView5.Items(indexNum).SubItems.Item(5).Text)
                    uPathColl.Add(indexNum)
                End If
                If Temp_list = "LV6" Then
                    If ListView6.Items(indexNum).SubItems.Item(5).Text = "Unknown" Or _
                        ListView6.Items(indexNum).SubItems.Item(5).Text = "Local User" Then
                        MsgBox("You cannot backup a Local System Profile with Profile Manager.", MsgBoxStyle.Exclamation, _
                               "Local System Profile")
                        GoTo SkipRecord
                    End If
                    ucomputerCollBU.Add(ListView6.Items(indexNum).Text)
                    ucomputerColl.Add(ListView6.Items(indexNum).Text)
                    uprofileColl.Add(ListView6.Items(indexNum).SubItems.Item(2).Text)
                    uusernameColl.Add(ListView6.Items(indexNum).SubItems.Item(3).Text)
                    uprofileNameColl.Add(ListView6.Items(indexNum).SubItems.Item(5).Text)
                    uPathColl.Add(indexNum)
                End If
                If Temp_list = "LV7" Then
                    MsgBox("You cannot backup a Roaming Profile with Profile Manager.", MsgBoxStyle.Exclamation, _
                           "Roaming Profile")
                    GoTo SkipRecord
                End If
                If Temp_list = "LV10" Then
                    If ListView10.Items(indexNum).SubItems.Item(5).Text = "Unknown" Or _
                      ListView10.Items(indexNum).SubItems.Item(5).Text = "Local User" Then
                        MsgBox("Computer Name - " & ListView10.Items(indexNum).Text & _
                        " Profile Name - " & ListView10.Items(indexNum).SubItems.Item(2).Text & _
                        "; You cannot back up a profile with a User Type of " & ListView10.Items(indexNum).SubItems.Item(5).Text & _
                        ". Selection will be ignored.", MsgBoxStyle.Exclamation, "Backup Selections")
                        GoTo SkipRecord
                    End If

                    ucomputerCollBU.Add(ListView10.Items(indexNum).Text)
                    ucomputerColl.Add(ListView10.Items(indexNum).Text)
                    uprofileColl.Add(ListView10.Items(indexNum).SubItems.Item(2).Text)
                    uusernameColl.Add(ListView10.Items(indexNum).SubItems.Item(3).Text)
                    uprofileNameColl.Add(ListView10.Items(indexNum).SubItems.Item(6).Text)
                    uPathColl.Add(indexNum)
                End If
' Jump target for rejected rows, so a skipped item adds nothing to any collection and the lockstep
' indexes stay aligned.
SkipRecord:
            Next
        Else
            MsgBox("No Profiles were selected Backup", MsgBoxStyle.Critical, "Profile Backup")
            Exit Sub
        End If

        ' Every selected row was rejected by the user-type checks, so there is nothing to back up.
        If ucomputerColl.Count = 0 Then
            MsgBox("No Profiles meet Backup Requirements", MsgBoxStyle.Critical, "Profile Backup")
            Exit Sub
        End If

        ' Open connection to the to Query Data.
        Try
            ' The provider and connection string are set before every Open because ObjConn is
            ' shared and is opened a second time later in this method.
            With ObjConn
                .ConnectionTimeout = 30
                .CommandTimeout = 30
                .Provider = "Microsoft.Jet.OLEDB.4.0"
                .ConnectionString = DataSource
            End With
        Catch e1 As Exception
            MsgBox(e1.Message, MsgBoxStyle.Critical, "Cannot open the database")
            Exit Sub
        End Try

        Try
            ObjConn.Open()
            ObjRS.Open(strRequest4, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic, -1)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Database Connection Error")
            If ObjConn.State <> ObjectStateEnum.adStateClosed Then ObjConn.Close()
            Exit Sub
        End Try

        ' Open Text File for Write
        Dim fs2 As FileStream = New System.IO.FileStream(sTempFileBU, IO.FileMode.Create)
        Dim sw As StreamWriter = New StreamWriter(fs2)

        ' Get ADO Values
        Try
            ' On an empty recordset, ADO raises an error on MoveFirst, and this is the test used
            ' for an empty profiles table.
            ObjRS.MoveFirst()
        Catch ex As Exception
            bNoDataFlag = True
        End Try

        If bNoDataFlag = True Then
            ObjConn.Close()
            MsgBox("The Profiles Table in the Database is blank. Populate by doing a profile scan on some computers.", _
                   MsgBoxStyle.Exclamation, "No Profile Data")
            ' The work file was already created by FileMode.Create, so the writer and stream are
            ' closed before leaving.
            sw.Close()
            fs2.Close()
            Exit Sub
        End If

        Dim i, j As Integer
        ' For each selected profile the whole recordset is rescanned from the top. For example, 3
        ' selections against 100 rows make 300 comparisons. Every matching row writes one line
        ' "computer;profileName;username;field13;field14", so duplicate rows give duplicate lines.
        For i = 1 To ucomputerCollBU.Count
            Try
                ' Rewinds for the next selection; the error is swallowed because an empty
                ' recordset was already ruled out above.
                ObjRS.MoveFirst()
            Catch ex As Exception
            End Try
            Do Until ObjRS.EOF
                If ObjRS.Fields.Item(1).Value = ucomputerColl.Item(i) _
                    And ObjRS.Fields.Item(4).Value = uprofileColl.Item(i) Then
                    sw.WriteLine(ucomputerColl.Item(i) + ";" + uprofileNameColl.Item(i) + ";" _
                                 + uusernameColl.Item(i) + ";" + ObjRS.Fields(13).Value + ";" _
                                 + ObjRS.Fields(14).Value)
                End If
                ObjRS.MoveNext()
            Loop
        Next

        ' Closing the writer flushes the lines, so the work file is complete on disk when
        ' Backup_Profile runs.
        sw.Close()
        fs2.Close()

        ' Both are closed here so the same objects can be reopened later for strRequest5.
        ObjRS.Close()
        ObjConn.Close()

        ' ==================
        '    Call Backup
        ' ==================
        If File.Exists(sTempFileBU) Then
            ' FileMode.Create always makes the file, so the backup still runs even when no
            ' database row matched and the file is empty.
            ProfBU.Backup_Profile()
        Else
            MsgBox("Error creating the temporary Backup Work File, contact tech support.", MsgBoxStyle.Critical, "Backup Temp File")
            Exit Sub
        End If

        If File.Exists(sTempFileBU) Then
            File.Delete(sTempFileBU)
        End If


        ' Process merge results for update to the database of coordinate information.
        If File.Exists(existFileBU) Then
            ' Uses legacy file number 1 to read one results line per entry. The parameterless
            ' FileClose closes every file opened with FileOpen.
            FileOpen(1, existFileBU, OpenMode.Input)
            Do While EOF(1) = False
                CollBackUpFolder.Add(LineInput(1))
            Loop
            FileClose()

            ' Lets update the database new file locations
            If CollBackUpFolder.Count > 0 Then
                ' The connection is reopened only when the results file has lines; otherwise
                ' ObjConn and ObjRS stay closed.
                Try
                    With ObjConn
                        .ConnectionTimeout = 30
                        .CommandTimeout = 30
                        .Provider = "Microsoft.Jet.OLEDB.4.0"
                        .ConnectionString = DataSource
                    End With
                Catch e2 As Exception
                    MsgBox(e2.Message, MsgBoxStyle.Critical, "Cannot open the database")
                    Exit Sub
                End Try

                Try
                    ObjConn.Open()
                    ObjRS.Open(strRequest5, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic, -1)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Database Connection Error")
                    If ObjConn.State <> ObjectStateEnum.adStateClosed Then ObjConn.Close()
                    Exit Sub
                End Try

                Try
                    ' An empty results table sets the flag again, which selects the insert-only
                    ' branch below.
                    ObjRS.MoveFirst()
                Catch ex As Exception
                    bNoDataFlag = True
                End Try
            End If

            If bNoDataFlag = True Then
                For j = 1 To CollBackUpFolder.Count
                    strRecLine = CollBackUpFolder.Item(j)
                    allWords = Split(strRecLine, ";")
                    ' Each results line must split into exactly 9 fields. The first bad line stops
                    ' the merge, leaving earlier inserted rows in place and skipping the
                    ' results-file cleanup and the refresh.
                    If allWords.Length = 9 Then
                        ObjRS.AddNew()
                        ' Results fields 0 to 8 map to recordset fields 1 to 9, and field 0 is
                        ' never written.
                        ObjRS.Fields.Item(1).Value = allWords(0)
                        ObjRS.Fields.Item(2).Value = allWords(1)
                        ObjRS.Fields.Item(3).Value = allWords(2)
                        ObjRS.Fields.Item(4).Value = allWords(3)
                        ObjRS.Fields.Item(5).Value = allWords(4)
                        ObjRS.Fields.Item(6).Value = allWords(5)
                        ObjRS.Fields.Item(7).Value = allWords(6)
                        ObjRS.Fields.Item(8).Value = allWords(7)
                        ObjRS.Fields.Item(9).Value = allWords(8)
                        ObjRS.Update()
                    Else
                        MsgBox("Invalid Backup Data Results File. Database not updated.", MsgBoxStyle.Critical, "Invalid Database Backup Data File")
                        ObjRS.Close()
                        ObjConn.Close()
                        Exit Sub
                    End If
                Next
            ElseIf bNoDataFlag = False Then
                ' When the table already has rows, each results line replaces any existing rows
                ' for the same profile and user instead of simply adding one.
                For j = 1 To CollBackUpFolder.Count
                    strRecLine = CollBackUpFolder.Item(j)
                    allWords = Split(strRecLine, ";")
                    ' A line that does not split into 9 fields stops the merge, as in the branch above.
                    If allWords.Length <> 9 Then
                        MsgBox("Invalid Backup Data Results File. Database not updated.", MsgBoxStyle.Critical, "Invalid Database Backup Data File")
                        ObjRS.Close()
                        ObjConn.Close()
                        Exit Sub
                    End If
                    Dim UComputerName As String = allWords(0)
                    Dim UProfileName As String = allWords(1)
                    Dim UUserName As String = allWords(2)
                    Dim UProfilePath As String = allWords(3)
                    Dim UWinVersion As String = allWords(4)
                    Dim UFormat As String = allWords(5)
                    Dim UType As String = allWords(6)
                    Dim UUserHostName As String = allWords(7)
                    Dim UDateTime As String = allWords(8)

                    Try
                        ObjRS.MoveFirst()
                    Catch ex As Exception
                    End Try
                    ' Every row whose field 2 equals the profile name and field 3 equals the user
                    ' name is deleted, whatever its computer. For example, a line
                    ' "PC01;ProfA;UserA;..." removes all ProfA/UserA rows before one fresh row is
                    ' added.
                    Do Until ObjRS.EOF
                        If UProfileName = ObjRS.Fields.Item(2).Value And _
                            UUserName = ObjRS.Fields.Item(3).Value Then
                            ObjRS.Delete()
                            ObjRS.Update()
                        End If
                        Try
                            ' Errors from MoveNext are swallowed so the scan ends through the EOF
                            ' test.
                            ObjRS.MoveNext()
                        Catch ex As Exception
                        End Try
                    Loop

                    ' The new row is added after the delete scan, so each results line leaves
                    ' exactly one row for its profile and user pair.
                    ObjRS.AddNew()
                    ObjRS.Fields(1).Value = UComputerName
                    ObjRS.Fields(2).Value = UProfileName
                    ObjRS.Fields(3).Value = UUserName
                    ObjRS.Fields(4).Value = UProfilePath
                    ObjRS.Fields(5).Value = UWinVersion
                    ObjRS.Fields(6).Value = UFormat
                    ObjRS.Fields(7).Value = UType
                    ObjRS.Fields(8).Value = UUserHostName
                    ObjRS.Fields(9).Value = UDateTime
                    ObjRS.Update()
                Next
            End If

            ' An empty results file left the connection closed.
            If CollBackUpFolder.Count > 0 Then
                ObjRS.Close()
                ObjConn.Close()
            End If
        End If

        ' Remove the Results File
        If File.Exists(existFileBU) = True Then
            ' Removed again after the merge, in addition to the cleanup at the start, before the
            ' lists are refreshed.
            File.Delete(existFileBU)
        End If


        ' Refresh All Listviews
        mnuRefresh.PerformClick()

    End Sub

    ''' <summary>
    ''' Runs the same backup as the menu by raising mnuBackup's Click, so both entry points share
    ''' one code path.
    ''' </summary>
    Private Sub BackUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackUp.Click
        mnuBackup.PerformClick()
    End Sub


End Class
