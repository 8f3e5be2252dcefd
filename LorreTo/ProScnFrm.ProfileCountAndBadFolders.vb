Partial Public Class ProScnFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Makes two passes over one open recordset: first every line in ProfileCountFile, then every
    ''' line in TempFile2. Each line is matched by a linear scan of field 0 from the first record,
    ''' so n lines against m rows can cost n times m moves. A line with no matching row is skipped
    ''' silently but still advances the progress bar.
    ''' </summary>
    Private Sub Update_Profile_Count()
        Dim ValueArray As Array
        Dim ValueArray2 As Array
        Dim Line As String
        Dim Line2 As String
        Dim i As Integer
        Dim PC As Collection
        Dim consult As Collection
        Dim valid As Collection
        Dim size As Collection
        Dim detail2 As Collection
        Dim ProfilesCount As Integer
        Dim test As Collection
        Dim detail As Collection
        PC = New Collection
        consult = New Collection
        valid = New Collection
        detail = New Collection
        test = New Collection
        size = New Collection
        detail2 = New Collection
        ToolStripStatusLabel1.Text = "Updating Database Computers..."
        ' Update repaints the form at once, because this work runs on the UI thread and the label
        ' and progress bar would otherwise stay stale until the method returns.
        Update()
        If System.IO.File.Exists(ProfileCountFile) = True Then
            FileOpen(1, ProfileCountFile, OpenMode.Input)
            Do Until EOF(1)
                Line = LineInput(1)
                ' Expects at least three comma fields; a shorter line raises an index error that
                ' is not caught here, and a comma inside a value shifts the fields.
                ValueArray = Split(Line, ",")
                PC.Add(ValueArray(0))
                consult.Add(ValueArray(1))
                valid.Add(ValueArray(2))
                ' For the line "PC1,4,2", the row for PC1 gets 4 in column 7, "2" in column 8 and
                ' "Yes-2" in column 11.
                detail.Add("Yes" + "-" + ValueArray(2))
            Loop
            FileClose(1)
            ProfilesCount = PC.Count
            ToolStripProgressBar1.Minimum = 0
            ToolStripProgressBar1.Maximum = ProfilesCount
            ToolStripProgressBar1.Step = 1
            ToolStripProgressBar1.Visible = True
            Update()
            With ObjConn
                .ConnectionTimeout = 30
                .CommandTimeout = 30
                .Provider = "Microsoft.Jet.OLEDB.4.0"
                .ConnectionString = DataSource
            End With
            ObjConn.Open()
            ' A dynamic cursor with pessimistic locking lets fields be edited in place, and each
            ' edited row stays locked until ObjRS.Update commits it.
            ObjRS.Open(strRequest5, ObjConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            Try
                ObjRS.MoveFirst()
            Catch ex As Exception

            End Try
            For i = 1 To PC.Count
                Try
                    ' MoveFirst raises on an empty recordset, so the error is swallowed and EOF,
                    ' already true, skips the search.
                    ObjRS.MoveFirst()
                Catch es As Exception

                End Try
                Do While ObjRS.EOF = False
                    If ObjRS.Fields.Item(0).Value = PC(i) Then
                        ' CInt throws on a non-numeric count, and that error is not caught here.
                        ObjRS.Fields.Item(7).Value = CInt(consult(i))
                        ObjRS.Fields.Item(8).Value = valid(i)
                        ObjRS.Fields.Item(11).Value = detail(i)
                        Try
                            ObjRS.Update()
                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error updating Machines Table")
                            ObjRS.CancelUpdate()
                            ObjRS.Close()
                            ObjConn.Close()
                            Me.Close()
                            Exit Sub
                        End Try
                        ' Only the first row whose field 0 matches is updated; later rows with the
                        ' same name are left alone.
                        Exit Do
                    Else
                        ObjRS.MoveNext()
                    End If
                Loop
                ToolStripProgressBar1.PerformStep()
                Update()
            Next
        Else
            MsgBox("Missing Profile Count File. Contact Technical Support for Assistance", MsgBoxStyle.Critical, "Profile Count Update")
            Me.Close()
            Exit Sub
        End If
        ToolStripStatusLabel1.Text = "Updating Database Computers that failed to scan..."
        Update()
        ' TempFile2 lines hold machine, detail and value; the value goes to column 8 and the
        ' detail to column 11, while column 7 is untouched in this pass and the same open
        ' recordset is reused.
        If System.IO.File.Exists(TempFile2) = True Then
            FileOpen(2, TempFile2, OpenMode.Input)
            Do Until EOF(2)
                Line2 = LineInput(2)
                ValueArray2 = Split(Line2, ",")
                test.Add(ValueArray2(0))
                detail2.Add(ValueArray2(1))
                size.Add(ValueArray2(2))
            Loop
            FileClose(2)
            ProfilesCount = test.Count
            ToolStripProgressBar1.Minimum = 0
            ToolStripProgressBar1.Maximum = ProfilesCount
            ToolStripProgressBar1.Step = 1
            ToolStripProgressBar1.Visible = True
            Update()
            Try
                ObjRS.MoveFirst()
            Catch ex As Exception

            End Try
            For i = 1 To test.Count
                Try
                    ObjRS.MoveFirst()
                Catch es As Exception

                End Try
                Do While ObjRS.EOF = False
                    If ObjRS.Fields.Item(0).Value = test(i) Then
                        ObjRS.Fields.Item(8).Value = size(i)
                        ObjRS.Fields.Item(11).Value = detail2(i)
                        Try
                            ObjRS.Update()
                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error updating Machines Table")
                            ObjRS.CancelUpdate()
                            ObjRS.Close()
                            ObjConn.Close()
                            Me.Close()
                            Exit Sub
                        End Try
                        Exit Do
                    Else
                        ObjRS.MoveNext()
                    End If
                Loop
                ToolStripProgressBar1.PerformStep()
                Update()
            Next
        Else
            MsgBox("Missing Profile Count File. Contact Technical Support for Assistance", MsgBoxStyle.Critical, "Profile Count Update")
            Me.Close()
        End If
        ToolStripProgressBar1.Visible = False
        ObjRS.Close()
        ObjConn.Close()
        ToolStripStatusLabel1.Text = "Database Update Complete..."
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reports each folder in AllFolderNames that is not in FoldersRun as an invalid profile on PC,
    ''' with its size and last-modified time, and empties both collections when it finishes
    ''' normally.
    ''' </summary>
    Private Sub Scan_Bad_Folders(ByVal PC As String)
        Dim filearray1 As Array
        Dim filearray2 As Array
        Dim filearray3 As Array
        Dim ProfileProblem As Boolean
        Dim FolderName As String
        Dim fileinfo As System.IO.FileInfo
        Dim FolderNameTemp1 As String
        Dim FolderNameTemp2 As String
        Dim FolderNameTemp3 As String
        Dim LastModified As Date
        Dim FileSize As String
        Dim DirFolderSize1 As String
        Dim NewManifest As String
        Dim FolderSizex As Double
        Dim NewFolderRootName As String
        Dim LocalFolderPath As String
        Dim X As Integer
        Dim Y As Integer
        ProfileProblem = False
        If FoldersRun.Count > 0 Then
            If AllFolderNames.Count > 0 Then
                ' Setting X to 0 restarts the outer loop at 1 after every removal, because
                ' removing from a Collection shifts later indices. Example: with FoldersRun {A}
                ' and AllFolderNames {A, B}, A is removed, X restarts, A no longer matches
                ' anything, and only B is left to report.
                For X = 1 To FoldersRun.Count
                    For Y = 1 To AllFolderNames.Count
                        If AllFolderNames.Item(Y) = UCase(FoldersRun.Item(X)) Then
                            AllFolderNames.Remove(Y)
                            X = 0
                            Exit For
                        End If
                    Next
                Next
            End If
        End If
        If AllFolderNames.Count > 0 Then
            ProfileProblem = True
            If ProfileProblem = True Then
                ' Overwritten with the number of unmatched folders on this machine, not added to.
                TotalProfileCount = AllFolderNames.Count
                For Y = 1 To AllFolderNames.Count
                    FolderName = AllFolderNames.Item(Y)
                    filearray1 = Split(FolderName, "\")
                    NewFolderRootName = filearray1(filearray1.Length - 1)
                    FolderNameTemp1 = FolderName
                    filearray2 = Split(FolderNameTemp1, "$")
                    FolderNameTemp2 = filearray2(0)
                    filearray3 = Split(FolderNameTemp2, "\")
                    FolderNameTemp3 = filearray3(filearray3.Length - 1)
                    LocalFolderPath = FolderNameTemp3 + ":" + filearray2(filearray2.Length - 1)
                    ' NTUser.dat inside the folder supplies LastModified below.
                    NewManifest = FolderName & "\NTUser.dat"
                    'Scanning Bad Folder
                    Folder = FolderName
                    ' Adds one row per folder holding machine, folder name and status; X becomes
                    ' the row count, so X - 1 indexes the new row, which is selected and scrolled
                    ' into view.
                    ListView1.Items.Add(PC)
                    X = ListView1.Items.Count
                    ListView1.Items(X - 1).SubItems.Add(NewFolderRootName)
                    ListView1.Items(X - 1).SubItems.Add("Scanning Profile Filesystem")
                    ListView1.SelectedItems.Clear()
                    ListView1.Items(X - 1).Selected = True
                    ListView1.Items(X - 1).Focused = True
                    ListView1.Items(X - 1).EnsureVisible()
                    ListView1.Select()
                    Update()
                    DirFolderSize1 = "0.00"
                    FolderSizex = 0
                    ' Create_Manifest runs only when the folder exists; otherwise ProfileSize is
                    ' taken as zero and bManifestComplete as true.
                    If System.IO.Directory.Exists(Folder) = True Then
                        Create_Manifest(Folder)
                    Else
                        ProfileSize = 0
                        bManifestComplete = True
                    End If
                    If ProfileSize > 0 Then
                        ' Converts bytes to megabytes: 5,242,880 bytes gives 5.
                        FolderSizex = ProfileSize / 1024 / 1024
                    Else
                        FolderSizex = 0
                    End If
                    ' The # pattern drops zero digits, so 5 formats as "5", 1.234 as "1.23" and 0
                    ' as an empty string, which the next check replaces with "0.00".
                    DirFolderSize1 = FolderSizex.ToString("####.##")
                    If DirFolderSize1 = "" Then
                        DirFolderSize1 = "0.00"
                    End If
                    ' An incomplete manifest ends the whole machine: the failure line is written,
                    ' the writers are closed, the database is updated and the working files are
                    ' deleted. Exit Sub then skips any remaining folders and the clearing of both
                    ' collections at the end.
                    If bManifestComplete = False Then
                        ListView1.Items(X - 1).SubItems(2).Text = "Connection Lost"
                        Update()
                        X = ListView1.Items.Count
                        ListView1.Items(X - 1).SubItems(2).Text = "Cannot locate file system object"
                        Update()
                        MachinesRemaining = MachinesRemaining - 1
                        lblRemaining.Text = "Machines Remaining" & "=" & MachinesRemaining.ToString
                        Update()
                        ' The failure line has three comma fields: machine, "No-" plus the short
                        ' scan date, and the short scan date.
                        SW3.WriteLine(PC & "," & "No" & "-" & FormatDateTime(TODAYSDATE, DateFormat.ShortDate) & "," & FormatDateTime(TODAYSDATE, DateFormat.ShortDate))
                        ' Closing every writer flushes its buffered lines to disk before Update_DB
                        ' and Update_Profile_Count run.
                        SW1.Close()
                        FS1.Close()
                        SW2.Close()
                        FS2.Close()
                        SW3.Close()
                        FS3.Close()
                        ToolStripStatusLabel1.Text = "Updating Database"
                        Update_DB()
                        Update_Profile_Count()
                        Update()
                        ' Update_Profile_Count reads ProfileCountFile and TempFile2, so the files
                        ' are deleted only after it returns.
                        If System.IO.File.Exists(TempFile) = True Then
                            System.IO.File.Delete(TempFile)
                        End If
                        If System.IO.File.Exists(TempFile2) = True Then
                            System.IO.File.Delete(TempFile2)
                        End If
                        If System.IO.File.Exists(ProfileCountFile) = True Then
                            System.IO.File.Delete(ProfileCountFile)
                        End If
                        Exit Sub
                    End If
                    ' A lost connection follows the same write, close and update sequence and
                    ' likewise returns without clearing FoldersRun or AllFolderNames.
                    If bLostConnection = True Then
                        ListView1.Items(X - 1).SubItems(2).Text = "Connection Lost"
                        Update()
                        ListView1.Items(X - 1).SubItems(2).Text = "Connection Lost"
                        Update()
                        MachinesRemaining = MachinesRemaining - 1
                        lblRemaining.Text = "Machines Remaining" & "=" & MachinesRemaining.ToString
                        Update()
                        SW3.WriteLine(PC & "," & "No" & "-" & FormatDateTime(TODAYSDATE, DateFormat.ShortDate) & "," & FormatDateTime(TODAYSDATE, DateFormat.ShortDate))
                        SW1.Close()
                        FS1.Close()
                        SW2.Close()
                        FS2.Close()
                        SW3.Close()
                        FS3.Close()
                        ToolStripStatusLabel1.Text = "Updating Database"
                        Update()
                        Update_DB()
                        Update_Profile_Count()
                        If System.IO.File.Exists(TempFile) = True Then
                            System.IO.File.Delete(TempFile)
                        End If
                        If System.IO.File.Exists(TempFile2) = True Then
                            System.IO.File.Delete(TempFile2)
                        End If
                        If System.IO.File.Exists(ProfileCountFile) = True Then
                            System.IO.File.Delete(ProfileCountFile)
                        End If
                        Exit Sub
                    End If
                    ' When NTUser.dat is missing or its time cannot be read, LastModified falls
                    ' back to the fixed date 1/1/1601.
                    If System.IO.File.Exists(NewManifest) = True Then
                        fileinfo = My.Computer.FileSystem.GetFileInfo(NewManifest)
                        Try
                            LastModified = fileinfo.LastWriteTime
                        Catch ex As Exception
                            LastModified = ("1/1/1601")
                        End Try
                    Else
                        LastModified = ("1/1/1601")
                    End If
                    FileSize = "Invalid Profile-Reg Keys Missing"
                    ' Writes one 14-field semicolon record in which fields not known for this
                    ' folder are set to Unknown; the size is the megabyte string from above and
                    ' the status text is FileSize.
                    SW1.WriteLine(PC & ";" & "Unknown" & ";" & "Unknown" & ";" & _
                                  NewFolderRootName & ";" & LocalFolderPath & ";" & DirFolderSize1 & ";" & _
                                  "Unknown" & ";" & "Unknown" & ";" & "Unknown" & ";" & FileSize & ";" & _
                                  LastModified.ToString & ";" & FormatDateTime(TODAYSDATE, DateFormat.ShortDate) & ";" & _
                                  "Unknown" & ";" & "Unknown")
                    X = ListView1.Items.Count
                    ListView1.Items(X - 1).SubItems(2).Text = "Completed-Invalid Profile"
                    Update()
                Next
            End If
        End If
        ' Both collections are emptied only on this normal path.
        AllFolderNames.Clear()
        FoldersRun.Clear()
    End Sub

End Class
