Imports System.IO
Imports Xunit

''' <summary>
''' Computer and User Last Logon, and Remote Desktop and Remote Registry, from the main window: the
''' scripts they write run on the Windows Script Host stand-in (stubs/bin/wscript.exe), the last-logon
''' ones against the directory stand-in (PC4 and bgray never logged on).
''' </summary>
Public Class LastLogonTests
    Inherits ProgramFolder

    ''' <summary>The program runs from another folder than its own, as ./start.sh starts it.</summary>
    Public Sub New()
        Environment.CurrentDirectory = Path.GetTempPath()
    End Sub

    ''' <summary>Starts the modeless scan form the menu opened and waits until it has closed.</summary>
    Private Shared Sub Scan(Of T As Form)(start As Action(Of T))
        start(Application.OpenForms.OfType(Of T).Single())
        Dim giveUp = Now.AddSeconds(30)
        While Application.OpenForms.OfType(Of T).Any() AndAlso Now < giveUp
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    Private Function LastLogon(table As String, key As Integer) As Dictionary(Of String, Object)
        Return Rows(table).ToDictionary(Function(r) r(key).ToString(), Function(r) r(3))
    End Function

    ''' <summary>The local date of an AD lastLogon value, as the last-logon scripts give it.</summary>
    Private Shared Function LogonDay(ticks As Long) As Date
        Return Date.FromFileTimeUtc(ticks).ToLocalTime().Date
    End Function

    <Fact>
    Public Sub Computer_Last_Logon_writes_each_computers_last_logon_and_1601_for_one_never_logged_on()
        For Each pc In {"PC1", "PC4", "PC9"}
            AddRow("MACHINES", pc)
        Next
        Dim f = DirectoryTests.MainWindow()
        Using New Dialogs().OnMessage("OK")
            f.mnuComputerLastLogonTime.PerformClick()
            Scan(Of WPMADScn.PCLLTScan)(Sub(w) w.cmdStart.PerformClick())
        End Using
        Dim got = LastLogon("MACHINES", 0)
        Assert.Equal(LogonDay(133548853310000000), got("PC1"))
        Assert.Equal(#1/1/1601#, got("PC4"))
        Assert.IsType(Of DBNull)(got("PC9"))
        DirectoryTests.SelectNode(f, "Searches", "Computers", "Never Logged On")
        Assert.Equal({"PC4"}, f.ListView8.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
    End Sub

    <Fact>
    Public Sub User_Last_Logon_refuses_while_USERS_is_empty_then_writes_each_users_last_logon()
        AddRow("MACHINES", "PC1")
        Dim f = DirectoryTests.MainWindow()
        Using d = New Dialogs().OnMessage("OK")
            f.mnuUserLastLogonTime.PerformClick()
            Assert.Contains("You must scan for AD Users first", d.Messages.Single())
            Assert.Empty(Application.OpenForms.OfType(Of WPMADScn.LLTScan))
            AddRow("USERS", "JSMITH", "SMITH, JO")
            AddRow("USERS", "BGRAY", "BOB GRAY")
            f.mnuUserLastLogonTime.PerformClick()
            Scan(Of WPMADScn.LLTScan)(Sub(w) w.cmdStart.PerformClick())
        End Using
        Dim got = LastLogon("USERS", 0)
        Assert.Equal(LogonDay(133613613450000000), got("JSMITH"))
        Assert.Equal(#1/1/1601#, got("BGRAY"))
    End Sub

    <Fact>
    Public Sub Remote_Desktop_and_Remote_Registry_hand_the_selected_computer_to_their_programs()
        AddRow("MACHINES", "PC2")
        Dim log = Path.Combine(If(Environment.GetEnvironmentVariable("PCPM_STATE"), "/tmp/pcpm"), "wscript.exe.log")
        File.Delete(log)
        Dim f = DirectoryTests.MainWindow()
        DirectoryTests.SelectNode(f, "All Computers")
        DirectoryTests.Pick(f.ListView1, "PC2")
        f.mnuRemoteDesktop.PerformClick()
        f.mnuRemoteRegistry.PerformClick()
        Assert.Equal({"\mstsc.exe PC2", "regedit.exe %F C {TAB} {TAB} {TAB} {TAB} {TAB} PC2 {ENTER}"}, File.ReadAllLines(log))
        Assert.False(File.Exists(Path.Combine(Dir, "Remote.vbs")))
    End Sub

End Class
