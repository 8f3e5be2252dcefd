Imports System.IO
Imports Xunit

''' <summary>
''' The jobs that read or change the directory stand-in, whose seed holds PC1, PC2 (OU Sales), PC3
''' (Engineering), PC4 (Engineering\Lab) and the users jsmith ("Smith, Jo"), alee and bgray. The
''' seed is left as it is: an entry a job deletes is one the test added.
''' </summary>
Public Class DirectoryTests
    Inherits ProgramFolder

    ''' <summary>Runs an OpenLDAP client (ldapadd, ldapsearch) on the stand-in; returns its output.</summary>
    Friend Shared Function Ldap(tool As String, args As String, Optional input As String = "") As String
        ' The -x switch makes a simple bind, and every call talks to the same local server on port
        ' 389.
        Dim info As New ProcessStartInfo(tool, "-x -H ldap://127.0.0.1:389 " & args) With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True}
        Using p = Process.Start(info)
            p.StandardInput.Write(input)
            ' Closing stdin after writing tells the tool its input has ended. Output is read
            ' before WaitForExit so a full pipe cannot block the child.
            p.StandardInput.Close()
            Dim output = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output
        End Using
    End Function

    Private Function Column(table As String, i As Integer) As String()
        ' Values are turned to strings and sorted, so callers compare a column without depending
        ' on row order.
        Return Rows(table).Select(Function(r) r(i).ToString()).OrderBy(Function(s) s).ToArray()
    End Function

    Friend Shared Sub Pick(list As ListView, ParamArray names() As String)
        For Each item As ListViewItem In list.Items
            ' Every item is set, so rows not named are deselected. Matching is exact on the item's
            ' text.
            item.Selected = names.Contains(item.Text)
        Next
    End Sub

    ''' <summary>The main window, shown: the default instance, on which DeleteUserDialog sets its flags.</summary>
    Friend Shared Function MainWindow() As PC_Profile_Manager.frmMain
        ' My.Forms gives the same default instance on each call until it is disposed, so a setting
        ' such as DomainName carries over to later calls.
        Dim f = PC_Profile_Manager.My.MyProject.Forms.frmMain
        f.Show()
        Return f
    End Function

    ''' <summary>Selects the tree node found by its caption, then by its children's captions below it.</summary>
    Friend Shared Function SelectNode(f As PC_Profile_Manager.frmMain, ParamArray path() As String) As TreeNode
        Dim all As Func(Of TreeNodeCollection, IEnumerable(Of TreeNode)) = Nothing
        all = Function(nodes) nodes.Cast(Of TreeNode).SelectMany(Function(n) {n}.Concat(all(n.Nodes)))
        ' The first caption is searched in the whole tree, depth first. Each later caption is
        ' matched only among the direct children of the node found so far, and First throws if a
        ' step finds nothing.
        Dim node = all(f.TreeView1.Nodes).First(Function(n) n.Text = path(0))
        For Each caption In path.Skip(1)
            node = node.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = caption)
        Next
        f.TreeView1.SelectedNode = node
        Return node
    End Function

    <Fact>
    Public Sub Evaluation_wizard_adds_the_computers_picked_up_to_the_limit_and_their_groups_reach_the_tree()
        ' With this row and PC3 already present, picking three more computers is refused with an
        ' exceed message and picking two is accepted.
        AddRow("system", Nothing, "N", Nothing, 3)
        AddRow("MACHINES", "PC3")
        Dim listed As String() = Nothing, refused As New List(Of String)
        Dim f = MainWindow()
        Using New Dialogs().On(Of WPMEPC.AddEvalPCWiz)(
            Sub(w)
                w.cmdNext.PerformClick()
                w.cmdStart.PerformClick()
                w.cmdNext.PerformClick()
                listed = w.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()
                Pick(w.ListView1, "PC1", "PC2", "PC4")
                ' The outer Dialogs is busy while this handler runs, so a second Dialogs with its
                ' own timer answers the message cmdAdd raises.
                Using d = New Dialogs().OnMessage("OK")
                    w.cmdAdd.PerformClick()
                    refused.AddRange(d.Messages)
                End Using
                Pick(w.ListView1, "PC1", "PC4")
                w.cmdAdd.PerformClick()
                w.cmdNext.PerformClick()
                w.cmdNext.PerformClick()
            End Sub)
            f.AddComputersToolStripMenuItem.PerformClick()
        End Using
        ' PC3, already in MACHINES, is not offered.
        Assert.Equal({"PC1", "PC2", "PC4"}, listed)
        Assert.Contains("exceed", refused.Single())
        ' Column 1 holds the directory path with backslashes and column 2 the OU path below the
        ' domain. PC3 keeps the empty values it was seeded with.
        Assert.Equal({"PC1;PCPM.TEST\OU=SALES\CN=PC1;SALES", "PC3;;", "PC4;PCPM.TEST\OU=ENGINEERING\OU=LAB\CN=PC4;ENGINEERING\LAB"},
                     Rows("MACHINES").Select(Function(r) r(0) & ";" & r(1).ToString() & ";" & r(2).ToString()).OrderBy(Function(s) s))
        Dim groups = SelectNode(f, "AD Computer Groups")
        Assert.Equal({"ENGINEERING\LAB", "SALES"}, groups.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).OrderBy(Function(s) s))
    End Sub

    <Fact>
    Public Sub Licensed_wizard_adds_the_new_computers_and_skips_those_in_MACHINES()
        AddRow("MACHINES", "PC1")
        Dim skipped As Object() = Nothing
        Using New Dialogs().On(Of wpmapcwiz.AdPCWiz)(
            Sub(w)
                w.cmdNext.PerformClick()
                ' This is nested for the same reason as the message answer above: Outputform opens
                ' from cmdStart while the outer handler runs.
                Using New Dialogs().On(Of WPMDBDup.Outputform)(Sub(o)
                                                                 skipped = o.ListBox2.Items.Cast(Of Object).ToArray()
                                                                 o.Close()
                                                             End Sub)
                    w.cmdStart.PerformClick()
                End Using
                w.cmdNext.PerformClick()
                w.cmdNext.PerformClick()
            End Sub)
            Call New wpmapcwiz.wpmapcwiz().Add_PC_Wizard()
        End Using
        Assert.Equal({"PC1"}, skipped)
        Assert.Equal({"PC1", "PC2", "PC3", "PC4"}, Column("MACHINES", 0))
        ' The empty group is PC1's seeded row, which the wizard skips rather than updates.
        Assert.Equal({"", "ENGINEERING", "ENGINEERING\LAB", "SALES"}, Column("MACHINES", 2))
        Assert.Equal({"ENGINEERING", "ENGINEERING\LAB", "SALES"}, Column("GROUPS", 0))
    End Sub

    <Fact>
    Public Sub Add_AD_Users_fills_USERS_leaving_out_the_excluded_names()
        ' A pattern led by "*" matches anywhere in the name (it used to exclude every user).
        AddRow("USEREXCLUSIONS", "*GRA")
        Using New Dialogs().On(Of WPMDBDup.DBEmpty)(Sub(d) d.Close())
            Call New wpmauwiz.WPMAUWIZ().Add_AD_Users()
        End Using
        Assert.Equal({"ALEE;ANN LEE;7C9E6679-7425-40DE-944B-E07FC1F90AE7", "JSMITH;SMITH, JO;3F2504E0-4F89-41D3-9A0C-0305E82C3301"},
                     Rows("USERS").Select(Function(r) r(0) & ";" & r(1) & ";" & r(2)).OrderBy(Function(s) s))
    End Sub

    <Fact>
    Public Sub PC_Sync_adds_what_the_directory_gained_and_removes_what_it_lost()
        AddRow("MACHINES", "PC1")
        AddRow("MACHINES", "OLDPC")
        ' OLDPC also has a profile row, and the sync must drop that row along with the machine.
        AddRow("PROFILES", Nothing, "OLDPC")
        Using New Dialogs().On(Of ZALNEBEX.PCSync)(Sub(w)
                                                      w.cmdNext.PerformClick()
                                                      w.cmdNext.PerformClick()
                                                      w.cmdNext.PerformClick()
                                                  End Sub)
            Call New ZALNEBEX.ZALNEBEX().PC_Sync()
        End Using
        Assert.Equal({"PC1", "PC2", "PC3", "PC4"}, Column("MACHINES", 0))
        Assert.Empty(Rows("PROFILES"))
    End Sub

    <Fact>
    Public Sub User_Sync_adds_what_the_directory_gained_and_removes_what_it_lost()
        AddRow("USERS", "JSMITH", "SMITH, JO")
        AddRow("USERS", "GONE", "GONE USER")
        ' GONE's profile row carries the user name and full name in columns 8 and 9.
        AddRow("PROFILES", Nothing, "PC1", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "GONE", "GONE USER")
        Using New Dialogs().On(Of ELVETRO.UsrSync)(Sub(w)
                                                      w.cmdNext.PerformClick()
                                                      w.cmdNext.PerformClick()
                                                      w.cmdNext.PerformClick()
                                                  End Sub)
            Call New ELVETRO.ELVETRO().User_Sync()
        End Using
        Assert.Equal({"ALEE", "BGRAY", "JSMITH"}, Column("USERS", 0))
        ' The profile row is kept after its user is removed; its note column is set instead.
        Assert.Equal("User no longer in AD-Delete Profile", Rows("PROFILES").Single()(10))
    End Sub

    <Fact>
    Public Sub Deleting_computers_and_users_with_the_directory_box_removes_their_accounts_and_logs_each_outcome()
        ' The -c switch keeps ldapadd going past entries that already exist, so a leftover from an
        ' earlier run does not stop it.
        Ldap("ldapadd", "-c", "dn: CN=D5DEL,OU=Sales,DC=PCPM,DC=TEST" & vbLf & "objectClass: computer" & vbLf & "cn: D5DEL" & vbLf &
             "sAMAccountName: D5DEL$" & vbLf & "objectCategory: Computer" & vbLf & vbLf &
             "dn: CN=D5 User,OU=Sales,DC=PCPM,DC=TEST" & vbLf & "objectClass: user" & vbLf & "cn: D5 User" & vbLf &
             "sAMAccountName: d5user" & vbLf & "objectCategory: Person" & vbLf)
        AddRow("MACHINES", "D5DEL")
        AddRow("MACHINES", "PC9")
        AddRow("MACHINES", "PC8")
        AddRow("USERS", "D5USER")
        ' Old logs are removed so each file holds only this run's lines.
        For Each log In {"PCDel.log", "UserDel.log"}
            File.Delete(Path.Combine(Dir, log))
        Next
        Dim f = MainWindow()
        Using New Dialogs().On(Of PC_Profile_Manager.DeletePCDialog)(Sub(d) d.OK_Button.PerformClick()) _
                           .On(Of PC_Profile_Manager.DeleteUserDialog)(Sub(d)
                                                                          d.cbDeleteAD.Checked = True
                                                                          d.OK_Button.PerformClick()
                                                                      End Sub).OnMessage("Yes")
            ' D5DEL exists in the directory and PC9 does not. Both leave MACHINES, and each
            ' outcome is logged.
            SelectNode(f, "All Computers")
            Pick(f.ListView1, "D5DEL", "PC9")
            f.mnuDeleteComputers.PerformClick()
            SelectNode(f, "Active Directory Users")
            Pick(f.ListView4, "D5USER")
            f.DeleteUsersToolStripMenuItem.PerformClick()
            ' Set on the shared default instance, a wrong domain makes the PC8 deletion log the
            ' domain error.
            f.DomainName = "NOSUCH"
            SelectNode(f, "All Computers")
            Pick(f.ListView1, "PC8")
            f.mnuDeleteComputers.PerformClick()
        End Using
        Assert.Empty(Rows("USERS"))
        Assert.Empty(Rows("MACHINES"))
        ' With -LLL, ldapsearch prints a dn: line for each match, so none means both accounts are
        ' gone.
        Assert.DoesNotContain("dn:", Ldap("ldapsearch", "-LLL -b DC=PCPM,DC=TEST ""(|(cn=D5DEL)(cn=D5 User))"" dn"))
        ' Only the first two comma fields, name and outcome, are compared; the rest of each line
        ' is left unchecked.
        Assert.Equal({"D5DEL,Deleted Successfully from Active Directory", "PC9,Computer Name Does not exist in Active Directory", "PC8,Domain Name Specified is Incorrect"},
                     File.ReadAllLines(Path.Combine(Dir, "PCDel.log")).Select(Function(l) String.Join(",", l.Split(","c).Take(2))))
        Assert.StartsWith("D5USER,Deleted Successfully from Active Directory,", File.ReadAllText(Path.Combine(Dir, "UserDel.log")))
    End Sub

End Class
