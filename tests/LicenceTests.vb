' Drives the licence wizard and frmMain's licence gates through their menu items and records what
' each click shows. Start builds a new frmMain for each run, so the second Start in the evaluation
' test reads its licence state back from the database and the licence file, not from the first
' window. Click selects the given tree page before clicking, then gathers message texts, the
' evaluation wizard's limit, and the type name of any other form into one list. The wrong-key test
' drives InitialLicenseForm alone, with no frmMain, so neither the licence file nor the database
' is created.
Imports System.IO
Imports PC_Profile_Manager
Imports Xunit

''' <summary>
''' The licence wizard reached by Add License, and the gates frmMain keeps on its licence state.
''' No test enters a valid key or writes the licence file: the wizard's evaluation choice does.
''' </summary>
Public Class LicenceTests
    Inherits ProgramFolder

    ''' <summary>
    ''' These texts are compared whole against shown messages, so any change of wording in the
    ''' program fails these tests.
    ''' </summary>
    Private Const EvalRefusal = "Eval Mode for Delete: This function is only allowed in the fully licensed version."
    Private Const EvalWarning = "Eval Version Detected: This function only works on licensed versions."
    Private Const NoSelection = "No Items Selected for Deletion: No items have been selected from the list. Select the items you want to delete and then try again."

    <Fact>
    Public Sub Evaluation_chosen_in_Add_License_holds_after_a_restart()
        Dim main = Start()
        Dim status As String = Nothing
        ' The steps must run in this order: Yes, then Next to reach the licence type, then
        ' Evaluation, then Next to reach the final page. lblFinalStatus is read before the last
        ' Next closes the wizard.
        Using New Dialogs().On(Of WPMLDLib.InitialLicenseForm)(Sub(f)
                                                                 f.rbYes.Checked = True
                                                                 f.cmdNext.PerformClick()
                                                                 f.rbEval.Checked = True
                                                                 f.cmdNext.PerformClick()
                                                                 status = f.lblFinalStatus.Text
                                                                 f.cmdNext.PerformClick()
                                                             End Sub)
            main.AddLicenseToolStripMenuItem.PerformClick()
        End Using
        Assert.Equal("15 Day, 10 Computer Evaluation", status)
        ' The evaluation writes one system row: column 1 is "N" and column 3 is the same limit of
        ' 10 that the status text names.
        Dim row = Rows("system").Single()
        Assert.Equal({"N", "10"}, {row(1).ToString(), row(3).ToString()})
        ' BinaryReader.ReadString reads a length-prefixed string, so the licence file must begin
        ' with the text "Evaluation".
        Using r As New BinaryReader(File.OpenRead(Path.Combine(Dir, "WPMPLE.wpm")))
            Assert.Equal("Evaluation", r.ReadString())
        End Using
        Assert.True(main.bIsEval)

        ' The state must survive a restart: the new window has to find evaluation mode from the
        ' stored data alone.
        main.Close()
        main = Start()
        Assert.Equal({EvalRefusal}, Click(main.mnuDeleteComputers, AllComputers(main)))
        Assert.Equal({EvalRefusal}, Click(main.DeleteUsersToolStripMenuItem, ADUsers(main)))
        Assert.Equal({EvalWarning}, Click(main.mnuSyncPC))
        Assert.Equal({EvalWarning}, Click(main.mnuSyncUsers))
        ' The wizard's limit of 10 matches the system row written above.
        Assert.Equal({"AddEvalPCWiz limit 10"}, Click(main.AddComputersToolStripMenuItem))
    End Sub

    <Fact>
    Public Sub Unlicensed_copy_opens_the_evaluation_wizard_without_a_limit_and_runs_no_sync()
        Dim main = Start()
        ' With no licence at all, the wizard still opens after the refusal message, and its
        ' selection page shows a limit of 0.
        Assert.Equal({"Evaluation PC Add: You cannot add anymore computers to this evaluation.", "AddEvalPCWiz limit 0"}, Click(main.AddComputersToolStripMenuItem))
        Assert.Empty(Click(main.mnuSyncPC))
        Assert.Empty(Click(main.mnuSyncUsers))
        ' Delete is not gated here; with nothing selected, the only message is the selection
        ' warning.
        Assert.Equal({NoSelection}, Click(main.mnuDeleteComputers, AllComputers(main)))
        Assert.Equal({NoSelection}, Click(main.DeleteUsersToolStripMenuItem, ADUsers(main)))
    End Sub

    <Fact>
    Public Sub Wrong_keys_are_refused_and_write_nothing()
        Dim f As New WPMLDLib.InitialLicenseForm
        f.Show()
        f.rbYes.Checked = True
        f.cmdNext.PerformClick()
        f.rbFull.Checked = True
        Using d = New Dialogs().OnMessage("OK")
            ' Each of the three wrongly formed keys gets the same message and clears tbSN. Three
            ' messages in total prove that no key got through.
            For Each key In {"ABCD", "ABCD EFGH IJKL MNOP", "ABCD-EFGH-IJKL-MNOP"}
                f.tbSN.Text = key
                f.cmdSubmit.PerformClick()
                Assert.Equal("", f.tbSN.Text)
            Next
            Assert.Equal(Enumerable.Repeat("License Validation: Invalid License Key", 3), d.Messages)
        End Using
        Assert.False(f.cmdNext.Enabled)
        Assert.False(File.Exists(Path.Combine(Dir, "WPMPLE.wpm")))
        Assert.False(File.Exists(Path.Combine(Dir, "pmdb.mdb")))
    End Sub

    ''' <summary>A new start of the program: frmMain's Load, declining the Getting Started dialog.</summary>
    Private Function Start() As frmMain
        Dim main As New frmMain
        Using New Dialogs().On(Of EmptyDatabase)(Sub(f) f.Cancel_Button.PerformClick())
            main.Show()
        End Using
        Return main
    End Function

    Private Function AllComputers(main As frmMain) As TreeNode
        ' Node 0 is the root, its child 1 is Computers and that node's child 0 is All Computers.
        ' Index 2 in ADUsers is the Users branch.
        Return main.TreeView1.Nodes(0).Nodes(1).Nodes(0)
    End Function

    Private Function ADUsers(main As frmMain) As TreeNode
        Return main.TreeView1.Nodes(0).Nodes(2).Nodes(0)
    End Function

    ''' <summary>
    ''' Clicks a menu item, on the tree page that enables it, and tells what it showed: each message,
    ''' and the evaluation wizard with the limit its selection page shows after a directory scan;
    ''' any other form is named and closed.
    ''' </summary>
    Private Function Click(item As ToolStripMenuItem, Optional page As TreeNode = Nothing) As List(Of String)
        ' d is created before its Using block so that the handlers below can add to its Messages
        ' list.
        Dim d As New Dialogs
        d.OnMessage("OK").On(Of WPMEPC.AddEvalPCWiz)(
            Sub(f)
                ' Only the first page is driven. BeginInvoke queues the last Next and the read of
                ' lblEval on the form's message loop, so they run after this handler returns.
                If f.TabControl1.SelectedTab Is f.TabPage1 Then
                    f.cmdNext.PerformClick()
                    f.cmdStart.PerformClick()
                    f.BeginInvoke(New Action(Sub()
                                                 f.cmdNext.PerformClick()
                                                 d.Messages.Add("AddEvalPCWiz limit " & f.lblEval.Text)
                                                 f.Close()
                                             End Sub))
                End If
            End Sub).On(Of Form)(Sub(f)
                                     d.Messages.Add(f.GetType().Name)
                                     f.Close()
                                 End Sub)
        Using d
            ' Delete items act on the list in view, so the page is selected before the click.
            If page IsNot Nothing Then page.TreeView.SelectedNode = page
            item.PerformClick()
        End Using
        Return d.Messages
    End Function

End Class
