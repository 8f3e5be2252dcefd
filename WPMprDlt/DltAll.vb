Imports System.IO, System, System.Text, System.Security.Permissions, System.Collections
Imports System.Runtime, System.Runtime.InteropServices, Microsoft.Win32, System.Threading
''' <summary>
''' Deletes the user profiles listed in a selection file from remote computers, one at a time, on a
''' background thread, reporting progress in ListView1 and the counter labels. The form's Load and
''' Shown handlers prepare defaults and the Vista exclusion list, then start oThread, which runs
''' Start_Operations. For each profile, Delete_Profiles checks that the user is not logged on,
''' removes the ProfileGuid and ProfileList registry keys, and maps the profile path to an
''' administrative share. Create_Manifest then lists and deletes the files, rmdir removes the
''' folders, and Rescan_Profile checks what remains and updates the inventory database. The methods
''' pass outcomes through shared fields: bAccess, bOpenFile, bLostConnection, bManifestComplete,
''' bRegValues, and ItemCount, which locates the current row.
''' </summary>
Public Class DltAll
    ''' <summary>
    ''' These paths all sit under the application startup folder. Load_Defaults sets the selection
    ''' and database paths, and Create_Manifest sets ManifestFile, xpdFile and xpdExpand each time
    ''' it runs.
    ''' </summary>
    Friend sWorkingDirectory As String, ProfileSelectionFile As String, ManifestFile As String, _
            TempFile As String, LogFile As String, xpdFile As String, xpdExpand As String, _
            DBLocation As String, DataSource As String
    ''' <summary>
    ''' One connection and one recordset are shared by Load_Vista_Exclusions and Rescan_Profile.
    ''' Each method configures, opens and closes them itself, so only one query is open at a time.
    ''' </summary>
    Friend ObjConn As New ADODB.Connection, ObjRS As New ADODB.Recordset
    ''' <summary>
    ''' strRequest1 feeds Load_Vista_Exclusions. Rescan_Profile uses strRequest5 to update the
    ''' machine row and strRequest3 to delete or reset the profile row.
    ''' </summary>
    Friend strRequest1 As String = "SELECT * FROM PMDB.[VISTA]"
    Friend strRequest2 As String = "SELECT * FROM PMDB.[PROFILEEXCLUSIONS]"
    Friend strRequest3 As String = "SELECT * FROM PMDB.[PROFILES]"
    Friend strRequest4 As String = "SELECT * FROM PMDB.[USERS]"
    Friend strRequest5 As String = "SELECT * FROM PMDB.[MACHINES]"
    ''' <summary>
    ''' Filled from the first column of the VISTA table. When the target reports Vista, each entry
    ''' is appended to the profile's share path to build VistaPath.
    ''' </summary>
    Friend VistaExclusions As New Collection()
    ''' <summary>
    ''' These are 1-based collections filled in step by Load_File_Information, so index X in
    ''' MACHINE, PATH, USERNAME, SID and GUID describes the same selection line. cManifest holds the
    ''' file paths for the current profile only and is cleared on every Create_Manifest call.
    ''' </summary>
    Friend MACHINE As New Collection, PATH As New Collection, _
            VistaPath As New Collection, _
            USERNAME As New Collection, SID As New Collection, GUID As New Collection, _
            cManifest As New Collection
    Friend MyRegKey As RegistryKey, RegKeyString1 As String, RegKeyString2 As String, _
           RegKeyString3 As String
    ''' <summary>
    ''' Set to the current date in Load_Defaults and written to the database in short-date form.
    ''' </summary>
    Friend TODAYSDATE As DateTime = Nothing
    ''' <summary>
    ''' MachineCount and MachinesRemaining both start at ProfileCount, and Delete_Profiles
    ''' decrements MachinesRemaining as each profile finishes. ItemCount is the row count of
    ''' ListView1 after the current row is added, so ItemCount - 1 indexes that profile's row.
    ''' </summary>
    Friend MachineCount As Integer, MachinesRemaining As Integer, MachinesSuccessful As Integer, _
           ProfileCount As Integer, ItemCount As Integer
    ''' <summary>
    ''' bAccess is set by Delete_Profiles and decides whether Rescan_Profile runs. bOpenFile is
    ''' reset per profile and set by Create_Manifest when a file stays locked, or by
    ''' Delete_Profiles when the folder outlives rmdir; it selects the database branch in
    ''' Rescan_Profile. bLostConnection and bManifestComplete come from
    ''' Create_Manifest, and bRegValues comes from Rescan_Profile.
    ''' </summary>
    Friend bAccess As Boolean, bVistaLoaded As Boolean, bVista As Boolean, bFileSystem As Boolean, _
           bRegValues As Boolean, bLostConnection As Boolean, bManifestComplete As Boolean, _
           bOpenFile As Boolean
    ''' <summary>
    ''' The thread is created with the form and started once in DltAll_Shown; a Thread object cannot
    ''' be started a second time.
    ''' </summary>
    Friend oThread As New Thread(AddressOf Start_Operations)
    ''' <summary>
    ''' Runs on every close. Closing an already closed ADO connection raises an error, which is
    ''' ignored. Any running worker is aborted, and the selection file handed to this wizard is
    ''' removed.
    ''' </summary>
    Private Sub DltAll_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
    Handles Me.FormClosing
        Try
            ObjConn.Close()
        Catch ex As Exception

        End Try
        Try
            If oThread.IsAlive = True Then
                oThread.Abort()
            End If
        Catch
        End Try
        If File.Exists(ProfileSelectionFile) = True Then
            File.Delete(ProfileSelectionFile)
        End If

    End Sub
    Private Sub DltAll_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Load_Defaults()
    End Sub
    ''' <summary>
    ''' Exclusions load on the UI thread before the worker starts, so bVistaLoaded is normally True
    ''' when Start_Operations checks it. If loading exits early, the worker reruns Load_Defaults and
    ''' the load.
    ''' </summary>
    Private Sub DltAll_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Load_Vista_Exclusions()
        oThread.Start()
    End Sub
    Private Sub Load_Defaults()
        ' Start_Operations hands itself from the worker thread to the form's thread, which alone
        ' sets label, button and list properties; this setting no longer comes into play.
        Control.CheckForIllegalCrossThreadCalls = False
        sWorkingDirectory = Application.StartupPath
        ' Selection file read by Load_File_Information; deleted by Close, Cancel and FormClosing.
        ProfileSelectionFile = sWorkingDirectory & "\DelProf.tmp"
        ProfileCount = 0
        DBLocation = sWorkingDirectory & "\pmdb.mdb"
        DataSource = "Data Source=" & DBLocation
        TODAYSDATE = Today
        bAccess = False
        bFileSystem = False
        bRegValues = False
        bVistaLoaded = False
        bVista = False
        bLostConnection = False
        bOpenFile = False
        ToolStripStatusLabel1.Text = "PC Profile Delete Wizard - Page 1"
        ToolStripProgressBar1.Visible = False
        ListView1.Items.Clear()
        cmdClose.Visible = False
    End Sub
    ''' <summary>
    ''' Reads every row of the VISTA table into VistaExclusions. An empty table shows a critical
    ''' message and closes the form.
    ''' </summary>
    Private Sub Load_Vista_Exclusions()
        Dim NumRecs As Integer = 0
        With ObjConn
            .ConnectionTimeout = 30
            .CommandTimeout = 30
            .Provider = "Microsoft.Jet.OLEDB.4.0"
            .ConnectionString = DataSource
        End With
        ObjConn.Open()
        ObjRS.Open(strRequest1, ObjConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
        ' If MoveFirst raises, the error text is shown and the method closes the connection and
        ' returns with bVistaLoaded still False.
        Try
            ObjRS.MoveFirst()
        Catch ex As Exception
            MsgBox(ex.ToString)
            ObjRS.Close()
            ObjConn.Close()
            Exit Sub
        End Try
        ' First pass only counts records; the cursor is then rewound so the second pass can read
        ' them.
        Do Until ObjRS.EOF
            ObjRS.MoveNext()
            NumRecs = NumRecs + 1
        Loop
        Try
            ObjRS.MoveFirst()
        Catch ex As Exception
            MsgBox(ex.ToString)
            ObjRS.Close()
            ObjConn.Close()
            Exit Sub
        End Try
        If NumRecs > 0 Then
            Do Until ObjRS.EOF
                VistaExclusions.Add(ObjRS.Fields(0).Value)
                ObjRS.MoveNext()
            Loop
        Else
            MsgBox("Vista Exclusions are missing from the Database. Contact technical support for assistance.", _
                   MsgBoxStyle.Critical, "Missing Vista Exclusions")
            ObjRS.Close()
            ObjConn.Close()
            Me.Close()
        End If
        ObjRS.Close()
        ObjConn.Close()
        ' Only reached after a full load; Start_Operations relies on this flag to skip a reload.
        bVistaLoaded = True
    End Sub
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click

        ' Same cleanup as FormClosing, done before Close, which raises FormClosing again; the
        ' File.Exists check absorbs the repeat.
        If File.Exists(ProfileSelectionFile) = True Then
            File.Delete(ProfileSelectionFile)
        End If
        Me.Close()
    End Sub
    ''' <summary>
    ''' Worker body. Loads the selection lines, then for each index X deletes that profile and, if
    ''' the machine was reachable and the user was not logged on, verifies the result. For example,
    ''' a file with three lines runs X = 1, 2, 3.
    ''' </summary>
    Private Sub Start_Operations()
        ' Started on oThread, the job hands itself to the form's thread, the only one that may change the form.
        If InvokeRequired Then Invoke(New MethodInvoker(AddressOf Start_Operations)) : Return
        If bVistaLoaded = False Then
            Load_Defaults()
            Load_Vista_Exclusions()
        End If
        Load_File_Information()
        Set_Form_Labels()
        For X As Integer = 1 To MACHINE.Count
            lblStat.Text = ""
            lblStat.Visible = False
            ' Labels show the counters as they stand before this profile is processed.
            lblSelected.Text = "Profiles Selected=" & MachineCount.ToString()
            lblRemaining.Text = "Profiles Remaining=" & MachinesRemaining.ToString()
            lblSuccessful.Text = "Profiles Deleted=" & MachinesSuccessful.ToString()
            ' Cleared per profile so a locked file or a lost connection on one machine does not
            ' affect the next profile.
            bOpenFile = False
            bLostConnection = False
            Delete_Profiles(MACHINE(X), PATH(X), USERNAME(X), SID(X), GUID(X))
            ' bAccess is False only when the registry connection failed, the user was logged on, the
            ' profile path had no drive or the manifest failed, so those profiles skip verification
            ' and database changes.
            If bAccess = True Then
                ListView1.Items(ItemCount - 1).SubItems(2).Text = "Verifying Deletion"
                Rescan_Profile(MACHINE(X), SID(X), PATH(X), GUID(X))
            End If
        Next
        ' The Close button appears only once every profile has been counted off MachinesRemaining.
        If MachinesRemaining = 0 Then
            cmdCancel.Visible = False
            cmdClose.Enabled = True
            cmdClose.Visible = True
            lblStat.Visible = False
            Me.Update()
        End If
        
    End Sub
    Private Sub Load_File_Information()
        If File.Exists(ProfileSelectionFile) = True Then
            Try
                ' Legacy file number 1 is also used by Create_Manifest; each method closes it
                ' before the other opens it.
                FileSystem.FileOpen(1, ProfileSelectionFile, OpenMode.Input)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Profile Delete File Error")
                cmdClose.Enabled = True
                Exit Sub
            End Try
            While Not EOF(1)
                Dim Line As String = LineInput(1)
                Dim Items As Array = Split(Line, ";")
                MACHINE.Add(Items(0))
                PATH.Add(Items(1))
                USERNAME.Add(Items(2))
                SID.Add(Items(3))
                GUID.Add(Items(4))
                ProfileCount = ProfileCount + 1

            End While
            FileSystem.FileClose(1)
        End If
    End Sub
    Private Sub Set_Form_Labels()
        ' Both counters start from the number of lines read.
        MachineCount = ProfileCount
        MachinesRemaining = ProfileCount
    End Sub
    ''' <summary>
    ''' Handles one profile. It adds a list row, connects to HKLM and HKU on the machine, and stops
    ''' if the SID is loaded. It deletes the GUID and SID keys when they are known and converts the
    ''' path to a share path. If the folder exists, it runs Create_Manifest and then rmdir. Each
    ''' exit sets the row status and most update the counters.
    ''' </summary>
    Private Sub Delete_Profiles(ByVal PC As String, ByVal ProfPath As String, ByVal User As String, _
                                ByVal SID As String, ByVal GUID As String)
        lblStat.Text = ""
        lblStat.Visible = True
        Dim CMD As String, MachineName As String, ProfilePath As String, ProfileUser As String, _
             SIDS As String, GUIDS As String, ProfileSIDS As String, ProfileGUID As String, _
             rInst As RegistryKey, PathSystem As String, CurPath As Array, _
             ProfName As String, bSIDS As Boolean = False, bGUID As Boolean = False, _
             bVista As Boolean = False, Deleted As Integer, URegKeys As Array = Nothing, _
             PmjrVer As String, MjrVer As Integer = 0, Logged As Integer = 0
        ' Starts True; set False only by the connection failure, logged-on and manifest-failed
        ' exits, which makes Start_Operations skip Rescan_Profile.
        bAccess = True
        MachineName = PC
        ProfilePath = ProfPath
        ProfileUser = User
        SIDS = SID
        GUIDS = GUID
        ItemCount = 0
        ' "Unknown" in the selection file means the key is not known, so its deletion step is
        ' skipped.
        If SIDS = "Unknown" Then
            bSIDS = False
        Else
            bSIDS = True
            ProfileSIDS = SIDS
        End If
        If GUIDS = "Unknown" Then
            bGUID = False
        Else
            bGUID = True
            ProfileGUID = GUIDS
        End If
        ' The new row holds machine name, user name and status; the status column (sub-item 2) is
        ' overwritten as each step runs.
        ListView1.Items.Add(MachineName)
        ItemCount = ListView1.Items.Count
        ListView1.Items(ItemCount - 1).SubItems.Add(ProfileUser)
        ListView1.Items(ItemCount - 1).SubItems.Add("Attaching to Registry")
        ListView1.SelectedItems.Clear()
        ListView1.Items(ItemCount - 1).Selected = True
        ListView1.Items(ItemCount - 1).Focused = True
        ListView1.Items(ItemCount - 1).EnsureVisible()
        ListView1.Select()
        Me.Update()
        Try
            ' Opening the remote HKLM hive requires the Remote Registry service on the target and
            ' sufficient rights; any failure ends this profile as "Failed to connect".
            rInst = RegistryKey.OpenRemoteBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, MachineName)
            bAccess = True
        Catch ex As Exception
            ListView1.Items(ItemCount - 1).SubItems(2).Text = "Failed to connect"
            MachinesRemaining = MachinesRemaining - 1
            lblRemaining.Text = "Profiles Remaining=" & MachinesRemaining.ToString()
            bAccess = False
            Me.Update()
            Exit Sub
        End Try
        If bAccess = True Then
            Try
                ' HKEY_USERS subkey names are the SIDs of loaded user hives, so a match means the
                ' profile is in use. If the listing fails, URegKeys stays Nothing and the check is
                ' skipped.
                URegKeys = RegistryKey.OpenRemoteBaseKey(Microsoft.Win32.RegistryHive.Users, MachineName).GetSubKeyNames()
            Catch ex As Exception

            End Try
            If URegKeys IsNot Nothing AndAlso URegKeys.Length > 0 Then
                For Y As Integer = 0 To URegKeys.Length - 1
                    If SIDS = URegKeys(Y) Then
                        ListView1.Items(ItemCount - 1).SubItems(2).Text = "User logged on-Aborted"
                        MachinesRemaining = MachinesRemaining - 1
                        lblRemaining.Text = "Profiles Remaining=" & MachinesRemaining.ToString()
                        bAccess = False
                        Me.Update()
                        Exit Sub
                    End If
                Next
            End If
            ' The product name is read only to set the local bVista. The field of the same name is
            ' not touched here.
            MyRegKey = rInst.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion")
            PmjrVer = MyRegKey.GetValue("ProductName")
            If PmjrVer.Contains("Vista") Then
                bVista = True
            End If
            If bGUID = True Then
                ListView1.Items(ItemCount - 1).SubItems(2).Text = "Attached to Registry"
                Me.Update()
                ' A string comparison with an empty string; any non-empty GUID passes.
                If ProfileGUID > "" Then
                    Try
                        ' Removes the whole ProfileGuid entry for this GUID. Errors such as a
                        ' missing key are ignored, leaving the status at "Attached to Registry".
                        RegistryKey.OpenRemoteBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, MachineName). _
                            DeleteSubKeyTree("SOFTWARE\Microsoft\Windows NT\CurrentVersion\ProfileGuid\" & ProfileGUID)
                        MyRegKey.Close()
                        ListView1.Items(ItemCount - 1).SubItems(2).Text = "Deleted GUID Value"
                        Me.Update()
                    Catch ex As Exception

                    End Try
                End If
            End If
            If bSIDS = True Then
                Try
                    ' Removes the ProfileList entry for the SID. A failure is reported as a
                    ' missing key rather than aborting the profile.
                    RegistryKey.OpenRemoteBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, MachineName). _
                        DeleteSubKeyTree("SOFTWARE\Microsoft\Windows NT\CurrentVersion\ProfileList\" & ProfileSIDS)
                    ListView1.Items(ItemCount - 1).SubItems(2).Text = "Profile Reg Keys Deleted"
                    Me.Update()
                Catch ex As Exception
                    ListView1.Items(ItemCount - 1).SubItems(2).Text = "SID Key does not exist"

                    Me.Update()
                End Try
            End If
            PathSystem = ProfilePath
            CurPath = Split(PathSystem, ":")
            If CurPath.Length > 1 Then
                ProfilePath = "\\" & MachineName & "\" & CurPath(0) & "$" & CurPath(1)
            Else
                MachinesRemaining = MachinesRemaining - 1
                MsgBox("Invalid Profile Path", MsgBoxStyle.Critical, "Bad Profile Path")
                ListView1.Items(ItemCount - 1).SubItems(2).Text = "Aborted-Invalid Profile Path"
                bAccess = False
                Me.Update()
                Exit Sub
            End If
            ListView1.Items(ItemCount - 1).SubItems(2).Text = "Getting File System Info"
            Me.Update()
            If bVista = True Then
                For y As Integer = 1 To VistaExclusions.Count
                    VistaPath.Add((ProfilePath & VistaExclusions(y)))
                Next
            End If
            ' rmdir /S /Q removes the folder tree without prompting. The quotes keep paths with
            ' spaces intact.
            CMD = Environment.SystemDirectory & "\cmd.exe /c rmdir " & Chr(34) & ProfilePath & Chr(34) & " /S /Q"
            lblStat.Text = ""
            lblStat.Visible = True
            ' If the share path cannot be seen, only the registry work counts and no file deletion
            ' is attempted.
            If Directory.Exists(ProfilePath) = True Then
                ListView1.Items(ItemCount - 1).SubItems(2).Text = "Creating Manifest"
                Me.Update()
                Create_Manifest(ProfilePath)
                lblStat.Text = ""
                lblStat.Visible = False
                ' Folders are removed only after Create_Manifest finished its file pass without
                ' losing the connection.
                If bManifestComplete = True And bLostConnection = False Then
                    ListView1.Items(ItemCount - 1).SubItems(2).Text = "Deleting Folders"
                    Me.Update()
                    ' With Wait set to True, Shell blocks until cmd.exe exits and then returns 0,
                    ' not rmdir's exit code, so a profile folder still there afterwards marks the
                    ' profile as not fully removed (bOpenFile).
                    Deleted = Shell(CMD, AppWinStyle.Hide, True)
                    If Directory.Exists(ProfilePath) Then bOpenFile = True
                    If Deleted = 0 Then
                        ListView1.Items(ItemCount - 1).SubItems(2).Text = "Rescanning Machine"
                        Me.Update()
                        If bOpenFile = False Then
                            ListView1.Items(ItemCount - 1).SubItems(2).Text = "Profile Deleted Successfully"
                            Me.Update()
                            MachinesRemaining = MachinesRemaining - 1
                            MachinesSuccessful = MachinesSuccessful + 1
                            lblRemaining.Text = "Profiles Remaining=" & MachinesRemaining.ToString()
                            lblSuccessful.Text = "Profiles Deleted=" & MachinesSuccessful.ToString()
                        ElseIf bOpenFile = True Then
                            ' A locked file seen during the manifest pass is reported, but the
                            ' profile is still counted as deleted.
                            MsgBox("Not all Profile Folders could be removed from the Target Machine.", MsgBoxStyle.Exclamation, "Profile Folder Deletion")
                            bOpenFile = True
                            ListView1.Items(ItemCount - 1).SubItems(2).Text = "Rescanning Machine"
                            Me.Update()
                            If bOpenFile = True Then
                                ListView1.Items(ItemCount - 1).SubItems(2).Text = "Profile Deleted-Folders Remain"
                            End If
                            If bRegValues = True Then
                                ListView1.Items(ItemCount - 1).SubItems(2).Text = "Profile Deleted-Some Reg Values Remain"
                            End If
                            Me.Update()
                            MachinesRemaining = MachinesRemaining - 1
                            MachinesSuccessful = MachinesSuccessful + 1
                            lblRemaining.Text = "Profiles Remaining=" & MachinesRemaining.ToString()
                            lblSuccessful.Text = "Profiles Deleted=" & MachinesSuccessful.ToString()
                        End If
                    End If
                Else
                    ' Reached when the manifest step did not complete or the connection dropped;
                    ' the profile is counted off, not as deleted, rmdir is not run and its rows
                    ' stay in the database.
                    ListView1.Items(ItemCount - 1).SubItems(2).Text = "Manifest Failed"
                    Me.Update()
                    MachinesRemaining = MachinesRemaining - 1
                    bAccess = False
                    lblRemaining.Text = "Profiles Remaining=" & MachinesRemaining.ToString()
                    lblSuccessful.Text = "Profiles Deleted=" & MachinesSuccessful.ToString()
                    Exit Sub
                End If
            Else
                If bRegValues = True Then
                    ListView1.Items(ItemCount - 1).SubItems(2).Text = "Profile Deleted-Some Reg Values Remain"
                Else
                    ListView1.Items(ItemCount - 1).SubItems(2).Text = "Profile Deleted Successfully"
                    Me.Update()
                End If
                MachinesRemaining = MachinesRemaining - 1
                MachinesSuccessful = MachinesSuccessful + 1
                lblRemaining.Text = "Profiles Remaining=" & MachinesRemaining.ToString()
                lblSuccessful.Text = "Profiles Deleted=" & MachinesSuccessful.ToString()
            End If
        End If
    End Sub
    'http://msdn2.microsoft.com/en-us/library/bb5zt5sf(vs.71).aspx
    Public Sub GetDirectories(ByVal StartPath As String, ByRef DirectoryList As ArrayList)
        ' Recursively collects every subdirectory under StartPath, depth first, into
        ' DirectoryList. A level's children are added before its descendants.
        Dim Dirs() As String

        Try
            Dirs = Directory.GetDirectories(StartPath)
            DirectoryList.AddRange(Dirs)
        Catch ex As Exception
            ' The lost-connection cases are recognised only by English exception message text. Any
            ' other error just stops descent at that level, leaving the list partial.
            If UCase(ex.Message).Contains(UCase("network path was not found")) = True Then
                bLostConnection = True

                Exit Sub
            End If
            If UCase(ex.Message).Contains(UCase("find a part of the path")) = True Then
                bLostConnection = True

                Exit Sub
            End If
            If UCase(ex.Message).Contains(UCase("no longer valid")) = True Then
                bLostConnection = True

                Exit Sub
            End If
            Exit Sub
        End Try
        For Each Dir As String In Dirs
            GetDirectories(Dir, DirectoryList)
        Next
    End Sub
    'The user doing the deletion must be logged on and also have operator and admin rights
    Private Sub Create_Manifest(ByVal Path2Get As String)
        ' Lists every file in the profile with a copy tool, writes the full paths to the manifest,
        ' then deletes each file. This local ItemCount hides the field but holds the same row
        ' count, so ItemCount - 1 is still the current row.
        Dim ManifestEntries As String = "", File2Delete As String = "", Line As String = "", Item As String = "", Items As Array, _
        sTmpManifest As String, sManifest As String, xpdCMD As String, fstr As FileStream, FS As StreamWriter, tmppath As String, _
        xpdReturn As Integer, ItemCount As Integer = ListView1.Items.Count, ProfileDir As String
        cManifest.Clear()
        ManifestFile = sWorkingDirectory & "\ProfManifest.man"
        sTmpManifest = sWorkingDirectory & "\ProfManifest.tmp"
        tmppath = sWorkingDirectory & "\tmp"
        xpdFile = sWorkingDirectory & "\WPMRC.xpd"
        xpdExpand = tmppath & "\Robocopy.exe"
        ProfileDir = Path2Get
        ' tmppath is created if absent. The copy tool is run from there and removed afterwards, so
        ' the folder can be deleted empty.
        If Directory.Exists(tmppath) = True Then
        Else
            Directory.CreateDirectory(tmppath)
        End If
        If File.Exists(ManifestFile) Then
            File.Delete(ManifestFile)
        End If
        If File.Exists(sTmpManifest) Then
            File.Delete(sTmpManifest)
        End If
        ' WPMRC.xpd is copied to tmp\Robocopy.exe as the listing tool. Without it the whole
        ' manifest step aborts with bManifestComplete False.
        If File.Exists(xpdFile) = True Then
            If File.Exists(xpdExpand) = False Then
                File.Copy(xpdFile, xpdExpand)
            End If
        Else
            MsgBox("Missing Manifest Process File. Operation Aborted!", MsgBoxStyle.Critical, "Process File Missing")
            cmdCancel.Visible = False
            cmdClose.Visible = True
            bManifestComplete = False
            Exit Sub
        End If
        ' Robocopy with /L only lists and copies nothing, so the destination is never written. /E
        ' walks all subfolders, /R:1 /W:1 allow one retry after one second, and /XJ skips
        ' junctions. /XD excludes Temporary Internet Files, and /V /FP /LOG write verbose
        ' full-path lines to ManifestFile.
        xpdCMD = xpdExpand & " " & Chr(34) & ProfileDir & Chr(34) & " " & Chr(34) & sWorkingDirectory & Chr(34) & " /E /R:1 /W:1 /XJ /XD " & Chr(34) & "Temporary Internet Files" & Chr(34) & " /L /V /FP /LOG:" & Chr(34) & ManifestFile & Chr(34)
        xpdReturn = Shell(xpdCMD, AppWinStyle.Hide, True)
        ' Only exit code 0 is accepted; any other code removes the tool, tmp folder and manifest
        ' files and returns.
        If xpdReturn = 0 Then
            ListView1.Items(ItemCount - 1).SubItems(2).Text = "Manifest Created"
            Me.Update()
        Else
            ListView1.Items(ItemCount - 1).SubItems(2).Text = "Manifest Failed"
            Me.Update()
            If File.Exists(xpdExpand) = True Then
                File.Delete(xpdExpand)
            End If
            If Directory.Exists(tmppath) = True Then
                Directory.Delete(tmppath)
            End If
            If File.Exists(ManifestFile) = True Then
                File.Delete(ManifestFile)
            End If
            If File.Exists(sTmpManifest) = True Then
                File.Delete(sTmpManifest)
            End If
            bManifestComplete = False
            Exit Sub
        End If
        ListView1.Items(ItemCount - 1).SubItems(2).Text = "Verifying Manifest"
        Me.Update()
        If File.Exists(xpdExpand) Then
            File.Delete(xpdExpand)
        End If
        ' Filtered paths go to sTmpManifest, which later replaces the raw log.
        fstr = New FileStream(sTmpManifest, FileMode.Create)
        FS = New StreamWriter(fstr)
        FileSystem.FileOpen(1, ManifestFile, OpenMode.Input)
        While Not EOF(1)
            ManifestEntries = LineInput(1)
            ' A retry-limit error anywhere in the log marks the manifest incomplete, so
            ' Delete_Profiles will not run rmdir.
            If ManifestEntries.Contains("ERROR: RETRY LIMIT EXCEEDED") Then
                bManifestComplete = False
                FileClose(1)
                FS.Close()
                fstr.Close()
                Exit Sub
            End If
            If ManifestEntries.Contains("New File") Then
                File2Delete = ManifestEntries
                Items = Split(File2Delete, "\\")
                If Items.Length = 2 Then
                    FS.WriteLine("\\" & Items(1))
                    cManifest.Add("\\" & Items(1))
                Else
                    ListView1.Items(ItemCount - 1).SubItems(2).Text = "Invalid Manifest File"
                    Me.Update()
                    bManifestComplete = False
                    FileClose(1)
                    FS.Close()
                    fstr.Close()
                    Exit Sub
                End If
            End If
        End While
        FileClose(1)
        FS.Close()
        fstr.Close()
        If File.Exists(ManifestFile) Then
            File.Delete(ManifestFile)
        End If
        If File.Exists(sTmpManifest) Then
            ' The raw log is replaced by the filtered list, and the empty tmp folder is removed.
            File.Move(sTmpManifest, ManifestFile)
        End If
        If Directory.Exists(tmppath) Then
            Directory.Delete(tmppath)
        End If
        ListView1.Items(ItemCount - 1).SubItems(2).Text = "Manifest Complete"
        Me.Update()
        bManifestComplete = True
        ListView1.Items(ItemCount - 1).SubItems(2).Text = "Deleting Profile Filesystem"
        Me.Update()
        lblStat.Text = ""
        lblStat.Visible = True

        ' Deletes each listed file that still exists. A lost connection ends the pass at once. A
        ' locked file sets bOpenFile and the pass continues. Other errors skip that file silently.
        For X As Integer = 1 To cManifest.Count
            Line = cManifest(X)
            Item = UCase(cManifest(X))
            If File.Exists(Line) = True Then
                Try
                    lblStat.Text = "Deleting - " & Line
                    Me.Update()
                    File.Delete(Line)
                Catch ex As Exception
                    If UCase(ex.Message).Contains(UCase("find a part of the path")) = True Then
                        bLostConnection = True
                        ListView1.Items(ItemCount - 1).SubItems(2).Text = "Connection Lost"
                        Me.Update()
                        Exit Sub
                    End If
                    If UCase(ex.Message).Contains(UCase("network path was not found")) = True Then
                        bLostConnection = True
                        ListView1.Items(ItemCount - 1).SubItems(2).Text = "Connection Lost"
                        Me.Update()
                        Exit Sub
                    End If
                    If UCase(ex.Message).Contains(UCase("no longer valid")) = True Then
                        bLostConnection = True
                        ListView1.Items(ItemCount - 1).SubItems(2).Text = "Connection Lost"
                        Me.Update()
                        Exit Sub
                    End If
                    If UCase(ex.Message).Contains(UCase("cannot access the file")) = True Then
                        If File.Exists(Line) = True Then
                            bOpenFile = True
                        End If
                        ListView1.Items(ItemCount - 1).SubItems(2).Text = "File in Use"
                        Me.Update()
                        Continue For
                    End If
                End Try
            End If
        Next
        ' After the pass, both manifest files are removed, so nothing from this profile carries
        ' over to the next one.
        If File.Exists(ManifestFile) = True Then
            File.Delete(ManifestFile)
        End If
        If File.Exists(sTmpManifest) = True Then
            File.Delete(sTmpManifest)
        End If
        lblStat.Text = ""
        lblStat.Visible = False
    End Sub
    ''' <summary>
    ''' Checks the remote registry for the SID and GUID keys, checks the profile folder, then
    ''' updates the database. With no locked files, the machine row is updated and the profile row
    ''' deleted; otherwise the profile row is reset to placeholder values.
    ''' </summary>
    Private Sub Rescan_Profile(ByVal PCName As String, ByVal SIDS As String, ByVal ProfPathDeleted As String, _
                               ByVal GUIDDeleted As String)
        Dim MachineName As String, PathDeleted As String, GUIDDeleted2 As String, SIDDeleted As String, _
            rInst As RegistryKey, rInst2 As RegistryKey, ProfileExists As Boolean = False, Pcap As String, _
            strProfGuid As String, File As String, PathString As Array, ReadRegistry As Integer, _
            RegSIDDeleted As Boolean = False, RegGUIDDeleted As Boolean = False, RegValue As String
        MachineName = PCName
        SIDDeleted = SIDS
        PathDeleted = ProfPathDeleted
        GUIDDeleted2 = GUIDDeleted
        ItemCount = ListView1.Items.Count
        File = PathDeleted
        PathString = Split(File, "\")
        If PathString.Length > 0 Then
            Pcap = PathString(PathString.Length - 1)
        Else
            Pcap = "Unknown"
        End If
        ListView1.Items(ItemCount - 1).SubItems(2).Text = "Verifying"
        ' If the registry cannot be reached, the method returns before any database change.
        Try
            rInst = RegistryKey.OpenRemoteBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, MachineName)
        Catch ex As Exception
            ListView1.Items(ItemCount - 1).SubItems(2).Text = "Failed to connect to Registry"
            Exit Sub
        End Try
        ' If the key is missing, OpenSubKey returns Nothing and the following call throws.
        ' strProfGuid then stays Nothing, which VB treats as equal to "" in the test below.
        Try
            rInst2 = rInst.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\ProfileList\" & SIDDeleted)
            strProfGuid = rInst2.GetValue("GUID")
            rInst2.Close()
        Catch ex As Exception

        End Try
        If strProfGuid = "" Then
            bRegValues = False
            ListView1.Items(ItemCount - 1).SubItems(2).Text = "Registry SID Key Deleted"
        Else
            bRegValues = True
            ListView1.Items(ItemCount - 1).SubItems(2).Text = "Registry SID Key Present"
        End If
        ' bRegValues is overwritten by this second check, so its final value reflects the GUID key
        ' lookup.
        strProfGuid = ""
        Try
            rInst2 = rInst.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\ProfileGuid\" & GUIDDeleted2)
            strProfGuid = rInst2.GetValue("SIDString")
            rInst2.Close()
        Catch ex As Exception
            rInst.Close()

        End Try
        If strProfGuid = "" Then
            bRegValues = False
            ListView1.Items(ItemCount - 1).SubItems(2).Text = "Registry GUID Key Deleted"
        Else
            bRegValues = True
            ListView1.Items(ItemCount - 1).SubItems(2).Text = "Registry GUID Key Present"
        End If
        ' The folder is looked for on the PC's admin share, as Delete_Profiles removed it there.
        If Directory.Exists("\\" & MachineName & "\" & Replace(PathDeleted, ":", "$")) = True Then
            bFileSystem = True
            ListView1.Items(ItemCount - 1).SubItems(2).Text = "Some Files/Folders Remain" & Chr(34)
        Else
            bFileSystem = False
            ListView1.Items(ItemCount - 1).SubItems(2).Text = "File System Deleted"
            Me.Update()
        End If
        ' No locked files: the matching MACHINES row (field 0 equals the upper-cased name) has
        ' field 7 decremented and fields 8 and 11 stamped with today's date. The matching PROFILES
        ' row is then deleted. Matches compare against upper-cased values, so stored names and
        ' paths must be upper case.
        If bOpenFile = False Then
            DBLocation = sWorkingDirectory & "\pmdb.mdb"
            DataSource = "Data Source=" & DBLocation
            ReadRegistry = 0
            With ObjConn
                .ConnectionTimeout = 30
                .CommandTimeout = 30
                .Provider = "Microsoft.Jet.OLEDB.4.0"
                .ConnectionString = DataSource
            End With
            ObjConn.Open()
            ObjRS.Open(strRequest5, ObjConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            Try
                ObjRS.MoveFirst()
            Catch ex As Exception
                MsgBox(ex.ToString)
                ObjRS.Close()
                ObjConn.Close()
                Exit Sub
            End Try
            ' Counts records so the update loop runs only on a non-empty table.
            Do Until ObjRS.EOF
                ObjRS.MoveNext()
                ReadRegistry = ReadRegistry + 1
            Loop
            If ReadRegistry > 0 Then
                ObjRS.MoveFirst()
                Do Until ObjRS.EOF
                    If ObjRS.Fields(0).Value = UCase(MachineName) Then
                        ObjRS.Fields(7).Value = ObjRS.Fields(7).Value - 1
                        ObjRS.Fields(8).Value = FormatDateTime((TODAYSDATE), DateFormat.ShortDate)
                        ObjRS.Fields(11).Value = "Yes" & "-" & FormatDateTime((TODAYSDATE), DateFormat.ShortDate)
                        ObjRS.Update()
                        Exit Do
                    End If
                    ObjRS.MoveNext()
                Loop
            End If
            ObjRS.Close()
            ReadRegistry = 0
            ObjRS.Open(strRequest3, ObjConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            Try
                ObjRS.MoveFirst()
            Catch ex As Exception

            End Try
            Do Until ObjRS.EOF
                ObjRS.MoveNext()
                ReadRegistry = ReadRegistry + 1
            Loop
            If ReadRegistry > 0 Then
                Try
                    ObjRS.MoveFirst()
                Catch ex As Exception

                End Try
                Do Until ObjRS.EOF
                    If ObjRS.Fields(1).Value = UCase(MachineName) And ObjRS.Fields(5).Value = UCase(PathDeleted) Then
                        ' Argument 1 is the ADO value for deleting only the current record.
                        ObjRS.Delete((1))
                        ObjRS.Update()
                        Exit Do
                    End If
                    ObjRS.MoveNext()
                Loop
            End If
            ObjRS.Close()
            ObjConn.Close()
        Else
            DBLocation = sWorkingDirectory & "\pmdb.mdb"
            DataSource = "Data Source=" & DBLocation
            ReadRegistry = 0
            With ObjConn
                .ConnectionTimeout = 30
                .CommandTimeout = 30
                .Provider = "Microsoft.Jet.OLEDB.4.0"
                .ConnectionString = DataSource
            End With
            ObjConn.Open()
            ObjRS.Open(strRequest3, ObjConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            Try
                ObjRS.MoveFirst()
            Catch ex As Exception

            End Try
            Do Until ObjRS.EOF
                ObjRS.MoveNext()
                ReadRegistry = ReadRegistry + 1
            Loop
            If ReadRegistry > 0 Then
                Try
                    ObjRS.MoveFirst()
                Catch ex As Exception

                End Try
                Do Until ObjRS.EOF
                    If ObjRS.Fields(1).Value = UCase(MachineName) And ObjRS.Fields(5).Value = UCase(PathDeleted) Then
                        ObjRS.Fields(2).Value = "Unknown"
                        ObjRS.Fields(3).Value = "Unknown"
                        ObjRS.Fields(4).Value = Pcap
                        ObjRS.Fields(5).Value = PathDeleted
                        ObjRS.Fields(6).Value = 0.0
                        ObjRS.Fields(7).Value = "Unknown"
                        ObjRS.Fields(8).Value = "Unknown"
                        ObjRS.Fields(9).Value = "Unknown"
                        ObjRS.Fields(10).Value = "Invalid Profile-Reg Keys Missing"
                        ObjRS.Fields(11).Value = "1/1/1601"
                        ObjRS.Fields(12).Value = FormatDateTime(TODAYSDATE, DateFormat.ShortDate)
                        ObjRS.Fields(13).Value = "Unknown"
                        ObjRS.Fields(14).Value = "Unknown"
                        ObjRS.Update()
                        Exit Do
                    End If
                    ObjRS.MoveNext()
                Loop
            End If
            ObjRS.Close()
            ObjConn.Close()
        End If
        ' The final status depends only on bOpenFile, replacing the registry and folder messages
        ' set above.
        If bOpenFile = True Then
            ListView1.Items(ItemCount - 1).SubItems(2).Text = "Profile Deleted-Files Remain"
            Me.Update()
        End If
        If bOpenFile = False Then
            ListView1.Items(ItemCount - 1).SubItems(2).Text = "Profile Successfully Deleted"
            Me.Update()
        End If

    End Sub
    ''' <summary>
    ''' Closes the database, aborts the worker and removes the selection file. Me.Close then raises
    ''' FormClosing, which repeats these steps; the Try blocks and File.Exists check absorb the
    ''' repeat.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            ObjConn.Close()
        Catch ex As Exception

        End Try
        Try
            If oThread.IsAlive = True Then
                oThread.Abort()
            End If
        Catch

        End Try
        If File.Exists(ProfileSelectionFile) = True Then
            File.Delete(ProfileSelectionFile)
        End If
        Me.Close()
    End Sub
End Class
