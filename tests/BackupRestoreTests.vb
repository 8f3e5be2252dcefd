' Drives the main window's Backup, Delete Backup, Restore and Delete Restore jobs end to end, then
' checks what they leave on disk and in the BACKUP and RESTORE tables. ProfileJobs gives each test
' an empty repository folder and helpers that seed a PROFILES row, select a tree node and answer
' the Backup wizard. RestoreTests adds RestoreTo for the Restore dialog and wizard. A test seeds
' MACHINES and PROFILES rows, opens frmMain, selects a list row and clicks a menu item inside a
' Dialogs block. The jobs show modal forms, and only the Dialogs timer can act while they block.
Imports System.IO
Imports PC_Profile_Manager
Imports Xunit

''' <summary>
''' Backup and restore as frmMain runs them, on stand-in PCs named B10... (removed after each test)
''' with a repository folder under the temp folder. PROFILES rows are seeded as the profile scan
''' writes them: ID, machine, central profile, type, folder, path, size, user type, user name, full
''' name, note, last access, scan date, SID, GUID.
''' </summary>
Public MustInherit Class ProfileJobs
    Inherits ProgramFolder

    Protected Const Sid As String = "S-1-5-21-1004336348-1177238915-682003330-1101"
    Protected Const Guid As String = "{6F1C0B0E-5E7A-4B1B-9D2A-1B2C3D4E5F60}"
    Protected Const BobPath As String = "C:\DOCUMENTS AND SETTINGS\BOB"
    ''' <summary>
    ''' One repository serves every test of these classes. It is cleared in New and removed in
    ''' Dispose, so a BACKUP row's folder can be predicted as Repo joined with "\BOB_B10PC1".
    ''' </summary>
    Protected ReadOnly Repo As String = Path.Combine(Path.GetTempPath(), "B10Repo")

    Protected Sub New()
        If Directory.Exists(Repo) Then Directory.Delete(Repo, True)
        Directory.CreateDirectory(Repo)
    End Sub

    Public Overrides Sub Dispose()
        MyBase.Dispose()
        Directory.Delete(Repo, True)
    End Sub

    Protected Shared Function Run(program As String, ParamArray args() As String) As String
        ' Each argument is wrapped in single quotes so that Mono's shell-style splitting keeps an
        ' argument holding spaces whole.
        Dim info As New ProcessStartInfo(program, String.Join(" ", args.Select(Function(a) "'" & a & "'"))) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p = Process.Start(info)
            ' Output is read to its end before WaitForExit, so a full pipe cannot leave the child
            ' blocked while this thread waits.
            Dim out = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return out
        End Using
    End Function

    Protected Sub AddProfile(pc As String, userType As String)
        AddRow("PROFILES", Nothing, pc, "", "Local Profile", "BOB", BobPath, "1", userType, "BOB", "Bob", "Valid Profile", Today, Today, Sid, Guid)
    End Sub

    ''' <summary>A shown frmMain with the tree node of that text selected.</summary>
    Protected Function OpenMain(node As String) As frmMain
        Dim main As New frmMain
        main.Show()
        Application.DoEvents()
        SelectNode(main, node)
        Return main
    End Function

    Protected Shared Sub SelectNode(main As frmMain, text As String)
        Dim all As Func(Of TreeNodeCollection, IEnumerable(Of TreeNode)) = Nothing
        ' The lambda is declared as Nothing first so that its own body can call it. It lists each
        ' node before its children, depth first, over the whole tree.
        all = Function(nodes) nodes.Cast(Of TreeNode).SelectMany(Function(n) {n}.Concat(all(n.Nodes)))
        main.TreeView1.SelectedNode = all(main.TreeView1.Nodes).First(Function(n) n.Text = text)
    End Sub

    ''' <summary>Runs Backup on the selected profiles into Repo; gives the wizard's status rows and whether Close showed.</summary>
    Protected Function BackUp(main As frmMain) As Tuple(Of String(), Boolean)
        Dim result As Tuple(Of String(), Boolean) = Nothing
        ' The handlers are registered before the menu click because mnuBackup shows ProfBU
        ' modally.
        Using New Dialogs().On(Of WPMPrfBU.ProfBU)(Sub(f)
                                                      f.tbRepository.Text = Repo
                                                      f.cmdStartScan.PerformClick()
                                                      ' Status texts come from the third column of each
                                                      ' wizard row. Both values are read before Close is
                                                      ' clicked, while the form is still open.
                                                      result = Tuple.Create(f.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text).ToArray(), f.cmdClose.Visible)
                                                      f.cmdClose.PerformClick()
                                                  End Sub).OnMessage("OK")
            main.mnuBackup.PerformClick()
        End Using
        Return result
    End Function

End Class

Public Class BackupTests
    Inherits ProfileJobs

    <Fact>
    Public Sub Backup_archives_the_profile_with_its_registry_exports_and_log_and_a_new_backup_replaces_its_row()
        ' The PC gets the GUID in lower case while PROFILES holds it in upper case, and the BACKUP
        ' row check below expects the upper-case spelling.
        MakePC("B10PC1", "-p", "bob:" & Sid & ":" & Guid.ToLower())
        AddRow("MACHINES", "B10PC1")
        AddProfile("B10PC1", "Domain User")
        Dim main = OpenMain("All Profiles")
        main.ListView3.Items(0).Selected = True
        Assert.Equal({"Backup Completed Successfully"}, BackUp(main).Item1)
        Dim folder = Path.Combine(Repo, "BOB_B10PC1")
        Dim out = Path.Combine(Repo, "x")
        ' The .wpm file is an archive 7z can open; it is unpacked into Repo/x so its files and
        ' registry exports can be checked.
        Run("7z", "x", "-o" & out, Path.Combine(folder, "BOB_B10PC1.wpm"))
        Assert.True(File.Exists(Path.Combine(out, "BOB", "Desktop", "notes.txt")))
        Assert.Contains("""SidString""=""" & Sid & """", File.ReadAllText(Path.Combine(out, "BOB", "WPMPG.rgf")))
        Assert.Contains("[HKEY_CURRENT_USER\Software\IxroVo\Temp\ProfileList\" & Sid & "]", File.ReadAllText(Path.Combine(out, "BOB", "WPMPS.rgf")))
        Assert.Contains("Verified File Backup-BOB\Desktop\notes.txt", File.ReadAllLines(Path.Combine(folder, "backuplog.txt")))
        Dim first = Rows("BACKUP").Single()
        ' Skip(2) drops the ID and the date. The rest are PC, user, profile path, backup folder
        ' with a backslash separator, OS, SID, GUID and status.
        Assert.Equal(New Object() {"B10PC1", "BOB", BobPath, Repo & "\BOB_B10PC1", "Windows XP", Sid, Guid, "Backup Completed Successfully"}, first.Skip(2).ToArray())
        Assert.Equal(Today, CDate(first(1)))

        ' A second backup of the same profile must replace the row. Single proves there is still
        ' one row, and a changed ID proves it was written anew.
        main.ListView3.Items(0).Selected = True
        BackUp(main)
        Assert.NotEqual(first(0), Rows("BACKUP").Single()(0))
    End Sub

    <Fact>
    Public Sub Backup_of_a_PC_that_is_not_there_shows_Failed_to_connect_and_Close()
        ' B10GONE has a MACHINES row, but MakePC is never called for it, so the job finds no PC to
        ' reach.
        AddRow("MACHINES", "B10GONE")
        AddProfile("B10GONE", "Domain User")
        Dim main = OpenMain("All Profiles")
        main.ListView3.Items(0).Selected = True
        Dim run = BackUp(main)
        Assert.Equal({"Failed to connect"}, run.Item1)
        Assert.True(run.Item2)
        Assert.Empty(Rows("BACKUP"))
    End Sub

    <Fact>
    Public Sub Delete_Backup_removes_the_row_and_the_folder_with_a_restore_log_in_it()
        Dim folder = Path.Combine(Repo, "BOB_B10PC1")
        Directory.CreateDirectory(folder)
        ' A restore log named target_user_RestoreLog.txt sits beside the archive, so deleting must
        ' clear a folder holding more than the backup's own files.
        For Each name In {"BOB_B10PC1.wpm", "backuplog.txt", "B10PC2_BOB_RestoreLog.txt"}
            File.WriteAllText(Path.Combine(folder, name), "")
        Next
        AddRow("MACHINES", "B10PC1")
        AddRow("BACKUP", Nothing, Today, "B10PC1", "BOB", BobPath, Repo & "\BOB_B10PC1", "Windows XP", Sid, Guid, "Backup Completed Successfully")
        Dim main = OpenMain("Backup")
        main.ListView11.Items(0).Selected = True
        Using New Dialogs().OnMessage("Yes")
            main.mnuDeleteBackup.PerformClick()
        End Using
        Assert.False(Directory.Exists(folder))
        Assert.Empty(Rows("BACKUP"))
    End Sub

End Class

Public Class RestoreTests
    Inherits ProfileJobs

    ''' <summary>
    ''' Runs start, answering the Restore dialog with its first backup and the wizard with Next, then
    ''' Close once it shows (or after a minute without it); gives the status rows and whether Close showed.
    ''' </summary>
    Private Function RestoreTo(start As Action) As Tuple(Of String(), Boolean)
        Dim result As Tuple(Of String(), Boolean) = Nothing
        Dim clock = Stopwatch.StartNew()
        Using New Dialogs().On(Of Restore)(Sub(f)
                                               ' The Restore dialog can be caught before its list
                                               ' is filled. Returning lets a later tick, 50 ms on,
                                               ' try again.
                                               If f.ListView1.Items.Count = 0 Then Return
                                               f.ListView1.Items(0).Selected = True
                                               f.cmdAdd.PerformClick()
                                               f.cmdDone.PerformClick()
                                           End Sub).On(Of WPMPrfRs.ProfRes)(Sub(f)
                                                                                ' Start is clicked on the first page, and later
                                                                                ' ticks land in the other branch.
                                                                                If f.TabControl1.SelectedTab Is f.TabPage1 Then
                                                                                    f.cmdStartScan.PerformClick()
                                                                                ElseIf f.cmdClose.Visible OrElse clock.Elapsed.TotalMinutes > 1 Then
                                                                                    result = Tuple.Create(f.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text).ToArray(), f.cmdClose.Visible)
                                                                                    ' The form is closed directly, not with cmdClose, so
                                                                                    ' it also ends when Close never became visible.
                                                                                    f.Close()
                                                                                End If
                                                                            End Sub).OnMessage("OK")
            start()
        End Using
        Return result
    End Function

    <Fact>
    Public Sub Restore_puts_the_profile_and_its_keys_on_a_PC_replacing_the_earlier_result_and_Delete_Restore_removes_it()
        MakePC("B10PC1", "-p", "bob:" & Sid & ":" & Guid.ToLower())
        MakePC("B10PC2")
        AddRow("MACHINES", "B10PC1")
        ' The target's OS name goes in the fifth column, the one the computer info scan fills.
        AddRow("MACHINES", "B10PC2", Nothing, Nothing, Nothing, "Microsoft Windows XP Professional")
        AddProfile("B10PC1", "Domain User")
        ' This is an earlier failed restore of BOB to B10PC2; the successful run must leave a
        ' single row in its place.
        AddRow("RESTORE", Nothing, Today, "BOB", "B10PC2", BobPath, Repo & "\BOB_B10PC1", "Windows XP", Sid, Guid, "Restore Failed-Contact with B10PC2 lost")
        Dim main = OpenMain("All Profiles")
        main.ListView3.Items(0).Selected = True
        BackUp(main)
        SelectNode(main, "All Computers")
        main.ListView1.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "B10PC2").Selected = True
        Dim run = RestoreTo(Sub() main.mnuRestore.PerformClick())
        Assert.Equal({"Restore Completed Successfully"}, run.Item1)
        Assert.True(run.Item2)
        ' Paths under /B10PC2/C$ are the target's disk and /B10PC2/REGISTRY its registry, where
        ' each key is a folder and each value a file holding its data.
        Assert.True(File.Exists("/B10PC2/C$/DOCUMENTS AND SETTINGS/BOB/Desktop/notes.txt"))
        Dim keys = "/B10PC2/REGISTRY/HKEY_LOCAL_MACHINE/SOFTWARE/Microsoft/Windows NT/CurrentVersion/"
        Assert.Equal(Sid, File.ReadAllText(keys & "ProfileGuid/" & Guid & "/SidString"))
        Assert.Equal(BobPath, File.ReadAllText(keys & "ProfileList/" & Sid & "/ProfileImagePath"))
        Dim row = Rows("RESTORE").Single()
        Assert.Equal(New Object() {"BOB", "B10PC2", "Restore Completed Successfully"}, {row(2), row(3), row(9)})
        Dim log = Path.Combine(Repo, "BOB_B10PC1", "B10PC2_BOB_RestoreLog.txt")
        Assert.Contains("Restore of Profile BOB Successful", File.ReadAllLines(log))

        SelectNode(main, "Restore")
        main.ListView12.Items(0).Selected = True
        Using New Dialogs().OnMessage("Yes")
            main.mnuRestoreDelete.PerformClick()
        End Using
        Assert.Empty(Rows("RESTORE"))
        Assert.False(File.Exists(log))

        ' A target whose ProfileList key takes no copy fails in the registry stage.
        MakePC("B10PC3")
        ' Replacing the ProfileList folder with a file of the same name leaves nowhere to write
        ' the profile's key.
        Dim list = "/B10PC3/REGISTRY/HKEY_LOCAL_MACHINE/SOFTWARE/Microsoft/Windows NT/CurrentVersion/ProfileList"
        Directory.Delete(list)
        File.WriteAllText(list, "")
        AddRow("MACHINES", "B10PC3", Nothing, Nothing, Nothing, "Microsoft Windows XP Professional")
        SelectNode(main, "All Computers")
        main.ListView1.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "B10PC3").Selected = True
        ' The registry failure is reported with the same Contact lost status as an unreachable PC.
        Assert.Equal({"Restore Failed-Contact with B10PC3 lost"}, RestoreTo(Sub() main.mnuRestore.PerformClick()).Item1)
    End Sub

    <Fact>
    Public Sub Restore_to_a_PC_of_another_OS_is_refused_and_to_a_PC_not_there_fails_each_ending_with_Close()
        MakePC("B10PC3", "-o", "Microsoft Windows Vista Business")
        Directory.CreateDirectory(Path.Combine(Dir, "DBM"))
        For Each target In {"B10PC3", "B10GONE"}
            ' ProfRS.tmp gives Profile_Restore one job per line: user, repository, profile path,
            ' OS, SID, GUID and target, joined by semicolons. Calling Profile_Restore directly
            ' skips the Restore dialog.
            File.WriteAllText(Path.Combine(Dir, "ProfRS.tmp"), String.Join(";", "BOB", Repo, BobPath, "Windows XP", Sid, Guid, target) & vbCrLf)
            Dim run = RestoreTo(Sub() Call New WPMPrfRs.WPMPrfRs().Profile_Restore())
            ' B10GONE has no folder and fails on contact. B10PC3 exists but reports Vista against
            ' the backed-up Windows XP.
            Assert.Equal({If(target = "B10PC3", "Backed up OS does not match OS on Target Machine", "Restore Failed-Contact with B10GONE lost")}, run.Item1)
            Assert.True(run.Item2)
        Next
        ' A data file whose line does not split into seven fields is refused, and nothing is restored.
        File.WriteAllText(Path.Combine(Dir, "ProfRS.tmp"), String.Join(";", "BOB", Repo & ";2", BobPath, "Windows XP", Sid, Guid, "B10PC3") & vbCrLf &
                          String.Join(";", "BOB", Repo, BobPath, "Windows XP", Sid, Guid, "B10PC3") & vbCrLf)
        ' The click is posted with BeginInvoke so it runs after Tick returns and clears Busy. A
        ' message box it raises can then still be answered by this timer.
        Using shown = New Dialogs().On(Of WPMPrfRs.ProfRes)(
            Sub(f) If f.cmdStartScan.Visible Then f.BeginInvoke(New MethodInvoker(AddressOf f.cmdStartScan.PerformClick))).OnMessage("OK")
            Call New WPMPrfRs.WPMPrfRs().Profile_Restore()
            Dim clock = Stopwatch.StartNew()
            ' Messages are pumped for three seconds so the timer and the posted click get to run
            ' before the answers are checked.
            While clock.Elapsed.TotalSeconds < 3
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            End While
            ' Each recorded message starts with its caption. Exactly one box, titled Restore Data
            ' File, is expected for the line with eight fields.
            Assert.Equal({"Restore Data File"}, shown.Messages.Select(Function(m) m.Split(":"c)(0)))
        End Using
        Assert.False(File.Exists(Path.Combine(Dir, "DBM", "RSData.mrg")))
    End Sub

End Class
