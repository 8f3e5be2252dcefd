' Exercises the main window through the My.Forms default instance, with tables seeded by AddRow
' before Start so that Load reads them. Choose walks the tree by captions below the root, selects
' the node it reaches and returns that list's item texts. AddMachine and AddProfile fill every
' column of a MACHINES or PROFILES row with fixed values, except the ones a test varies.
' GettingStarted records whether the EmptyDatabase dialog appeared, which tells whether the
' database counted as empty. The tests cover the tree's lists, the age-range searches, Refresh and
' Select All, date sorting and the Help menu.
Imports System.IO
Imports System.Reflection
Imports PC_Profile_Manager
Imports Xunit

''' <summary>
''' The main window as the program shows it: the My.Forms frmMain (the instance its dialogs write
''' back to), its tree of lists and searches, the View menu, column sorting and the Help menu.
''' </summary>
Public Class MainWindowTests
    Inherits ProgramFolder

    ''' <summary>
    ''' Set only by Start's EmptyDatabase handler, so it stays False unless that dialog was shown.
    ''' </summary>
    Private GettingStarted As Boolean

    ''' <summary>Shows frmMain; the Getting Started dialog of an empty database is answered Cancel.</summary>
    Private Function Start() As frmMain
        ' This is the default instance, not a new frmMain, because the program's dialogs write
        ' back to it.
        Dim f = PC_Profile_Manager.My.MyProject.Forms.frmMain
        Using New Dialogs().On(Of EmptyDatabase)(Sub(d)
                                                     GettingStarted = True
                                                     d.Cancel_Button.PerformClick()
                                                 End Sub)
            f.Show()
        End Using
        Return f
    End Function

    ''' <summary>Selects the node at path ("Searches/Users/Never Logged On") and returns the item texts of list.</summary>
    Private Shared Function Choose(f As frmMain, path As String, list As ListView) As String()
        ' Node 0 is the "PC Profile Manager" root, so paths start below it. First throws on a
        ' caption that is not found, which fails the test at that point.
        Dim n As TreeNode = f.TreeView1.Nodes(0)
        For Each caption In path.Split("/"c)
            n = n.Nodes.Cast(Of TreeNode).First(Function(x) x.Text = caption)
        Next
        ' Selecting the node is what fills the list, so the texts are read only after the
        ' selection.
        f.TreeView1.SelectedNode = n
        Return list.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()
    End Function

    Private Sub AddMachine(name As String, group As String, lastLogon As Date)
        ' Columns: name, a directory path built from group and name, group, last logon, then fixed
        ' OS, service pack, serial, count, dates and status. A last logon of 1/1/1601 marks a
        ' computer that never logged on.
        AddRow("MACHINES", name, "PCPM.TEST/" & group & "/" & name, group, lastLogon, "Windows XP Professional", "Service Pack 2", "SN-" & name, 2, #1/2/2026#, 0, #12/1/2025#, "Yes-1/2/2026")
    End Sub

    Private Sub AddProfile(pc As String, type As String, userType As String, note As String, lastAccess As Date)
        ' Only pc, type, userType, note and lastAccess vary. The note text is what puts a profile
        ' under Invalid Profiles, as the search test shows.
        AddRow("PROFILES", Nothing, pc, "\\SRV\Profiles\ann", type, "ann", "C:\Documents and Settings\ann", "1024", userType, "ann", "Ann Smith", note, lastAccess, #1/2/2026#, "S-1-5-21-1001", "{G1}")
    End Sub

    <Fact>
    Public Sub Start_offers_Getting_Started_for_an_empty_database_then_shows_the_main_window()
        Dim f = Start()
        Assert.True(GettingStarted)
        Assert.True(f.Visible)
        Assert.Equal("PC Profile Manager", f.TreeView1.SelectedNode.Text)
        Assert.Same(f.TabPage1, f.TabControl1.SelectedTab)
        ' The Getting Started dialog must be closed by now, leaving frmMain as the only open form.
        Assert.Equal({"frmMain"}, Application.OpenForms.Cast(Of Form).Select(Function(x) x.Name))
    End Sub

    <Fact>
    Public Sub Each_tree_list_shows_the_rows_of_its_table()
        AddMachine("PC1", "SALES", #1/1/2026#)
        AddMachine("PC2", "STAFF", #1/1/1601#)
        AddRow("GROUPS", "SALES")
        AddRow("GROUPS", "STAFF")
        AddRow("USERS", "ann", "Ann Smith", "G1", #1/1/2026#, "PCPM.TEST/Users/ann", #12/1/2025#)
        AddProfile("PC1", "Local Profile", "Domain User", "", #1/1/2026#)
        AddProfile("PC2", "Local Profile", "Local User", "", #1/1/2026#)
        AddProfile("PC3", "Roaming Profile", "Domain User", "", #1/1/2026#)
        ' The BACKUP date is stored as text with a time, yet the list shows only the date part,
        ' 1/3/2026.
        AddRow("BACKUP", Nothing, "01/03/2026 10:00", "PC1", "ann", "C:\Documents and Settings\ann", "\\SRV\Backups\PC1_ann", "Windows XP Professional", "S-1-5-21-1001", "{G1}", "Success")
        AddRow("RESTORE", Nothing, "01/04/2026", "ann", "PC2", "C:\Documents and Settings\ann", "\\SRV\Backups\PC1_ann", "Windows XP Professional", "S-1-5-21-1001", "{G1}", "Success")
        Dim f = Start()
        Assert.False(GettingStarted)
        Assert.Equal({"PC1", "PC2"}, Choose(f, "Computers/All Computers", f.ListView1))
        Choose(f, "Computers/AD Computer Groups", f.ListView2)
        ' The groups node gets one child per GROUPS row, and each child lists the machines whose
        ' group column matches.
        Assert.Equal({"SALES", "STAFF"}, f.TreeView1.SelectedNode.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
        Assert.Equal({"PC2"}, Choose(f, "Computers/AD Computer Groups/STAFF", f.ListView2))
        Assert.Equal({"ann"}, Choose(f, "Users/Active Directory Users", f.ListView4))
        Assert.Equal({"PC1", "PC2", "PC3"}, Choose(f, "Profiles/All Profiles", f.ListView3))
        ' Profiles are split by user type (Domain User gives PC1 and PC3, Local User gives PC2)
        ' and by profile type (Roaming gives PC3).
        Assert.Equal({"PC1", "PC3"}, Choose(f, "Profiles/Active Directory Users Profiles", f.ListView5))
        Assert.Equal({"PC2"}, Choose(f, "Profiles/Local System Profiles", f.ListView6))
        Assert.Equal({"PC3"}, Choose(f, "Profiles/Roaming Profiles", f.ListView7))
        Assert.Equal({"1/3/2026"}, Choose(f, "Backup", f.ListView11))
        Assert.Equal({"1/4/2026"}, Choose(f, "Restore", f.ListView12))
    End Sub

    <Fact>
    Public Sub Searches_list_the_rows_of_their_age_range()
        ' Each pair is a search caption and an age in days, chosen well inside its range: 10 is
        ' under 30, 45 lies in 30–60, 75 in 61–90, and 120 is over 91.
        Dim ages = {("Recently Logged On < 30 Days", 10), ("Last Logon 30 Days to 60 Days", 45), ("Last Logon 61 Days to 90 Days", 75), ("Last Logon > 91 Days", 120)}
        For Each a In ages
            AddMachine("PC" & a.Item2, "SALES", Today.AddDays(-a.Item2))
            AddRow("USERS", "user" & a.Item2, "User " & a.Item2, "G" & a.Item2, Today.AddDays(-a.Item2), "PCPM.TEST/Users", #12/1/2025#)
            AddProfile("PC" & a.Item2, "Local Profile", "Domain User", "", Today.AddDays(-a.Item2))
        Next
        ' Rows dated 1601 are far older than 91 days, but they must appear only under Never Logged
        ' On.
        AddMachine("PCNEVER", "SALES", #1/1/1601#)
        AddRow("USERS", "usernever", "User Never", "GN", #1/1/1601#, "PCPM.TEST/Users", #12/1/2025#)
        ' This profile is only 10 days old, yet its note puts it under Invalid Profiles alone; the
        ' Recently search still returns only PC10.
        AddProfile("PCINVALID", "Local Profile", "Domain User", "Invalid-Missing NTUser.dat File", Today.AddDays(-10))
        Dim f = Start()
        For Each a In ages
            Assert.Equal({"PC" & a.Item2}, Choose(f, "Searches/Computers/" & a.Item1, f.ListView8))
            Assert.Equal({"user" & a.Item2}, Choose(f, "Searches/Users/" & a.Item1, f.ListView9))
            Assert.Equal({"PC" & a.Item2}, Choose(f, "Searches/Profiles/" & a.Item1, f.ListView10))
        Next
        Assert.Equal({"PCNEVER"}, Choose(f, "Searches/Computers/Never Logged On", f.ListView8))
        Assert.Equal({"usernever"}, Choose(f, "Searches/Users/Never Logged On", f.ListView9))
        Assert.Equal({"PCINVALID"}, Choose(f, "Searches/Profiles/Invalid Profiles", f.ListView10))
        ' Where dates are written day first, a user who never logged on is still no age-range result.
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        ' The search is run again under a day-first culture. The Finally block restores the
        ' culture so that later tests are not affected.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Try
            Assert.Equal({"user120"}, Choose(f, "Searches/Users/Last Logon > 91 Days", f.ListView9))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Fact>
    Public Sub Refresh_reloads_the_list_in_view_and_Select_All_selects_its_rows()
        AddMachine("PC1", "SALES", #1/1/2026#)
        AddRow("USERS", "ann", "Ann Smith", "G1", #1/1/1601#, "PCPM.TEST/Users/ann", #12/1/2025#)
        Dim f = Start()
        ' Refresh and Select All act on the list in view, so the list is put in view first.
        Choose(f, "Computers/All Computers", f.ListView1)
        ' This row is added after Start, so it appears only once Refresh reloads the list.
        AddMachine("PC2", "SALES", #1/1/1601#)
        f.mnuRefresh.PerformClick()
        f.mnuSelectAll.PerformClick()
        Assert.Equal({"PC1", "PC2"}, f.ListView1.SelectedItems.Cast(Of ListViewItem).Select(Function(i) i.Text))
        Choose(f, "Searches/Users/Never Logged On", f.ListView9)
        AddRow("USERS", "bob", "Bob Jones", "G2", #1/1/1601#, "PCPM.TEST/Users/bob", #12/1/2025#)
        f.mnuRefresh.PerformClick()
        f.mnuSelectAll.PerformClick()
        Assert.Equal({"ann", "bob"}, f.ListView9.SelectedItems.Cast(Of ListViewItem).Select(Function(i) i.Text))
        ' A user search's refresh runs that search alone, not the computer search of the same caption.
        Assert.Empty(f.ListView8.Items)
    End Sub

    <Fact>
    Public Sub A_click_on_a_date_column_orders_the_rows_by_date()
        AddMachine("PCA", "SALES", #2/1/2025#)
        AddMachine("PCB", "SALES", #9/1/2024#)
        AddMachine("PCC", "SALES", #10/1/2024#)
        Dim f = Start()
        ' OnColumnClick is protected, so it is called through reflection to raise ColumnClick
        ' without a mouse.
        Dim click = GetType(ListView).GetMethod("OnColumnClick", BindingFlags.NonPublic Or BindingFlags.Instance)
        For Each c In {("Computers/All Computers", f.ListView1), ("Searches/Computers/Last Logon > 91 Days", f.ListView8)}
            Choose(f, c.Item1, c.Item2)
            ' Ascending by date gives 9/1/2024, 10/1/2024, 2/1/2025. Sorting the same values as
            ' text would give PCC, PCA, PCB, so this order proves a date comparison.
            click.Invoke(c.Item2, {New ColumnClickEventArgs(1)})
            Assert.Equal({"PCB", "PCC", "PCA"}, c.Item2.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
            ' A second click on the same column reverses the order.
            click.Invoke(c.Item2, {New ColumnClickEventArgs(1)})
            Assert.Equal({"PCA", "PCC", "PCB"}, c.Item2.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        Next
    End Sub

    <Fact>
    Public Sub Help_shows_About_and_opens_the_help_page()
        Dim f = Start()
        Dim about As HlpAbt = Nothing
        ' The handler keeps the instance before closing it, so the assertion can show that About
        ' really opened.
        Using New Dialogs().On(Of HlpAbt)(Sub(d)
                                              about = d
                                              d.Close()
                                          End Sub)
            f.mnuAbout.PerformClick()
        End Using
        Assert.NotNull(about)
        Dim log = Path.Combine(If(Environment.GetEnvironmentVariable("PCPM_STATE"), "/tmp/pcpm"), "IExplore.log")
        ' The Contents item's launch is observed through IExplore.log. Deleting it first ensures
        ' that only this click's line is read.
        File.Delete(log)
        f.ConteToolStripMenuItem.PerformClick()
        ' The launch is not waited on, so the log is polled up to 100 times 50 ms (5 s) until it
        ' ends with a line feed, that is, until a whole line is written.
        For i = 1 To 100
            If File.Exists(log) AndAlso File.ReadAllText(log).EndsWith(vbLf) Then Exit For
            Threading.Thread.Sleep(50)
        Next
        Assert.Equal({Path.Combine(Dir, "Web Help", "Index.htm")}, File.ReadAllLines(log))
        ' The path given must also point to a file that exists.
        Assert.True(File.Exists(File.ReadAllLines(log)(0)))
    End Sub

End Class
