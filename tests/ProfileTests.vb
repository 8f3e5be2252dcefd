Imports System.IO
Imports Xunit

''' <summary>
''' The profile jobs of the main window on stand-in PCs (stubs/make-pc.sh): Scan Computer Profiles
''' with its exclusion page (001), Delete Profile and Delete Users with their profiles (011).
''' S8GONE is a name no PC answers to.
''' </summary>
Public Class ProfileTests
    Inherits ProgramFolder

    Private ReadOnly Made As New List(Of String)
    Private ReadOnly Dated As String = FormatDateTime(Today, DateFormat.ShortDate)
    Private Const BobGuid = "5B0B0B0B-1111-2222-3333-444455556666"
    Private Const BobSid = "S-1-5-21-1-2-3-1001"
    Private Const Home = "C:\DOCUMENTS AND SETTINGS\"

    Public Overrides Sub Dispose()
        MyBase.Dispose()
        For Each pc In Made
            MakePC("-d", pc)
        Next
    End Sub

    Private Sub MakePC(ParamArray args() As String)
        If args(0) <> "-d" Then Made.Add(args(0))
        Using p = Process.Start(New ProcessStartInfo(Path.Combine(Dir, "../../../../stubs/make-pc.sh"), String.Join(" ", args.Select(Function(a) "'" & a & "'"))) With {.UseShellExecute = False})
            p.WaitForExit()
        End Using
    End Sub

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
            item.Selected = selected.Contains(item.Text & " " & item.SubItems(2).Text) OrElse selected.Contains(item.Text)
        Next
        Return main
    End Function

    Private Function Profiles() As String()
        Return Rows("PROFILES").Select(Function(r) String.Join("|", r.Skip(1).Select(Function(v) If(TypeOf v Is Date, FormatDateTime(CDate(v), DateFormat.ShortDate), v.ToString())))).ToArray()
    End Function

    Private Function Machines() As String()
        Return Rows("MACHINES").Select(Function(r) String.Join(" ", r(0), r(7), If(TypeOf r(8) Is Date, FormatDateTime(CDate(r(8)), DateFormat.ShortDate), ""), r(11))).ToArray()
    End Function

    <Fact>
    Public Sub Scan_writes_each_profile_the_orphan_folder_and_the_count()
        ' The PC's name holds PUBLIC, a default folder's name: folders are matched by their own name.
        MakePC("S8PUBLIC", "-p", "bob:" & BobSid & ":{" & BobGuid & "}", "-p", "admin:S-1-5-21-1-2-3-500:", "-p", "tempuser", "-b", "olduser")
        Using f = File.Create("/S8PUBLIC/C$/DOCUMENTS AND SETTINGS/BOB/My Documents/big.dat")
            f.SetLength(3 * 1024 * 1024)
        End Using
        AddRow("USERS", "BOB", "Bob Smith", BobGuid)
        AddRow("PROFILEEXCLUSIONS", "TEMPUSER", "No")
        For Each pc In {"S8PUBLIC", "S8GONE"}
            AddRow("MACHINES", pc, Nothing, Nothing, #1/5/2026#, Nothing, Nothing, Nothing, 0, Nothing, 1, Nothing, "Yes-1/5/2026")
        Next
        Dim counters As String = Nothing
        ' The scan thread sets the form's controls itself: the form's own thread waits for it, as
        ' Mono's drawing breaks when two threads draw at once.
        Using New Dialogs().On(Of LorreTo.ProScnFrm)(
            Sub(f)
                If f.cmdClose.Visible Then
                    counters = f.lblRemaining.Text & " " & f.lblSuccessful.Text
                    f.cmdClose.PerformClick()
                ElseIf f.TabControl1.SelectedTab Is f.TabPage1 Then
                    f.cmdNext.PerformClick()
                    f.oThread.Join()
                End If
            End Sub).OnMessage("OK")
            MainWindow({1, 0}, Function(m) m.ListView1, "S8PUBLIC", "S8GONE").ScanComputerProfilesToolStripMenuItem.PerformClick()
        End Using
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
        Dim standardRemovable As Boolean = True
        Using New Dialogs().On(Of LorreTo.ProScnFrm)(
            Sub(f)
                Dim pick = Sub(name As String)
                               For Each item As ListViewItem In f.lvExclusions.Items
                                   item.Selected = item.Text = name
                               Next
                           End Sub
                Dim table = Sub() tables.Add(String.Join(" ", Rows("PROFILEEXCLUSIONS").Select(Function(r) r(0) & ":" & r(1))))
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
                f.cmdAdvanced.PerformClick()
                pick("SYSTEMPROFILE")
                standardRemovable = f.cmdRemove.Enabled
                pick("KIOSK")
                f.cmdRemove.PerformClick()
                table()
                f.cmdUpdate.PerformClick()
                f.cmdCancel.PerformClick()
            End Sub)
            Call New LorreTo.LorreTo().Scan_Profiles()
        End Using
        Assert.Equal({"SYSTEMPROFILE:Yes LOCALSERVICE:Yes NETWORKSERVICE:Yes KIOSK:No",
                      "SYSTEMPROFILE:Yes LOCALSERVICE:Yes NETWORKSERVICE:Yes"}, tables)
        Assert.False(standardRemovable)
    End Sub

End Class
