' Runs the profile scan and delete jobs from the main window against PCs that MakePC builds as
' folder trees at "/" & pc, with a C$ share and registry keys held as directories. It then checks
' the PROFILES and MACHINES rows and what is left on disk. MainWindow selects a tree page and the
' named rows before a menu click. Profiles and Machines flatten rows to strings with dates in
' short form, so expectations are written with Dated. The handlers on the job forms step through
' pages on each call and read the results once cmdClose is visible, which marks a finished job.
Imports System.IO
Imports Xunit

''' <summary>
''' The profile jobs of the main window on stand-in PCs (stubs/make-pc.sh): Scan Computer Profiles
''' with its exclusion page (001), Delete Profile and Delete Users with their profiles (011).
''' S8GONE is a name no PC answers to.
''' </summary>
Public Class ProfileTests
    Inherits ProgramFolder

    ''' <summary>
    ''' The jobs stamp rows with today's date, formatted the same way Profiles and Machines format
    ''' it.
    ''' </summary>
    Private ReadOnly Dated As String = FormatDateTime(Today, DateFormat.ShortDate)
    ''' <summary>
    ''' Kept without braces, as in the USERS row; the braces are added where the registry and the
    ''' profile rows hold them.
    ''' </summary>
    Private Const BobGuid = "5B0B0B0B-1111-2222-3333-444455556666"
    Private Const BobSid = "S-1-5-21-1-2-3-1001"
    ''' <summary>
    ''' The jobs write profile paths in upper case, so expectations and the folder checks use this
    ''' form.
    ''' </summary>
    Private Const Home = "C:\DOCUMENTS AND SETTINGS\"

    ''' <summary>
    ''' The program's main window (the default instance, which the dialogs answer to) on the list
    ''' under node path, e.g. {1, 0} for Computers > All Computers, with the named rows selected.
    ''' </summary>
    Private Function MainWindow(node() As Integer, list As Func(Of PC_Profile_Manager.frmMain, ListView), ParamArray selected() As String) As PC_Profile_Manager.frmMain
        Dim main = PC_Profile_Manager.My.MyProject.Forms.frmMain
        main.Show()
        Dim n = main.TreeView1.Nodes(0)
        For Each i In node
            n = n.Nodes(i)
        Next
        main.TreeView1.SelectedNode = n
        For Each item As ListViewItem In list(main).Items
            ' A row is selected if either "text subitem2" (PC and user on the profile list) or its
            ' text alone is named. Every other row is deselected.
            item.Selected = selected.Contains(item.Text & " " & item.SubItems(2).Text) OrElse selected.Contains(item.Text)
        Next
        Return main
    End Function

    Private Function Profiles() As String()
        ' Skip(1) drops the first column, which AddRow leaves as Nothing. Dates are shortened and
        ' everything else goes through ToString.
        Return Rows("PROFILES").Select(Function(r) String.Join("|", r.Skip(1).Select(Function(v) If(TypeOf v Is Date, FormatDateTime(CDate(v), DateFormat.ShortDate), v.ToString())))).ToArray()
    End Function

    Private Function Machines() As String()
        ' From the seeded rows: column 7 is the profile count, column 8 the date the jobs write,
        ' and column 11 the Yes- or No- status.
        Return Rows("MACHINES").Select(Function(r) String.Join(" ", r(0), r(7), If(TypeOf r(8) Is Date, FormatDateTime(CDate(r(8)), DateFormat.ShortDate), ""), r(11))).ToArray()
    End Function

    <Fact>
    Public Sub Scan_writes_each_profile_the_orphan_folder_and_the_count()
        ' The PC's name holds PUBLIC, a default folder's name: folders are matched by their own name.
        MakePC("S8PUBLIC", "-p", "bob:" & BobSid & ":{" & BobGuid & "}", "-p", "admin:S-1-5-21-1-2-3-500:", "-p", "tempuser", "-b", "olduser")
        ' A 3 MiB file makes BOB's size show as 3, while ADMIN's empty folder shows 0.00.
        Using f = File.Create("/S8PUBLIC/C$/DOCUMENTS AND SETTINGS/BOB/My Documents/big.dat")
            f.SetLength(3 * 1024 * 1024)
        End Using
        AddRow("USERS", "BOB", "Bob Smith", BobGuid)
        ' TEMPUSER exists on the PC but is excluded by this row, so it gets no profile row.
        AddRow("PROFILEEXCLUSIONS", "TEMPUSER", "No")
        For Each pc In {"S8PUBLIC", "S8GONE"}
            ' S8GONE answers to nothing: its row becomes count 0 with a No- status, and only
            ' S8PUBLIC counts as successful.
            AddRow("MACHINES", pc, Nothing, Nothing, #1/5/2026#, Nothing, Nothing, Nothing, 0, Nothing, 1, Nothing, "Yes-1/5/2026")
        Next
        Dim counters As String = Nothing
        Using New Dialogs().On(Of LorreTo.ProScnFrm)(
            Sub(f)
                ' The handler runs on each page change: when cmdClose is visible the job is done
                ' and its counters are read; on TabPage1, Next moves past the exclusion page.
                If f.cmdClose.Visible Then
                    counters = f.lblRemaining.Text & " " & f.lblSuccessful.Text
                    f.cmdClose.PerformClick()
                ElseIf f.TabControl1.SelectedTab Is f.TabPage1 Then
                    f.cmdNext.PerformClick()
                End If
            End Sub).OnMessage("OK")
            MainWindow({1, 0}, Function(m) m.ListView1, "S8PUBLIC", "S8GONE").ScanComputerProfilesToolStripMenuItem.PerformClick()
        End Using
        ' BOB is matched to USERS by GUID, so he is a Domain User named Bob Smith. ADMIN has a SID
        ' but no GUID, so he is a Local User with a blank GUID. OLDUSER has only a folder and no
        ' keys, so he is marked invalid. No PUBLIC row appears despite the PC's name.
        Assert.Equal({"S8PUBLIC|No|Local Profile|BOB|" & Home & "BOB|3|Domain User|BOB|Bob Smith||" & Dated & "|" & Dated & "|" & BobSid & "|{" & BobGuid & "}",
                      "S8PUBLIC|No|Local Profile|ADMIN|" & Home & "ADMIN|0.00|Local User|ADMIN|Unknown||" & Dated & "|" & Dated & "|S-1-5-21-1-2-3-500|",
                      "S8PUBLIC|Unknown|Unknown|OLDUSER|" & Home & "OLDUSER|0.00|Unknown|Unknown|Unknown|Invalid Profile-Reg Keys Missing|" & Dated & "|" & Dated & "|Unknown|Unknown"},
                     Profiles())
        Assert.Equal({"S8PUBLIC 3 " & Dated & " Yes-" & Dated, "S8GONE 0 " & Dated & " No-" & Dated}, Machines())
        Assert.Equal("Machines Remaining=0 Machines Successful=1", counters)
    End Sub

    <Fact>
    Public Sub Exclusions_are_added_and_removed_but_standard_ones_stay()
        Dim tables As New List(Of String)
        ' Starts True so that the False assertion proves the handler actually read
        ' cmdRemove.Enabled.
        Dim standardRemovable As Boolean = True
        Using New Dialogs().On(Of LorreTo.ProScnFrm)(
            Sub(f)
                Dim pick = Sub(name As String)
                               For Each item As ListViewItem In f.lvExclusions.Items
                                   item.Selected = item.Text = name
                               Next
                           End Sub
                Dim table = Sub() tables.Add(String.Join(" ", Rows("PROFILEEXCLUSIONS").Select(Function(r) r(0) & ":" & r(1))))
                ' Names are typed in lower case but listed in upper case, which is why pick uses
                ' "TEMP" and "KIOSK".
                f.cmdAdvanced.PerformClick()
                For Each name In {"kiosk", "temp"}
                    f.tbExclusions.Text = name
                    f.cmdAdd.PerformClick()
                Next
                ' A pending addition is taken off the list alone; Update saves the rest.
                pick("TEMP")
                f.cmdRemove.PerformClick()
                f.cmdUpdate.PerformClick()
                table()
                ' The second visit to the exclusion page comes after Update has saved KIOSK.
                f.cmdAdvanced.PerformClick()
                pick("SYSTEMPROFILE")
                standardRemovable = f.cmdRemove.Enabled
                pick("KIOSK")
                f.cmdRemove.PerformClick()
                table()
                f.cmdUpdate.PerformClick()
                f.cmdCancel.PerformClick()
            End Sub)
            ' Scan_Profiles is called directly, without the main window; the handler's cmdCancel
            ' ends it before any scan.
            Call New LorreTo.LorreTo().Scan_Profiles()
        End Using
        ' The second snapshot was taken before the second Update, yet KIOSK is already gone.
        ' Removing a saved exclusion deletes its row at once, while the pending TEMP was never
        ' written.
        Assert.Equal({"SYSTEMPROFILE:Yes LOCALSERVICE:Yes NETWORKSERVICE:Yes KIOSK:No",
                      "SYSTEMPROFILE:Yes LOCALSERVICE:Yes NETWORKSERVICE:Yes"}, tables)
        Assert.False(standardRemovable)
    End Sub

    Private Sub AddProfile(pc As String, user As String, sid As String, guid As String)
        AddRow("PROFILES", Nothing, pc, "No", "Local Profile", user, Home & user, "0.00", "Domain User", user, "Unknown", "", #1/5/2026#, #1/5/2026#, sid, guid)
    End Sub

    ''' <summary>Whether PC's ProfileList\sid and ProfileGuid\guid keys and its folder for user are there.</summary>
    Private Function OnPC(pc As String, user As String, sid As String, guid As String) As Boolean()
        ' Registry keys are directories under /pc/REGISTRY, so key existence is a directory check.
        Dim keys = "/" & pc & "/REGISTRY/HKEY_LOCAL_MACHINE/SOFTWARE/Microsoft/Windows NT/CurrentVersion/"
        Return {Directory.Exists(keys & "ProfileList/" & sid), Directory.Exists(keys & "ProfileGuid/" & guid), Directory.Exists("/" & pc & "/C$/DOCUMENTS AND SETTINGS/" & user)}
    End Function

    Private Function Statuses(list As ListView) As String()
        ' Gives "PC user status" for each row of the job's result list.
        Return list.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & " " & i.SubItems(1).Text & " " & i.SubItems(2).Text).ToArray()
    End Function

    <Fact>
    Public Sub Delete_Profile_removes_a_profile_but_not_a_logged_on_one_or_one_on_a_missing_PC()
        Const CarolSid = "S-1-5-21-1-2-3-1002", CarolGuid = "{C0C0C0C0-1111-2222-3333-444455556666}"
        ' "-l" makes CAROL logged on, which the job must refuse to delete.
        MakePC("S8PC1", "-p", "bob:" & BobSid & ":{" & BobGuid & "}", "-l", "carol:" & CarolSid & ":" & CarolGuid)
        AddRow("MACHINES", "S8PC1", Nothing, Nothing, #1/5/2026#, Nothing, Nothing, Nothing, 2, #1/5/2026#, 1, Nothing, "Yes-1/5/2026")
        AddProfile("S8PC1", "BOB", BobSid, "{" & BobGuid & "}")
        AddProfile("S8PC1", "CAROL", CarolSid, CarolGuid)
        AddProfile("S8GONE", "DAVE", "S-1-5-21-1-2-3-1003", "{D0D0D0D0-1111-2222-3333-444455556666}")
        ' A path with no drive is refused, and its row and the PC's count stay.
        AddRow("PROFILES", Nothing, "S8PC1", "No", "Local Profile", "FRAN", "\\S8SRV\PROFILES\FRAN", "0.00", "Domain User", "FRAN", "Unknown", "", #1/5/2026#, #1/5/2026#, "Unknown", "Unknown")
        Dim shown As String() = Nothing
        Using New Dialogs().On(Of WPMprDlt.DltProfile)(
            Sub(f)
                If f.cmdClose.Visible Then
                    shown = Statuses(f.ListView1)
                    f.cmdClose.PerformClick()
                ElseIf f.cmdStartScan.Visible Then
                    ' The job runs after this answer returns, so the message it shows is answered too.
                    f.BeginInvoke(New MethodInvoker(AddressOf f.cmdStartScan.PerformClick))
                End If
            End Sub).OnMessage("OK")
            ' Node {3, 0} is Profiles > All Profiles; rows are picked as "PC USER".
            MainWindow({3, 0}, Function(m) m.ListView3, "S8PC1 BOB", "S8PC1 CAROL", "S8GONE DAVE", "S8PC1 FRAN").mnuDeleteProfile.PerformClick()
        End Using
        ' The results follow the list order, one outcome for each selected profile.
        Assert.Equal({"S8PC1 BOB Profile Successfully Deleted", "S8PC1 CAROL User logged on-Aborted", "S8GONE DAVE Failed to connect", "S8PC1 FRAN Aborted-Invalid Profile Path"}, shown)
        Assert.Equal({False, False, False}, OnPC("S8PC1", "BOB", BobSid, "{" & BobGuid & "}"))
        Assert.Equal({True, True, True}, OnPC("S8PC1", "CAROL", CarolSid, CarolGuid))
        ' Column 4 is the user; only BOB's row is removed, and CAROL, DAVE and FRAN stay.
        Assert.Equal({"CAROL", "DAVE", "FRAN"}, Rows("PROFILES").Select(Function(r) r(4).ToString()))
        ' S8PC1's count drops from 2 to 1 for BOB alone. S8GONE has no MACHINES row to change.
        Assert.Equal({"S8PC1 1 " & Dated & " Yes-" & Dated}, Machines())
        ' The job's working file must be gone once it finishes.
        Assert.False(File.Exists(Path.Combine(Dir, "DelProf.tmp")))
    End Sub

    <Fact>
    Public Sub Delete_Users_with_profiles_ticked_removes_the_users_profiles_on_each_PC()
        MakePC("S8PC1", "-p", "bob:" & BobSid & ":{" & BobGuid & "}", "-p", "erin:S-1-5-21-1-2-3-1004:{E0E0E0E0-1111-2222-3333-444455556666}")
        MakePC("S8PC2", "-p", "bob:" & BobSid & ":{" & BobGuid & "}")
        AddRow("USERS", "BOB", "Bob Smith", BobGuid, #1/5/2026#)
        AddRow("MACHINES", "S8PC1", Nothing, Nothing, #1/5/2026#, Nothing, Nothing, Nothing, 2, #1/5/2026#, 1, Nothing, "Yes-1/5/2026")
        AddRow("MACHINES", "S8PC2", Nothing, Nothing, #1/5/2026#, Nothing, Nothing, Nothing, 1, #1/5/2026#, 1, Nothing, "Yes-1/5/2026")
        AddProfile("S8PC1", "BOB", BobSid, "{" & BobGuid & "}")
        AddProfile("S8PC1", "ERIN", "S-1-5-21-1-2-3-1004", "{E0E0E0E0-1111-2222-3333-444455556666}")
        AddProfile("S8PC2", "BOB", BobSid, "{" & BobGuid & "}")
        Dim shown As String() = Nothing
        Using New Dialogs().On(Of PC_Profile_Manager.DeleteUserDialog)(
            Sub(f)
                ' Profiles are deleted only when this box is ticked before OK.
                f.cbDeleteProfiles.Checked = True
                f.OK_Button.PerformClick()
            End Sub).On(Of WPMprDlt.DltAll)(
            Sub(f)
                If f.cmdClose.Visible Then
                    shown = Statuses(f.ListView1)
                    f.cmdClose.PerformClick()
                End If
            End Sub).OnMessage("OK")
            MainWindow({2, 0}, Function(m) m.ListView4, "BOB").DeleteUsersToolStripMenuItem.PerformClick()
        End Using
        ' One line for each PC holding a BOB profile. ERIN on S8PC1 is left alone.
        Assert.Equal({"S8PC1 BOB Profile Successfully Deleted", "S8PC2 BOB Profile Successfully Deleted"}, shown)
        For Each pc In {"S8PC1", "S8PC2"}
            Assert.Equal({False, False, False}, OnPC(pc, "BOB", BobSid, "{" & BobGuid & "}"))
        Next
        Assert.Equal({"ERIN"}, Rows("PROFILES").Select(Function(r) r(4).ToString()))
        ' Counts drop from 2 to 1 on S8PC1 and from 1 to 0 on S8PC2.
        Assert.Equal({"S8PC1 1 " & Dated & " Yes-" & Dated, "S8PC2 0 " & Dated & " Yes-" & Dated}, Machines())
        ' The user's own row is deleted along with the profiles.
        Assert.Empty(Rows("USERS"))
    End Sub

End Class
