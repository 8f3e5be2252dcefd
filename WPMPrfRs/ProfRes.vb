Imports System.IO
Imports Microsoft.Win32
Imports ADODB

''' <summary>
''' Runs the restore wizard: the first tab is a welcome page and the second lists each restore as it
''' runs. All per-profile state lives in the fields below. Restore_Operations runs on oThread and
''' calls the helper routines in a fixed order. The helpers take few or no parameters; they read the
''' path fields and report back only through the b* flags, so a helper depends on the fields that
''' earlier helpers have set.
''' </summary>
Public Class ProfRes

    ''' <summary>
    ''' Folder the program started from. Set_Defaults builds the data file, merge file, security
    ''' batch file and tool paths from it, so those files must sit beside the executable.
    ''' </summary>
    Friend sWorkingDirectory As String
    ''' <summary>
    ''' Windows system folder of the machine running the wizard, used to locate Reg.exe, cacls.exe
    ''' and cmd.exe. These commands run locally and reach the target through UNC paths or remote
    ''' registry names.
    ''' </summary>
    Friend sSystemFolder As String
    ''' <summary>
    ''' ProfRS.tmp in the startup folder. Read_Data_File expects one restore per line, with exactly
    ''' seven semicolon-separated fields.
    ''' </summary>
    Friend DataFile As String
    Friend BackupFile As String
    ''' <summary>
    ''' Set in Verify_Expanded_Files to the repository's backuplog.txt, the list of files the backup
    ''' recorded as verified.
    ''' </summary>
    Friend BackupFileName As String
    Friend BackupLogFile As String
    ''' <summary>
    ''' Per-profile log in the repository, named TARGET_PROFILE_RestoreLog.txt. It is recreated at
    ''' the start of each profile, and later stages append to it only when it exists.
    ''' </summary>
    Friend RestoreLogFile As String
    ''' <summary>
    ''' Bare file name with no folder, taken from the last segment of the repository path. The copy
    ''' and expand stages place it under BASEPATH on the target.
    ''' </summary>
    Friend CompressedFile As String
    ''' <summary>
    ''' GuidFile and SIDFile start as bare names, but Build_Registry rewrites them as full paths
    ''' under BASEPROFILEPATH. Restore_Operations resets them on every pass for this reason.
    ''' </summary>
    Friend GuidFile As String
    Friend SIDFile As String
    Friend LinkFile As String
    Friend ManifestFile As String
    Friend RepositoryFolder As String
    Friend RestoreFolder As String
    ''' <summary>
    ''' The seven fields from here to TARGETRESTORED hold the data-file entry now being restored.
    ''' Restore_Operations sets them at the top of each pass, and the helper routines read them
    ''' instead of taking parameters.
    ''' </summary>
    Friend PROFILENAMERESTORED As String
    Friend PROFILEPATHRESTORED As String
    Friend REPOSITORYRESTORED As String
    Friend OSRESTORED As String
    Friend SIDRESTORED As String
    Friend GUIDRESTORED As String
    Friend TARGETRESTORED As String
    ''' <summary>
    ''' UNC path, through the target's drive share, to the folder that holds the profile folder, for
    ''' example \\PC1\C$\Users. Get_Remote_Profile_Path sets it. The archive and extraction tools
    ''' are copied into it.
    ''' </summary>
    Friend BASEPATH As String
    ''' <summary>
    ''' BASEPATH plus the profile folder name, set in Build_Registry. Create_Links and Set_Security
    ''' read it, so they must run after Build_Registry in the same pass.
    ''' </summary>
    Friend BASEPROFILEPATH As String
    Friend PROFILELOCATION As String
    ''' <summary>
    ''' Short OS name of the target, mapped from its ProductName registry value. Restore_Operations
    ''' compares it with OSRESTORED by exact string match.
    ''' </summary>
    Friend OSType As String
    Friend RemoteUserPath As String
    Friend CompressSupportFile As String
    Friend CompressExeFile As String
    Friend ExtractedSupportFile As String
    Friend ExtractedExeFile As String
    Friend RegCommandFile As String
    Friend SecurityFile As String
    Friend SecurityRunFile As String
    Friend CommandFile As String
    Friend DatabaseMergeFile As String
    ''' <summary>
    ''' Stage flags for the current profile. Restore_Operations clears them at the start of each
    ''' pass; Verify_Expanded_Files sets bVerified. The helpers set the
    ''' flags and Restore_Operations reads them to pick the next stage and status text. Any stage
    ''' that sets bKill ends the stage loop.
    ''' </summary>
    Friend bProfileAvailable As Boolean
    Friend bWrongOS As Boolean
    Friend bWrongPath As Boolean
    Friend bProfileExists As Boolean
    Friend bAbort As Boolean
    Friend bLoggedOn As Boolean
    Friend bBackUpExists As Boolean
    Friend bFileCopied As Boolean
    Friend bToolsCopied As Boolean
    Friend bExpanded As Boolean
    Friend bRegExport As Boolean
    Friend bSecuritySet As Boolean
    Friend bVerified As Boolean
    Friend bKill As Boolean
    ''' <summary>
    ''' True only when verification finished and the closing lines were written to the restore log.
    ''' After the loop, it decides whether this profile is taken off the remaining count there.
    ''' </summary>
    Friend bComplete As Boolean
    ''' <summary>
    ''' Parallel 1-based collections filled by Read_Data_File, one item per data-file line. The same
    ''' index in each collection describes one restore, and TargetPC.Count is the number of
    ''' restores.
    ''' </summary>
    Friend TargetPC As New Collection
    Friend ProfileName As New Collection
    Friend ProfilePath As New Collection
    Friend Repository As New Collection
    Friend OS As New Collection
    Friend SID As New Collection
    Friend GUID As New Collection
    Friend cManifest As New Collection
    Friend FilePath As New Collection
    Friend DBLocation As String
    Friend ObjConn As New Connection
    Friend ObjRS As New Recordset
    Friend DataSource As String
    Friend strRequest1 As String = "SELECT * FROM PMDB.[USERS]"
    Friend strRequest2 As String = "SELECT * FROM PMDB.[PROFILES]"
    ''' <summary>
    ''' Set once in Set_Defaults. Every log header and merge record in a run therefore carries the
    ''' same date, even if the run crosses midnight.
    ''' </summary>
    Friend TODAYSDATE As Date = Nothing
    ''' <summary>
    ''' Taken when the restore log header is written. The closing log lines subtract it from the end
    ''' time to report the total minutes.
    ''' </summary>
    Friend start_time As Date
    Friend stop_time As Date
    Friend elapsed_time As TimeSpan
    ''' <summary>
    ''' Selected is fixed at the start of a run. Remaining drops once per profile on every outcome.
    ''' Successful counts both clean restores and restores completed with missing files.
    ''' </summary>
    Friend SelectedProfiles As Integer
    Friend RemainingProfiles As Integer
    Friend SuccessfulProfiles As Integer
    ''' <summary>
    ''' Shared restore-log writer. Each stage opens it on RestoreLogFile and closes it before
    ''' returning, so only one stage has the log open at a time.
    ''' </summary>
    Friend FS5 As FileStream
    Friend SW5 As StreamWriter
    ''' <summary>
    ''' Created once with the form. A .NET thread cannot be started a second time, so a form
    ''' instance runs the restore list only once; cmdStartScan is hidden after the start for this
    ''' reason.
    ''' </summary>
    Friend oThread As New Threading.Thread(AddressOf Restore_Operations)

    ''' <summary>
    ''' Only initialises paths and hides the progress labels. No data is read until the Next button
    ''' is pressed.
    ''' </summary>
    Private Sub ProfRes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Set_Defaults()
    End Sub

    ''' <summary>
    ''' Resolves the fixed paths and hides the progress labels until a run starts. It deletes any
    ''' merge file left by an earlier run, so the merge file holds only records from this form
    ''' instance.
    ''' </summary>
    Private Sub Set_Defaults()
        ' Restore_Operations, started on oThread, writes to ListView1, the labels and the cursor
        ' on the form's thread. This setting no longer comes into play.
        Control.CheckForIllegalCrossThreadCalls = False
        cmdClose.Visible = False
        TODAYSDATE = Date.Today
        sWorkingDirectory = Application.StartupPath
        sSystemFolder = System.Environment.SystemDirectory
        DataFile = sWorkingDirectory & "\" & "ProfRS.tmp"
        RegCommandFile = sSystemFolder & "\" & "Reg.exe"
        SecurityFile = sSystemFolder & "\" & "cacls.exe"
        CommandFile = sSystemFolder & "\" & "cmd.exe"
        SecurityRunFile = sWorkingDirectory & "\" & "WPMSec.bat"
        ' The DBM subfolder must already exist. Restore_Operations opens this file with a
        ' FileStream, which cannot create a missing folder.
        DatabaseMergeFile = sWorkingDirectory & "\" & "DBM" & "\" & "RSData.mrg"
        If System.IO.File.Exists(DatabaseMergeFile) = True Then
            System.IO.File.Delete(DatabaseMergeFile)
        End If
        ToolStripStatusLabel1.Visible = False
        ToolStripStatusLabel1.Text = ""
        lblStat.Visible = False
        lblSelected.Visible = False
        lblRemaining.Visible = False
        lblSuccessful.Visible = False
    End Sub

    ''' <summary>
    ''' Becomes visible only when RemainingProfiles reaches zero. If the worker thread is still
    ''' alive, it is aborted before the form closes.
    ''' </summary>
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        If oThread.IsAlive = True Then
            oThread.Abort()
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Visible only on the welcome tab. cmdStartScan_Click hides it as soon as a run starts.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Acts only from the welcome tab. It switches to the progress tab, loads the data file, shows
    ''' the counters and starts the worker. The button is hidden at once, so the thread is never
    ''' started twice.
    ''' </summary>
    Private Sub cmdStartScan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStartScan.Click
        If TabControl1.SelectedTab Is TabPage1 Then
            TabControl1.SelectedTab = TabPage2
            cmdStartScan.Visible = False
            cmdCancel.Visible = False
            ' Must run before the counters are set, because it fills TargetPC, whose count becomes
            ' both the selected and the remaining total.
            Read_Data_File()
            SelectedProfiles = TargetPC.Count
            RemainingProfiles = TargetPC.Count
            SuccessfulProfiles = 0
            lblSelected.Text = "Profiles Selected = " & SelectedProfiles.ToString
            lblRemaining.Text = "Profiles Remaining = " & RemainingProfiles.ToString
            lblSuccessful.Text = "Profiles Successful = " & SuccessfulProfiles.ToString
            lblSelected.Visible = True
            lblRemaining.Visible = True
            lblSuccessful.Visible = True
            ' Repaints the progress tab before the worker starts, so the counters show before the
            ' first remote call. A refused or missing data file leaves no target, and the form
            ' closes without a worker.
            Me.Update()
            If TargetPC.Count > 0 Then oThread.Start()
        End If
    End Sub

    ''' <summary>
    ''' Fills the parallel collections from the data file. Field order per line is profile name,
    ''' repository folder, profile path, OS name, SID, GUID, target PC. For example,
    ''' bob;\\srv\bk\bob;C:\Users\bob;Windows Vista;&lt;sid&gt;;&lt;guid&gt;;PC2 gives one restore
    ''' of bob onto PC2.
    ''' </summary>
    Private Sub Read_Data_File()
        If System.IO.File.Exists(DataFile) Then
            ' Uses file number 1, which Verify_Expanded_Files also uses. The two must never have
            ' it open at the same time; each closes it before returning.
            FileOpen(1, DataFile, OpenMode.Input)
            Dim sArr As Array
            Dim sValue As String
            Do While EOF(1) = False
                sValue = LineInput(1)
                ' Splits on every semicolon. A field that itself contains a semicolon yields eight
                ' or more parts and is reported as an invalid data file.
                sArr = Split(sValue, ";", , CompareMethod.Binary)
                If sArr.Length = 7 Then
                    ProfileName.Add(sArr(0))
                    Repository.Add(sArr(1))
                    ProfilePath.Add(sArr(2))
                    OS.Add(sArr(3))
                    SID.Add(sArr(4))
                    GUID.Add(sArr(5))
                    TargetPC.Add(sArr(6))
                Else
                    MsgBox("Invalid Data File. Contact Technical Support.", MsgBoxStyle.Critical, "Restore Data File")
                    ' Nothing from this file is restored.
                    TargetPC.Clear()
                    Me.Close()
                    Exit Do
                End If
            Loop
            FileClose(1)
        Else
            MsgBox("The data file for the profile(s) to be restored is missing. Contact Technical Support.", MsgBoxStyle.Critical, "Missing Data File")
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Worker routine for the whole list. For each entry it loads the shared fields, adds a status
    ''' row, writes the log header, and checks the target. It then runs the copy, expand, registry,
    ''' link or security, and verify stages while bKill stays False. Afterwards it relabels
    ''' failures, logs the outcome, appends a merge record and updates the counters. All status text
    ''' goes to column 2 of the row added for this entry.
    ''' </summary>
    Private Sub Restore_Operations()
        ' Started on oThread, the job hands itself to the form's thread, the only one that may change the form.
        If InvokeRequired Then Invoke(New MethodInvoker(AddressOf Restore_Operations)) : Return
        If TargetPC.Count > 0 Then
            For i As Integer = 1 To TargetPC.Count
                bProfileAvailable = False
                bWrongOS = False
                bWrongPath = False
                bAbort = False
                bProfileExists = False
                bLoggedOn = False
                bBackUpExists = False
                bFileCopied = False
                bToolsCopied = False
                bExpanded = False
                bRegExport = False
                bSecuritySet = False
                bKill = False
                bComplete = False
                bVerified = False
                OSType = ""
                ' VB Collection items are 1-based, so index i from 1 to Count addresses the same
                ' entry in every collection.
                PROFILENAMERESTORED = ProfileName(i)
                REPOSITORYRESTORED = Repository(i)
                PROFILEPATHRESTORED = ProfilePath(i)
                OSRESTORED = OS(i)
                SIDRESTORED = SID(i)
                GUIDRESTORED = GUID(i)
                TARGETRESTORED = TargetPC(i)
                ListView1.Items.Add(PROFILENAMERESTORED)
                Dim j As Integer
                ' j is the count after adding, so j - 1 is the new row. The helpers recompute j
                ' the same way and always update the last row. This holds because rows are added
                ' only here, one per pass.
                j = ListView1.Items.Count
                ListView1.Items(j - 1).SubItems.Add(TARGETRESTORED)
                ' Column 2 is the status column. Every stage overwrites this one cell, and its
                ' final text becomes the status in the failure log and the merge record.
                ListView1.Items(j - 1).SubItems.Add("Checking for a Previous Backup.")
                Me.Update()
                ' Selects, focuses and scrolls to the new row, so the current restore stays in
                ' view as the list grows.
                ListView1.SelectedItems.Clear()
                ListView1.Items(j - 1).Selected = True
                ListView1.Items(j - 1).Focused = True
                ListView1.Items(j - 1).EnsureVisible()
                ListView1.Select()
                ToolStripStatusLabel1.Visible = True
                ToolStripStatusLabel1.Text = "Restoring profile " & PROFILENAMERESTORED & " to " & TARGETRESTORED
                Me.Update()
                Dim sValue As String
                Dim oArr As Array
                sValue = REPOSITORYRESTORED
                ' Derives the per-profile file names from the last folder of the repository path.
                ' For example, \\srv\bk\bob_PC1 gives BackupFile \\srv\bk\bob_PC1\bob_PC1.wpm,
                ' CompressedFile bob_PC1.7z, LinkFile bob_PC1.j and ManifestFile bob_PC1.man.
                oArr = Split(sValue, "\", , CompareMethod.Binary)
                BackupFile = REPOSITORYRESTORED & "\" & oArr(oArr.Length - 1) & ".wpm"
                CompressedFile = oArr(oArr.Length - 1) & ".7z"
                LinkFile = oArr(oArr.Length - 1) & ".j"
                ManifestFile = oArr(oArr.Length - 1) & ".man"
                ' Reset on every pass because Build_Registry replaced the previous values with
                ' full paths under the previous profile folder.
                GuidFile = "WPMPG.rgf"
                SIDFile = "WPMPS.rgf"
                BackupLogFile = REPOSITORYRESTORED & "\" & "Backuplog.txt"
                ' For example, target PC2 and profile bob give
                ' \\srv\bk\bob_PC1\PC2_bob_RestoreLog.txt, so restoring the same backup to another
                ' PC writes a separate log.
                RestoreLogFile = REPOSITORYRESTORED & "\" & TARGETRESTORED & "_" & PROFILENAMERESTORED & "_RestoreLog.txt"
                'Delete restore log if exists
                If System.IO.File.Exists(RestoreLogFile) = True Then
                    ' The log is deleted before and after the remote check, so the header written
                    ' below always starts a fresh file for this pass.
                    System.IO.File.Delete(RestoreLogFile)
                End If
                ListView1.Items(j - 1).SubItems.Item(2).Text = "Checking if user profile is available"
                Me.Update()
                'First check to see if user account exists on target machine and if not which OS is installed on target machine
                Get_Remote_Profile_Path(TARGETRESTORED, SIDRESTORED)
                'Delete restore log if exists
                If System.IO.File.Exists(RestoreLogFile) = True Then
                    System.IO.File.Delete(RestoreLogFile)
                End If
                ' The header is written whatever the remote check found. Every failure path later
                ' has an existing log to append its final status to.
                FS5 = New FileStream(RestoreLogFile, FileMode.Create)
                SW5 = New StreamWriter(FS5)
                SW5.WriteLine("Operation: Restore")
                ' The slashes in this custom format are replaced by the current culture's date
                ' separator, so the text depends on the machine's regional settings.
                SW5.WriteLine("Date: " & TODAYSDATE.ToString("MM/dd/yyyy"))
                SW5.WriteLine("Machine Name: " & TARGETRESTORED)
                SW5.WriteLine("Operating System: " & OSRESTORED)
                SW5.WriteLine("Profile User Name: " & PROFILENAMERESTORED)
                SW5.WriteLine("Profile Path: " & PROFILEPATHRESTORED)
                SW5.WriteLine("=========================================================================")
                ' hh gives a 12-hour clock with no AM/PM marker, and .F adds tenths of a second
                ' only when they are non-zero.
                SW5.WriteLine("Restore Start Time: " & DateTime.Now.ToString("hh:mm:ss.F"))
                start_time = DateTime.Now
                SW5.Close()
                FS5.Close()
                'If the user account exists on target, copy data and expand archive to user profile path folder
                If bProfileAvailable = True And OSType = OSRESTORED And bLoggedOn = False And bAbort = False And bWrongPath = False Then
                    ListView1.Items(j - 1).SubItems.Item(2).Text = "Copying Compressed Backup File to " & TARGETRESTORED
                    Me.Update()
                    Me.Cursor = Cursors.WaitCursor
                    Copy_Compressed_Data_File()
                ElseIf bProfileAvailable = False And OSType > "" And bAbort = False And OSType <> OSRESTORED Then
                    ListView1.Items(j - 1).SubItems.Item(2).Text = "Backed up OS does not match OS on Target Machine"
                    Me.Update()
                    MsgBox("The OS Types do not match. You can only restore to a machine running the same operating system.", MsgBoxStyle.Critical, "Mismatched OS Types")
                    bProfileAvailable = False
                    bWrongOS = True
                    bKill = True
                    RemainingProfiles = RemainingProfiles - 1
                ElseIf bProfileExists = True And bProfileAvailable = False And bKill = True And bWrongOS = False And bAbort = False And bWrongPath = False Then
                    ListView1.Items(j - 1).SubItems.Item(2).Text = "Profile already exists, restore aborted"
                    Me.Update()
                    Me.Cursor = Cursors.Arrow
                    RemainingProfiles = RemainingProfiles - 1
                Else
                    If bLoggedOn = True Then
                        bKill = True
                        RemainingProfiles = RemainingProfiles - 1
                    ElseIf bWrongPath = True And bProfileAvailable = True Then
                        bKill = True
                        RemainingProfiles = RemainingProfiles - 1
                        ListView1.Items(j - 1).SubItems.Item(2).Text = "The restore path does not exist."
                        Me.Update()
                        Me.Cursor = Cursors.Arrow
                    ElseIf bAbort = True Then
                        RemainingProfiles = RemainingProfiles - 1
                    End If
                End If
                ' Runs the stages in order: copy result, expand, registry, links or security,
                ' verify. Each failure sets bKill and leaves by Exit Do. A finished verification
                ' also sets bKill, so the loop normally makes a single pass.
                Do While bKill = False
                    If bBackUpExists = False Then
                        ListView1.Items(j - 1).SubItems.Item(2).Text = "Backup File does not exist - Restore Aborted"
                        Me.Update()
                        RemainingProfiles = RemainingProfiles - 1
                        bKill = True
                        Exit Do
                    Else
                        ' The archive is on the target, so the extraction runs next.
                        ' Expand_Compressed_File sets both bToolsCopied and bExpanded.
                        If bFileCopied = True And bBackUpExists = True And bFileCopied = True Then
                            ListView1.Items(j - 1).SubItems.Item(2).Text = "Backup File copy to " & TARGETRESTORED & " Successful"
                            Me.Update()
                            ListView1.Items(j - 1).SubItems.Item(2).Text = "Expanding Compressed Backup File on " & TARGETRESTORED
                            Me.Update()
                            Expand_Compressed_File()
                        ElseIf bFileCopied = False And bBackUpExists = True Then
                            ListView1.Items(j - 1).SubItems.Item(2).Text = "Backup File failed to copy to " & TARGETRESTORED & " - Restore Aborted"
                            Me.Update()
                            RemainingProfiles = RemainingProfiles - 1
                            bKill = True
                            Exit Do
                        End If
                        ' bToolsCopied is False when either extraction tool could not be placed in
                        ' BASEPATH on the target.
                        If bToolsCopied = False Then
                            ListView1.Items(j - 1).SubItems.Item(2).Text = "Cannot access for Tools copy " & TARGETRESTORED & " - Restore Aborted"
                            Me.Update()
                            RemainingProfiles = RemainingProfiles - 1
                            bKill = True
                            Exit Do
                        End If
                        ' bExpanded is False when extraction failed or the archive or tools could
                        ' not be removed afterwards. The registry stage runs only when copy, tools
                        ' and expansion all succeeded.
                        If bExpanded = False Then
                            ListView1.Items(j - 1).SubItems.Item(2).Text = "File Expansion Failed on " & TARGETRESTORED & " - Restore Aborted"
                            Me.Update()
                            RemainingProfiles = RemainingProfiles - 1
                            bKill = True
                            Exit Do
                        ElseIf bExpanded = True And bFileCopied = True And bToolsCopied = True Then
                            ListView1.Items(j - 1).SubItems.Item(2).Text = "Updating Registry Information"
                            Me.Update()
                            Build_Registry()
                        End If
                        ' Once the registry entries are in place, Vista targets get folder links
                        ' plus attributes and permissions through Create_Links. Other targets get
                        ' a plain permission grant through Set_Security. Both routines set
                        ' bSecuritySet.
                        If bRegExport = True And bFileCopied = True Then
                            ListView1.Items(j - 1).SubItems.Item(2).Text = "Registry Information Updated Successfully"
                            Me.Update()
                            ' Exact match against the short name; Get_Remote_Profile_Path produces
                            ' "Windows Vista" for any ProductName containing Vista.
                            If OSRESTORED = "Windows Vista" Then
                                ListView1.Items(j - 1).SubItems.Item(2).Text = "Creating Vista Reparse Points and Setting Security"
                                Me.Update()
                                Create_Links()
                            Else
                                Set_Security()
                            End If
                            ListView1.Items(j - 1).SubItems.Item(2).Text = "Verifying File System Entries"
                            Me.Update()
                        ElseIf bRegExport = False Then
                            ' Registry entries may be partly written on the target at this point,
                            ' hence the instruction to delete the profile with the console before
                            ' retrying.
                            MsgBox("The Restore failed. You must use the console to scan the target machine for all profiles, then delete this profile before attempting to restore again.", MsgBoxStyle.Information, "Failed")
                            ListView1.Items(j - 1).SubItems.Item(2).Text = "Registry Restore Failed-Restore Aborted"
                            Me.Update()
                            RemainingProfiles = RemainingProfiles - 1
                            bKill = True
                            Exit Do
                        End If
                        ' Verification runs only after permissions were set. A permission failure
                        ' ends the profile without checking any files.
                        If bSecuritySet = True And bFileCopied = True Then
                            ListView1.Items(j - 1).SubItems.Item(2).Text = "Verifying Restored Files"
                            Me.Update()
                            Verify_Expanded_Files()
                        ElseIf bSecuritySet = False Then
                            ListView1.Items(j - 1).SubItems.Item(2).Text = "Security Settings Failed-Set Manually"
                            Me.Update()
                            RemainingProfiles = RemainingProfiles - 1
                            bKill = True
                            Exit Do
                        End If
                        ' Clean finish: every file listed in the backup log was found. The closing
                        ' lines are appended to the restore log, and bComplete makes the code
                        ' after the loop take this profile off the remaining count.
                        If bVerified = True And bFileCopied = True Then
                            ListView1.Items(j - 1).SubItems.Item(2).Text = "Restore Completed Successfully"
                            Me.Update()
                            Me.Cursor = Cursors.Arrow
                            SuccessfulProfiles = SuccessfulProfiles + 1
                            If System.IO.File.Exists(RestoreLogFile) = True Then
                                FS5 = New FileStream(RestoreLogFile, FileMode.Append)
                                SW5 = New StreamWriter(FS5)
                                SW5.WriteLine("=========================================================================")
                                SW5.WriteLine("Restore of Profile " & PROFILENAMERESTORED & " Successful")
                                SW5.WriteLine("RESTORE End Time: " & DateTime.Now.ToString("hh:mm:ss.F"))
                                stop_time = DateTime.Now
                                elapsed_time = stop_time.Subtract(start_time)
                                ' The custom format rounds to two decimals and drops zeros. For
                                ' example, 12.345 minutes prints as 12.35, and 0.4 minutes prints
                                ' as .4.
                                SW5.WriteLine("Total Time: " & elapsed_time.TotalMinutes.ToString("####.##") & " Minutes")
                                SW5.Close()
                                FS5.Close()
                                bKill = True
                                bComplete = True
                            End If
                        ElseIf bVerified = False And bFileCopied = True And bKill = False Then
                            Me.Cursor = Cursors.Arrow
                            ListView1.Items(j - 1).SubItems.Item(2).Text = "Restore Complete with Errors-See " & TARGETRESTORED & "_" & PROFILENAMERESTORED & "_RestoreLog.txt"
                            Me.Update()
                            SuccessfulProfiles = SuccessfulProfiles + 1
                            If System.IO.File.Exists(RestoreLogFile) = True Then
                                FS5 = New FileStream(RestoreLogFile, FileMode.Append)
                                SW5 = New StreamWriter(FS5)
                                SW5.WriteLine("=========================================================================")
                                SW5.WriteLine("Restore of Profile " & PROFILENAMERESTORED & " Complete with Errors")
                                SW5.WriteLine("RESTORE End Time: " & DateTime.Now.ToString("hh:mm:ss.F"))
                                stop_time = DateTime.Now
                                elapsed_time = stop_time.Subtract(start_time)
                                SW5.WriteLine("Total Time: " & elapsed_time.TotalMinutes.ToString("####.##") & " Minutes")
                                SW5.Close()
                                FS5.Close()
                                bKill = True
                                bComplete = True
                            End If
                        ElseIf bVerified = False And bKill = True Then
                            Me.Cursor = Cursors.Arrow
                            MsgBox("There are more then 9 files that could not verify. The restore completed but contact was lost with the machine or many files could not be copied. You may have to delete the profile and rerun the restore.", MsgBoxStyle.Critical, "Verify Files")
                            RemainingProfiles = RemainingProfiles - 1
                            bComplete = False
                            Exit Do
                        End If
                    End If
                Loop
                ' The merge file gets one record per profile on every outcome. It is opened for
                ' appending when it exists and created otherwise.
                Dim fs4 As FileStream
                Dim sw4 As StreamWriter
                If System.IO.File.Exists(DatabaseMergeFile) = True Then
                    fs4 = New FileStream(DatabaseMergeFile, FileMode.Append)
                    sw4 = New StreamWriter(fs4)
                ElseIf System.IO.File.Exists(DatabaseMergeFile) = False Then
                    fs4 = New FileStream(DatabaseMergeFile, FileMode.Create)
                    sw4 = New StreamWriter(fs4)
                End If
                ' Only completed profiles are taken off the count here. Every failure path already
                ' decremented RemainingProfiles where it set bKill.
                If bComplete = True Then
                    RemainingProfiles = RemainingProfiles - 1
                End If
                ' Rewrites the status for failures. Later tests overwrite earlier ones, so the
                ' last matching cause wins. For example, an existing profile sets both
                ' bProfileExists and bLoggedOn, so the row ends up reading that the user account
                ' already exists.
                If bKill = True And bComplete = False Then
                    If bWrongOS = True Then
                        ListView1.Items(j - 1).SubItems.Item(2).Text = "Backed up OS does not match OS on Target Machine"
                        Me.Update()
                    End If
                    If bWrongPath = True Then
                        ListView1.Items(j - 1).SubItems.Item(2).Text = "Restore Failed-Incorrect Restore Path"
                        Me.Update()
                    End If
                    If bProfileExists = True Then
                        ListView1.Items(j - 1).SubItems.Item(2).Text = "Profile already exists, restore aborted"
                        Me.Update()
                    End If
                    If bLoggedOn = True Then
                        ListView1.Items(j - 1).SubItems.Item(2).Text = "User account already exists on " & TARGETRESTORED
                        Me.Update()
                    End If
                    ' Fallback text for failures not explained by the flags above, such as copy,
                    ' expansion, registry or permission failures.
                    If bVerified = False And bKill = True And bWrongPath = False And bProfileExists = False And bWrongOS = False And bLoggedOn = False Then
                        ListView1.Items(j - 1).SubItems.Item(2).Text = "Restore Failed-Contact with " & TARGETRESTORED & " lost"
                        Me.Update()
                    ElseIf bWrongPath = False And bLoggedOn = False And bWrongOS = False And bVerified = False And bProfileExists = False Then
                        ListView1.Items(j - 1).SubItems.Item(2).Text = "Restore Failed-Contact with " & TARGETRESTORED & " lost"
                        Me.Update()
                    End If
                    Me.Update()
                    Me.Cursor = Cursors.Arrow
                    ' The failure entry repeats the final status text from the row, then the end
                    ' time and the elapsed minutes.
                    If System.IO.File.Exists(RestoreLogFile) = True Then
                        FS5 = New FileStream(RestoreLogFile, FileMode.Append)
                        SW5 = New StreamWriter(FS5)
                        SW5.WriteLine("=========================================================================")
                        SW5.WriteLine(ListView1.Items(j - 1).SubItems.Item(2).Text)
                        SW5.WriteLine("Restore of Profile " & PROFILENAMERESTORED & " Failed.")
                        SW5.WriteLine("RESTORE End Time: " & DateTime.Now.ToString("hh:mm:ss.F"))
                        stop_time = DateTime.Now
                        elapsed_time = stop_time.Subtract(start_time)
                        SW5.WriteLine("Total Time: " & elapsed_time.TotalMinutes.ToString("####.##") & " Minutes")
                        SW5.Close()
                        FS5.Close()
                        bKill = True
                    End If
                End If
                Dim RestoreStatus As String = ListView1.Items(j - 1).SubItems.Item(2).Text
                ' Record layout: date;profile;target;profile path;repository;OS;SID;GUID;status.
                ' The status is the row's final text, so a semicolon inside it adds an extra
                ' field.
                sw4.WriteLine(TODAYSDATE.ToString("MM/dd/yyyy") & ";" & PROFILENAMERESTORED & ";" & TARGETRESTORED & ";" & PROFILEPATHRESTORED & ";" & REPOSITORYRESTORED & ";" & OSRESTORED & ";" & SIDRESTORED & ";" & GUIDRESTORED & ";" & RestoreStatus)
                sw4.Close()
                fs4.Close()
                lblRemaining.Text = "Profiles Remaining = " & RemainingProfiles.ToString
                lblSuccessful.Text = "Profiles Successful = " & SuccessfulProfiles.ToString
                ' The close button appears only once every profile has been counted off, so the
                ' form can be closed normally only after the list has finished.
                If RemainingProfiles = 0 Then
                    lblRemaining.Text = "Profiles Remaining = " & RemainingProfiles.ToString
                    ToolStripStatusLabel1.Text = "Selected Restores are Completed"
                    cmdClose.Visible = True
                    Me.Update()
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Inspects the target in three registry steps. First, HKEY_USERS names the SIDs of loaded user
    ''' hives, which detects a logged-on user. Next, the ProfileGuid key shows whether this profile
    ''' is already registered. Then ProductName gives the OS. Finally it builds BASEPATH from the
    ''' backed-up profile path and checks that the folder exists on the target. It reports only
    ''' through flags, OSType, BASEPATH and the status cell.
    ''' </summary>
    Private Sub Get_Remote_Profile_Path(ByVal PC As String, ByVal SID As String)
        Dim localkey As RegistryKey
        Dim Computer As String = PC
        Dim Value As String
        Dim RemoteSID As String = SID
        Dim hitem As Array
        Dim i As Integer
        Dim j As Integer = ListView1.Items.Count
        Dim ex1 As Exception
        Dim ex2 As Exception
        Try
            ' Failing to open the target's remote registry is treated as a lost connection, and
            ' the profile is aborted before any file is touched.
            hitem = RegistryKey.OpenRemoteBaseKey(Microsoft.Win32.RegistryHive.Users, Computer).GetSubKeyNames
        Catch ex1
            'Report error and abort restore
            bProfileAvailable = False
            bAbort = True
            bKill = True
            ListView1.Items(j - 1).SubItems.Item(2).Text = "Lost Connection to " & Computer & " - Restore Aborted"
            Me.Update()
            Exit Sub
        End Try
        If hitem.Length > 0 Then
            For i = 0 To hitem.Length - 1
                ' A loaded hive named with this SID means the user is logged on to the target, and
                ' the restore is refused. Any non-matching entry marks the profile as available.
                If RemoteSID = hitem(i) Then
                    bProfileAvailable = False
                    bKill = True
                    ListView1.Items(j - 1).SubItems.Item(2).Text = "User Profile " & PROFILENAMERESTORED & " is logged onto " & Computer & " - Restore Aborted"
                    Me.Update()
                    bLoggedOn = True
                    Exit Sub
                Else
                    bProfileAvailable = True
                End If
            Next i
        End If
        Dim OSName As String
        Dim KeyName As String
        localkey = RegistryKey.OpenRemoteBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, Computer)
        'Check to see if the profile guid exists
        KeyName = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\ProfileGuid\" & LCase(GUIDRESTORED)
        Dim sKey As RegistryKey = localkey.OpenSubKey(KeyName)
        Try
            ' When the GUID key is absent, sKey is Nothing and this call throws. The empty catch
            ' leaves Value unset, so the comparison below treats the profile as not yet present.
            Value = sKey.GetValue("SidString")
        Catch ex2
        End Try
        ' The target already maps this GUID to this SID, so the profile exists there. bLoggedOn is
        ' also set, which decides the final status text in Restore_Operations.
        If Value = SIDRESTORED Then
            bProfileAvailable = False
            bProfileExists = True
            bKill = True
            bLoggedOn = True
            ListView1.Items(j - 1).SubItems.Item(2).Text = "User Profile " & PROFILENAMERESTORED & " already exists on " & Computer & " - Restore Aborted"
            Me.Update()
            Exit Sub
        Else
            bProfileAvailable = True
        End If
        localkey = RegistryKey.OpenRemoteBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, Computer)
        Dim NTMachine As RegistryKey = localkey.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion")
        OSName = NTMachine.GetValue("ProductName")
        ' An empty ProductName is treated as the target being unreachable, and the restore is
        ' aborted.
        If OSName = "" Then
            OSType = ""
            bProfileAvailable = False
            bKill = True
            bAbort = True
            ListView1.Items(j - 1).SubItems.Item(2).Text = "Computer " & Computer & " is not available."
            Me.Update()
            Exit Sub
        Else
            ' Vista is tested first. For example, a ProductName containing Vista maps to Windows
            ' Vista, and one containing XP maps to Windows XP. The result must equal the OS name
            ' stored in the data file for the copy to go ahead.
            If OSName.Contains("Vista") = True Then
                OSType = "Windows Vista"
            ElseIf OSName.Contains("XP") = True Then
                OSType = "Windows XP"
            ElseIf OSName.Contains("2000") = True Then
                OSType = "Windows 2000"
            ElseIf OSName.Contains("2003") = True Then
                OSType = "Windows 2003"
            End If
            BASEPATH = ""
            Dim oArr As Array
            Dim pArr As String
            pArr = PROFILEPATHRESTORED
            oArr = Split(pArr, "\", , CompareMethod.Binary)
            ' Rebuilds the profile path without its last folder. For example, C:\Users\bob splits
            ' into C:, Users and bob: pass 0 gives C:\, and pass 1 (Length - 2) appends Users and
            ' stops. The result is C:\Users.
            For i = 0 To oArr.Length
                If i = 0 Then
                    BASEPATH = oArr(i) & "\"
                End If
                If i <> oArr.Length - 2 And i <> 0 Then
                    BASEPATH = BASEPATH & oArr(i) & "\"
                End If
                If i = oArr.Length - 2 Then
                    BASEPATH = BASEPATH & oArr(i)
                    Exit For
                End If
            Next
            ' Turning C: into C$ addresses the target's drive share. For example, C:\Users on PC1
            ' becomes \\PC1\C$\Users.
            BASEPATH = BASEPATH.Replace(":", "$")
            BASEPATH = "\\" & PC & "\" & BASEPATH
            ' A restore goes back only into the same drive and folder the profile was backed up
            ' from. A missing folder sets bWrongPath, and an OS mismatch clears bProfileAvailable.
            If OSRESTORED = OSType Then
                Try
                    If System.IO.Directory.Exists(BASEPATH) = True Then
                        RemoteUserPath = BASEPATH
                    Else
                        bWrongPath = True
                        MsgBox("The profile must be restored to the same system drive and folder location it was backuped up from.", MsgBoxStyle.Exclamation, "Invalid Location")
                        ListView1.Items(j - 1).SubItems.Item(2).Text = "User Profile restore path invalid-Restore Aborted"
                        Me.Update()
                    End If
                Catch ex1
                End Try
            Else
                MsgBox("The profile must be restored to the same system drive and folder location it was backuped up from.", MsgBoxStyle.Exclamation, "Invalid Location")
                bProfileAvailable = False
                ListView1.Items(j - 1).SubItems.Item(2).Text = "User Profile restore path invalid-Restore Aborted"
                Me.Update()
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the backup file from the repository into BASEPATH on the target under the .7z name
    ''' used by the extraction stage. bBackUpExists reports whether the source existed, and
    ''' bFileCopied reports whether the copy is present on the target.
    ''' </summary>
    Private Sub Copy_Compressed_Data_File()
        Dim j As Integer = ListView1.Items.Count
        ListView1.Items(j - 1).SubItems.Item(2).Text = "Copying Backup File to Target"
        Me.Update()
        If System.IO.File.Exists(BackupFile) = True Then
            ' An earlier copy is removed first, because File.Copy without the overwrite argument
            ' throws when the destination exists.
            If System.IO.File.Exists(BASEPATH & "\" & CompressedFile) = True Then
                System.IO.File.Delete(BASEPATH & "\" & CompressedFile)
            End If
            Try
                System.IO.File.Copy(BackupFile, BASEPATH & "\" & CompressedFile)
            Catch ex As Exception
                ListView1.Items(j - 1).SubItems.Item(2).Text = "Connection Lost, restore aborted"
                bBackUpExists = False
                Me.Update()
            End Try
            bBackUpExists = True
        Else
            ListView1.Items(j - 1).SubItems.Item(2).Text = "Backup File Does Not Exist"
            Me.Update()
            bBackUpExists = False
            Exit Sub
        End If
        ' Success is judged by the file's presence on the target after the copy, not by the copy
        ' call itself.
        If System.IO.File.Exists(BASEPATH & "\" & CompressedFile) = True Then
            ListView1.Items(j - 1).SubItems.Item(2).Text = "File Copy Successful"
            Me.Update()
            bFileCopied = True
        Else
            bKill = True
            bFileCopied = False
            RemainingProfiles = RemainingProfiles - 1
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Places the extraction tool pair in BASEPATH on the target under the names 7z.dll and 7z.exe
    ''' and extracts the archive there. It then removes the tools and the archive. Any failure sets
    ''' bKill and clears bExpanded or bToolsCopied.
    ''' </summary>
    Private Sub Expand_Compressed_File()
        CompressSupportFile = sWorkingDirectory & "\" & "WPMCmp.sup"
        CompressExeFile = sWorkingDirectory & "\" & "WPMCmp.mne"
        ExtractedSupportFile = BASEPATH & "\" & "7z.dll"
        ExtractedExeFile = BASEPATH & "\" & "7z.exe"
        ' Stale tool copies are deleted first, because File.Copy without overwrite would throw on
        ' them.
        If System.IO.File.Exists(ExtractedSupportFile) = True Then
            System.IO.File.Delete(ExtractedSupportFile)
        End If
        If System.IO.File.Exists(ExtractedExeFile) = True Then
            System.IO.File.Delete(ExtractedExeFile)
        End If
        If System.IO.File.Exists(CompressSupportFile) = True Then
            System.IO.File.Copy(CompressSupportFile, ExtractedSupportFile)
        End If
        If System.IO.File.Exists(CompressExeFile) = True Then
            System.IO.File.Copy(CompressExeFile, ExtractedExeFile)
        End If
        ' Both tool files must be present on the target before the extraction runs; either one
        ' missing aborts the stage.
        If System.IO.File.Exists(ExtractedSupportFile) = True Then
            bToolsCopied = True
        Else
            bToolsCopied = False
            bKill = True
            Exit Sub
        End If
        If System.IO.File.Exists(ExtractedExeFile) = True Then
            bToolsCopied = True
        Else
            bToolsCopied = False
            bKill = True
            Exit Sub
        End If
        ' For BASEPATH \\PC1\C$\Users this builds "\\PC1\C$\Users\7z.exe" x -o"\\PC1\C$\Users"
        ' "\\PC1\C$\Users\bob.7z" -y. This extracts with stored folder paths into BASEPATH and
        ' answers yes to overwrite prompts. The program runs on the wizard's machine and reads the
        ' share.
        Dim ExtractCommand As String = """" & ExtractedExeFile & """" & " x -o" & """" & BASEPATH & """" & " " & """" & BASEPATH & "\" & CompressedFile & """" & " -y"
        ' With Wait set to True and no timeout, Shell blocks until the program exits and then
        ' returns zero. The test below therefore reflects that the program ran to its end.
        Dim ret As Integer = Shell(ExtractCommand, vbHide, True)
        If ret = 0 Then
            bExpanded = True
            If System.IO.File.Exists(ExtractedSupportFile) = True Then
                Try
                    System.IO.File.Delete(ExtractedSupportFile)
                Catch ex1 As Exception
                    bExpanded = False
                    bKill = True
                    Exit Sub
                End Try
            End If
            If System.IO.File.Exists(ExtractedExeFile) = True Then
                Try
                    System.IO.File.Delete(ExtractedExeFile)
                Catch ex1 As Exception
                    bExpanded = False
                    bKill = True
                    Exit Sub
                End Try
            End If
        Else
            ' On failure the archive and both tools are removed from the target, so a retry starts
            ' from a clean BASEPATH.
            bExpanded = False
            bKill = True
            If System.IO.File.Exists(BASEPATH & "\" & CompressedFile) = True Then
                System.IO.File.Delete(BASEPATH & "\" & CompressedFile)
            End If
            If System.IO.File.Exists(ExtractedSupportFile) = True Then
                System.IO.File.Delete(ExtractedSupportFile)
            End If
            If System.IO.File.Exists(ExtractedExeFile) = True Then
                System.IO.File.Delete(ExtractedExeFile)
            End If
            Exit Sub
        End If
        ' After a good extraction the archive is deleted. If it is already gone at this point, the
        ' stage counts as failed.
        If System.IO.File.Exists(BASEPATH & "\" & CompressedFile) = True Then
            System.IO.File.Delete(BASEPATH & "\" & CompressedFile)
        Else
            bExpanded = False
            bKill = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Moves the profile's registry entries to the target. It clears the temporary HKCU branches,
    ''' renames and imports the two extracted registry files locally, and copies the resulting GUID
    ''' and SID keys to the target's HKLM with reg copy. It then clears the temporary branches again
    ''' and confirms on the target that the GUID key now maps to the SID and the SID key is there.
    ''' bRegExport reports the outcome.
    ''' </summary>
    Private Sub Build_Registry()
        '- Create temporary registry branches and add registry file and delete temp 
        '- registry branch if operation is successful.
        Dim importcommand As String
        Dim ExportCommand As String
        Dim Deletecommand1 As String
        Dim Deletecommand2 As String
        Dim RetVal As Integer
        Dim value1 As String = "HKCU\Software\IxroVo\Temp\ProfileGuid"
        Dim value2 As String = "HKCU\Software\IxroVo\Temp\ProfileList"
        Deletecommand1 = RegCommandFile & " Delete " & """" & value1 & """" & " /f"
        Deletecommand2 = RegCommandFile & " Delete " & """" & value2 & """" & " /f"
        ' Clearing the temporary branches first keeps keys left by a previous profile from being
        ' copied to this target.
        RetVal = Shell(Deletecommand1, vbHide, True)
        RetVal = Shell(Deletecommand2, vbHide, True)
        Dim oArr As Array
        Dim pArr As String
        Dim SourceGuidKey As String
        Dim SourceSIDKey As String
        Dim DestinationGuidKey As String
        Dim DestinationSIDKey As String
        pArr = PROFILEPATHRESTORED
        oArr = Split(pArr, "\", , CompareMethod.Binary)
        ' BASEPROFILEPATH is the target's profile folder. For example, BASEPATH \\PC1\C$\Users and
        ' profile path C:\Users\bob give \\PC1\C$\Users\bob.
        BASEPROFILEPATH = BASEPATH & "\" & oArr(oArr.Length - 1)
        GuidFile = BASEPROFILEPATH & "\" & GuidFile
        SIDFile = BASEPROFILEPATH & "\" & SIDFile
        SourceGuidKey = BASEPROFILEPATH & "\" & "WPMPG.Reg"
        SourceSIDKey = BASEPROFILEPATH & "\" & "WPMPS.Reg"
        ' The extracted files are renamed to .Reg before importing. A move failure is ignored, and
        ' the import is simply skipped if the renamed file does not exist.
        If System.IO.File.Exists(GuidFile) Then
            Try
                System.IO.File.Move(GuidFile, SourceGuidKey)
            Catch ex1 As Exception
            End Try
        End If
        If System.IO.File.Exists(SIDFile) Then
            Try
                System.IO.File.Move(SIDFile, SourceSIDKey)
            Catch ex1 As Exception
            End Try
        End If
        'Import created branches to target
        If System.IO.File.Exists(SourceGuidKey) Then
            ' The import runs on the wizard's machine, so the entries land in the local registry.
            ' The copy below reads them from the temporary HKCU branch.
            importcommand = RegCommandFile & " Import " & """" & SourceGuidKey & """"
            RetVal = Shell(importcommand, vbHide, True)
        End If
        If System.IO.File.Exists(SourceSIDKey) Then
            importcommand = RegCommandFile & " Import " & """" & SourceSIDKey & """"
            RetVal = Shell(importcommand, vbHide, True)
        End If
        'Delete Guid and SID registry files when complete
        If System.IO.File.Exists(SourceGuidKey) = True Then
            System.IO.File.Delete(SourceGuidKey)
        End If
        If System.IO.File.Exists(SourceSIDKey) = True Then
            System.IO.File.Delete(SourceSIDKey)
        End If
        value1 = "HKCU\Software\IxroVo\Temp\ProfileGuid\" & GUIDRESTORED & """"
        value2 = "HKCU\Software\IxroVo\Temp\ProfileList\" & SIDRESTORED & """"
        DestinationGuidKey = "HKLM\SOFTWARE\Microsoft\Windows NT\CurrentVersion\ProfileGuid\" & GUIDRESTORED & """"
        DestinationSIDKey = "HKLM\SOFTWARE\Microsoft\Windows NT\CurrentVersion\ProfileList\" & SIDRESTORED & """"
        ' The GUID key is copied first. The SID key is copied only when that first command returns
        ' zero.
        ExportCommand = RegCommandFile & " Copy " & """" & value1 & " " & """\\" & TARGETRESTORED & "\" & DestinationGuidKey
        Deletecommand1 = RegCommandFile & " Copy " & """" & value2 & " " & """\\" & TARGETRESTORED & "\" & DestinationSIDKey
        RetVal = Shell(ExportCommand, vbHide, True)
        If RetVal = 0 Then
            RetVal = Shell(Deletecommand1, vbHide, True)
            bRegExport = True
        Else
            value1 = "HKCU\Software\IxroVo\Temp\ProfileGuid"
            value2 = "HKCU\Software\IxroVo\Temp\ProfileList"
            Deletecommand1 = RegCommandFile & " Delete " & """" & value1 & """" & " /f"
            Deletecommand2 = RegCommandFile & " Delete " & """" & value2 & """" & " /f"
            RetVal = Shell(Deletecommand1, vbHide, True)
            If RetVal = 0 Then
                RetVal = Shell(Deletecommand2, vbHide, True)
                bRegExport = True
            Else
                bRegExport = False
                bKill = True
                Exit Sub
            End If
            bRegExport = False
            bKill = True
            Exit Sub
        End If
        value1 = "HKCU\Software\IxroVo\Temp\ProfileGuid"
        value2 = "HKCU\Software\IxroVo\Temp\ProfileList"
        Deletecommand1 = RegCommandFile & " Delete " & """" & value1 & """" & " /f"
        Deletecommand2 = RegCommandFile & " Delete " & """" & value2 & """" & " /f"
        ' bRegExport stays True here only if the first temporary branch could be deleted.
        RetVal = Shell(Deletecommand1, vbHide, True)
        If RetVal = 0 Then
            RetVal = Shell(Deletecommand2, vbHide, True)
            bRegExport = True
        Else
            bRegExport = False
            bKill = True
            Exit Sub
        End If
        '- Check Target Registry to see if the profile guid exists
        Dim hitem As Array
        Dim ex2 As Exception
        Dim Value As String
        Dim localkey2 As RegistryKey
        Dim sKey As RegistryKey
        Dim KeyName As String
        Try
            ' Re-reads the target's HKEY_USERS only to confirm the machine is still reachable. A
            ' failure here aborts the registry stage.
            hitem = RegistryKey.OpenRemoteBaseKey(Microsoft.Win32.RegistryHive.Users, TARGETRESTORED).GetSubKeyNames
        Catch ex1 As Exception
            bRegExport = False
            bKill = True
            Exit Sub
        End Try
        localkey2 = RegistryKey.OpenRemoteBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, TARGETRESTORED)
        'Check to see if the profile guid exists
        KeyName = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\ProfileGuid\" & LCase(GUIDRESTORED)
        sKey = localkey2.OpenSubKey(KeyName)
        Try
            Value = sKey.GetValue("SidString")
        Catch ex2
        End Try
        ' The stage succeeds only if the target's ProfileGuid key for this GUID now holds exactly
        ' the restored SID and its ProfileList key for this SID was copied.
        If Value = SIDRESTORED AndAlso localkey2.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\ProfileList\" & SIDRESTORED) IsNot Nothing Then
            bRegExport = True
        Else
            bRegExport = False
            bKill = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Vista-only finishing stage. It replaces the desktop.ini of each user folder from the VIcns
    ''' set and creates links from the older folder names to their new locations with LinkD.exe. It
    ''' then writes and runs a batch file that sets attributes, grants access with cacls and sets
    ''' owners and deny entries with SetACL.exe. Only a desktop.ini copy failure aborts with
    ''' bSecuritySet False.
    ''' </summary>
    Private Sub Create_Links()
        Dim LinkCompressor As String = sWorkingDirectory & "\" & "WPMLnk.mne"
        Dim LinkExe As String = sWorkingDirectory & "\" & "LinkD.exe"
        Dim IconFolder As String = sWorkingDirectory & "\" & "VIcns"
        Dim SetSecurity As String = sWorkingDirectory & "\" & "SetACL.exe"
        Dim AttributeFile As String = IconFolder & "\" & "htattrib.bat"
        Dim OSDrive As String
        Dim oArr As Array
        Dim pArr As String
        Dim ValueString As String
        Dim sArr As Array
        pArr = BASEPROFILEPATH
        ' Converts the UNC profile path into the target's local path. For example,
        ' \\PC1\C$\Users\bob splits on $ into \\PC1\C and \Users\bob; the last part of \\PC1\C is
        ' C, so ValueString is C:\Users\bob.
        oArr = Split(pArr, "$", , CompareMethod.Binary)
        OSDrive = oArr(0)
        sArr = Split(OSDrive, "\", , CompareMethod.Binary)
        OSDrive = sArr(sArr.Length - 1)
        ValueString = OSDrive & ":" & oArr(1)
        ' LinkD.exe is refreshed from WPMLnk.mne in the startup folder on every run. If the source
        ' is missing, the link commands below run without it.
        If System.IO.File.Exists(LinkExe) Then
            System.IO.File.Delete(LinkExe)
        End If
        If System.IO.File.Exists(AttributeFile) = True Then
            System.IO.File.Delete(AttributeFile)
        End If
        If System.IO.File.Exists(LinkCompressor) Then
            System.IO.File.Copy(LinkCompressor, LinkExe)
        End If
        'Copy Icon file to target profile
        If System.IO.File.Exists(BASEPROFILEPATH & "\Contacts\desktop.ini") = True Then
            System.IO.File.Delete(BASEPROFILEPATH & "\Contacts\desktop.ini")
        End If
        Try
            System.IO.File.Copy(IconFolder & "\" & "cnts", BASEPROFILEPATH & "\Contacts\desktop.ini")
        Catch ex1 As Exception
            bSecuritySet = False
            bKill = True
            Exit Sub
        End Try
        If System.IO.File.Exists(BASEPROFILEPATH & "\Desktop\desktop.ini") = True Then
            System.IO.File.Delete(BASEPROFILEPATH & "\Desktop\desktop.ini")
        End If
        Try
            System.IO.File.Copy(IconFolder & "\" & "dskt", BASEPROFILEPATH & "\Desktop\desktop.ini")
        Catch ex1 As Exception
            bSecuritySet = False
            bKill = True
            Exit Sub
        End Try
        If System.IO.File.Exists(BASEPROFILEPATH & "\Documents\desktop.ini") = True Then
            System.IO.File.Delete(BASEPROFILEPATH & "\Documents\desktop.ini")
        End If
        Try
            System.IO.File.Copy(IconFolder & "\" & "docs", BASEPROFILEPATH & "\Documents\desktop.ini")
        Catch ex1 As Exception
            bSecuritySet = False
            bKill = True
            Exit Sub
        End Try
        If System.IO.File.Exists(BASEPROFILEPATH & "\Downloads\desktop.ini") = True Then
            System.IO.File.Delete(BASEPROFILEPATH & "\Downloads\desktop.ini")
        End If
        Try
            System.IO.File.Copy(IconFolder & "\" & "down", BASEPROFILEPATH & "\Downloads\desktop.ini")
        Catch ex1 As Exception
            bSecuritySet = False
            bKill = True
            Exit Sub
        End Try
        If System.IO.File.Exists(BASEPROFILEPATH & "\Favorites\desktop.ini") = True Then
            System.IO.File.Delete(BASEPROFILEPATH & "\Favorites\desktop.ini")
        End If
        Try
            System.IO.File.Copy(IconFolder & "\" & "favo", BASEPROFILEPATH & "\Favorites\desktop.ini")
        Catch ex1 As Exception
            bSecuritySet = False
            bKill = True
            Exit Sub
        End Try

        If System.IO.File.Exists(BASEPROFILEPATH & "\Links\desktop.ini") = True Then
            System.IO.File.Delete(BASEPROFILEPATH & "\Links\desktop.ini")
        End If
        Try
            System.IO.File.Copy(IconFolder & "\" & "link", BASEPROFILEPATH & "\Links\desktop.ini")
        Catch ex1 As Exception
            bSecuritySet = False
            bKill = True
            Exit Sub
        End Try

        If System.IO.File.Exists(BASEPROFILEPATH & "\Music\desktop.ini") = True Then
            System.IO.File.Delete(BASEPROFILEPATH & "\Music\desktop.ini")
        End If
        Try
            System.IO.File.Copy(IconFolder & "\" & "musc", BASEPROFILEPATH & "\Music\desktop.ini")
        Catch ex1 As Exception
            bSecuritySet = False
            bKill = True
            Exit Sub
        End Try

        If System.IO.File.Exists(BASEPROFILEPATH & "\Pictures\desktop.ini") = True Then
            System.IO.File.Delete(BASEPROFILEPATH & "\Pictures\desktop.ini")
        End If
        Try
            System.IO.File.Copy(IconFolder & "\" & "pict", BASEPROFILEPATH & "\Pictures\desktop.ini")
        Catch ex1 As Exception
            bSecuritySet = False
            bKill = True
            Exit Sub
        End Try

        If System.IO.File.Exists(BASEPROFILEPATH & "\Saved Games\desktop.ini") = True Then
            System.IO.File.Delete(BASEPROFILEPATH & "\Saved Games\desktop.ini")
        End If
        Try
            System.IO.File.Copy(IconFolder & "\" & "svgm", BASEPROFILEPATH & "\Saved Games\desktop.ini")
        Catch ex1 As Exception
            bSecuritySet = False
            bKill = True
            Exit Sub
        End Try

        If System.IO.File.Exists(BASEPROFILEPATH & "\Searches\desktop.ini") = True Then
            System.IO.File.Delete(BASEPROFILEPATH & "\Searches\desktop.ini")
        End If
        Try
            System.IO.File.Copy(IconFolder & "\" & "sear", BASEPROFILEPATH & "\Searches\desktop.ini")
        Catch ex1 As Exception
            bSecuritySet = False
            bKill = True
            Exit Sub
        End Try
        '- Create all directories if they don't exist for use in creating links JIC if removed
        Dim ShellCommand1 As String
        Dim retn As Integer
        If System.IO.Directory.Exists(BASEPROFILEPATH & "\AppData\Roaming") = False Then
            System.IO.Directory.CreateDirectory(BASEPROFILEPATH & "\AppData\Roaming")
        End If
        ' The first argument is the link's UNC path on the target, and the second is the
        ' target-local path built from ValueString, so the link resolves on the target itself. For
        ' example, Application Data points to C:\Users\bob\AppData\Roaming.
        ShellCommand1 = """" & LinkExe & """" & " " & """" & BASEPROFILEPATH & "\" & "Application Data" & """" & " " & """" & ValueString & "\" & "AppData\Roaming" & """"
        retn = Shell(ShellCommand1, vbHide, True)

        If System.IO.Directory.Exists(BASEPROFILEPATH & "\AppData\Roaming\Microsoft\Windows\Cookies") = False Then
            System.IO.Directory.CreateDirectory(BASEPROFILEPATH & "\AppData\Roaming\Microsoft\Windows\Cookies")
        End If
        ShellCommand1 = """" & LinkExe & """" & " " & """" & BASEPROFILEPATH & "\" & "Cookies" & """" & " " & """" & ValueString & "\" & "AppData\Roaming\Microsoft\Windows\Cookies" & """"
        retn = Shell(ShellCommand1, vbHide, True)

        If System.IO.Directory.Exists(BASEPROFILEPATH & "\AppData\Local") = False Then
            System.IO.Directory.CreateDirectory(BASEPROFILEPATH & "\AppData\Local")
        End If
        ShellCommand1 = """" & LinkExe & """" & " " & """" & BASEPROFILEPATH & "\" & "Local Settings" & """" & " " & """" & ValueString & "\" & "AppData\Local" & """"
        retn = Shell(ShellCommand1, vbHide, True)

        If System.IO.Directory.Exists(BASEPROFILEPATH & "\Documents") = False Then
            System.IO.Directory.CreateDirectory(BASEPROFILEPATH & "\Documents")
        End If
        ShellCommand1 = """" & LinkExe & """" & " " & """" & BASEPROFILEPATH & "\" & "My Documents" & """" & " " & """" & ValueString & "\" & "Documents" & """"
        retn = Shell(ShellCommand1, vbHide, True)

        If System.IO.Directory.Exists(BASEPROFILEPATH & "\AppData\Roaming\Microsoft\Windows\Network Shortcuts") = False Then
            System.IO.Directory.CreateDirectory(BASEPROFILEPATH & "\AppData\Roaming\Microsoft\Windows\Network Shortcuts")
        End If
        ShellCommand1 = """" & LinkExe & """" & " " & """" & BASEPROFILEPATH & "\" & "NetHood" & """" & " " & """" & ValueString & "\" & "AppData\Roaming\Microsoft\Windows\Network Shortcuts" & """"
        retn = Shell(ShellCommand1, vbHide, True)

        If System.IO.Directory.Exists(BASEPROFILEPATH & "\AppData\Roaming\Microsoft\Windows\Printer Shortcuts") = False Then
            System.IO.Directory.CreateDirectory(BASEPROFILEPATH & "\AppData\Roaming\Microsoft\Windows\Printer Shortcuts")
        End If
        ShellCommand1 = """" & LinkExe & """" & " " & """" & BASEPROFILEPATH & "\" & "PrintHood" & """" & " " & """" & ValueString & "\" & "AppData\Roaming\Microsoft\Windows\Printer Shortcuts" & """"
        retn = Shell(ShellCommand1, vbHide, True)

        If System.IO.Directory.Exists(BASEPROFILEPATH & "\AppData\Roaming\Microsoft\Windows\Recent") = False Then
            System.IO.Directory.CreateDirectory(BASEPROFILEPATH & "\AppData\Roaming\Microsoft\Windows\Recent")
        End If
        ShellCommand1 = """" & LinkExe & """" & " " & """" & BASEPROFILEPATH & "\" & "Recent" & """" & " " & """" & ValueString & "\" & "AppData\Roaming\Microsoft\Windows\Recent" & """"
        retn = Shell(ShellCommand1, vbHide, True)

        If System.IO.Directory.Exists(BASEPROFILEPATH & "\AppData\Roaming\Microsoft\Windows\SendTo") = False Then
            System.IO.Directory.CreateDirectory(BASEPROFILEPATH & "\AppData\Roaming\Microsoft\Windows\SendTo")
        End If
        ShellCommand1 = """" & LinkExe & """" & " " & """" & BASEPROFILEPATH & "\" & "SendTo" & """" & " " & """" & ValueString & "\" & "AppData\Roaming\Microsoft\Windows\SendTo" & """"
        retn = Shell(ShellCommand1, vbHide, True)

        If System.IO.Directory.Exists(BASEPROFILEPATH & "\AppData\Roaming\Microsoft\Windows\Start Menu") = False Then
            System.IO.Directory.CreateDirectory(BASEPROFILEPATH & "\AppData\Roaming\Microsoft\Windows\Start Menu")
        End If
        ShellCommand1 = """" & LinkExe & """" & " " & """" & BASEPROFILEPATH & "\" & "Start Menu" & """" & " " & """" & ValueString & "\" & "AppData\Roaming\Microsoft\Windows\Start Menu" & """"
        retn = Shell(ShellCommand1, vbHide, True)

        If System.IO.Directory.Exists(BASEPROFILEPATH & "\AppData\Roaming\Microsoft\Windows\Templates") = False Then
            System.IO.Directory.CreateDirectory(BASEPROFILEPATH & "\AppData\Roaming\Microsoft\Windows\Templates")
        End If
        ShellCommand1 = """" & LinkExe & """" & " " & """" & BASEPROFILEPATH & "\" & "Templates" & """" & " " & """" & ValueString & "\" & "AppData\Roaming\Microsoft\Windows\Templates" & """"
        retn = Shell(ShellCommand1, vbHide, True)

        If System.IO.Directory.Exists(BASEPROFILEPATH & "\AppData\Local") = False Then
            System.IO.Directory.CreateDirectory(BASEPROFILEPATH & "\AppData\Local")
        End If
        ' This link sits inside AppData\Local and points back to AppData\Local itself.
        ShellCommand1 = """" & LinkExe & """" & " " & """" & BASEPROFILEPATH & "\" & "AppData\Local\Application Data" & """" & " " & """" & ValueString & "\" & "AppData\Local" & """"
        retn = Shell(ShellCommand1, vbHide, True)

        If System.IO.Directory.Exists(BASEPROFILEPATH & "\AppData\Local\Microsoft\Windows\History") = False Then
            System.IO.Directory.CreateDirectory(BASEPROFILEPATH & "\AppData\Local\Microsoft\Windows\History")
        End If
        ShellCommand1 = """" & LinkExe & """" & " " & """" & BASEPROFILEPATH & "\" & "AppData\Local\History" & """" & " " & """" & ValueString & "\" & "AppData\Local\Microsoft\Windows\History" & """"
        retn = Shell(ShellCommand1, vbHide, True)

        If System.IO.Directory.Exists(BASEPROFILEPATH & "\AppData\Local\Microsoft\Windows\Temporary Internet Files") = False Then
            System.IO.Directory.CreateDirectory(BASEPROFILEPATH & "\AppData\Local\Microsoft\Windows\Temporary Internet Files")
        End If
        If System.IO.Directory.Exists(BASEPROFILEPATH & "\AppData\Local\Temp") = False Then
            System.IO.Directory.CreateDirectory(BASEPROFILEPATH & "\AppData\Local\Temp")
        End If
        ShellCommand1 = """" & LinkExe & """" & " " & """" & BASEPROFILEPATH & "\" & "AppData\Local\Temporary Internet Files" & """" & " " & """" & ValueString & "\" & "AppData\Local\Microsoft\Windows\Temporary Internet Files" & """"
        retn = Shell(ShellCommand1, vbHide, True)
        '- Vista links, these may or may not exist, but must be created
        If System.IO.Directory.Exists(BASEPROFILEPATH & "\Pictures") = False Then
            System.IO.Directory.CreateDirectory(BASEPROFILEPATH & "\Pictures")
        End If
        ShellCommand1 = """" & LinkExe & """" & " " & """" & BASEPROFILEPATH & "\" & "Documents\My Pictures" & """" & " " & """" & ValueString & "\" & "Pictures" & """"
        retn = Shell(ShellCommand1, vbHide, True)

        If System.IO.Directory.Exists(BASEPROFILEPATH & "\Music") = False Then
            System.IO.Directory.CreateDirectory(BASEPROFILEPATH & "\Music")
        End If
        ShellCommand1 = """" & LinkExe & """" & " " & """" & BASEPROFILEPATH & "\" & "Documents\My Music" & """" & " " & """" & ValueString & "\" & "Music" & """"
        retn = Shell(ShellCommand1, vbHide, True)

        If System.IO.Directory.Exists(BASEPROFILEPATH & "\Videos") = False Then
            System.IO.Directory.CreateDirectory(BASEPROFILEPATH & "\Videos")
        End If
        ShellCommand1 = """" & LinkExe & """" & " " & """" & BASEPROFILEPATH & "\" & "Documents\My Videos" & """" & " " & """" & ValueString & "\" & "Videos" & """"
        retn = Shell(ShellCommand1, vbHide, True)

        'END OF LINK CREATIONS
        Dim fsc As New FileStream(AttributeFile, FileMode.Create)
        Dim swc As New StreamWriter(fsc)
        swc.WriteLine("Echo Off")
        swc.WriteLine("Echo Windows Profile Manager is now Setting Vista Attributes...")

        ' +R is set on each user folder whose desktop.ini was replaced above, plus Videos.
        swc.WriteLine("attrib +R " & """" & BASEPROFILEPATH & "\Contacts" & """")
        swc.WriteLine("attrib +R " & """" & BASEPROFILEPATH & "\Desktop" & """")
        swc.WriteLine("attrib +R " & """" & BASEPROFILEPATH & "\Documents" & """")
        swc.WriteLine("attrib +R " & """" & BASEPROFILEPATH & "\Downloads" & """")
        swc.WriteLine("attrib +R " & """" & BASEPROFILEPATH & "\Favorites" & """")
        swc.WriteLine("attrib +R " & """" & BASEPROFILEPATH & "\Links" & """")
        swc.WriteLine("attrib +R " & """" & BASEPROFILEPATH & "\Desktop" & """")
        swc.WriteLine("attrib +R " & """" & BASEPROFILEPATH & "\Music" & """")
        swc.WriteLine("attrib +R " & """" & BASEPROFILEPATH & "\Pictures" & """")
        swc.WriteLine("attrib +R " & """" & BASEPROFILEPATH & "\Saved Games" & """")
        swc.WriteLine("attrib +R " & """" & BASEPROFILEPATH & "\Searches" & """")
        swc.WriteLine("attrib +R " & """" & BASEPROFILEPATH & "\Videos" & """")
        ' /L makes attrib change the link itself rather than the folder it points to.
        swc.WriteLine("attrib +S +H " & """" & BASEPROFILEPATH & "\Application Data" & """ /L")
        swc.WriteLine("attrib +S +H " & """" & BASEPROFILEPATH & "\Cookies" & """ /L")
        swc.WriteLine("attrib +S +H " & """" & BASEPROFILEPATH & "\Local Settings" & """ /L")
        swc.WriteLine("attrib +S +H " & """" & BASEPROFILEPATH & "\My Documents" & """ /L")
        swc.WriteLine("attrib +S +H " & """" & BASEPROFILEPATH & "\NetHood" & """ /L")
        swc.WriteLine("attrib +S +H " & """" & BASEPROFILEPATH & "\PrintHood" & """ /L")
        swc.WriteLine("attrib +S +H " & """" & BASEPROFILEPATH & "\Recent" & """ /L")
        swc.WriteLine("attrib +S +H " & """" & BASEPROFILEPATH & "\SendTo" & """ /L")
        swc.WriteLine("attrib +S +H " & """" & BASEPROFILEPATH & "\Start Menu" & """ /L")
        swc.WriteLine("attrib +S +H " & """" & BASEPROFILEPATH & "\Templates" & """ /L")
        swc.WriteLine("attrib +S +H " & """" & BASEPROFILEPATH & "\AppData\Local\Application Data" & """ /L")
        swc.WriteLine("attrib +S +H " & """" & BASEPROFILEPATH & "\AppData\Local\History" & """ /L")
        swc.WriteLine("attrib +S +H " & """" & BASEPROFILEPATH & "\AppData\Local\Temporary Internet Files" & """ /L")
        swc.WriteLine("attrib +S +H " & """" & BASEPROFILEPATH & "\Documents\My Music" & """ /L")
        swc.WriteLine("attrib +S +H " & """" & BASEPROFILEPATH & "\Documents\My Pictures" & """ /L")
        swc.WriteLine("attrib +S +H " & """" & BASEPROFILEPATH & "\Documents\My Videos" & """ /L")
        ' Grants full control to the profile user, administrators and system across the whole
        ' profile tree. echo y answers the confirmation prompt from cacls, and Batch_Argument
        ' quotes the user name.
        swc.WriteLine("echo y| cacls " & """" & BASEPROFILEPATH & """" & " /T /G " & Batch_Argument(PROFILENAMERESTORED & ":F") & " administrators:F system:F")
        swc.WriteLine("echo y| cacls " & """" & BASEPROFILEPATH & "\AppData\Local\Microsoft" & """" & " /T /G " & Batch_Argument(PROFILENAMERESTORED & ":F") & " administrators:F system:F")
        ' Ownership of the profile folder and the Windows Sidebar folder is given to the profile
        ' user by name.
        swc.WriteLine("""" & SetSecurity & """" & " -on " & """" & BASEPROFILEPATH & """" & " -ot file -actn setowner -ownr " & Batch_Argument("n:" & PROFILENAMERESTORED & ";" & "s:n"))
        swc.WriteLine("""" & SetSecurity & """" & " -on " & """" & BASEPROFILEPATH & "\AppData\Local\Microsoft\Windows Sidebar " & """" & " -ot file -actn setowner -ownr " & Batch_Argument("n:" & PROFILENAMERESTORED & ";" & "s:n"))
        ' Each link is given the owner named by the SID string in the command, not the profile
        ' user.
        swc.WriteLine("""" & SetSecurity & """" & " -on " & """" & BASEPROFILEPATH & "\Application Data" & """" & " -ot file -actn setowner -ownr " & """" & "n:S-1-5-18" & ";" & "s:y" & """")
        swc.WriteLine("""" & SetSecurity & """" & " -on " & """" & BASEPROFILEPATH & "\Cookies" & """" & " -ot file -actn setowner -ownr " & """" & "n:S-1-5-18" & ";" & "s:y" & """")
        swc.WriteLine("""" & SetSecurity & """" & " -on " & """" & BASEPROFILEPATH & "\Local Settings" & """" & " -ot file -actn setowner -ownr " & """" & "n:S-1-5-18" & ";" & "s:y" & """")
        swc.WriteLine("""" & SetSecurity & """" & " -on " & """" & BASEPROFILEPATH & "\My Documents" & """" & " -ot file -actn setowner -ownr " & """" & "n:S-1-5-18" & ";" & "s:y" & """")
        swc.WriteLine("""" & SetSecurity & """" & " -on " & """" & BASEPROFILEPATH & "\Nethood" & """" & " -ot file -actn setowner -ownr " & """" & "n:S-1-5-18" & ";" & "s:y" & """")
        swc.WriteLine("""" & SetSecurity & """" & " -on " & """" & BASEPROFILEPATH & "\PrintHood" & """" & " -ot file -actn setowner -ownr " & """" & "n:S-1-5-18" & ";" & "s:y" & """")
        swc.WriteLine("""" & SetSecurity & """" & " -on " & """" & BASEPROFILEPATH & "\Recent" & """" & " -ot file -actn setowner -ownr " & """" & "n:S-1-5-18" & ";" & "s:y" & """")
        swc.WriteLine("""" & SetSecurity & """" & " -on " & """" & BASEPROFILEPATH & "\SendTo" & """" & " -ot file -actn setowner -ownr " & """" & "n:S-1-5-18" & ";" & "s:y" & """")
        swc.WriteLine("""" & SetSecurity & """" & " -on " & """" & BASEPROFILEPATH & "\Start Menu" & """" & " -ot file -actn setowner -ownr " & """" & "n:S-1-5-18" & ";" & "s:y" & """")
        swc.WriteLine("""" & SetSecurity & """" & " -on " & """" & BASEPROFILEPATH & "\Templates" & """" & " -ot file -actn setowner -ownr " & """" & "n:S-1-5-18" & ";" & "s:y" & """")
        swc.WriteLine("""" & SetSecurity & """" & " -on " & """" & BASEPROFILEPATH & "\AppData\Local\Application Data" & """" & " -ot file -actn setowner -ownr " & """" & "n:S-1-5-18" & ";" & "s:y" & """")
        swc.WriteLine("""" & SetSecurity & """" & " -on " & """" & BASEPROFILEPATH & "\AppData\Local\History" & """" & " -ot file -actn setowner -ownr " & """" & "n:S-1-5-18" & ";" & "s:y" & """")
        swc.WriteLine("""" & SetSecurity & """" & " -on " & """" & BASEPROFILEPATH & "\AppData\Local\Temporary Internet Files" & """" & " -ot file -actn setowner -ownr " & """" & "n:S-1-5-18" & ";" & "s:y" & """")
        swc.WriteLine("""" & SetSecurity & """" & " -on " & """" & BASEPROFILEPATH & "\Documents\My Music" & """" & " -ot file -actn setowner -ownr " & """" & "n:S-1-5-18" & ";" & "s:y" & """")
        swc.WriteLine("""" & SetSecurity & """" & " -on " & """" & BASEPROFILEPATH & "\Documents\My Pictures" & """" & " -ot file -actn setowner -ownr " & """" & "n:S-1-5-18" & ";" & "s:y" & """")
        swc.WriteLine("""" & SetSecurity & """" & " -on " & """" & BASEPROFILEPATH & "\Documents\My Videos" & """" & " -ot file -actn setowner -ownr " & """" & "n:S-1-5-18" & ";" & "s:y" & """")

        ' Adds a deny entry for everyone on the list_dir permission of each link.
        swc.WriteLine("""" & SetSecurity & """" & " -on " & """" & BASEPROFILEPATH & "\Application Data" & """" & " -ot file -actn ace -ace " & """" & "n:everyone" & ";m:deny;p:list_dir" & """")
        swc.WriteLine("""" & SetSecurity & """" & " -on " & """" & BASEPROFILEPATH & "\Cookies" & """" & " -ot file -actn ace -ace " & """" & "n:everyone" & ";m:deny;p:list_dir" & """")
        swc.WriteLine("""" & SetSecurity & """" & " -on " & """" & BASEPROFILEPATH & "\Local Settings" & """" & " -ot file -actn ace -ace " & """" & "n:everyone" & ";m:deny;p:list_dir" & """")
        swc.WriteLine("""" & SetSecurity & """" & " -on " & """" & BASEPROFILEPATH & "\My Documents" & """" & " -ot file -actn ace -ace " & """" & "n:everyone" & ";m:deny;p:list_dir" & """")
        swc.WriteLine("""" & SetSecurity & """" & " -on " & """" & BASEPROFILEPATH & "\NetHood" & """" & " -ot file -actn ace -ace " & """" & "n:everyone" & ";m:deny;p:list_dir" & """")
        swc.WriteLine("""" & SetSecurity & """" & " -on " & """" & BASEPROFILEPATH & "\PrintHood" & """" & " -ot file -actn ace -ace " & """" & "n:everyone" & ";m:deny;p:list_dir" & """")
        swc.WriteLine("""" & SetSecurity & """" & " -on " & """" & BASEPROFILEPATH & "\Recent" & """" & " -ot file -actn ace -ace " & """" & "n:everyone" & ";m:deny;p:list_dir" & """")
        swc.WriteLine("""" & SetSecurity & """" & " -on " & """" & BASEPROFILEPATH & "\SendTo" & """" & " -ot file -actn ace -ace " & """" & "n:everyone" & ";m:deny;p:list_dir" & """")
        swc.WriteLine("""" & SetSecurity & """" & " -on " & """" & BASEPROFILEPATH & "\Start Menu" & """" & " -ot file -actn ace -ace " & """" & "n:everyone" & ";m:deny;p:list_dir" & """")
        swc.WriteLine("""" & SetSecurity & """" & " -on " & """" & BASEPROFILEPATH & "\Templates" & """" & " -ot file -actn ace -ace " & """" & "n:everyone" & ";m:deny;p:list_dir" & """")
        swc.WriteLine("""" & SetSecurity & """" & " -on " & """" & BASEPROFILEPATH & "\AppData\Local\Application Data" & """" & " -ot file -actn ace -ace " & """" & "n:everyone" & ";m:deny;p:list_dir" & """")
        swc.WriteLine("""" & SetSecurity & """" & " -on " & """" & BASEPROFILEPATH & "\AppData\Local\History" & """" & " -ot file -actn ace -ace " & """" & "n:everyone" & ";m:deny;p:list_dir" & """")
        swc.WriteLine("""" & SetSecurity & """" & " -on " & """" & BASEPROFILEPATH & "\AppData\Local\Temporary Internet Files" & """" & " -ot file -actn ace -ace " & """" & "n:everyone" & ";m:deny;p:list_dir" & """")
        swc.WriteLine("""" & SetSecurity & """" & " -on " & """" & BASEPROFILEPATH & "\Documents\My Music" & """" & " -ot file -actn ace -ace " & """" & "n:everyone" & ";m:deny;p:list_dir" & """")
        swc.WriteLine("""" & SetSecurity & """" & " -on " & """" & BASEPROFILEPATH & "\Documents\My Pictures" & """" & " -ot file -actn ace -ace " & """" & "n:everyone" & ";m:deny;p:list_dir" & """")
        swc.WriteLine("""" & SetSecurity & """" & " -on " & """" & BASEPROFILEPATH & "\Documents\My Videos" & """" & " -ot file -actn ace -ace " & """" & "n:everyone" & ";m:deny;p:list_dir" & """")
        swc.Close()
        fsc.Close()
        Dim ret As Integer
        Dim RunCommand As String
        ' cmd /c runs the batch file and exits. Its result is not checked, and the batch file is
        ' deleted afterwards.
        RunCommand = sSystemFolder & "\" & "cmd.exe" & " /c " & """" & AttributeFile & """"
        ret = Shell(RunCommand, vbHide, True)
        If System.IO.File.Exists(AttributeFile) = True Then
            System.IO.File.Delete(AttributeFile)
        End If

        ' Set whenever the method gets this far, whatever the batch commands did.
        bSecuritySet = True
    End Sub

    ''' <summary>
    ''' Non-Vista finishing stage. It writes WPMSec.bat with one cacls command that grants full
    ''' control over the profile tree and runs it through cmd.exe. bSecuritySet reports the result.
    ''' </summary>
    Private Sub Set_Security()
        Dim j As Integer = ListView1.Items.Count
        ListView1.Items(j - 1).SubItems.Item(2).Text = "Setting Profile Security"
        Me.Update()
        Dim fsc As New FileStream(SecurityRunFile, FileMode.Create)
        Dim swc As New StreamWriter(fsc)
        Dim SetString As String
        Dim Value As String
        ' For profile bob this gives "\\PC1\C$\Users\bob" /G "bob:F" administrators:F system:F /T.
        ' /T applies the grant to every subfolder and file.
        SetString = """" & BASEPROFILEPATH & """" & " /G " & Batch_Argument(PROFILENAMERESTORED & ":F") & " administrators:F system:F /T"
        ' echo y answers the confirmation prompt from cacls, so the batch file runs without
        ' waiting for input. Shell gives no exit code, so the batch file deletes itself only when
        ' cacls succeeds: a batch file left behind is the failure.
        swc.WriteLine("echo y| " & SecurityFile & " " & SetString & " && del " & """" & SecurityRunFile & """")
        swc.Close()
        fsc.Close()
        Value = Shell(CommandFile & " /c " & """" & SecurityRunFile & """", vbHide, True)
        If Value = 0 And System.IO.File.Exists(SecurityRunFile) = False Then
            bSecuritySet = True
            ListView1.Items(j - 1).SubItems.Item(2).Text = "Profile Security Set"
            Me.Update()
        Else
            ListView1.Items(j - 1).SubItems.Item(2).Text = "Error Setting Profile Security"
            Me.Update()
            bKill = True
            bSecuritySet = False
            Exit Sub
        End If
        ' Reached only on success. The failure branch returns earlier and leaves WPMSec.bat in
        ' place until the next run recreates it.
        If System.IO.File.Exists(SecurityRunFile) = True Then
            System.IO.File.Delete(SecurityRunFile)
        End If
    End Sub

    ''' <summary>
    ''' Removes double quotes, doubles each percent sign so the batch file does not expand it as a
    ''' variable, and wraps the result in quotes. For example, bob%x%:F becomes "bob%%x%%:F".
    ''' </summary>
    Private Function Batch_Argument(ByVal Value As String) As String
        Return """" & Value.Replace("""", "").Replace("%", "%%") & """"
    End Function

    ''' <summary>
    ''' Checks that every file the backup log marked as verified now exists under BASEPATH on the
    ''' target. Each file is written as Verified- or Missing- to the restore log. bVerified starts
    ''' True and any missing file turns it False.
    ''' </summary>
    Private Sub Verify_Expanded_Files()
        Dim FilesList As New Collection
        Dim x As Integer
        Dim i As Integer
        x = 0
        BackupFileName = REPOSITORYRESTORED & "\" & "backuplog.txt"
        Dim sLine As String
        PROFILELOCATION = BASEPATH & "\"
        'Process backup log line to get file name only from record
        lblStat.Text = ""

        If System.IO.File.Exists(BackupFileName) = True Then
            FileOpen(1, BackupFileName, OpenMode.Input)
            Do While EOF(1) = False
                sLine = LineInput(1)
                If sLine.Contains("Verified File Backup") = True Then
                    ' Replace changes every occurrence of the prefix. For example, Verified File
                    ' Backup-bob\Desktop\a.txt becomes \\PC1\C$\Users\bob\Desktop\a.txt.
                    sLine = sLine.Replace("Verified File Backup-", PROFILELOCATION)
                    FilesList.Add(sLine)
                End If
            Loop
            FileClose(1)
        Else
            MsgBox("Missing Backup Log File", MsgBoxStyle.Exclamation, "Verify")
            ' A missing backup log ends the stage with bKill set and bVerified left as it was.
            FileClose(1)
            bKill = True
            Exit Sub
        End If

        lblStat.Text = ""
        lblStat.Visible = True
        bVerified = True
        ' The restore log is created by Restore_Operations before any stage runs, so the writer is
        ' normally open for the loop below.
        If System.IO.File.Exists(RestoreLogFile) = True Then
            FS5 = New FileStream(RestoreLogFile, FileMode.Append)
            SW5 = New StreamWriter(FS5)
        End If
        If FilesList.Count > 0 Then
            For i = 1 To FilesList.Count
                lblStat.Text = "Verifying-" & FilesList(i)
                Me.Update()
                If System.IO.File.Exists(FilesList(i)) Then
                    lblStat.Text = "Verified-" & FilesList(i)
                    Me.Update()
                    SW5.WriteLine("Verified-" & FilesList(i))
                Else
                    lblStat.Text = "Missing-" & FilesList(i)
                    Me.Update()
                    SW5.WriteLine("Missing-" & FilesList(i))
                    bVerified = False
                End If
            Next
        End If
        ' The log is closed and the status label hidden before returning, so Restore_Operations
        ' can reopen the log to append the closing lines.
        SW5.Close()
        FS5.Close()
        lblStat.Text = ""
        lblStat.Visible = False
    End Sub

End Class
