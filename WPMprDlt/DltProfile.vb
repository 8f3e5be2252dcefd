Imports Microsoft.Win32
Imports ADODB
Imports System.IO
''' <summary>
''' A two-page wizard: page one is a welcome text, and page two lists one row per selected profile
''' with a running status. Launch_Process drives the run, calling Delete_Profiles and then
''' Rescan_Profile for each profile. Those methods share their results through form fields (bAccess,
''' bOpenFile, bManifestComplete, bLostConnection, ItemCount) rather than return values, so the
''' order of calls matters.
''' </summary>
Public Class DltProfile
    Friend sWorkingDirectory As String
    ''' <summary>
    ''' Each line holds five semicolon-separated values: PC, profile path, user, SID and GUID.
    ''' Load_File_Information reads it, and Close, Cancel and FormClosing all delete it.
    ''' </summary>
    Friend ProfileSelectionFile As String
    Friend DBLocation, DataSource As String
    ''' <summary>
    ''' One connection and one recordset are reused by Load_Vista_Exclusions and Rescan_Profile.
    ''' Each method opens and closes them itself, so the recordset must be closed before it is
    ''' opened on another query.
    ''' </summary>
    Friend ObjConn As New Connection
    Friend ObjRS As New Recordset
    ''' <summary>
    ''' Read in Load_Vista_Exclusions; the first column of each row becomes one entry of
    ''' VISTAEXCLUSIONS.
    ''' </summary>
    Friend strRequest1 As String = "SELECT * FROM PMDB.[VISTA]"
    Friend strRequest2 As String = "SELECT * FROM PMDB.[PROFILEEXCLUSIONS]"
    ''' <summary>
    ''' Opened by both branches of Rescan_Profile to find the profile row by PC name and path.
    ''' </summary>
    Friend strRequest3 As String = "SELECT * FROM PMDB.[PROFILES]"
    Friend strRequest4 As String = "SELECT * FROM PMDB.[USERS]"
    ''' <summary>
    ''' Opened by Rescan_Profile when no files stayed locked, to update the machine's row.
    ''' </summary>
    Friend strRequest5 As String = "SELECT * FROM PMDB.[MACHINES]"
    ''' <summary>
    ''' MACHINE, PATH, USERNAME, SID and GUID are parallel 1-based Collections filled in file order,
    ''' so index i in each of them describes the same profile.
    ''' </summary>
    Friend MACHINE As New Collection
    Friend PATH As New Collection
    Friend USERNAME As New Collection
    Friend SID As New Collection
    Friend GUID As New Collection
    ''' <summary>
    ''' Path suffixes taken from the first column of the VISTA table. Delete_Profiles appends them
    ''' to the admin-share profile path when the target reports a Vista product name.
    ''' </summary>
    Friend VISTAEXCLUSIONS As New Collection
    Friend VistaPath As New Collection
    ''' <summary>
    ''' UNC file paths parsed from the copy tool's log. Create_Manifest clears it at the start of
    ''' every run, so it only ever holds the current profile's files.
    ''' </summary>
    Friend cManifest As New Collection
    Friend MyRegKey As RegistryKey
    Friend RegKeyString1, RegKeyString2, RegKeyString3 As String
    Friend TODAYSDATE As Date = Nothing
    ''' <summary>
    ''' xpdFile is copied to xpdExpand (inside the tmp folder) before the tool runs. Create_Manifest
    ''' deletes the copy again on both the failure path and the success path.
    ''' </summary>
    Friend xpdFile, xpdExpand As String
    Friend ManifestFile As String
    Friend MachineCount As Integer
    ''' <summary>
    ''' Set to ProfileCount before the loop. Every outcome in Delete_Profiles decrements it exactly
    ''' once, and the Close button appears only when it reaches zero.
    ''' </summary>
    Friend MachinesRemaining As Integer
    Friend MachinesSuccessful As Integer
    ''' <summary>
    ''' Count of ListView rows after the current profile's row is added, so ItemCount - 1 is the
    ''' index of the row whose status column is being updated.
    ''' </summary>
    Friend ItemCount As Integer
    Friend ProfileCount As Integer
    ''' <summary>
    ''' Delete_Profiles clears it when the registry cannot be reached, the user is logged on, the
    ''' connection attempt fails, the profile path has no drive or the manifest fails.
    ''' Launch_Process runs Rescan_Profile only while it is still True.
    ''' </summary>
    Friend bAccess As Boolean
    Friend bVistaLoaded As Boolean
    Friend bFileSystem As Boolean
    Friend bRegValues As Boolean
    Friend bVista As Boolean
    ''' <summary>
    ''' Set by GetDirectories and by Create_Manifest's delete pass whenever an exception message
    ''' looks like a lost network path.
    ''' </summary>
    Friend bLostConnection As Boolean
    Friend bManifestComplete As Boolean
    ''' <summary>
    ''' Launch_Process resets it before each profile. Create_Manifest sets it when a delete fails
    ''' with "cannot access the file" and the file still exists, Delete_Profiles when the profile
    ''' folder outlives its removal. Rescan_Profile uses it to choose between removing the
    ''' database row and rewriting it.
    ''' </summary>
    Friend bOpenFile As Boolean
    Friend oThread As New Threading.Thread(AddressOf Launch_Process)

    ''' <summary>
    ''' Each cleanup step is wrapped separately, so a failure in one step does not stop the others.
    ''' ADODB raises an error when Close is called on a connection that is not open.
    ''' </summary>
    Private Sub DltProfile_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Me.ObjConn.Close()
        Catch ex As Exception
        End Try
        Try
            If Me.oThread.IsAlive Then
                Me.oThread.Abort()
            End If
        Catch ex As Exception
        End Try
        If File.Exists(Me.ProfileSelectionFile) Then
            File.Delete(Me.ProfileSelectionFile)
        End If
    End Sub

    Private Sub DltProfile_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Load_Defaults()
    End Sub
    ''' <summary>
    ''' All paths are relative to the startup folder. For example, a startup folder of C:\App gives
    ''' C:\App\DelProf.tmp and "Data Source=C:\App\pmdb.mdb". Because Load_Vista_Exclusions opens
    ''' that database during Load, the .mdb file must already exist there.
    ''' </summary>
    Private Sub Load_Defaults()
        System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False
        Me.sWorkingDirectory = Application.StartupPath
        Me.ProfileSelectionFile = Me.sWorkingDirectory & "\DelProf.tmp"
        Me.ProfileCount = 0
        Me.lblStat.Text = ""
        Me.lblStat.Visible = False
        Me.DBLocation = Me.sWorkingDirectory & "\pmdb.mdb"
        Me.DataSource = "Data Source=" & Me.DBLocation
        Me.TODAYSDATE = Today
        Me.bAccess = False
        Me.bFileSystem = False
        Me.bRegValues = False
        Me.bVista = False
        Me.bLostConnection = False
        Me.bOpenFile = False
        Call Load_Vista_Exclusions()
        Me.ToolStripStatusLabel1.Text = "PC Profile Delete Wizard - Page 1"
        Me.ToolStripProgressBar1.Visible = False
        Me.ListView1.Items.Clear()
        Me.cmdClose.Visible = False
    End Sub
    ''' <summary>
    ''' Fills VISTAEXCLUSIONS from the VISTA table. It uses the shared connection and leaves it
    ''' closed on the normal path, so Rescan_Profile can open it again later.
    ''' </summary>
    Private Sub Load_Vista_Exclusions()
        Dim rs_count As Integer = 0
        With Me.ObjConn
            .ConnectionTimeout = 30
            .CommandTimeout = 30
            .Provider = "Microsoft.Jet.OLEDB.4.0"
            .ConnectionString = Me.DataSource
        End With
        Me.ObjConn.Open()
        Me.ObjRS.Open(Me.strRequest1, Me.ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        ' On an empty table MoveFirst raises an error, so an empty table ends up here with a
        ' message box and an early return.
        Try
            Me.ObjRS.MoveFirst()
        Catch ex As Exception
            MsgBox(ex.ToString)
            Me.ObjRS.Close()
            Me.ObjConn.Close()
            Exit Sub
        End Try
        ' The recordset is walked once just to count its rows, then rewound, because the row count
        ' decides between loading the rows and closing the form.
        Do While Me.ObjRS.EOF = False
            Me.ObjRS.MoveNext()
            rs_count = rs_count + 1
        Loop
        Try
            Me.ObjRS.MoveFirst()
        Catch ex As Exception
            MsgBox(ex.ToString)
            Me.ObjRS.Close()
            Me.ObjConn.Close()
            Exit Sub
        End Try
        If rs_count > 0 Then
            Do While Me.ObjRS.EOF = False
                Me.VISTAEXCLUSIONS.Add(Me.ObjRS.Fields(0).Value)
                Me.ObjRS.MoveNext()
            Loop
        Else
            ' With no exclusion rows the wizard cannot build Vista paths, so it closes the form
            ' instead of continuing.
            MsgBox("Vista Exclusions are missing from the Database. Contact technical support for assistance.", MsgBoxStyle.Critical, "Missing Vista Exclusions")
            Me.ObjRS.Close()
            Me.ObjConn.Close()
            Me.Close()
        End If
        Me.ObjRS.Close()
        Me.ObjConn.Close()
        Me.bVistaLoaded = True
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        If File.Exists(Me.ProfileSelectionFile) Then
            File.Delete(Me.ProfileSelectionFile)
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Performs the same cleanup as FormClosing before closing the form, so the selection file is
    ''' removed whether the user cancels or closes the window.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.ObjConn.Close()
        Catch ex As Exception
        End Try
        Try
            If Me.oThread.IsAlive Then
                Me.oThread.Abort()
            End If
        Catch ex As Exception
        End Try
        If File.Exists(Me.ProfileSelectionFile) Then
            File.Delete(Me.ProfileSelectionFile)
        End If

        Me.Close()
        Exit Sub

    End Sub
    Public Sub cmdStartScan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStartScan.Click
        Call Launch_Process()
    End Sub
    ''' <summary>
    ''' Acts only while the welcome tab is selected. The first thing it does is switch to the
    ''' progress tab and hide Start, so the processing loop cannot start twice. The loop is 1-based
    ''' because Visual Basic Collections index from 1. For example, with three profiles where the
    ''' first PC is unreachable, Remaining goes 3, 2, 1, 0, Deleted ends at 2, and the Close button
    ''' then appears.
    ''' </summary>
    Private Sub Launch_Process()
        If Me.TabControl1.SelectedTab Is Me.TabPage1 Then
            Me.ToolStripStatusLabel1.Text = "PC Profile Delete Wizard - Page 2"
            Me.TabControl1.SelectedTab = Me.TabPage2
            Me.cmdStartScan.Visible = False
            Me.cmdCancel.Visible = True
            Call Load_File_Information()
            Me.MachineCount = Me.ProfileCount
            Me.MachinesRemaining = Me.ProfileCount

            For i As Integer = 1 To Me.MACHINE.Count
                Me.lblStat.Visible = False
                Me.lblSelected.Text = "Profiles Selected=" & Me.MachineCount.ToString
                Me.lblRemaining.Text = "Profiles Remaining=" & Me.MachinesRemaining.ToString
                Me.lblSuccessful.Text = "Profiles Deleted=" & Me.MachinesSuccessful.ToString
                Me.Update()
                ' Cleared for every profile, so a locked file or a lost connection left over from
                ' the previous profile does not mark this one.
                Me.bOpenFile = False
                Me.bLostConnection = False
                Call Delete_Profiles(Me.MACHINE.Item(i), Me.PATH.Item(i), Me.USERNAME.Item(i), Me.SID.Item(i), Me.GUID.Item(i))
                ' bAccess is still True only when Delete_Profiles connected and did not abort, so
                ' verification and database updates happen only for profiles that were actually
                ' processed.
                If Me.bAccess = True Then
                    Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text = "Verifying Deletion"
                    Call Rescan_Profile(Me.MACHINE.Item(i), Me.SID.Item(i), Me.PATH.Item(i), Me.GUID.Item(i))

                End If

            Next
            ' When every profile has been counted down, Cancel is swapped for Close.
            If Me.MachinesRemaining = 0 Then
                Me.cmdCancel.Visible = False
                Me.lblStat.Visible = False
                Me.cmdClose.Enabled = True
                Me.cmdClose.Visible = True
                Me.Panel5.Visible = True
                Me.Update()
            End If

        End If
    End Sub
    Private Sub Load_File_Information()
        If File.Exists(Me.ProfileSelectionFile) Then
            Try
                FileOpen(1, Me.ProfileSelectionFile, OpenMode.Input)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Profile Delete File Error")
                FileClose(1)
                Me.cmdClose.Enabled = True
                Exit Sub
            End Try
            While Not EOF(1) = True
                Dim sBuffer As String = LineInput(1)
                Dim sVals As Array = Split(sBuffer, ";")
                Me.MACHINE.Add(sVals(0))
                Me.PATH.Add(sVals(1))
                Me.USERNAME.Add(sVals(2))
                Me.SID.Add(sVals(3))
                Me.GUID.Add(sVals(4))
                Me.ProfileCount = Me.ProfileCount + 1
            End While
            FileClose(1)
        Else
            ' When the file is missing, the collections stay empty and the caller's loop does
            ' nothing. Only Close is offered.
            MsgBox("Delete Profile Selection File is Missing!", MsgBoxStyle.Exclamation, "Missing Data File")
            Me.cmdCancel.Visible = False
            Me.cmdClose.Visible = True
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Handles one profile in this order: add a status row, check that the PC's registry can be
    ''' reached, abort if the user is logged on, delete the ProfileGuid and ProfileList keys, map
    ''' the local path to the admin share, build the manifest and delete files, then remove the
    ''' folders. Results are left in bAccess and the counters for Launch_Process.
    ''' </summary>
    Private Sub Delete_Profiles(ByVal PC As String, ByVal Path As String, ByVal User As String, ByVal SID As String, ByVal GUID As String)
        Me.lblStat.Text = ""
        Me.lblStat.Visible = True
        Dim PathArray As Array
        Dim sPath As String
        Dim XPC As String
        Dim XUser As String
        Dim XPath As String
        Dim XSID As String
        Dim XGUID As String
        Dim RetVal As Integer
        Dim bGUID As Boolean = False
        Dim bSID As Boolean = False
        Dim bVistaProfile As Boolean = False
        Me.bAccess = True
        Dim regKey As RegistryKey
        Dim ProdName As String
        Dim Xkey As RegistryKey
        Dim regHiveUsers As RegistryKey
        Dim ExamineSID As String
        Dim ExamineGUID As String
        Dim CT As Integer
        Dim CT2 As Integer

        XPC = PC
        XPath = Path
        XUser = User
        XSID = SID
        XGUID = GUID
        Me.ItemCount = 0
        CT = 0
        CT2 = 0
        ' "Unknown" is the value the selection file uses when the SID or GUID could not be
        ' determined. That registry deletion is then skipped.
        If XSID = "Unknown" Then
            bSID = False
        Else
            bSID = True
            ExamineSID = XSID
        End If
        If XGUID = "Unknown" Then
            bGUID = False
        Else
            bGUID = True
            ExamineGUID = XGUID
        End If
        Me.ListView1.Items.Add(XPC)
        Me.ItemCount = Me.ListView1.Items.Count
        Me.ListView1.Items(Me.ItemCount - 1).SubItems.Add(XUser)
        Me.ListView1.Items(Me.ItemCount - 1).SubItems.Add("Attaching to Registry")
        Me.ListView1.SelectedItems.Clear()
        Me.ListView1.Items(Me.ItemCount - 1).Selected = True
        Me.ListView1.Items(Me.ItemCount - 1).Focused = True
        Me.ListView1.Items(Me.ItemCount - 1).EnsureVisible()
        Me.ListView1.Select()
        Me.Update()
        Try
            ' Opening HKLM on the remote PC is the reachability test. Any failure here counts the
            ' profile as finished and sets bAccess to False, so Launch_Process does not run
            ' Rescan_Profile.
            regKey = RegistryKey.OpenRemoteBaseKey(RegistryHive.LocalMachine, XPC)
            Me.bAccess = True
        Catch ex As Exception
            Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text = "Failed to connect"
            Me.MachinesRemaining = Me.MachinesRemaining - 1
            Me.lblRemaining.Text = "Profiles Remaining=" & Me.MachinesRemaining.ToString
            Me.bAccess = False
            Me.Update()
            Exit Sub
        End Try
        If Me.bAccess = True Then
            Dim regKeys As Array
            Try
                ' HKEY_USERS has one subkey per loaded user hive, named by SID. If the profile's
                ' SID appears there, the user is signed in and the profile is left alone. If the
                ' subkeys cannot be listed, regKeys stays Nothing and this check is skipped.
                regHiveUsers = RegistryKey.OpenRemoteBaseKey(RegistryHive.Users, XPC)
                regKeys = regHiveUsers.GetSubKeyNames()
            Catch ex As Exception
            End Try
            If regKeys IsNot Nothing AndAlso regKeys.Length > 0 Then
                For CT = 0 To regKeys.Length - 1

                    If XSID = regKeys(CT) Then

                        Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text = "User logged on-Aborted"
                        Me.MachinesRemaining = Me.MachinesRemaining - 1
                        Me.lblRemaining.Text = "Profiles Remaining=" & Me.MachinesRemaining.ToString
                        Me.bAccess = False
                        Me.Update()
                        Exit Sub
                    End If
                Next
            End If
            Me.MyRegKey = regKey.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion")
            ' Only a ProductName containing "Vista" switches on the Vista exclusion paths. All
            ' other versions take the plain path.
            ProdName = Me.MyRegKey.GetValue("ProductName")
            If ProdName.Contains("Vista") Then
                bVistaProfile = True
            End If
            If bGUID Then
                Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text = "Attached to Registry"
                Me.Update()
                ' String comparison with "" is true for any non-empty GUID.
                If ExamineGUID > "" Then
                    Try
                        Xkey = RegistryKey.OpenRemoteBaseKey(RegistryHive.LocalMachine, XPC)
                        ' Removes the whole ProfileGuid\{GUID} tree. Errors are swallowed, so when
                        ' the delete fails the status stays at "Attached to Registry".
                        Dim DeleteThis As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\ProfileGuid\" & ExamineGUID
                        Xkey.DeleteSubKeyTree(DeleteThis)
                        Me.MyRegKey.Close()
                        Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text = "Deleted GUID Value"
                        Me.Update()
                    Catch ex As Exception
                    End Try
                End If
            End If
            If bSID Then
                Try
                    Xkey = RegistryKey.OpenRemoteBaseKey(RegistryHive.LocalMachine, XPC)
                    ' Any failure to delete the ProfileList\SID tree is reported as the key not
                    ' existing, whatever the actual cause.
                    Dim DeleteThis As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\ProfileList\" & ExamineSID
                    Xkey.DeleteSubKeyTree(DeleteThis)
                    Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text = "Profile Reg Keys Deleted"
                    Me.Update()
                Catch ex As Exception
                    Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text = "SID Key does not exist"
                    Me.Update()
                End Try
            End If

            sPath = XPath
            PathArray = Split(sPath, ":")

            If PathArray.Length > 1 Then
                XPath = "\\" & XPC & "\" + PathArray(0) + "$" + PathArray(1)
            Else
                Me.MachinesRemaining = Me.MachinesRemaining - 1
                MsgBox("Invalid Profile Path", MsgBoxStyle.Critical, "Bad Profile Path")
                Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text = "Aborted-Invalid Profile Path"
                Me.bAccess = False
                Me.Update()
                Exit Sub
            End If
            Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text = "Getting File System Info"
            Me.Update()

            If bVistaProfile = True Then
                For CT2 = 1 To Me.VISTAEXCLUSIONS.Count
                    Me.VistaPath.Add(XPath + Me.VISTAEXCLUSIONS.Item(CT2))
                Next
            End If

            Me.lblStat.Text = ""
            Me.lblStat.Visible = True
            ' When the share folder is absent, only the registry keys are removed and the profile
            ' is counted as deleted with no file work.
            If (IO.Directory.Exists(XPath)) Then
                Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text = "Creating Manifest"
                Me.Update()
                Call Create_Manifest(XPath)
                Me.lblStat.Text = ""
                Me.lblStat.Visible = False

                ' Create_Manifest can return with bManifestComplete True but bLostConnection set
                ' if the network dropped mid-delete. That case falls to the "Manifest Failed"
                ' branch rather than to folder removal.
                If Me.bManifestComplete = True And Me.bLostConnection = False Then
                    Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text = "Deleting Folders"
                    Me.Update()
                    Call Remove_Profile_Folder(XPath)
                    ' Remove_Profile_Folder drops its errors, so a profile folder still there
                    ' afterwards marks the profile as not fully removed (bOpenFile).
                    If IO.Directory.Exists(XPath) Then Me.bOpenFile = True
                    RetVal = 0

                    If RetVal = 0 Then
                        Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text = "Rescanning Machine"
                        Me.Update()
                        ' bOpenFile now reflects the delete pass in Create_Manifest and the folder
                        ' removal that just ran.
                        If Me.bOpenFile = False Then
                            Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text = "Profile Deleted Successfully"
                            Me.Update()
                            Me.MachinesRemaining = Me.MachinesRemaining - 1
                            Me.MachinesSuccessful = Me.MachinesSuccessful + 1
                            Me.lblRemaining.Text = "Profiles Remaining=" & Me.MachinesRemaining.ToString
                            Me.lblSuccessful.Text = "Profiles Deleted=" & Me.MachinesSuccessful.ToString
                        ElseIf Me.bOpenFile = True Then
                            MsgBox("Not all Profile Folders could be removed from the Target Machine.", MsgBoxStyle.Exclamation, "Profile Folder Deletion")
                            Me.bOpenFile = True
                            Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text = "Rescanning Machine"
                            Me.Update()
                            If Me.bOpenFile = True Then
                                Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text = "Profile Deleted-Folders Remain"
                            End If
                            If Me.bRegValues = True Then
                                Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text = "Profile Deleted-Some Reg Values Remain"
                            End If
                            Me.Update()
                            Me.MachinesRemaining = Me.MachinesRemaining - 1
                            Me.MachinesSuccessful = Me.MachinesSuccessful + 1
                            Me.lblRemaining.Text = "Profiles Remaining=" & Me.MachinesRemaining.ToString
                            Me.lblSuccessful.Text = "Profiles Deleted=" & Me.MachinesSuccessful.ToString
                        End If
                    End If


                Else
                    Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text = "Manifest Failed"
                    Me.Update()
                    Me.MachinesRemaining = Me.MachinesRemaining - 1
                    ' No files were removed: the profile is not counted as deleted and its rows
                    ' stay in the database.
                    Me.bAccess = False
                    Me.lblRemaining.Text = "Profiles Remaining=" & Me.MachinesRemaining.ToString
                    Me.lblSuccessful.Text = "Profiles Deleted=" & Me.MachinesSuccessful.ToString
                    Exit Sub
                End If
            Else
                If Me.bRegValues = True Then
                    Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text = "Profile Deleted-Some Reg Values Remain"
                Else
                    Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text = "Profile Deleted Successfully"
                    Me.Update()
                End If
                Me.MachinesRemaining = Me.MachinesRemaining - 1
                Me.MachinesSuccessful = Me.MachinesSuccessful + 1
                Me.lblRemaining.Text = "Profiles Remaining=" & Me.MachinesRemaining.ToString
                Me.lblSuccessful.Text = "Profiles Deleted=" & Me.MachinesSuccessful.ToString
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes a folder tree depth first. File attributes are reset to Normal so read-only files
    ''' can be deleted. Junctions and other reparse points are removed as links without recursing,
    ''' so their targets are never walked. Each Directory.Delete is non-recursive and succeeds only
    ''' on an empty folder. Any failure in listing stops this level silently.
    ''' </summary>
    Private Sub Remove_Profile_Folder(ByVal sDir As String)
        Dim sEntry As String
        Try
            For Each sEntry In Directory.GetFiles(sDir)
                Try
                    File.SetAttributes(sEntry, FileAttributes.Normal)
                    File.Delete(sEntry)
                Catch ex As Exception
                End Try
            Next
            For Each sEntry In Directory.GetDirectories(sDir)
                If (File.GetAttributes(sEntry) And FileAttributes.ReparsePoint) = FileAttributes.ReparsePoint Then
                    Try
                        Directory.Delete(sEntry)
                    Catch ex As Exception
                    End Try
                Else
                    Remove_Profile_Folder(sEntry)
                End If
            Next
            ' Resetting the folder's attributes clears flags such as read-only before the final
            ' delete of the now-empty folder.
            File.SetAttributes(sDir, FileAttributes.Directory)
            Directory.Delete(sDir)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Recursively appends every subfolder under StartPath to the caller's list. The error cases
    ''' are recognised only by English message text. Three of those messages mark the connection as
    ''' lost, and any other error just ends that branch.
    ''' </summary>
    Sub GetDirectories(ByVal StartPath As String, ByRef DirectoryList As ArrayList)
        Dim Directories() As String
        Try
            Directories = System.IO.Directory.GetDirectories(StartPath)
            DirectoryList.AddRange(Directories)
        Catch ex As Exception
            If UCase(ex.Message).Contains(UCase("network path was not found")) Then
                Me.bLostConnection = True
                Exit Sub
            ElseIf UCase(ex.Message).Contains(UCase("find a part of the path")) Then
                Me.bLostConnection = True
                Exit Sub
            ElseIf UCase(ex.Message).Contains(UCase("no longer valid")) Then
                Me.bLostConnection = True
                Exit Sub
            Else
                Exit Sub
            End If
        End Try
        Dim Dir As String
        For Each Dir In Directories
            GetDirectories(Dir, DirectoryList)
        Next
    End Sub
    ''' <summary>
    ''' Builds the list of the profile's files and deletes them. It copies the tool into a tmp
    ''' folder and runs it in list-only mode (/L) with full paths (/FP) into a log. It then keeps
    ''' only the "New File" lines, as UNC paths in cManifest and in a rewritten manifest file, and
    ''' deletes each listed file. The row updated is BE - 1, the same row Delete_Profiles added.
    ''' </summary>
    Private Sub Create_Manifest(ByVal Path2Get As String)
        Dim sManifest As String
        Dim XPCPath As String
        Dim sLine As String
        Dim XLine As String
        Dim YLine As String
        Dim wLine As String
        Dim ManifestResult As Integer
        ' Captured before anything else, so it points at the row the caller just added for this
        ' profile.
        Dim BE As Integer = Me.ListView1.Items.Count
        Dim sTempManifest As String
        Dim sLocalFile As String
        Dim PathVals As Array
        Dim CT As Integer
        Dim ManFile As FileStream
        Dim XWriter As StreamWriter
        Me.cManifest.Clear()
        sLine = ""
        YLine = ""
        XLine = ""
        Me.ManifestFile = Me.sWorkingDirectory & "\ProfManifest.man"
        sTempManifest = Me.sWorkingDirectory & "\ProfManifest.tmp"
        sLocalFile = Me.sWorkingDirectory & "\tmp"
        Me.xpdFile = Me.sWorkingDirectory & "\WPMRC.xpd"
        Me.xpdExpand = sLocalFile & "\Robocopy.exe"
        XPCPath = Path2Get
        If IO.Directory.Exists(sLocalFile) Then

        Else
            IO.Directory.CreateDirectory(sLocalFile)
        End If
        If IO.File.Exists(Me.ManifestFile) = True Then
            IO.File.Delete(Me.ManifestFile)
        End If
        If IO.File.Exists(sTempManifest) = True Then
            IO.File.Delete(sTempManifest)
        End If
        ' The tool is staged from xpdFile. Without xpdFile the manifest is marked incomplete, and
        ' the caller then reports "Manifest Failed".
        If IO.File.Exists(Me.xpdFile) = True Then
            If File.Exists(Me.xpdExpand) = False Then
                File.Copy(Me.xpdFile, Me.xpdExpand)
            End If
        Else
            MsgBox("Missing Manifest Process File. Operation Aborted!", MsgBoxStyle.Critical, "Process File Missing")
            Me.cmdCancel.Visible = False
            Me.cmdClose.Visible = True
            Me.bManifestComplete = False
            Exit Sub
        End If
        sManifest = Me.xpdExpand & " " & """" & XPCPath & """ " & """" & Me.sWorkingDirectory _
        & """" & " /E /R:1 /W:1 /XJ /XD " & """" & "Temporary Internet Files" & """" & " /L /V /FP /LOG:" & """" & Me.ManifestFile _
        & """"
        ' Shell blocks until the tool exits. Only a zero return is treated as success.
        ManifestResult = Shell(sManifest, AppWinStyle.Hide, True)
        If ManifestResult = 0 Then
            Me.ListView1.Items(BE - 1).SubItems(2).Text = "Manifest Created"
            Me.Update()
        Else
            Me.ListView1.Items(BE - 1).SubItems(2).Text = "Manifest Failed"
            Me.Update()
            If IO.File.Exists(Me.xpdExpand) = True Then
                IO.File.Delete(Me.xpdExpand)
            End If
            If System.IO.Directory.Exists(sLocalFile) Then
                System.IO.Directory.Delete(sLocalFile)
            End If
            If IO.File.Exists(Me.ManifestFile) = True Then
                IO.File.Delete(Me.ManifestFile)
            End If
            If IO.File.Exists(sTempManifest) = True Then
                IO.File.Delete(sTempManifest)
            End If
            Me.bManifestComplete = False
            Exit Sub

        End If
        Me.ListView1.Items(BE - 1).SubItems(2).Text = "Verifying Manifest"
        Me.Update()
        ' The staged copy of the tool is no longer needed once the log exists.
        If File.Exists(Me.xpdExpand) Then
            File.Delete(Me.xpdExpand)
        End If
        ManFile = New FileStream(sTempManifest, FileMode.Create)
        XWriter = New StreamWriter(ManFile)
        FileOpen(1, Me.ManifestFile, OpenMode.Input)
        While EOF(1) <> True
            XLine = LineInput(1)
            ' A retry-limit error means part of the profile could not be listed. The run stops
            ' with bManifestComplete False, so nothing is deleted from an incomplete list.
            If XLine.Contains("ERROR: RETRY LIMIT EXCEEDED") Then
                Me.bManifestComplete = False
                FileClose(1)
                XWriter.Close()
                ManFile.Close()
                Exit Sub
            End If
            If XLine.Contains("New File") Then
                sLine = XLine

                PathVals = Split(sLine, "\\")
                If PathVals.Length = 2 Then
                    XWriter.WriteLine("\\" + PathVals(1))
                    Me.cManifest.Add("\\" + PathVals(1))
                Else
                    Me.ListView1.Items(BE - 1).SubItems(2).Text = "Invalid Manifest File"
                    Me.Update()
                    Me.bManifestComplete = False
                    FileClose(1)
                    XWriter.Close()
                    ManFile.Close()
                    Exit Sub
                End If
            End If
        End While
        FileClose(1)
        XWriter.Close()
        ManFile.Close()
        ' The raw log is replaced by the filtered list of paths under the same name. That file is
        ' deleted again after the delete pass, so it only exists during this method.
        If File.Exists(Me.ManifestFile) Then
            File.Delete(Me.ManifestFile)
        End If
        If File.Exists(sTempManifest) Then
            File.Move(sTempManifest, Me.ManifestFile)
        End If
        If IO.Directory.Exists(sLocalFile) Then
            IO.Directory.Delete(sLocalFile)
        End If
        Me.ListView1.Items(BE - 1).SubItems(2).Text = "Manifest Complete"
        Me.Update()
        ' Set before the delete pass. A lost connection during the loop exits with this still
        ' True, and bLostConnection then decides the caller's branch.
        Me.bManifestComplete = True
        Me.ListView1.Items(BE - 1).SubItems(2).Text = "Deleting Profile Filesystem"
        Me.Update()
        Me.lblStat.Text = ""
        Me.lblStat.Visible = True

        ' Errors are classified by message text. Three message patterns mean the share is gone and
        ' stop the whole pass. "cannot access the file" records a locked file (bOpenFile) and
        ' moves on. Any other error is ignored and the next file is tried.
        For CT = 1 To Me.cManifest.Count
            YLine = Me.cManifest.Item(CT)
            wLine = UCase(Me.cManifest.Item(CT))
            If File.Exists(YLine) Then
                Try
                    Me.lblStat.Text = "Deleting - " & YLine
                    Me.Update()
                    File.Delete(YLine)
                Catch ex As Exception
                    If UCase(ex.Message).Contains(UCase("find a part of the path")) Then
                        Me.bLostConnection = True
                        Me.ListView1.Items(BE - 1).SubItems(2).Text = "Connection Lost"
                        Me.Update()
                        Exit Sub
                    ElseIf UCase(ex.Message).Contains(UCase("network path was not found")) Then
                        Me.bLostConnection = True
                        Me.ListView1.Items(BE - 1).SubItems(2).Text = "Connection Lost"
                        Me.Update()
                        Exit Sub
                    ElseIf UCase(ex.Message).Contains(UCase("no longer valid")) Then
                        Me.bLostConnection = True
                        Me.ListView1.Items(BE - 1).SubItems(2).Text = "Connection Lost"
                        Me.Update()
                        Exit Sub
                    ElseIf UCase(ex.Message).Contains(UCase("cannot access the file")) Then
                        If File.Exists(YLine) Then
                            Me.bOpenFile = True
                        End If
                        Me.ListView1.Items(BE - 1).SubItems(2).Text = "File in Use"
                        Me.Update()
                        Continue For
                    End If
                End Try
            End If
        Next
        If File.Exists(Me.ManifestFile) Then
            File.Delete(Me.ManifestFile)
        End If
        If File.Exists(sTempManifest) Then
            File.Delete(sTempManifest)
        End If
        Me.lblStat.Text = ""
        Me.lblStat.Visible = False

    End Sub
    ''' <summary>
    ''' Checks whether the profile's keys and folder are gone, then updates the local database. When
    ''' no file stayed locked, it updates the machine's row and deletes the profile's row. Otherwise
    ''' it keeps the profile row and overwrites it with placeholder values. The last status shown on
    ''' the row is chosen from bOpenFile alone.
    ''' </summary>
    Private Sub Rescan_Profile(ByVal PCName As String, ByVal SIDS As String, ByVal ProfPathDeleted As String, ByVal GUIDDeleted As String)
        Dim PathInfo As Array
        Dim CheckPath As String
        Dim ToCheck As String
        Dim ProfileName As String
        Dim Xkey As RegistryKey
        Dim regKey2 As RegistryKey
        Dim MyValue As String
        Dim RSCT As Integer
        Dim XPC As String
        Dim GUIDCheck As String
        XPC = PCName
        ToCheck = SIDS
        CheckPath = ProfPathDeleted
        GUIDCheck = GUIDDeleted
        Me.ItemCount = Me.ListView1.Items.Count
        CheckPath = ProfPathDeleted
        PathInfo = Split(CheckPath, "\")
        If PathInfo.Length > 0 Then
            ProfileName = PathInfo(PathInfo.Length - 1)
        Else
            ProfileName = "Unknown"
        End If
        Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text = "Verifying"
        Try
            Xkey = RegistryKey.OpenRemoteBaseKey(RegistryHive.LocalMachine, XPC)
        Catch ex As Exception
            Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text = "Failed to connect to Registry"
            Exit Sub
        End Try
        Try
            ' If the key no longer exists, OpenSubKey returns Nothing and the GetValue call
            ' throws. The error is swallowed and MyValue is left unchanged.
            regKey2 = Xkey.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\ProfileList\" & ToCheck)
            MyValue = regKey2.GetValue("GUID")
            regKey2.Close()
        Catch ex As Exception
        End Try
        ' Nothing compares equal to "" in Visual Basic, so a value that could not be read counts
        ' as deleted.
        If MyValue = "" Then
            Me.bRegValues = False
            Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text = "Registry SID Key Deleted"
        Else
            Me.bRegValues = True
            Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text = "Registry SID Key Present"
        End If
        MyValue = ""
        Try
            regKey2 = Xkey.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\ProfileGuid\" & GUIDCheck)
            MyValue = regKey2.GetValue("SIDString")
            regKey2.Close()
        Catch ex As Exception
            Xkey.Close()
        End Try
        If MyValue = "" Then
            Me.bRegValues = False
            Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text = "Registry GUID Key Deleted"

        Else
            Me.bRegValues = True
            Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text = "Registry GUID Key Present"
        End If
        ' The folder is looked for on the PC's admin share, as Delete_Profiles removed it there.
        If IO.Directory.Exists("\\" & XPC & "\" & Replace(CheckPath, ":", "$")) Then
            Me.bFileSystem = True
            Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text = "Some Files/Folders Remain" & """"
        Else
            Me.bFileSystem = False
            Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text = "File System Deleted"
            Me.Update()
        End If
        If Me.bOpenFile = False Then
            Me.DBLocation = Me.sWorkingDirectory & "\pmdb.mdb"
            Me.DataSource = "Data Source=" & Me.DBLocation

            RSCT = 0
            ' The connection properties are set again before Open because the same ADODB
            ' connection was closed after its previous use.
            With Me.ObjConn
                .ConnectionTimeout = 30
                .CommandTimeout = 30
                .Provider = "Microsoft.Jet.OLEDB.4.0"
                .ConnectionString = Me.DataSource
            End With
            Me.ObjConn.Open()
            Me.ObjRS.Open(strRequest5, Me.ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            ' MoveFirst fails on an empty MACHINES table. In that case the method shows the error
            ' and returns before the database update and before the final status.
            Try
                Me.ObjRS.MoveFirst()
            Catch ex As Exception
                MsgBox(ex.ToString)
                Me.ObjRS.Close()
                Me.ObjConn.Close()
                Exit Sub
            End Try
            Do While Me.ObjRS.EOF = False
                Me.ObjRS.MoveNext()
                RSCT = RSCT + 1
            Loop
            If RSCT > 0 Then
                Me.ObjRS.MoveFirst()
                Do While Me.ObjRS.EOF = False
                    ' Only the first row whose first field equals the upper-cased PC name is
                    ' changed. Field 7 is decremented by one, and fields 8 and 11 are stamped with
                    ' today's short date.
                    If Me.ObjRS.Fields(0).Value = UCase(XPC) Then
                        Me.ObjRS.Fields(7).Value = Me.ObjRS.Fields(7).Value - 1
                        Me.ObjRS.Fields(8).Value = FormatDateTime(Me.TODAYSDATE, DateFormat.ShortDate)
                        Me.ObjRS.Fields(11).Value = "Yes" & "-" & FormatDateTime(Me.TODAYSDATE, DateFormat.ShortDate)
                        Me.ObjRS.Update()
                        Exit Do
                    End If
                    Me.ObjRS.MoveNext()
                Loop
            End If
            Me.ObjRS.Close()
            RSCT = 0
            Me.ObjRS.Open(strRequest3, Me.ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            ' Here an empty table is tolerated: the error is swallowed, EOF is already True, and
            ' the count stays zero, so the row search is skipped.
            Try
                Me.ObjRS.MoveFirst()
            Catch ex As Exception

            End Try
            Do While Me.ObjRS.EOF = False
                Me.ObjRS.MoveNext()
                RSCT = RSCT + 1
            Loop
            If RSCT > 0 Then
                Try
                    Me.ObjRS.MoveFirst()
                Catch ex As Exception
                End Try
                Do While Me.ObjRS.EOF = False
                    ' A row matches only when field 1 equals the upper-cased PC name and field 5
                    ' equals the upper-cased path as it came from the selection file. Only the
                    ' first match is deleted.
                    If Me.ObjRS.Fields(1).Value = UCase(XPC) And Me.ObjRS.Fields(5).Value = UCase(CheckPath) Then
                        Me.ObjRS.Delete(AffectEnum.adAffectCurrent)
                        Me.ObjRS.Update()
                        Exit Do
                    End If

                    Me.ObjRS.MoveNext()
                Loop
            End If
            Me.ObjRS.Close()
            Me.ObjConn.Close()
        Else

            ' Locked files were found, so the profile row is kept but rewritten: most fields
            ' become "Unknown" and a status text is set. The path is written back as passed in,
            ' without upper-casing.
            Me.DBLocation = Me.sWorkingDirectory & "\pmdb.mdb"
            Me.DataSource = "Data Source=" & Me.DBLocation

            RSCT = 0
            With Me.ObjConn
                .ConnectionTimeout = 30
                .CommandTimeout = 30
                .Provider = "Microsoft.Jet.OLEDB.4.0"
                .ConnectionString = Me.DataSource
            End With
            Me.ObjConn.Open()
            Me.ObjRS.Open(strRequest3, Me.ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            Try
                Me.ObjRS.MoveFirst()
            Catch ex As Exception

            End Try
            Do While Me.ObjRS.EOF = False
                Me.ObjRS.MoveNext()
                RSCT = RSCT + 1
            Loop
            If RSCT > 0 Then
                Try
                    Me.ObjRS.MoveFirst()
                Catch ex As Exception
                End Try
                Do While Me.ObjRS.EOF = False
                    If Me.ObjRS.Fields(1).Value = UCase(XPC) And Me.ObjRS.Fields(5).Value = UCase(CheckPath) Then
                        Me.ObjRS.Fields(2).Value = "Unknown"
                        Me.ObjRS.Fields(3).Value = "Unknown"
                        Me.ObjRS.Fields(4).Value = ProfileName
                        Me.ObjRS.Fields(5).Value = CheckPath
                        Me.ObjRS.Fields(6).Value = 0.00
                        Me.ObjRS.Fields(7).Value = "Unknown"
                        Me.ObjRS.Fields(8).Value = "Unknown"
                        Me.ObjRS.Fields(9).Value = "Unknown"
                        Me.ObjRS.Fields(10).Value = "Invalid Profile-Reg Keys Missing"
                        Me.ObjRS.Fields(11).Value = "1/1/1601"
                        Me.ObjRS.Fields(12).Value = FormatDateTime(Me.TODAYSDATE, DateFormat.ShortDate)
                        Me.ObjRS.Fields(13).Value = "Unknown"
                        Me.ObjRS.Fields(14).Value = "Unknown"
                        Me.ObjRS.Update()
                        Exit Do
                    End If

                    Me.ObjRS.MoveNext()
                Loop
            End If
            Me.ObjRS.Close()
            Me.ObjConn.Close()
        End If
        ' The final status depends only on whether a file stayed locked. It replaces the registry
        ' and file-system messages shown just before.
        If Me.bOpenFile = True Then
            Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text = "Profile Deleted-Files Remain"
            Me.Update()
        End If
        If Me.bOpenFile = False Then
            Me.ListView1.Items(Me.ItemCount - 1).SubItems(2).Text = "Profile Successfully Deleted"
            Me.Update()
        End If
    End Sub

End Class
