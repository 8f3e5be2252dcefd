Imports System.Runtime.InteropServices
Imports System.IO


Partial Public Class ProScnFrm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Scans one remote machine's registered user profiles and records each one with its type,
    ''' user, size and last use. It opens the remote HKLM hive and reads every ProfileList subkey
    ''' into a set of 1-based collections that must stay index-aligned (reg, reg2 to reg5,
    ''' Profile_type, tmparray, allusers, and later UserDomain and FLSystem). It then drops excluded
    ''' profiles and resolves domain GUIDs against ADGUID and ADFULLNAME. Each local profile folder
    ''' goes through Create_Manifest to get a size, and one row per profile is written to SW1, a
    ''' count row to SW2 and failure rows to SW3. Every exit path closes all three writers before
    ''' calling Update_DB and Update_Profile_Count.
    ''' </summary>
    Private Sub Scan_Registry(ByVal PC2Scan As String)


        Dim PrRgNames As Array
        ' Upper-case name fragments of shared or default profile folders; they are matched as
        ' substrings against AllFolderNames further down.
        Dim alluserfolders As New Collection
        ' Profile size in megabytes, the byte count divided by 1024 twice; reset to 0 for each
        ' profile.
        Dim thousandbase As Double
        Dim bFirstLoop As Boolean
        Dim sc As Array
        Dim rc As Array
        Dim FolderInfo As Array
        Dim lastfolder As String
        Dim iExist As Boolean
        Dim batchconnect As Boolean
        Dim alluserfound As Boolean
        Dim badfolders As New Collection
        ' reg holds the ProfileList subkey names, reg2 the last path segment of each
        ' ProfileImagePath, reg3 that segment up to its first dot, reg4 the upper-cased Guid value
        ' or "", and reg5 "Domain User" or "Local User".
        Dim reg As Collection
        Dim reg2 As Collection
        Dim reg3 As Collection
        Dim reg4 As Collection
        Dim reg5 As Collection


        reg = New Collection
        reg2 = New Collection
        reg3 = New Collection
        reg4 = New Collection
        reg5 = New Collection

        ' UserDomain and FLSystem are filled only after exclusions, so they line up with the
        ' already-filtered collections; Profile_type holds the upper-cased CentralProfile path or
        ' "No".
        Dim UserDomain As Collection
        Dim Profile_type As Collection
        Dim FLSystem As Collection
        Dim FileInfo As System.IO.FileInfo
        Dim tstr As String
        Dim tstr2 As String
        Dim tstr3 As String
        Dim tstr4 As String
        Dim rkey As RegistryKey
        Dim skey As RegistryKey
        Dim FileCreationDateTime As DateTime
        Dim foldername As String
        Dim cnt As Integer
        Dim tstr5 As String
        Dim tstr6 As String
        Dim getIndex As Integer
        ' tmparray holds "Roaming Profile" or "Local Profile" for each entry and decides which
        ' branch of the main loop runs.
        Dim tmparray As Collection
        ' allusers holds each upper-cased ProfileImagePath, for example "C:\USERS\ABC".
        Dim allusers As Collection

        tmparray = New Collection
        UserDomain = New Collection
        Profile_type = New Collection
        FLSystem = New Collection
        allusers = New Collection

        tstr4 = ""
        lastfolder = ""
        foldername = PC2Scan
        bFirstLoop = False
        batchconnect = False
        iExist = False

        ' AllFolderNames and FoldersRun are class-level, so they are cleared here to keep the
        ' previous machine's folders out of this scan.
        AllFolderNames.Clear()
        FoldersRun.Clear()


        TotalProfileCount = 0
        alluserfound = False

        alluserfolders.Add("DEFAULT USER")
        alluserfolders.Add("ALL USERS")
        alluserfolders.Add("DEFAULT")
        alluserfolders.Add("PUBLIC")

        ' FileMode.Create truncates any existing file; SW1 gets the profile rows, SW2 the profile
        ' count row and SW3 a failure row.
        FS1 = New FileStream(TempFile, FileMode.Create)
        SW1 = New IO.StreamWriter(FS1)
        FS2 = New FileStream(ProfileCountFile, FileMode.Create)
        SW2 = New IO.StreamWriter(FS2)
        FS3 = New FileStream(TempFile2, FileMode.Create)
        SW3 = New IO.StreamWriter(FS3)

        ' Adds the machine's row; its columns are machine name, profile folder and status, so
        ' sub-items 1 and 2 are created right after.
        ListView1.Items.Add(foldername)


        With ListView1
            cnt = .Items.Count()
            .Items(cnt - 1).SubItems.Add("")
            .Items(cnt - 1).SubItems.Add("Scanning Registry")
            'make last row selected and focused
            .SelectedItems.Clear()
            .Items(cnt - 1).Selected = True
            .Items(cnt - 1).Focused = True
            .Items(cnt - 1).EnsureVisible()
            .Select()
        End With
        ' Me.Update repaints straight away, so the status text appears while this long method
        ' keeps the thread busy.
        Me.Update()

        Try
            ' If the remote hive cannot be opened, the machine is marked "Failed to connect" and
            ' only a failure row goes to SW3.
            rkey = RegistryKey.OpenRemoteBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, foldername)
        Catch ex As Exception
            With ListView1
                cnt = .Items.Count()
                ListView1.Items(cnt - 1).SubItems.Item(1).Text = ""
                Me.Update()
                Try
                    ' The failure row format is machine, "No-" plus the short date, then the short
                    ' date again; a write error here is swallowed so the cleanup still runs.
                    SW3.WriteLine(foldername + ",No-" + FormatDateTime(TODAYSDATE, DateFormat.ShortDate) + "," + FormatDateTime(TODAYSDATE, DateFormat.ShortDate))
                Catch ex4 As Exception

                End Try
                SW1.Close()
                FS1.Close()
                SW2.Close()
                FS2.Close()
                SW3.Close()
                FS3.Close()
                cnt = .Items.Count()
                ListView1.Items(cnt - 1).SubItems.Item(2).Text = "Failed to connect"
                MachinesRemaining = MachinesRemaining - 1
                lblRemaining.Text = "Machines Remaining=" & MachinesRemaining.ToString
                Me.Update()
            End With
            ToolStripStatusLabel1.Text = "Updating Database"
            cmdCancel.Visible = False
            Me.Update()
            ' The database step runs on this failure path too, after the writers are closed, so
            ' the failed machine goes through the same step as a successful one.
            Update_DB()
            Update_Profile_Count()
            ' The temp files are removed after the database step, so the next machine starts
            ' without leftover rows.
            If File.Exists(TempFile) Then
                File.Delete(TempFile)
            End If
            If File.Exists(TempFile2) Then
                File.Delete(TempFile2)
            End If
            If File.Exists(ProfileCountFile) Then
                File.Delete(ProfileCountFile)
            End If
            Exit Sub
        End Try

        Try
            ' An exception while opening ProfileList is handled exactly like a connection failure.
            skey = rkey.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\ProfileList")
        Catch ex As Exception
            With ListView1
                cnt = .Items.Count()
                ListView1.Items(cnt - 1).SubItems.Item(1).Text = ""
                Me.Update()
                SW3.WriteLine(foldername + ",No-" + FormatDateTime(TODAYSDATE, DateFormat.ShortDate) + "," + FormatDateTime(TODAYSDATE, DateFormat.ShortDate))
                cnt = .Items.Count()
                ListView1.Items(cnt - 1).SubItems.Item(2).Text = "Failed to connect"
                MachinesRemaining = MachinesRemaining - 1
                lblRemaining.Text = "Machines Remaining=" & MachinesRemaining.ToString
                Me.Update()
                SW1.Close()
                FS1.Close()
                SW2.Close()
                FS2.Close()
                SW3.Close()
                FS3.Close()
                ToolStripStatusLabel1.Text = "Updating Database"
                Me.Update()
                Update_DB()
                Update_Profile_Count()
                If File.Exists(TempFile) Then
                    File.Delete(TempFile)
                End If
                If File.Exists(TempFile2) Then
                    File.Delete(TempFile2)
                End If
                If File.Exists(ProfileCountFile) Then
                    File.Delete(ProfileCountFile)
                End If
                Exit Sub
            End With
        End Try


        Try
            PrRgNames = skey.GetSubKeyNames
        Catch ex As Exception
        End Try

        Dim x As Integer

        'put all the profile folder names in collection reg
        If PrRgNames.Length > 0 Then
            ' Copies the 0-based array into the 1-based Collection; from here on, index x points
            ' to the same profile in every collection.
            For x = 0 To PrRgNames.Length - 1
                reg.Add(PrRgNames(x))
            Next
        End If

        ' The list key is closed here because each profile subkey is opened on its own below.
        skey.Close()

        For x = 1 To reg.Count

            Try
                ' Any failure on a single profile subkey aborts the whole machine with the same
                ' failure handling.
                skey = rkey.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\ProfileList\" + (reg(x)))
            Catch ex As Exception
                With ListView1
                    cnt = .Items.Count()
                    ListView1.Items(cnt - 1).SubItems.Item(1).Text = ""
                    Me.Update()
                    SW3.WriteLine(foldername + ",No-" + FormatDateTime(TODAYSDATE, DateFormat.ShortDate) + "," + FormatDateTime(TODAYSDATE, DateFormat.ShortDate))
                    cnt = .Items.Count()
                    ListView1.Items(cnt - 1).SubItems.Item(2).Text = "Failed to connect"
                    MachinesRemaining = MachinesRemaining - 1
                    lblRemaining.Text = "Machines Remaining=" & MachinesRemaining.ToString
                    Me.Update()
                    SW1.Close()
                    FS1.Close()
                    SW2.Close()
                    FS2.Close()
                    SW3.Close()
                    FS3.Close()
                    ToolStripStatusLabel1.Text = "Updating Database"
                    Me.Update()
                    Update_DB()
                    Update_Profile_Count()
                    If File.Exists(TempFile) Then
                        File.Delete(TempFile)
                    End If
                    If File.Exists(TempFile2) Then
                        File.Delete(TempFile2)
                    End If
                    If File.Exists(ProfileCountFile) Then
                        File.Delete(ProfileCountFile)
                    End If
                    Exit Sub
                End With
            End Try


            tstr = skey.GetValue("ProfileImagePath")
            allusers.Add(UCase(tstr))


            ' A missing value comes back as Nothing, which VB compares as an empty string, so that
            ' entry counts as a local profile.
            tstr = skey.GetValue("CentralProfile")

            If tstr > "" Then
                Profile_type.Add(UCase(tstr))
                tmparray.Add("Roaming Profile")
            Else
                Profile_type.Add("No")
                tmparray.Add("Local Profile")
            End If

            'added guids and domains to collection
            tstr = skey.GetValue("Guid")
            If tstr > "" Then
                reg4.Add(UCase(tstr))
                reg5.Add("Domain User")
            Else
                reg4.Add("")
                reg5.Add("Local User")
            End If

            skey.Close()

            ' Example: "C:\USERS\ABC.CORP" gives reg2 "ABC.CORP" and reg3 "ABC"; the exclusion
            ' list is compared with reg3.
            tstr = allusers(x)
            rc = Split(tstr, "\")
            cnt = rc.Length - 1
            reg2.Add(UCase(rc(cnt)))
            tstr3 = UCase(rc(cnt))
            sc = Split(tstr3, ".")
            reg3.Add(UCase(sc(0)))
        Next x
        Dim ExcludeCount As Integer
        Dim y As Integer

        ' Each match removes index x from all eight collections together to keep them aligned,
        ' then sets y to 0. Next y makes that 1, so the scan restarts from the first exclusion.
        ' With exclusion "ADMIN" and reg3 {"ABC","ADMIN"}, the first pass removes index 2 and the
        ' second pass finds nothing, which ends the loop.
        ExcludeCount = PROFILEEXCLUSIONS.Count
        'loop to get collection by profilelist order.

        For y = 1 To ExcludeCount
            For x = 1 To reg3.Count
                If PROFILEEXCLUSIONS(y) = reg3(x) Then
                    reg.Remove(x)
                    Profile_type.Remove(x)
                    reg4.Remove(x)
                    tmparray.Remove(x)
                    reg5.Remove(x)
                    allusers.Remove(x)
                    reg2.Remove(x)
                    reg3.Remove(x)
                    y = 0
                    ExcludeCount = PROFILEEXCLUSIONS.Count
                    Exit For
                End If
            Next x
        Next y


        ' When every profile was excluded or none existed, a count row of 0 is written and the
        ' machine finishes without the folder scan or Scan_Bad_Folders.
        If reg.Count = 0 Then
            TotalProfileCount = 0
            With ListView1
                cnt = .Items.Count()
                .Items(cnt - 1).SubItems.Item(2).Text = "Complete-No Active Profiles"
                'make last row selected and focused
                .SelectedItems.Clear()
                .Items(cnt - 1).Selected = True
                .Items(cnt - 1).Focused = True
                .Items(cnt - 1).EnsureVisible()
                .Select()
                Me.Update()
            End With
            ToolStripStatusLabel1.Text = "Checking for Additional Folders"
            MachinesRemaining = MachinesRemaining - 1
            MachinesSuccessful = MachinesSuccessful + 1
            lblRemaining.Text = "Machines Remaining=" & MachinesRemaining.ToString
            lblSuccessful.Text = "Machines Successful=" & MachinesSuccessful.ToString
            TotalProfileCount = TotalProfileCount + reg.Count
            SW2.WriteLine(foldername + "," + TotalProfileCount.ToString + "," + FormatDateTime(TODAYSDATE, DateFormat.ShortDate))
            SW1.Close()
            FS1.Close()
            SW2.Close()
            FS2.Close()
            SW3.Close()
            FS3.Close()
            ToolStripStatusLabel1.Text = "Updating Database"
            Me.Update()
            Update_DB()
            Update_Profile_Count()
            If File.Exists(TempFile) Then
                File.Delete(TempFile)
            End If
            If File.Exists(TempFile2) Then
                File.Delete(TempFile2)
            End If
            If File.Exists(ProfileCountFile) Then
                File.Delete(ProfileCountFile)
            End If
            Exit Sub

        End If


        ' Every iteration adds exactly one entry to both UserDomain and FLSystem, keeping them
        ' aligned with reg4. A found GUID gives the ADFULLNAME entry; an unmatched GUID gives
        ' "Unknown Domain User" with "Invalid Current Domain User"; a local user gives "" in both.
        For x = 1 To reg4.Count
            If reg4(x) > "" Then
                iExist = False
                For y = 1 To ADGUID.Count
                    tstr6 = "{" + ADGUID(y) + "}"
                    If tstr6 = reg4(x) Then
                        iExist = True
                        If iExist = False Then
                            Exit For
                        End If
                        UserDomain.Add((ADFULLNAME(y)))
                        FLSystem.Add("")
                        Exit For
                    End If
                Next
                If iExist = False Then
                    UserDomain.Add("Unknown Domain User")
                    FLSystem.Add("Invalid Current Domain User")
                End If

            Else
                If reg4(x) = "" Then
                    UserDomain.Add("")
                    FLSystem.Add("")
                End If
            End If
        Next

        ' bVista is class-level, and this method only ever sets it to True.
        skey = rkey.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion")
        tstr = skey.GetValue("ProductName")
        If tstr.Contains("Vista") Then
            bVista = True
        End If

        ' Builds the admin-share path of the first profile's parent folder. For example,
        ' "C:\USERS\ABC" splits into {"C:","USERS","ABC"}, giving "\\PC\C$\USERS".
        If allusers.Count > 0 Then

            tstr2 = allusers(1)
            sc = Split(tstr2, "\")

            If sc.Length > 1 Then
                tstr3 = sc(0)
                rc = Split(tstr3, ":")
                tstr4 = UCase("\\" + foldername + "\" + rc(0) + "$" + "\" + sc(1))
            End If

        End If

        If tstr4 > "" Then
            Try

                ' If the parent folder cannot be listed, the machine aborts with "Access Denied to
                ' File System".
                FolderInfo = Directory.GetDirectories(tstr4)

            Catch ex As Exception

                With ListView1
                    cnt = .Items.Count()
                    ListView1.Items(cnt - 1).SubItems.Item(1).Text = ""
                    Me.Update()
                    SW3.WriteLine(foldername + ",No-" + FormatDateTime(TODAYSDATE, DateFormat.ShortDate) + "," + FormatDateTime(TODAYSDATE, DateFormat.ShortDate))
                    cnt = .Items.Count()
                    ListView1.Items(cnt - 1).SubItems.Item(2).Text = "Access Denied to File System"
                    MachinesRemaining = MachinesRemaining - 1
                    lblRemaining.Text = "Machines Remaining=" & MachinesRemaining.ToString
                    Me.Update()
                    SW1.Close()
                    FS1.Close()
                    SW2.Close()
                    FS2.Close()
                    SW3.Close()
                    FS3.Close()
                    ToolStripStatusLabel1.Text = "Updating Database"
                    Me.Update()
                    Update_DB()
                    Update_Profile_Count()
                    If File.Exists(TempFile) Then
                        File.Delete(TempFile)
                    End If
                    If File.Exists(TempFile2) Then
                        File.Delete(TempFile2)
                    End If
                    If File.Exists(ProfileCountFile) Then
                        File.Delete(ProfileCountFile)
                    End If
                Exit Sub
            End With
            End Try

            ' Mono joins each listed name to the path with "/", Windows with "\".
            For x = 0 To (FolderInfo.Length - 1)
                AllFolderNames.Add(UCase(FolderInfo(x)).Replace("/", "\"))
            Next

            If AllFolderNames.Count > 0 Then
                ' This is a substring test over the upper-case folder name, unlike the exact match
                ' on reg3. Exclusion "ABC" removes both "\\PC\C$\USERS\ABC" and
                ' "\\PC\C$\USERS\ABC.CORP", and the same restart-on-removal pattern repeats until
                ' a full pass removes nothing.
                For y = 1 To PROFILEEXCLUSIONS.Count
                    For x = 1 To AllFolderNames.Count
                        tstr = Mid(AllFolderNames(x), InStrRev(AllFolderNames(x), "\") + 1)
                        If tstr.Contains(PROFILEEXCLUSIONS(y)) = True Then
                            AllFolderNames.Remove(x)
                            y = 0
                            Exit For
                        End If
                    Next
                Next
            End If
        End If
        'This is for users profiles inside the file system but not in the registy
        '      This block is to remove folders that do not get registered in the registry
        'These folders would be the default user and all users folders

        If AllFolderNames.Count > 0 Then
            ' Also a substring test on the folder name: "DEFAULT" matches "\\PC\C$\USERS\DEFAULT USER"
            ' as well as "...\DEFAULT".
            For y = 1 To alluserfolders.Count
                For x = 1 To AllFolderNames.Count
                    tstr = Mid(AllFolderNames(x), InStrRev(AllFolderNames(x), "\") + 1)
                    If tstr.Contains(alluserfolders(y)) = True Then
                        AllFolderNames.Remove(x)
                        y = 0
                        Exit For
                    End If
                Next
            Next
        End If
        For x = 1 To reg.Count

            ' Size and last-use values are reset for each profile so a roaming or invalid entry never
            ' shows the previous profile's; 1/1/1601 stands for a date not known.
            tstr5 = "0.00"
            thousandbase = 0
            FileCreationDateTime = #1/1/1601#


            tstr = allusers(x)
            ' Splitting at ":" gives the drive letter and the rest of the path, for example "C"
            ' and "\USERS\ABC", which are used to build the admin-share path.
            rc = Split(tstr, ":")

            badfolders.Add((allusers(x)))

            tstr4 = ""
            ' The first profile reuses the row added at the start; each later profile adds a new
            ' row, so status updates below always go to the last row.
            If x = 1 Then
                With ListView1
                    cnt = .Items.Count
                    ListView1.Items(cnt - 1).SubItems.Item(1).Text = reg2(x)
                    ListView1.Items(cnt - 1).SubItems.Item(2).Text = "Creating File Manifest"
                    'make last row selected and focused
                    .SelectedItems.Clear()
                    .Items(cnt - 1).Selected = True
                    .Items(cnt - 1).Focused = True
                    .Items(cnt - 1).EnsureVisible()
                    .Select()
                    Me.Update()
                End With
            End If
            If x > 1 Then
                ListView1.Items.Add(foldername)
                With ListView1
                    cnt = .Items.Count
                    ListView1.Items(cnt - 1).SubItems.Add(reg2(x))
                    ListView1.Items(cnt - 1).SubItems.Add("Creating File Manifest")
                    'make last row selected and focused
                    .SelectedItems.Clear()
                    .Items(cnt - 1).Selected = True
                    .Items(cnt - 1).Focused = True
                    .Items(cnt - 1).EnsureVisible()
                    .Select()
                    Me.Update()
                End With
            End If

            If tmparray(x) = "Roaming Profile" Then
                tstr4 = "Roaming Profile, Profile size data unavailable."
                tstr5 = "0.00"
                ' For zero, the custom format "####.##" gives an empty string, so the size field
                ' is blank; 1.5 gives "1.5" and 2048.256 gives "2048.26".
                tstr5 = thousandbase.ToString("####.##")
                ' Field order: machine; central path or "No"; profile type; folder name; image
                ' path; size in MB; user kind; short name; domain full name; note; NTUser.dat last
                ' write time; scan date; subkey name; GUID.
                SW1.WriteLine(foldername + ";" + (Profile_type(x)) + ";" + tmparray(x) + ";" + reg2(x) + ";" + allusers(x) + ";" + tstr5 + ";" + reg5(x) + ";" + reg3(x) + ";" + UserDomain(x) + ";" + tstr4 + ";" + FileCreationDateTime.ToString + ";" + FormatDateTime(TODAYSDATE, DateFormat.ShortDate) + ";" + reg(x) + ";" + reg4(x))
                If x = 1 Then
                    With ListView1
                        cnt = .Items.Count
                        ListView1.Items(cnt - 1).SubItems.Item(2).Text = "Completed-Roaming Profile"
                        Me.Update()
                    End With
                End If
                If x > 1 Then
                    With ListView1
                        cnt = .Items.Count
                        ListView1.Items(cnt - 1).SubItems.Item(2).Text = "Completed-Roaming Profile"
                        Me.Update()
                    End With
                End If
                batchconnect = True
            End If

            If tmparray(x) = "Local Profile" Then
                ' The profile counts as valid only when NTUser.dat exists at the admin-share path;
                ' otherwise the note records that it is missing.
                tstr = ("\\" + foldername + "\" + rc(0) + "$" + rc(1) + "\NTUser.dat")
                ' Folder is a class-level field holding the admin-share path of this profile, for
                ' example "\\PC\C$\USERS\ABC".
                Folder = "\\" + foldername + "\" + rc(0) + "$" + rc(1)

                If System.IO.File.Exists(tstr) = True Then
                    alluserfound = True
                Else
                    alluserfound = False
                    tstr4 = "Invalid-Missing NTUser.dat File"
                End If


                If bVista = True Then

                    ' Each Vista exclusion suffix is appended to the profile path and stored in
                    ' VistaPath.
                    For getIndex = 1 To VISTAEXCLUSIONS.Count
                        VistaPath.Add((Folder) + VISTAEXCLUSIONS(getIndex))
                    Next
                End If
                '  this is end of Vista Added block to get their files to exclude

                ProfileSize = 0

                bManifestComplete = False


                ' FoldersRun records every local profile folder attempted, including ones that
                ' turn out to be missing.
                FoldersRun.Add(Folder)
                ' For a missing folder, Create_Manifest is skipped, so bManifestComplete stays
                ' False and the profile is written as invalid.
                If System.IO.Directory.Exists(Folder) = True Then

                    Create_Manifest(Folder)

                End If

                If ProfileSize > 0 Then
                    ' Example: 5,242,880 divided by 1024 and by 1024 again is 5, formatted as "5".
                    thousandbase = (ProfileSize / 1024) / 1024
                Else
                    thousandbase = 0
                End If


                tstr5 = thousandbase.ToString("####.##")

                If bManifestComplete = False Then
                    With ListView1
                        cnt = .Items.Count
                        ListView1.Items(cnt - 1).SubItems.Item(2).Text = "Invalid Profile"
                        Me.Update()
                    End With
                    ' This note replaces any missing-NTUser.dat note set earlier, and the size is
                    ' forced to zero, which formats as blank.
                    tstr4 = "Invalid Profile-Missing File System"
                    thousandbase = 0
                    tstr5 = thousandbase.ToString("####.##")
                    lblRemaining.Text = "Machines Remaining=" & MachinesRemaining.ToString
                    Me.Update()
                    SW1.WriteLine(foldername + ";" + (Profile_type(x)) + ";" + tmparray(x) + ";" + reg2(x) + ";" + allusers(x) + ";" + tstr5 + ";" + reg5(x) + ";" + reg3(x) + ";" + UserDomain(x) + ";" + tstr4 + ";" + FileCreationDateTime.ToString + ";" + FormatDateTime(TODAYSDATE, DateFormat.ShortDate) + ";" + reg(x) + ";" + reg4(x))
                    If x = 1 Then
                        With ListView1
                            cnt = .Items.Count
                            ListView1.Items(cnt - 1).SubItems.Item(2).Text = "Completed-Invalid Profile"
                            Me.Update()
                        End With
                    End If
                    If x > 1 Then
                        With ListView1
                            cnt = .Items.Count
                            ListView1.Items(cnt - 1).SubItems.Item(2).Text = "Completed-Invalid Profile"
                            Me.Update()
                        End With
                    End If
                End If

                ' A lost connection ends the machine after the current profile. The rows already
                ' written are closed out and passed to the database step; this exit leaves the
                ' temp files in place, and FileMode.Create truncates them for the next machine.
                If bLostConnection = True Then

                    ListView1.Items(cnt - 1).SubItems.Item(2).Text = "Connection Lost"
                    Me.Update()
                    ListView1.Items(cnt - 1).SubItems.Item(2).Text = "Connection Lost"
                    Me.Update()

                    MachinesRemaining = MachinesRemaining - 1
                    lblRemaining.Text = "Machines Remaining=" & MachinesRemaining.ToString
                    Me.Update()
                    SW3.WriteLine(foldername + ",No-" + FormatDateTime(TODAYSDATE, DateFormat.ShortDate) + "," + FormatDateTime(TODAYSDATE, DateFormat.ShortDate))
                    SW1.Close()
                    FS1.Close()
                    SW2.Close()
                    FS2.Close()
                    SW3.Close()
                    FS3.Close()
                    ToolStripStatusLabel1.Text = "Updating Database"
                    Me.Update()
                    Update_DB()
                    Update_Profile_Count()
                    Exit Sub
                End If
                If bManifestComplete = True And bLostConnection = False And alluserfound = True Then
                    ' The last write time of NTUser.dat is used as the profile's last-use date; a
                    ' failure reading it leaves the variable unchanged.
                    FileInfo = My.Computer.FileSystem.GetFileInfo(tstr)
                    Try
                        FileCreationDateTime = FileInfo.LastWriteTime
                    Catch ex As Exception

                    End Try
                    SW1.WriteLine(foldername + ";" + (Profile_type(x)) + ";" + tmparray(x) + ";" + reg2(x) + ";" + allusers(x) + ";" + tstr5 + ";" + reg5(x) + ";" + reg3(x) + ";" + UserDomain(x) + ";" + tstr4 + ";" + FileCreationDateTime.ToString + ";" + FormatDateTime(TODAYSDATE, DateFormat.ShortDate) + ";" + reg(x) + ";" + reg4(x))
                    If x = 1 Then
                        With ListView1
                            cnt = .Items.Count
                            ListView1.Items(cnt - 1).SubItems.Item(2).Text = "Completed"
                            Me.Update()
                        End With
                    End If
                    If x > 1 Then
                        With ListView1
                            cnt = .Items.Count
                            ListView1.Items(cnt - 1).SubItems.Item(2).Text = "Completed"
                            Me.Update()
                        End With
                    End If
                    batchconnect = True
                End If

                If bManifestComplete = True And bLostConnection = False And alluserfound = False Then

                    ' The folder was sized, but NTUser.dat is missing, so the row carries the
                    ' measured size with the invalid note.
                    SW1.WriteLine(foldername + ";" + (Profile_type(x)) + ";" + tmparray(x) + ";" + reg2(x) + ";" + allusers(x) + ";" + tstr5 + ";" + reg5(x) + ";" + reg3(x) + ";" + UserDomain(x) + ";" + tstr4 + ";" + FileCreationDateTime.ToString + ";" + FormatDateTime(TODAYSDATE, DateFormat.ShortDate) + ";" + reg(x) + ";" + reg4(x))
                    If x = 1 Then
                        With ListView1
                            cnt = .Items.Count
                            ListView1.Items(cnt - 1).SubItems.Item(2).Text = "Completed-Invalid Profile"
                            Me.Update()
                        End With
                    End If
                    If x > 1 Then
                        With ListView1
                            cnt = .Items.Count
                            ListView1.Items(cnt - 1).SubItems.Item(2).Text = "Completed-Invalid Profile"
                            Me.Update()
                        End With
                    End If


                End If
            End If
        Next x
        ' Every profile was written, so this machine counts as scanned.
        MachinesRemaining = MachinesRemaining - 1
        MachinesSuccessful = MachinesSuccessful + 1
        lblSuccessful.Text = "Machines Successful=" & MachinesSuccessful.ToString
        lblRemaining.Text = "Machines Remaining=" & MachinesRemaining.ToString
        ToolStripStatusLabel1.Text = "Checking for Additional Folders"

        ' Called after every registry profile row has been written, while SW1 to SW3 are still
        ' open.
        Scan_Bad_Folders(PC2Scan)
        ' A folder Scan_Bad_Folders could not read ends the machine there: it has closed the
        ' writers and updated the database already.
        If SW1.BaseStream Is Nothing Then Exit Sub

        ' Counts profiles after exclusions; for example, 5 subkeys with 2 excluded add 3.
        TotalProfileCount = TotalProfileCount + reg.Count
        SW2.WriteLine(foldername + "," + TotalProfileCount.ToString + "," + FormatDateTime(TODAYSDATE, DateFormat.ShortDate))
        SW1.Close()
        FS1.Close()
        SW2.Close()
        FS2.Close()
        SW3.Close()
        FS3.Close()
        ToolStripStatusLabel1.Text = "Updating Database"
        Me.Update()
        Update_DB()
        Update_Profile_Count()
        ' The temp files are deleted only after both database calls have run on the closed files.
        If File.Exists(TempFile) Then
            File.Delete(TempFile)
        End If
        If File.Exists(TempFile2) Then
            File.Delete(TempFile2)
        End If
        If File.Exists(ProfileCountFile) Then
            File.Delete(ProfileCountFile)
        End If


    End Sub

End Class
