Imports Microsoft.Win32
Imports System.IO
''' <summary>
''' A two-page wizard: page one is a welcome text with the backup repository folder, and page two
''' lists one row per selected profile with a running status. Launch_Process drives the run,
''' calling Backup_Profile for each line of ProfBU.tmp. Each backup leaves, in its own folder
''' under the repository, what the restore wizard reads: the archive, the log of the files it
''' holds, and (inside the archive, in the profile folder) the two registry exports. Every
''' completed backup adds one line to DBM\BUData.mrg, which the caller merges into BACKUP.
''' </summary>
Public Class ProfBU
    Friend sWorkingDirectory As String
    Friend sSystemFolder As String
    ''' <summary>
    ''' Written by the caller before the form opens. Each line holds five semicolon-separated
    ''' values: PC, user name, profile path, SID and GUID.
    ''' </summary>
    Friend ProfileSelectionFile As String
    ''' <summary>
    ''' One line per completed backup, nine semicolon-separated fields in BACKUP's column order
    ''' from field 1: date, PC, user name, profile path, repository folder, OS, SID, GUID, status.
    ''' </summary>
    Friend DatabaseMergeFile As String
    Friend RegCommandFile As String
    ''' <summary>
    ''' The folder typed on the welcome page. Each profile gets the folder USER_PC under it.
    ''' </summary>
    Friend RepositoryRoot As String
    ''' <summary>
    ''' The shipped compression tool pair is staged in the tmp folder under the names 7z.exe and
    ''' 7z.dll before it runs, and removed again afterwards.
    ''' </summary>
    Friend CompressSupportFile, CompressExeFile As String
    Friend ExpandedSupportFile, ExpandedExeFile As String
    Friend sLocalFile As String
    ''' <summary>
    ''' Local files the two registry branches are exported to before they are placed in the
    ''' profile folder, where the restore wizard expects them after extracting the archive.
    ''' </summary>
    Friend GuidExportFile, SIDExportFile As String
    Friend MACHINE As New Collection
    Friend USERNAME As New Collection
    Friend PATH As New Collection
    Friend SID As New Collection
    Friend GUID As New Collection
    ''' <summary>
    ''' The profile's files, relative to the profile's parent folder (for example
    ''' BOB\Desktop\a.txt), listed before the archive is made. They become the log's Verified
    ''' File Backup lines.
    ''' </summary>
    Friend cFileList As New Collection
    Friend TODAYSDATE As Date = Nothing
    Friend start_time As Date
    Friend stop_time As Date
    Friend elapsed_time As TimeSpan
    Friend MachineCount As Integer
    Friend MachinesRemaining As Integer
    Friend MachinesSuccessful As Integer
    Friend ItemCount As Integer
    Friend ProfileCount As Integer

    Private Sub ProfBU_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Load_Defaults()
    End Sub

    ''' <summary>
    ''' All paths are relative to the startup folder, where the caller writes ProfBU.tmp and reads
    ''' DBM\BUData.mrg back. A merge file left from an earlier run is deleted, so it holds only
    ''' this run's backups.
    ''' </summary>
    Private Sub Load_Defaults()
        Me.sWorkingDirectory = Application.StartupPath
        Me.sSystemFolder = System.Environment.SystemDirectory
        Me.ProfileSelectionFile = Me.sWorkingDirectory & "\ProfBU.tmp"
        Me.DatabaseMergeFile = Me.sWorkingDirectory & "\DBM\BUData.mrg"
        Me.RegCommandFile = Me.sSystemFolder & "\" & "Reg.exe"
        Me.sLocalFile = Me.sWorkingDirectory & "\tmp"
        Me.CompressSupportFile = Me.sWorkingDirectory & "\WPMCmp.sup"
        Me.CompressExeFile = Me.sWorkingDirectory & "\WPMCmp.mne"
        Me.ExpandedSupportFile = Me.sLocalFile & "\7z.dll"
        Me.ExpandedExeFile = Me.sLocalFile & "\7z.exe"
        Me.GuidExportFile = Me.sLocalFile & "\WPMPG.rgf"
        Me.SIDExportFile = Me.sLocalFile & "\WPMPS.rgf"
        Me.ProfileCount = 0
        Me.TODAYSDATE = Today
        If Directory.Exists(Me.sWorkingDirectory & "\DBM") = False Then
            Directory.CreateDirectory(Me.sWorkingDirectory & "\DBM")
        End If
        If File.Exists(Me.DatabaseMergeFile) Then
            File.Delete(Me.DatabaseMergeFile)
        End If
        Me.lblStat.Text = ""
        Me.lblStat.Visible = False
        Me.ToolStripStatusLabel1.Text = "PC Profile Backup Wizard - Page 1"
        Me.ToolStripProgressBar1.Visible = False
        Me.ListView1.Items.Clear()
        Me.cmdClose.Visible = False
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Public Sub cmdStartScan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStartScan.Click
        Call Launch_Process()
    End Sub

    ''' <summary>
    ''' Acts only while the welcome tab is selected and the repository folder exists. It switches
    ''' to the progress tab, hides Start and Cancel, and backs up each profile in file order. The
    ''' Close button appears when every profile has been counted off.
    ''' </summary>
    Private Sub Launch_Process()
        If Me.TabControl1.SelectedTab Is Me.TabPage1 Then
            Me.RepositoryRoot = Me.tbRepository.Text.TrimEnd("\"c)
            If Me.RepositoryRoot = "" OrElse Directory.Exists(Me.RepositoryRoot) = False Then
                MsgBox("Enter an existing folder for the Backup Repository.", MsgBoxStyle.Exclamation, "Backup Repository")
                Exit Sub
            End If
            Me.ToolStripStatusLabel1.Text = "PC Profile Backup Wizard - Page 2"
            Me.TabControl1.SelectedTab = Me.TabPage2
            Me.cmdStartScan.Visible = False
            Me.cmdCancel.Visible = False
            Call Load_File_Information()
            Me.MachineCount = Me.ProfileCount
            Me.MachinesRemaining = Me.ProfileCount
            Me.MachinesSuccessful = 0
            Me.ToolStripProgressBar1.Maximum = Me.ProfileCount
            Me.ToolStripProgressBar1.Value = 0
            Me.ToolStripProgressBar1.Step = 1
            Me.ToolStripProgressBar1.Visible = True
            Me.lblSelected.Text = "Profiles Selected=" & Me.MachineCount.ToString
            Me.lblRemaining.Text = "Profiles Remaining=" & Me.MachinesRemaining.ToString
            Me.lblSuccessful.Text = "Profiles Backed Up=" & Me.MachinesSuccessful.ToString
            Me.Update()
            Me.Cursor = Cursors.WaitCursor

            For i As Integer = 1 To Me.MACHINE.Count
                Call Backup_Profile(Me.MACHINE.Item(i), Me.USERNAME.Item(i), Me.PATH.Item(i), Me.SID.Item(i), Me.GUID.Item(i))
                Me.lblRemaining.Text = "Profiles Remaining=" & Me.MachinesRemaining.ToString
                Me.lblSuccessful.Text = "Profiles Backed Up=" & Me.MachinesSuccessful.ToString
                Me.ToolStripProgressBar1.PerformStep()
                Me.Update()
            Next

            Me.Cursor = Cursors.Default
            ' The tmp folder is removed only when empty; each profile removed its own files.
            Try
                If Directory.Exists(Me.sLocalFile) Then
                    Directory.Delete(Me.sLocalFile)
                End If
            Catch ex As Exception
            End Try
            If Me.MachinesRemaining = 0 Then
                Me.ToolStripStatusLabel1.Text = "Selected Backups are Completed"
                Me.ToolStripProgressBar1.Visible = False
                Me.lblStat.Visible = False
                Me.cmdClose.Enabled = True
                Me.cmdClose.Visible = True
                Me.Update()
            End If
        End If
    End Sub

    Private Sub Load_File_Information()
        If File.Exists(Me.ProfileSelectionFile) Then
            FileOpen(1, Me.ProfileSelectionFile, OpenMode.Input)
            While Not EOF(1) = True
                Dim sBuffer As String = LineInput(1)
                Dim sVals As Array = Split(sBuffer, ";")
                Me.MACHINE.Add(sVals(0))
                Me.USERNAME.Add(sVals(1))
                Me.PATH.Add(sVals(2))
                Me.SID.Add(sVals(3))
                Me.GUID.Add(sVals(4))
                Me.ProfileCount = Me.ProfileCount + 1
            End While
            FileClose(1)
        Else
            MsgBox("Backup Profile Selection File is Missing!", MsgBoxStyle.Exclamation, "Missing Data File")
        End If
    End Sub

    ''' <summary>
    ''' Handles one profile in this order: add a status row, reach the PC's registry and read its
    ''' OS, map the local path to the admin share, prepare the repository folder, export the two
    ''' registry branches, list the files, archive the profile folder, then write the log and the
    ''' merge line. Any failure leaves its text in the row and counts the profile off.
    ''' </summary>
    Private Sub Backup_Profile(ByVal PC As String, ByVal User As String, ByVal Path As String, ByVal SID As String, ByVal GUID As String)
        Dim regKey As RegistryKey
        Dim ProdName As String = ""
        Dim OSName As String
        Dim PathArray As Array
        Dim XPath As String
        Dim ProfileFolder As String
        Dim RepositoryFolder As String
        Dim BackupFile As String
        Dim BackupLogFile As String
        Dim CompressCommand As String
        Dim RetVal As Integer
        Dim CT As Integer

        Me.ListView1.Items.Add(PC)
        Me.ItemCount = Me.ListView1.Items.Count
        Me.ListView1.Items(Me.ItemCount - 1).SubItems.Add(User)
        Me.ListView1.Items(Me.ItemCount - 1).SubItems.Add("Attaching to Registry")
        Me.ListView1.SelectedItems.Clear()
        Me.ListView1.Items(Me.ItemCount - 1).Selected = True
        Me.ListView1.Items(Me.ItemCount - 1).Focused = True
        Me.ListView1.Items(Me.ItemCount - 1).EnsureVisible()
        Me.ListView1.Select()
        Me.ToolStripStatusLabel1.Text = "Backing up profile " & User & " from " & PC
        Me.Update()
        Try
            ' Opening HKLM on the remote PC is the reachability test.
            regKey = RegistryKey.OpenRemoteBaseKey(RegistryHive.LocalMachine, PC)
            ProdName = regKey.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion").GetValue("ProductName")
        Catch ex As Exception
            Call Profile_Failed("Failed to connect")
            Exit Sub
        End Try
        If ProdName = "" Then
            Call Profile_Failed("Computer " & PC & " is not available.")
            Exit Sub
        End If
        ' The same short names the restore wizard maps the target's ProductName to; it restores
        ' only onto a PC whose short name equals this one.
        If ProdName.Contains("Vista") Then
            OSName = "Windows Vista"
        ElseIf ProdName.Contains("XP") Then
            OSName = "Windows XP"
        ElseIf ProdName.Contains("2000") Then
            OSName = "Windows 2000"
        ElseIf ProdName.Contains("2003") Then
            OSName = "Windows 2003"
        Else
            OSName = ProdName
        End If

        ' C:\Documents and Settings\bob on PC1 becomes \\PC1\C$\Documents and Settings\bob.
        PathArray = Split(Path, ":")
        If PathArray.Length > 1 Then
            XPath = "\\" & PC & "\" + PathArray(0) + "$" + PathArray(1)
        Else
            Call Profile_Failed("Aborted-Invalid Profile Path")
            Exit Sub
        End If
        If Directory.Exists(XPath) = False Then
            Call Profile_Failed("Profile Folder not found-Backup Aborted")
            Exit Sub
        End If
        PathArray = Split(Path, "\")
        ProfileFolder = PathArray(PathArray.Length - 1)

        ' The restore wizard names the archive after the last folder of the repository path, and
        ' reads the log from the same folder. A new backup of the same profile replaces both.
        RepositoryFolder = Me.RepositoryRoot & "\" & User & "_" & PC
        BackupFile = RepositoryFolder & "\" & User & "_" & PC & ".wpm"
        BackupLogFile = RepositoryFolder & "\" & "backuplog.txt"
        Try
            If Directory.Exists(RepositoryFolder) = False Then
                Directory.CreateDirectory(RepositoryFolder)
            End If
            If File.Exists(BackupFile) Then
                File.Delete(BackupFile)
            End If
            If File.Exists(BackupLogFile) Then
                File.Delete(BackupLogFile)
            End If
        Catch ex As Exception
            Call Profile_Failed("Cannot write to Repository-Backup Aborted")
            Exit Sub
        End Try
        start_time = DateTime.Now

        Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text = "Exporting Registry Information"
        Me.Update()
        If Export_Registry(PC, SID, GUID) = False Then
            Call Profile_Failed("Registry Export Failed-Backup Aborted")
            Exit Sub
        End If

        Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text = "Creating File List"
        Me.Update()
        Me.cFileList.Clear()
        Call List_Profile_Files(XPath, ProfileFolder)

        ' The exports go into the profile folder so that the archive holds them as
        ' <folder>\WPMPG.rgf and <folder>\WPMPS.rgf, where the restore wizard looks after
        ' extracting. They are removed from the PC again once the archive is made.
        Try
            File.Copy(Me.GuidExportFile, XPath & "\WPMPG.rgf", True)
            File.Copy(Me.SIDExportFile, XPath & "\WPMPS.rgf", True)
        Catch ex As Exception
            Call Remove_Registry_Files(XPath)
            Call Profile_Failed("Connection Lost-Backup Aborted")
            Exit Sub
        End Try

        Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text = "Compressing Profile"
        Me.Update()
        If File.Exists(Me.CompressExeFile) = False Or File.Exists(Me.CompressSupportFile) = False Then
            MsgBox("Missing Compression Process File. Operation Aborted!", MsgBoxStyle.Critical, "Process File Missing")
            Call Remove_Registry_Files(XPath)
            Call Profile_Failed("Compression Failed-Backup Aborted")
            Exit Sub
        End If
        If File.Exists(Me.ExpandedExeFile) = False Then
            File.Copy(Me.CompressExeFile, Me.ExpandedExeFile)
        End If
        If File.Exists(Me.ExpandedSupportFile) = False Then
            File.Copy(Me.CompressSupportFile, Me.ExpandedSupportFile)
        End If
        ' For \\PC1\C$\Documents and Settings\bob this builds "<tmp>\7z.exe" a -t7z
        ' "<repository>\bob_PC1\bob_PC1.wpm" "\\PC1\C$\Documents and Settings\bob", which stores
        ' the entries under bob\, relative to the profile's parent folder.
        CompressCommand = """" & Me.ExpandedExeFile & """" & " a -t7z " & """" & BackupFile & """" & " " & """" & XPath & """"
        RetVal = Shell(CompressCommand, AppWinStyle.Hide, True)
        If File.Exists(Me.ExpandedExeFile) Then
            File.Delete(Me.ExpandedExeFile)
        End If
        If File.Exists(Me.ExpandedSupportFile) Then
            File.Delete(Me.ExpandedSupportFile)
        End If
        Call Remove_Registry_Files(XPath)
        ' Shell returns zero whenever the program ran, so the archive's presence is the test.
        If File.Exists(BackupFile) = False Then
            Call Profile_Failed("Compression Failed-Backup Aborted")
            Exit Sub
        End If

        ' The log has the restore log's layout. The restore wizard checks each Verified File
        ' Backup line, with the prefix replaced by the target's parent folder, for a restored file.
        Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text = "Writing Backup Log"
        Me.Update()
        Dim FS5 As New FileStream(BackupLogFile, FileMode.Create)
        Dim SW5 As New StreamWriter(FS5)
        SW5.WriteLine("Operation: Backup")
        SW5.WriteLine("Date: " & TODAYSDATE.ToString("MM/dd/yyyy"))
        SW5.WriteLine("Machine Name: " & PC)
        SW5.WriteLine("Operating System: " & OSName)
        SW5.WriteLine("Profile User Name: " & User)
        SW5.WriteLine("Profile Path: " & Path)
        SW5.WriteLine("=========================================================================")
        SW5.WriteLine("Backup Start Time: " & start_time.ToString("hh:mm:ss.F"))
        For CT = 1 To Me.cFileList.Count
            SW5.WriteLine("Verified File Backup-" & Me.cFileList.Item(CT))
        Next
        SW5.WriteLine("=========================================================================")
        SW5.WriteLine("Backup of Profile " & User & " Successful")
        SW5.WriteLine("BACKUP End Time: " & DateTime.Now.ToString("hh:mm:ss.F"))
        stop_time = DateTime.Now
        elapsed_time = stop_time.Subtract(start_time)
        SW5.WriteLine("Total Time: " & elapsed_time.TotalMinutes.ToString("####.##") & " Minutes")
        SW5.Close()
        FS5.Close()

        Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text = "Backup Completed Successfully"
        Me.Update()
        ' Record layout: date;PC;user;profile path;repository;OS;SID;GUID;status, stored by the
        ' caller in BACKUP fields 1 to 9.
        Dim fs4 As New FileStream(Me.DatabaseMergeFile, FileMode.Append)
        Dim sw4 As New StreamWriter(fs4)
        sw4.WriteLine(TODAYSDATE.ToString("MM/dd/yyyy") & ";" & PC & ";" & User & ";" & Path & ";" & RepositoryFolder & ";" & OSName & ";" & SID & ";" & GUID & ";" & Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text)
        sw4.Close()
        fs4.Close()
        Me.MachinesRemaining = Me.MachinesRemaining - 1
        Me.MachinesSuccessful = Me.MachinesSuccessful + 1
    End Sub

    Private Sub Profile_Failed(ByVal Status As String)
        Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text = Status
        Me.MachinesRemaining = Me.MachinesRemaining - 1
        Me.Update()
    End Sub

    ''' <summary>
    ''' Copies the PC's ProfileGuid\GUID and ProfileList\SID keys into the temporary HKCU branches
    ''' and exports each branch to a local file. Importing these files recreates exactly the
    ''' branches the restore wizard copies to the target. The branches are cleared before and
    ''' after. Returns True when both files exist.
    ''' </summary>
    Private Function Export_Registry(ByVal PC As String, ByVal SID As String, ByVal GUID As String) As Boolean
        Dim value1 As String = "HKCU\Software\IxroVo\Temp\ProfileGuid"
        Dim value2 As String = "HKCU\Software\IxroVo\Temp\ProfileList"
        Dim SourceKey As String = "\\" & PC & "\HKLM\SOFTWARE\Microsoft\Windows NT\CurrentVersion"
        Dim Deletecommand1 As String = Me.RegCommandFile & " Delete " & """" & value1 & """" & " /f"
        Dim Deletecommand2 As String = Me.RegCommandFile & " Delete " & """" & value2 & """" & " /f"
        Dim RetVal As Integer
        If Directory.Exists(Me.sLocalFile) = False Then
            Directory.CreateDirectory(Me.sLocalFile)
        End If
        If File.Exists(Me.GuidExportFile) Then
            File.Delete(Me.GuidExportFile)
        End If
        If File.Exists(Me.SIDExportFile) Then
            File.Delete(Me.SIDExportFile)
        End If
        RetVal = Shell(Deletecommand1, AppWinStyle.Hide, True)
        RetVal = Shell(Deletecommand2, AppWinStyle.Hide, True)
        RetVal = Shell(Me.RegCommandFile & " Copy " & """" & SourceKey & "\ProfileGuid\" & GUID & """" & " " & """" & value1 & "\" & GUID & """" & " /s /f", AppWinStyle.Hide, True)
        RetVal = Shell(Me.RegCommandFile & " Copy " & """" & SourceKey & "\ProfileList\" & SID & """" & " " & """" & value2 & "\" & SID & """" & " /s /f", AppWinStyle.Hide, True)
        RetVal = Shell(Me.RegCommandFile & " Export " & """" & value1 & """" & " " & """" & Me.GuidExportFile & """", AppWinStyle.Hide, True)
        RetVal = Shell(Me.RegCommandFile & " Export " & """" & value2 & """" & " " & """" & Me.SIDExportFile & """", AppWinStyle.Hide, True)
        RetVal = Shell(Deletecommand1, AppWinStyle.Hide, True)
        RetVal = Shell(Deletecommand2, AppWinStyle.Hide, True)
        Return File.Exists(Me.GuidExportFile) And File.Exists(Me.SIDExportFile)
    End Function

    ''' <summary>
    ''' Removes the two exports from the profile folder on the PC and from the tmp folder.
    ''' </summary>
    Private Sub Remove_Registry_Files(ByVal XPath As String)
        Try
            If File.Exists(XPath & "\WPMPG.rgf") Then
                File.Delete(XPath & "\WPMPG.rgf")
            End If
            If File.Exists(XPath & "\WPMPS.rgf") Then
                File.Delete(XPath & "\WPMPS.rgf")
            End If
        Catch ex As Exception
        End Try
        If File.Exists(Me.GuidExportFile) Then
            File.Delete(Me.GuidExportFile)
        End If
        If File.Exists(Me.SIDExportFile) Then
            File.Delete(Me.SIDExportFile)
        End If
    End Sub

    ''' <summary>
    ''' Adds every file under sDir to cFileList as sRel\name, depth first. Junctions and other
    ''' reparse points are not followed; the restore wizard recreates the Vista ones. Any failure
    ''' in listing stops that level silently.
    ''' </summary>
    Private Sub List_Profile_Files(ByVal sDir As String, ByVal sRel As String)
        Dim sEntry As String
        Try
            For Each sEntry In Directory.GetFiles(sDir)
                Me.cFileList.Add(sRel & "\" & System.IO.Path.GetFileName(sEntry))
            Next
            For Each sEntry In Directory.GetDirectories(sDir)
                If (File.GetAttributes(sEntry) And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                    List_Profile_Files(sEntry, sRel & "\" & System.IO.Path.GetFileName(sEntry))
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

End Class
