Imports System.IO
Imports Xunit

''' <summary>
''' The main window's jobs that reach the PCs, run on stand-in PCs (stubs/make-pc.sh): Ping, Get
''' Computer OS and SN, Manage and Remote Reboot. H6PC1 is there; H6GONE is a name that is not.
''' </summary>
Public Class HostTests
    Inherits ProgramFolder

    Private ReadOnly Dated As String = FormatDateTime(Today, DateFormat.ShortDate)

    Public Sub New()
        File.Delete(Path.Combine(Dir, "ping.tmp"))
    End Sub

    ''' <summary>
    ''' The program's main window, the default instance that WarnForm answers to, on All Computers
    ''' with the named rows selected.
    ''' </summary>
    Private Function MainWindow(ParamArray selected() As String) As PC_Profile_Manager.frmMain
        Dim main = PC_Profile_Manager.My.MyProject.Forms.frmMain
        main.Show()
        main.TreeView1.SelectedNode = main.TreeView1.Nodes(0).Nodes(1).Nodes(0)
        For Each item As ListViewItem In main.ListView1.Items
            item.Selected = selected.Contains(item.Text)
        Next
        Return main
    End Function

    ''' <summary>
    ''' Answers each WarnForm with the next answer (Yes, No, Yes to All, No to All, or Abort: its
    ''' close box), noting the question; closes PingForm and ScanPCInfo when done; OKs messages.
    ''' </summary>
    Private Function Answering(asked As List(Of String), ParamArray answers() As String) As Dialogs
        Dim queue As New Queue(Of String)(answers)
        Return New Dialogs().On(Of PC_Profile_Manager.WarnForm)(
            Sub(f)
                asked.Add(f.Label1.Text)
                Select Case queue.Dequeue()
                    Case "Yes" : f.cmdyes.PerformClick()
                    Case "No" : f.cmdNo.PerformClick()
                    Case "Yes to All" : f.cbYesToAll.Checked = True : f.cmdyes.PerformClick()
                    Case "No to All" : f.cbNoToAll.Checked = True : f.cmdNo.PerformClick()
                    Case Else : f.Close()
                End Select
            End Sub).On(Of WPMPng.PingForm)(
            Sub(f) If f.cmdClose.Enabled Then f.cmdClose.PerformClick()).On(Of SELLAVO.ScanPCInfo)(
            Sub(f)
                If f.cmdClose.Visible Then f.cmdClose.PerformClick() Else If f.cmdNext.Visible Then f.cmdNext.PerformClick()
            End Sub).OnMessage("OK")
    End Function

    Private Function Accessible() As String()
        Return Rows("MACHINES").Select(Function(r) String.Join(" ", r(0), r(11))).ToArray()
    End Function

    <Fact>
    Public Sub Ping_marks_a_reachable_PC_Yes_and_a_missing_one_No()
        MakePC("H6PC1")
        AddRow("MACHINES", "H6PC1", Nothing, Nothing, #1/5/2026#, Nothing, Nothing, Nothing, 0, Nothing, 1)
        AddRow("MACHINES", "H6GONE", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, 0, Nothing, 0)
        Dim asked As New List(Of String)
        Using Answering(asked, "Yes")
            MainWindow("H6PC1", "H6GONE").PingComputers.PerformClick()
        End Using
        Assert.Equal({"H6GONE was added Manually to the database and the Active Directory Last Logon Date is known."}, asked)
        Assert.Equal({"H6PC1 Yes-" & Dated, "H6GONE No-" & Dated}, Accessible())
    End Sub

    <Fact>
    Public Sub WarnForm_answers_decide_which_computers_are_pinged()
        ' H6A and H6B were added by hand and never logged on, H6C never logged on: each is asked
        ' about. H6D logged on and is pinged without asking.
        AddRow("MACHINES", "H6A", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, 0, Nothing, 0)
        AddRow("MACHINES", "H6B", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, 0, Nothing, 0)
        AddRow("MACHINES", "H6C", Nothing, Nothing, #1/1/1601#, Nothing, Nothing, Nothing, 0, Nothing, 1)
        AddRow("MACHINES", "H6D", Nothing, Nothing, #1/5/2026#, Nothing, Nothing, Nothing, 0, Nothing, 1)
        Dim pinged = Function(answers As String()) As String
                         Dim asked As New List(Of String)
                         Using Answering(asked, answers)
                             MainWindow("H6A", "H6B", "H6C", "H6D").PingComputers.PerformClick()
                         End Using
                         Assert.Equal(answers.Length, asked.Count)
                         Return If(File.Exists(Path.Combine(Dir, "ping.tmp")), String.Join(" ", File.ReadAllLines(Path.Combine(Dir, "ping.tmp"))), "aborted")
                     End Function
        Assert.Equal("H6A H6C H6D", pinged({"Yes", "No", "Yes"}))
        Assert.Equal({"H6A No-" & Dated, "H6B ", "H6C No-" & Dated, "H6D No-" & Dated}, Accessible())
        Assert.Equal("H6A H6B H6C H6D", pinged({"Yes to All"}))
        Assert.Equal("H6D", pinged({"No", "No to All"}))
        Assert.Equal("aborted", pinged({"Yes", "Abort"}))
    End Sub

    <Fact>
    Public Sub Computer_info_writes_OS_service_pack_and_serial_or_No()
        MakePC("H6PC1", "-s", "Service Pack 3", "-n", "SN-H6-0001")
        MakePC("H6PC2", "-o", "", "-s", "")
        For Each pc In {"H6PC1", "H6PC2"}
            AddRow("MACHINES", pc, Nothing, Nothing, #1/5/2026#, Nothing, Nothing, Nothing, 0, Nothing, 1, Nothing, "Yes-1/5/2026")
        Next
        AddRow("MACHINES", "H6GONE", Nothing, Nothing, #1/5/2026#, Nothing, Nothing, Nothing, 0, Nothing, 1, Nothing, "No-1/5/2026")
        Dim asked As New List(Of String)
        Using Answering(asked, "Yes")
            MainWindow("H6PC1", "H6PC2", "H6GONE").PCInfo.PerformClick()
        End Using
        ' Only the computer last found not accessible is asked about.
        Assert.Equal({"H6GONE has a status of Not Accessible. Selecting this machine may increase the scan time if it is not available."}, asked)
        Assert.Equal({"H6PC1 Microsoft Windows XP Professional Service Pack 3 SN-H6-0001 Yes-" & Dated,
                      "H6PC2 Unknown Gold Release SN-H6PC2 Yes-" & Dated,
                      "H6GONE    No-" & Dated},
                     Rows("MACHINES").Select(Function(r) String.Join(" ", r(0), r(4), r(5), r(6), r(11))))
        ' A database that another program holds locked while the scan writes is reported, and the
        ' scan ends with Close.
        Dim lock As Mono.Data.Sqlite.SqliteConnection = Nothing
        Using shown = New Dialogs().On(Of SELLAVO.ScanPCInfo)(
            Sub(f)
                If f.cmdClose.Visible Then
                    lock.Dispose()
                    f.cmdClose.PerformClick()
                ElseIf f.cmdNext.Visible Then
                    lock = New Mono.Data.Sqlite.SqliteConnection("Data Source=" & Path.Combine(Dir, "pmdb.mdb"))
                    lock.Open()
                    Call New Mono.Data.Sqlite.SqliteCommand("BEGIN EXCLUSIVE", lock).ExecuteNonQuery()
                    f.cmdNext.PerformClick()
                End If
            End Sub).OnMessage("OK")
            MainWindow("H6PC1").PCInfo.PerformClick()
            Assert.Equal(1, shown.Messages.Where(Function(m) m.StartsWith("Database Connection Error: ")).Count())
        End Using
    End Sub

    <Fact>
    Public Sub Manage_and_Remote_Reboot_hand_the_selected_PCs_to_their_programs()
        Dim logs = Environment.GetEnvironmentVariable("PCPM_STATE")
        File.Delete(Path.Combine(logs, "compmgmt.msc.log"))
        File.Delete(Path.Combine(logs, "Shutdown.exe.log"))
        AddRow("MACHINES", "H6PC1")
        AddRow("MACHINES", "H6GONE")
        Dim logged = Function(name As String, count As Integer) As String()
                         Dim log = Path.Combine(logs, name)
                         For i = 1 To 100
                             If File.Exists(log) AndAlso File.ReadAllLines(log).Length >= count Then Exit For
                             Threading.Thread.Sleep(100)
                         Next
                         Return File.ReadAllLines(log).OrderBy(Function(l) l).ToArray()
                     End Function
        ' Mono splits the arguments as a Unix shell does, so \\PC arrives as \PC.
        MainWindow("H6PC1").mnuManage.PerformClick()
        Assert.Equal({"/computer=\H6PC1"}, logged("compmgmt.msc.log", 1))
        Using New Dialogs().OnMessage("Yes")
            MainWindow("H6PC1", "H6GONE").mnuRemoteReboot.PerformClick()
        End Using
        Assert.Equal({"-r -t 30 -f -m \H6GONE", "-r -t 30 -f -m \H6PC1"}, logged("Shutdown.exe.log", 2))
    End Sub

End Class
