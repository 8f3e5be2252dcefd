Imports System.Data.OleDb

Imports ADODB 'ActiveX Data Objects : Microsoft ActiveX Data Objects 2.7

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Switches the main window to the view that matches the node chosen in TreeView1, loads that
    ''' view's data, and shows or hides the toolbar buttons, separators and menus that fit it. Six
    ''' Select Case blocks run one after another on every selection. The first keys on the node's
    ''' own text, and the second lazily fills the AD Computer Groups node. The other four key on the
    ''' parent's text and handle group subnodes and the computer, user and profile search nodes.
    ''' Search nodes pass their day bounds through the form-level fields OlderDays and YoungerDays
    ''' before calling a search routine. A later block overwrites anything an earlier one set.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Dim Selected_NodeText As String
        ' The node text comes from TreeView1.SelectedNode, while the parent text below comes from
        ' e.Node. Every branch after this compares against these two strings only, so node labels
        ' in the tree and the literals in the Case lines must stay identical, or a selection falls
        ' through every block and the window keeps its previous view.
        Selected_NodeText = TreeView1.SelectedNode.Text
        Dim Selected_Parent_NodeText As String
        ' Starts empty so that a root node, or a node whose parent fails the type check, can never
        ' match any of the parent-keyed blocks further down.
        Selected_Parent_NodeText = ""

        ' A root node has no parent, so only the first two Select blocks, which key on the node's
        ' own text, can act on it.
        If e.Node.Parent Is Nothing Then
            Selected_Parent_NodeText = ""
        Else
            ' The test compares exact runtime types with Is, so a parent built from a class
            ' derived from TreeNode fails it, and the parent text stays empty. A child of such a
            ' node then matches none of the search or group cases.
            If e.Node.Parent.GetType Is GetType(TreeNode) Then
                Selected_Parent_NodeText = (e.Node.Parent.Text)
            End If
        End If

        ' The list on the page being left gives up its selection, so that the jobs, which take the
        ' first list holding a selection, act on the list in view.
        For Each LeftPage As TabPage In TabControl1.TabPages
            For Each LeftControl As Control In LeftPage.Controls
                If TypeOf LeftControl Is ListView Then CType(LeftControl, ListView).SelectedItems.Clear()
            Next
        Next

        ' The first block is keyed on the node's own text. Each case sets almost the whole toolbar
        ' and menu state explicitly, because these controls keep whatever the previous selection
        ' left. A case that omits a control inherits that control's earlier value.
        Select Case Selected_NodeText

            ' The root node shows the start page only. Every status label is cleared and hidden,
            ' and every action button, separator and operations menu is hidden or disabled. This
            ' is the baseline the other container nodes copy.
            Case "PC Profile Manager"   ' frmMain
                TabControl1.Visible = True
                ' Clear followed by a single Add makes exactly one page visible at a time. The
                ' same TabPage field is added again on the next visit, so pages are reused rather
                ' than rebuilt each time.
                TabControl1.TabPages.Clear()
                TabControl1.TabPages.Add(TabPage1)
                ToolStripStatusLabel1.Text = ""
                ToolStripStatusLabel1.Visible = False
                ToolStripStatusLabel2.Text = ""
                ToolStripStatusLabel2.Visible = False
                ToolStripStatusLabel3.Visible = False
                ' mnuView and the tree context menu cmsTreeView are enabled only in cases that
                ' show a list (all computers, a group, AD users, the profile lists, and every
                ' search). Container and information pages keep them disabled.
                mnuView.Enabled = False
                cmsTreeView.Enabled = False
                PingComputers.Visible = False
                ToolStripSeparator6.Visible = False
                PCInfo.Visible = False
                ToolStripSeparator8.Visible = False
                ScanProfiles.Visible = False
                ToolStripSeparator7.Visible = False
                DeleteComputers.Visible = False
                DeleteADUsers.Visible = False
                DeleteProfiles.Visible = False
                ToolStripSeparator9.Visible = False
                mnuDeleteComputers.Enabled = False
                DeleteUsersToolStripMenuItem.Enabled = False
                BackUp.Visible = False
                ToolStripSeparator14.Visible = False
                Restore.Visible = False
                ToolStripSeparator15.Visible = False
                mnuComputerOperations.Enabled = False
                mnuProfileOperations.Enabled = False

            ' Same control state as the root case. The difference is that status label 1 shows a
            ' fixed title instead of being cleared.
            Case "Quick Start"  ' frmMain
                TabControl1.Visible = True
                TabControl1.TabPages.Clear()
                TabControl1.TabPages.Add(TabPage2)
                ToolStripStatusLabel1.Text = "PC Profile Manager Quick Start"
                ToolStripStatusLabel1.Visible = True
                ToolStripStatusLabel2.Text = ""
                ToolStripStatusLabel2.Visible = False
                ToolStripStatusLabel3.Visible = False
                mnuView.Enabled = False
                cmsTreeView.Enabled = False
                PingComputers.Visible = False
                ToolStripSeparator6.Visible = False
                PCInfo.Visible = False
                ToolStripSeparator8.Visible = False
                ScanProfiles.Visible = False
                ToolStripSeparator7.Visible = False
                DeleteComputers.Visible = False
                DeleteADUsers.Visible = False
                DeleteProfiles.Visible = False
                ToolStripSeparator9.Visible = False
                mnuDeleteComputers.Enabled = False
                DeleteUsersToolStripMenuItem.Enabled = False
                BackUp.Visible = False
                ToolStripSeparator14.Visible = False
                Restore.Visible = False
                ToolStripSeparator15.Visible = False
                mnuComputerOperations.Enabled = False
                mnuProfileOperations.Enabled = False

            ' The Computers container hides status label 1 without clearing its text. Its search
            ' children are handled by the fourth block, which keys on this label as the parent.
            Case "Computers"                 ' frmMain
                TabControl1.Visible = True
                TabControl1.TabPages.Clear()
                TabControl1.TabPages.Add(TabPage3)
                ToolStripStatusLabel1.Visible = False
                ToolStripStatusLabel2.Text = ""
                ToolStripStatusLabel2.Visible = False
                ToolStripStatusLabel3.Visible = False
                mnuView.Enabled = False
                cmsTreeView.Enabled = False
                PingComputers.Visible = False
                ToolStripSeparator6.Visible = False
                PCInfo.Visible = False
                ToolStripSeparator8.Visible = False
                ScanProfiles.Visible = False
                ToolStripSeparator7.Visible = False
                DeleteComputers.Visible = False
                DeleteADUsers.Visible = False
                DeleteProfiles.Visible = False
                ToolStripSeparator9.Visible = False
                mnuDeleteComputers.Enabled = False
                DeleteUsersToolStripMenuItem.Enabled = False
                BackUp.Visible = False
                ToolStripSeparator14.Visible = False
                Restore.Visible = False
                ToolStripSeparator15.Visible = False
                mnuComputerOperations.Enabled = False
                mnuProfileOperations.Enabled = False

            Case "All Computers"                 ' frmMain
                ' The data is loaded before the tab is swapped in, and the count on the status
                ' line is read from ListView1 afterwards. The load therefore has to finish filling
                ' the list before it returns, or the count shown is stale.
                Call Load_Data_LV1()
                TabControl1.Visible = True
                TabControl1.TabPages.Clear()
                TabControl1.TabPages.Add(TabPage4)
                ' Turns off the ListView's built-in sorting for this list after each load.
                ListView1.Sorting = SortOrder.None
                ' For example, if the load leaves 42 items in ListView1, the status bar reads
                ' "Total Number of Computers = 42".
                ToolStripStatusLabel1.Text = "Total Number of Computers = " + ListView1.Items.Count.ToString()
                ToolStripStatusLabel1.Visible = True
                ToolStripStatusLabel2.Text = ""
                ToolStripStatusLabel2.Visible = False
                ToolStripStatusLabel3.Visible = False
                mnuView.Enabled = True
                cmsTreeView.Enabled = True
                ' All Computers shows the full computer action set: ping, PC info, profile scan
                ' and computer delete, each followed by its separator. The user and profile delete
                ' buttons stay hidden.
                PingComputers.Visible = True
                ToolStripSeparator6.Visible = True
                PCInfo.Visible = True
                ToolStripSeparator8.Visible = True
                ScanProfiles.Visible = True
                ToolStripSeparator7.Visible = True
                DeleteComputers.Visible = True
                ToolStripSeparator9.Visible = True
                DeleteADUsers.Visible = False
                DeleteProfiles.Visible = False
                mnuDeleteComputers.Enabled = True
                DeleteUsersToolStripMenuItem.Enabled = False
                BackUp.Visible = False
                ToolStripSeparator14.Visible = False
                ' Restore is offered for computers while BackUp is hidden. The same pairing recurs
                ' for group members and computer searches, and the profile lists use the reverse.
                Restore.Visible = True
                ToolStripSeparator15.Visible = True
                mnuComputerOperations.Enabled = True
                mnuProfileOperations.Enabled = True
                ' The three profile sub-items are set only where mnuProfileOperations is enabled.
                ' Elsewhere they keep their last values, but their parent menu is disabled, so
                ' they cannot be reached. Here only mnuRestore is enabled.
                mnuDeleteProfile.Enabled = False
                mnuBackup.Enabled = False
                mnuRestore.Enabled = True

            ' The first block only shows TabPage5 and a fixed caption for this node. Filling the
            ' node's children is left to the second block, which runs next in the same call.
            Case "AD Computer Groups"        ' frmMain
                TabControl1.Visible = True
                TabControl1.TabPages.Clear()
                TabControl1.TabPages.Add(TabPage5)
                ToolStripStatusLabel1.Text = "Active Directory Computer Organizational Units"
                ToolStripStatusLabel1.Visible = True
                mnuView.Enabled = False
                cmsTreeView.Enabled = False
                PingComputers.Visible = False
                ToolStripSeparator6.Visible = False
                PCInfo.Visible = False
                ToolStripSeparator8.Visible = False
                ScanProfiles.Visible = False
                ToolStripSeparator7.Visible = False
                DeleteComputers.Visible = False
                DeleteADUsers.Visible = False
                DeleteProfiles.Visible = False
                ToolStripSeparator9.Visible = False
                mnuDeleteComputers.Enabled = False
                DeleteUsersToolStripMenuItem.Enabled = False
                ' mnuComputerOperations is written twice within this case. The later assignment,
                ' False, is the value that remains.
                mnuComputerOperations.Enabled = True
                DeleteUsersToolStripMenuItem.Enabled = False
                BackUp.Visible = False
                ToolStripSeparator14.Visible = False
                Restore.Visible = False
                ToolStripSeparator15.Visible = False
                mnuComputerOperations.Enabled = False
                mnuProfileOperations.Enabled = False

            ' The Users container shows its information page and hides status label 1, leaving its
            ' text in place. Its search children are matched by the fifth block through this
            ' label.
            Case "Users"        ' frmMain
                TabControl1.Visible = True
                TabControl1.TabPages.Clear()
                TabControl1.TabPages.Add(TabPage7)
                ToolStripStatusLabel1.Visible = False
                mnuView.Enabled = False
                cmsTreeView.Enabled = False
                PingComputers.Visible = False
                ToolStripSeparator6.Visible = False
                PCInfo.Visible = False
                ToolStripSeparator8.Visible = False
                ScanProfiles.Visible = False
                ToolStripSeparator7.Visible = False
                DeleteComputers.Visible = False
                DeleteADUsers.Visible = False
                DeleteProfiles.Visible = False
                ToolStripSeparator9.Visible = False
                mnuDeleteComputers.Enabled = False
                DeleteUsersToolStripMenuItem.Enabled = False
                BackUp.Visible = False
                ToolStripSeparator14.Visible = False
                Restore.Visible = False
                ToolStripSeparator15.Visible = False
                mnuComputerOperations.Enabled = False
                mnuProfileOperations.Enabled = False

            Case "Active Directory Users"
                ' Loads the directory users into ListView4 before the tab is shown. The count two
                ' lines down depends on the load having completed.
                Call Load_AD_User_Info()
                TabControl1.Visible = True
                TabControl1.TabPages.Clear()
                TabControl1.TabPages.Add(TabPage8)
                ToolStripStatusLabel1.Text = "Total Number of AD Users = " + ListView4.Items.Count.ToString()
                ToolStripStatusLabel1.Visible = True
                mnuView.Enabled = True
                cmsTreeView.Enabled = True
                ' This is one of the two views where DeleteADUsers and
                ' DeleteUsersToolStripMenuItem are turned on; the other is the user search branch.
                ' Computer and profile actions are all off, and both operations menus are
                ' disabled.
                DeleteADUsers.Visible = True
                ToolStripSeparator9.Visible = True
                PingComputers.Visible = False
                ToolStripSeparator6.Visible = False
                PCInfo.Visible = False
                ToolStripSeparator8.Visible = False
                ScanProfiles.Visible = False
                ToolStripSeparator7.Visible = False
                DeleteComputers.Visible = False
                DeleteProfiles.Visible = False
                mnuDeleteComputers.Enabled = False
                DeleteUsersToolStripMenuItem.Enabled = True
                BackUp.Visible = False
                ToolStripSeparator14.Visible = False
                Restore.Visible = False
                ToolStripSeparator15.Visible = False
                mnuComputerOperations.Enabled = False
                mnuProfileOperations.Enabled = False

            ' The Profiles container shows TabPage9 and clears status label 1. Its search children
            ' are handled by the sixth block, keyed on this label.
            Case "Profiles"        ' frmMain
                TabControl1.Visible = True
                TabControl1.TabPages.Clear()
                TabControl1.TabPages.Add(TabPage9)
                ToolStripStatusLabel1.Text = ""
                ToolStripStatusLabel1.Visible = False
                mnuView.Enabled = False
                cmsTreeView.Enabled = False
                PingComputers.Visible = False
                ToolStripSeparator6.Visible = False
                PCInfo.Visible = False
                ToolStripSeparator8.Visible = False
                ScanProfiles.Visible = False
                ToolStripSeparator7.Visible = False
                DeleteComputers.Visible = False
                DeleteADUsers.Visible = False
                DeleteProfiles.Visible = False
                ToolStripSeparator9.Visible = False
                mnuDeleteComputers.Enabled = False
                DeleteUsersToolStripMenuItem.Enabled = False
                BackUp.Visible = False
                ToolStripSeparator14.Visible = False
                Restore.Visible = False
                ToolStripSeparator15.Visible = False
                mnuComputerOperations.Enabled = False
                mnuProfileOperations.Enabled = False

            Case "All Profiles"        ' frmMain
                ' Loads every profile into ListView3. The status line counts ListView3's items
                ' after the load, so with 120 rows it reads "Total Number of Profiles = 120".
                Call Load_All_Profile_Data()
                TabControl1.Visible = True
                TabControl1.TabPages.Clear()
                TabControl1.TabPages.Add(TabPage10)
                ToolStripStatusLabel1.Text = "Total Number of Profiles = " + ListView3.Items.Count.ToString()
                ToolStripStatusLabel1.Visible = True
                ToolStripStatusLabel2.Text = ""
                ToolStripStatusLabel2.Visible = False
                ToolStripStatusLabel3.Visible = False
                ' Update repaints the invalidated parts of the form at once, so the new tab and
                ' count appear before the remaining button changes run, rather than all at the
                ' next message-loop pass.
                Me.Update()
                mnuView.Enabled = True
                cmsTreeView.Enabled = True
                ' DeleteProfiles is given Enabled as well as Visible here and in the next two
                ' profile cases. Most other cases change only its visibility.
                DeleteProfiles.Visible = True
                DeleteProfiles.Enabled = True
                ToolStripSeparator9.Visible = True
                PingComputers.Visible = False
                ToolStripSeparator6.Visible = False
                PCInfo.Visible = False
                ToolStripSeparator8.Visible = False
                ScanProfiles.Visible = False
                ToolStripSeparator7.Visible = False
                DeleteComputers.Visible = False
                DeleteADUsers.Visible = False
                mnuDeleteComputers.Enabled = False
                DeleteUsersToolStripMenuItem.Enabled = False
                ' BackUp is shown for this list and mnuBackup enabled, while Restore stays hidden.
                ' A profile list offers delete and backup, but not restore.
                BackUp.Visible = True
                ToolStripSeparator14.Visible = True
                Restore.Visible = False
                ToolStripSeparator15.Visible = False
                mnuComputerOperations.Enabled = False
                mnuProfileOperations.Enabled = True
                mnuDeleteProfile.Enabled = True
                mnuBackup.Enabled = True
                mnuRestore.Enabled = False

            Case "Active Directory Users Profiles"        ' frmMain
                ' Loads directory users' profiles into ListView5. After that it applies the same
                ' action set as All Profiles: delete and backup on, restore off, computer
                ' operations disabled.
                Call Load_AD_User_Profiles()
                TabControl1.Visible = True
                TabControl1.TabPages.Clear()
                TabControl1.TabPages.Add(TabPage11)
                ToolStripStatusLabel1.Text = "Total Number of Profiles = " + ListView5.Items.Count.ToString()
                ToolStripStatusLabel1.Visible = True
                mnuView.Enabled = True
                cmsTreeView.Enabled = True
                DeleteProfiles.Visible = True
                DeleteProfiles.Enabled = True
                ToolStripSeparator9.Visible = True
                PingComputers.Visible = False
                ToolStripSeparator6.Visible = False
                PCInfo.Visible = False
                ToolStripSeparator8.Visible = False
                ScanProfiles.Visible = False
                ToolStripSeparator7.Visible = False
                DeleteComputers.Visible = False
                DeleteADUsers.Visible = False
                mnuDeleteComputers.Enabled = False
                DeleteUsersToolStripMenuItem.Enabled = False
                BackUp.Visible = True
                ToolStripSeparator14.Visible = True
                Restore.Visible = False
                ToolStripSeparator15.Visible = False
                mnuComputerOperations.Enabled = False
                mnuProfileOperations.Enabled = True
                mnuDeleteProfile.Enabled = True
                mnuBackup.Enabled = True
                mnuRestore.Enabled = False

            Case "Local System Profiles"        ' frmMain
                ' Loads local system profiles into ListView6. Delete is offered both on the
                ' toolbar and through mnuDeleteProfile, but backup is off in both places, unlike
                ' the other two profile lists.
                Call Load_Local_User_Profiles()
                TabControl1.Visible = True
                TabControl1.TabPages.Clear()
                TabControl1.TabPages.Add(TabPage12)
                ToolStripStatusLabel1.Text = "Total Number of Profiles = " + ListView6.Items.Count.ToString()
                ToolStripStatusLabel1.Visible = True
                mnuView.Enabled = True
                cmsTreeView.Enabled = True
                DeleteProfiles.Visible = True
                DeleteProfiles.Enabled = True
                ToolStripSeparator9.Visible = True
                PingComputers.Visible = False
                ToolStripSeparator6.Visible = False
                PCInfo.Visible = False
                ToolStripSeparator8.Visible = False
                ScanProfiles.Visible = False
                ToolStripSeparator7.Visible = False
                DeleteComputers.Visible = False
                DeleteADUsers.Visible = False
                mnuDeleteComputers.Enabled = False
                DeleteUsersToolStripMenuItem.Enabled = False
                BackUp.Visible = False
                ToolStripSeparator14.Visible = False
                Restore.Visible = False
                ToolStripSeparator15.Visible = False
                mnuComputerOperations.Enabled = False
                mnuProfileOperations.Enabled = True
                mnuDeleteProfile.Enabled = True
                mnuBackup.Enabled = False
                mnuRestore.Enabled = False

            Case "Roaming Profiles"        ' frmMain
                ' Roaming profiles are view-only. The list loads into ListView7 and the view menus
                ' are enabled, but DeleteProfiles, BackUp and Restore are hidden, and
                ' mnuProfileOperations is disabled.
                Call Load_Roaming_Profiles()
                TabControl1.Visible = True
                TabControl1.TabPages.Clear()
                TabControl1.TabPages.Add(TabPage13)
                ToolStripStatusLabel1.Text = "Total Number of Profiles = " + ListView7.Items.Count.ToString()
                ToolStripStatusLabel1.Visible = True
                mnuView.Enabled = True
                cmsTreeView.Enabled = True
                DeleteProfiles.Visible = False
                ToolStripSeparator9.Visible = False
                PingComputers.Visible = False
                ToolStripSeparator6.Visible = False
                PCInfo.Visible = False
                ToolStripSeparator8.Visible = False
                ScanProfiles.Visible = False
                ToolStripSeparator7.Visible = False
                DeleteComputers.Visible = False
                DeleteADUsers.Visible = False
                mnuDeleteComputers.Enabled = False
                ToolStripSeparator14.Visible = False
                BackUp.Visible = False
                ToolStripSeparator15.Visible = False
                Restore.Visible = False
                DeleteUsersToolStripMenuItem.Enabled = False
                mnuComputerOperations.Enabled = False
                mnuProfileOperations.Enabled = False

            ' The Searches node shows TabPage14 with every action off. It is the only container
            ' whose status label is hidden without its text being touched in the same case.
            Case "Searches"
                TabControl1.Visible = True
                TabControl1.TabPages.Clear()
                TabControl1.TabPages.Add(TabPage14)
                ToolStripStatusLabel1.Visible = False
                mnuView.Enabled = False
                cmsTreeView.Enabled = False
                PingComputers.Visible = False
                ToolStripSeparator6.Visible = False
                PCInfo.Visible = False
                ToolStripSeparator8.Visible = False
                ScanProfiles.Visible = False
                ToolStripSeparator7.Visible = False
                DeleteComputers.Visible = False
                DeleteADUsers.Visible = False
                DeleteProfiles.Visible = False
                ToolStripSeparator9.Visible = False
                mnuDeleteComputers.Enabled = False
                DeleteUsersToolStripMenuItem.Enabled = False
                mnuComputerOperations.Enabled = False
                mnuProfileOperations.Enabled = False
                ToolStripSeparator14.Visible = False
                BackUp.Visible = False
                ToolStripSeparator15.Visible = False
                Restore.Visible = False

            Case "Backup"        ' frmMain
                ' Load_Backup runs before TabPage18 is displayed. Every toolbar action and both
                ' operations menus are turned off while this page is shown.
                Call Load_Backup()
                TabControl1.Visible = True
                TabControl1.TabPages.Clear()
                TabControl1.TabPages.Add(TabPage18)
                ToolStripStatusLabel1.Text = ""
                ToolStripStatusLabel1.Visible = False
                mnuView.Enabled = False
                cmsTreeView.Enabled = False
                PingComputers.Visible = False
                ToolStripSeparator6.Visible = False
                PCInfo.Visible = False
                ToolStripSeparator8.Visible = False
                ScanProfiles.Visible = False
                ToolStripSeparator7.Visible = False
                DeleteComputers.Visible = False
                DeleteADUsers.Visible = False
                DeleteProfiles.Visible = False
                ToolStripSeparator9.Visible = False
                mnuDeleteComputers.Enabled = False
                DeleteUsersToolStripMenuItem.Enabled = False
                mnuComputerOperations.Enabled = False
                mnuProfileOperations.Enabled = False
                ToolStripSeparator14.Visible = False
                BackUp.Visible = False
                ToolStripSeparator15.Visible = False
                Restore.Visible = False

            Case "Restore"        ' frmMain
                ' Same pattern as Backup: Load_Restore runs first, then TabPage19 is shown with
                ' all actions off and status label 1 cleared.
                Call Load_Restore()
                TabControl1.Visible = True
                TabControl1.TabPages.Clear()
                TabControl1.TabPages.Add(TabPage19)
                ToolStripStatusLabel1.Text = ""
                ToolStripStatusLabel1.Visible = False
                mnuView.Enabled = False
                cmsTreeView.Enabled = False
                PingComputers.Visible = False
                ToolStripSeparator6.Visible = False
                PCInfo.Visible = False
                ToolStripSeparator8.Visible = False
                ScanProfiles.Visible = False
                ToolStripSeparator7.Visible = False
                DeleteComputers.Visible = False
                DeleteADUsers.Visible = False
                DeleteProfiles.Visible = False
                ToolStripSeparator9.Visible = False
                mnuDeleteComputers.Enabled = False
                DeleteUsersToolStripMenuItem.Enabled = False
                mnuComputerOperations.Enabled = False
                mnuProfileOperations.Enabled = False
                ToolStripSeparator14.Visible = False
                BackUp.Visible = False
                ToolStripSeparator15.Visible = False
                Restore.Visible = False

        End Select

        ' Subselects 
        Select Case Selected_NodeText

            ' The second block runs after the first for the same node. It exists only to populate
            ' the AD Computer Groups node's children on demand.
            Case "AD Computer Groups"        ' frmMain         ' AD Computer Groups Subnodes
                ' Children are loaded only while the node has none. After a successful load, later
                ' selections skip the reload, so the group list persists for the life of the tree.
                ' If the load adds nothing, the next click tries again.
                If TreeView1.SelectedNode.Nodes.Count = 0 Then
                    Call Load_Group_Nodes()
                    ' The selection is read again after Load_Group_Nodes returns. The disabled
                    ' state below is reapplied only if the node still selected is the groups node
                    ' itself.
                    If TreeView1.SelectedNode.Text = "AD Computer Groups" Then
                        mnuView.Enabled = False
                        cmsTreeView.Enabled = False
                        PingComputers.Visible = False
                        ToolStripSeparator6.Visible = False
                        PCInfo.Visible = False
                        ToolStripSeparator8.Visible = False
                        ScanProfiles.Visible = False
                        ToolStripSeparator7.Visible = False
                        DeleteComputers.Visible = False
                        DeleteADUsers.Visible = False
                        DeleteProfiles.Visible = False
                        ToolStripSeparator9.Visible = False
                        mnuDeleteComputers.Enabled = False
                        DeleteUsersToolStripMenuItem.Enabled = False
                        mnuComputerOperations.Enabled = False
                        mnuProfileOperations.Enabled = False
                        BackUp.Visible = False
                        ToolStripSeparator14.Visible = False
                        Restore.Visible = False
                        ToolStripSeparator15.Visible = False
                    End If
                End If

        End Select

        ' The third block keys on the parent, so any child of AD Computer Groups counts as a
        ' group. Because it runs after the first block, a group whose name equals a top-level
        ' label, such as "Backup", triggers both cases, and this block's settings win.
        Select Case Selected_Parent_NodeText

            Case "AD Computer Groups"        ' frmMain         ' AD Computer Groups Subnodes
                ' GroupNodeName is a form-level field that keeps the last group chosen. It is
                ' assigned before Load_Group_Info receives it, so code run later in the form sees
                ' the same name.
                GroupNodeName = TreeView1.SelectedNode.Text
                Call Load_Group_Info(GroupNodeName)
                TabControl1.Visible = True
                TabControl1.TabPages.Clear()
                TabControl1.TabPages.Add(TabPage6)
                ' TabPage6 is shared by every group, so its caption is rewritten with the group
                ' name on each selection.
                TabPage6.Text = TreeView1.SelectedNode.Text
                ' For a group named Sales whose load leaves 7 items in ListView2, the status bar
                ' reads "Total Number of Sales Computers = 7".
                ToolStripStatusLabel1.Text = "Total Number of " + TreeView1.SelectedNode.Text + " Computers = " +
                       ListView2.Items.Count.ToString()
                ToolStripStatusLabel1.Visible = True
                mnuView.Enabled = True
                cmsTreeView.Enabled = True
                ' Group members get the same computer action set as All Computers: ping, info,
                ' scan, delete and restore, with backup off.
                PingComputers.Visible = True
                ToolStripSeparator6.Visible = True
                PCInfo.Visible = True
                ToolStripSeparator8.Visible = True
                ScanProfiles.Visible = True
                ToolStripSeparator7.Visible = True
                DeleteComputers.Visible = True
                ToolStripSeparator9.Visible = True
                mnuDeleteComputers.Enabled = True
                DeleteUsersToolStripMenuItem.Enabled = False
                mnuComputerOperations.Enabled = True
                BackUp.Visible = False
                ToolStripSeparator14.Visible = False
                Restore.Visible = True
                ToolStripSeparator15.Visible = True
                mnuProfileOperations.Enabled = True
                mnuDeleteProfile.Enabled = False
                mnuBackup.Enabled = False
                mnuRestore.Enabled = True

        End Select

        ' The fourth block handles the computer searches. It nests a second Select on the node's
        ' own text, because Computers, Users and Profiles all have children with the same labels.
        ' Only the parent tells this block which list and search to use.
        Select Case Selected_Parent_NodeText

            Case "Computers"                 ' frmMain            ' Computer Searches

                Select Case TreeView1.SelectedNode.Text

                    ' Each computer search reuses TabPage15, and the page caption is replaced by
                    ' the chosen search label. The results are counted from ListView8 for all five
                    ' labels.
                    Case "Recently Logged On < 30 Days"
                        TabControl1.Visible = True
                        TabControl1.TabPages.Clear()
                        TabControl1.TabPages.Add(TabPage15)
                        TabPage15.Text = TreeView1.SelectedNode.Text
                        mnuView.Enabled = True
                        cmsTreeView.Enabled = True
                        PingComputers.Visible = True
                        ToolStripSeparator6.Visible = True
                        PCInfo.Visible = True
                        ToolStripSeparator8.Visible = True
                        ScanProfiles.Visible = True
                        ToolStripSeparator7.Visible = True
                        DeleteComputers.Visible = True
                        ToolStripSeparator9.Visible = True
                        DeleteADUsers.Visible = False
                        DeleteProfiles.Visible = False
                        mnuDeleteComputers.Enabled = True
                        DeleteUsersToolStripMenuItem.Enabled = False
                        BackUp.Visible = False
                        ToolStripSeparator14.Visible = False
                        Restore.Visible = True
                        ToolStripSeparator15.Visible = True
                        mnuComputerOperations.Enabled = True
                        mnuProfileOperations.Enabled = True
                        mnuDeleteProfile.Enabled = False
                        mnuRestore.Enabled = True
                        mnuBackup.Enabled = False
                        ' OlderDays and YoungerDays are the only values set before the
                        ' parameterless Get_PC_Search call. They must be assigned before it,
                        ' because the call takes no arguments. Here the pair is 29 and -1 for the
                        ' under-30-days label.
                        OlderDays = 29
                        YoungerDays = -1
                        Call Get_PC_Search()
                        ' The count is taken from ListView8 after the search returns. With 15
                        ' matches it reads "Total Number of Computers with Recently Logged On < 30
                        ' Days = 15".
                        ToolStripStatusLabel1.Text = "Total Number of Computers with " + TreeView1.SelectedNode.Text +
                               " = " + ListView8.Items.Count.ToString()
                        ToolStripStatusLabel1.Visible = True
                        ' Forces the repaint straight away so the results and count appear at
                        ' once. In these search cases the Update comes after all other changes.
                        Me.Update()

                    Case "Last Logon 30 Days to 60 Days"
                        TabControl1.Visible = True
                        TabControl1.TabPages.Clear()
                        TabControl1.TabPages.Add(TabPage15)
                        TabPage15.Text = TreeView1.SelectedNode.Text
                        mnuView.Enabled = True
                        cmsTreeView.Enabled = True
                        PingComputers.Visible = True
                        ToolStripSeparator6.Visible = True
                        PCInfo.Visible = True
                        ToolStripSeparator8.Visible = True
                        ScanProfiles.Visible = True
                        ToolStripSeparator7.Visible = True
                        DeleteComputers.Visible = True
                        ToolStripSeparator9.Visible = True
                        DeleteADUsers.Visible = False
                        DeleteProfiles.Visible = False
                        mnuDeleteComputers.Enabled = True
                        DeleteUsersToolStripMenuItem.Enabled = False
                        BackUp.Visible = False
                        ToolStripSeparator14.Visible = False
                        Restore.Visible = True
                        ToolStripSeparator15.Visible = True
                        mnuComputerOperations.Enabled = True
                        mnuProfileOperations.Enabled = True
                        mnuDeleteProfile.Enabled = False
                        mnuRestore.Enabled = True
                        mnuBackup.Enabled = False
                        ' For the 30-to-60-day label the pair is OlderDays 60 and YoungerDays 30,
                        ' matching the two numbers in the node's text.
                        OlderDays = 60
                        YoungerDays = 30
                        Call Get_PC_Search()
                        ToolStripStatusLabel1.Text = "Total Number of Computers with " + TreeView1.SelectedNode.Text +
                               " = " + ListView8.Items.Count.ToString()
                        ToolStripStatusLabel1.Visible = True
                        Me.Update()

                    Case "Last Logon 61 Days to 90 Days"
                        TabControl1.Visible = True
                        TabControl1.TabPages.Clear()
                        TabControl1.TabPages.Add(TabPage15)
                        TabPage15.Text = TreeView1.SelectedNode.Text
                        mnuView.Enabled = True
                        cmsTreeView.Enabled = True
                        PingComputers.Visible = True
                        ToolStripSeparator6.Visible = True
                        PCInfo.Visible = True
                        ToolStripSeparator8.Visible = True
                        ScanProfiles.Visible = True
                        ToolStripSeparator7.Visible = True
                        DeleteComputers.Visible = True
                        ToolStripSeparator9.Visible = True
                        DeleteADUsers.Visible = False
                        DeleteProfiles.Visible = False
                        mnuDeleteComputers.Enabled = True
                        DeleteUsersToolStripMenuItem.Enabled = False
                        BackUp.Visible = False
                        ToolStripSeparator14.Visible = False
                        Restore.Visible = True
                        ToolStripSeparator15.Visible = True
                        mnuComputerOperations.Enabled = True
                        mnuProfileOperations.Enabled = True
                        mnuDeleteProfile.Enabled = False
                        mnuRestore.Enabled = True
                        mnuBackup.Enabled = False
                        ' The pair 90 and 61 again mirrors the label's bounds. Across the four
                        ' dated searches the pairs are 29/-1, 60/30, 90/61 and 91/0.
                        OlderDays = 90
                        YoungerDays = 61
                        Call Get_PC_Search()
                        ToolStripStatusLabel1.Text = "Total Number of Computers with " + TreeView1.SelectedNode.Text +
                               " = " + ListView8.Items.Count.ToString()
                        ToolStripStatusLabel1.Visible = True
                        Me.Update()

                    Case "Last Logon > 91 Days"
                        TabControl1.Visible = True
                        TabControl1.TabPages.Clear()
                        TabControl1.TabPages.Add(TabPage15)
                        TabPage15.Text = TreeView1.SelectedNode.Text
                        mnuView.Enabled = True
                        cmsTreeView.Enabled = True
                        PingComputers.Visible = True
                        ToolStripSeparator6.Visible = True
                        PCInfo.Visible = True
                        ToolStripSeparator8.Visible = True
                        ScanProfiles.Visible = True
                        ToolStripSeparator7.Visible = True
                        DeleteComputers.Visible = True
                        ToolStripSeparator9.Visible = True
                        DeleteADUsers.Visible = False
                        DeleteProfiles.Visible = False
                        mnuDeleteComputers.Enabled = True
                        DeleteUsersToolStripMenuItem.Enabled = False
                        BackUp.Visible = False
                        ToolStripSeparator14.Visible = False
                        Restore.Visible = True
                        ToolStripSeparator15.Visible = True
                        mnuComputerOperations.Enabled = True
                        mnuProfileOperations.Enabled = True
                        mnuDeleteProfile.Enabled = False
                        mnuRestore.Enabled = True
                        mnuBackup.Enabled = False
                        ' The over-91-days label uses OlderDays 91 with YoungerDays 0. It is the
                        ' only dated search whose lower field is zero.
                        OlderDays = 91
                        YoungerDays = 0
                        Call Get_PC_Search()
                        ToolStripStatusLabel1.Text = "Total Number of Computers with " + TreeView1.SelectedNode.Text +
                               " = " + ListView8.Items.Count.ToString()
                        ToolStripStatusLabel1.Visible = True
                        Me.Update()

                    Case "Never Logged On"
                        TabControl1.Visible = True
                        TabControl1.TabPages.Clear()
                        TabControl1.TabPages.Add(TabPage15)
                        TabPage15.Text = TreeView1.SelectedNode.Text
                        mnuView.Enabled = True
                        cmsTreeView.Enabled = True
                        PingComputers.Visible = True
                        ToolStripSeparator6.Visible = True
                        PCInfo.Visible = True
                        ToolStripSeparator8.Visible = True
                        ScanProfiles.Visible = True
                        ToolStripSeparator7.Visible = True
                        DeleteComputers.Visible = True
                        ToolStripSeparator9.Visible = True
                        DeleteADUsers.Visible = False
                        DeleteProfiles.Visible = False
                        mnuDeleteComputers.Enabled = True
                        DeleteUsersToolStripMenuItem.Enabled = False
                        BackUp.Visible = False
                        ToolStripSeparator14.Visible = False
                        Restore.Visible = True
                        ToolStripSeparator15.Visible = True
                        mnuComputerOperations.Enabled = True
                        mnuProfileOperations.Enabled = True
                        mnuDeleteProfile.Enabled = False
                        mnuRestore.Enabled = True
                        mnuBackup.Enabled = False
                        ' Never Logged On sets both fields to 0. The same 0/0 pair is used for
                        ' Never Logged On under Users and for Invalid Profiles under Profiles.
                        OlderDays = 0
                        YoungerDays = 0
                        Call Get_PC_Search()
                        ToolStripStatusLabel1.Text = "Total Number of Computers with " + TreeView1.SelectedNode.Text +
                               " = " + ListView8.Items.Count.ToString()
                        ToolStripStatusLabel1.Visible = True
                        Me.Update()


                End Select

        End Select

        ' The fifth block mirrors the computer searches for directory users. It uses TabPage16,
        ' reads results from ListView9, calls Get_User_Search, and enables only the user-delete
        ' actions.
        Select Case Selected_Parent_NodeText              ' frmMain       ' User Searches

            Case "Users"
                Select Case TreeView1.SelectedNode.Text   ' frmMain
                    Case "Recently Logged On < 30 Days"
                        TabControl1.Visible = True
                        TabControl1.TabPages.Clear()
                        TabControl1.TabPages.Add(TabPage16)
                        ' TabPage16 serves all five user searches, so its caption is overwritten
                        ' with the chosen label each time.
                        TabPage16.Text = TreeView1.SelectedNode.Text
                        mnuView.Enabled = True
                        cmsTreeView.Enabled = True
                        DeleteADUsers.Visible = True
                        ToolStripSeparator9.Visible = True
                        PingComputers.Visible = False
                        ToolStripSeparator6.Visible = False
                        PCInfo.Visible = False
                        ToolStripSeparator8.Visible = False
                        ScanProfiles.Visible = False
                        ToolStripSeparator7.Visible = False
                        DeleteComputers.Visible = False
                        DeleteProfiles.Visible = False
                        mnuDeleteComputers.Enabled = False
                        DeleteUsersToolStripMenuItem.Enabled = True
                        BackUp.Visible = False
                        ToolStripSeparator14.Visible = False
                        Restore.Visible = False
                        ToolStripSeparator15.Visible = False
                        mnuComputerOperations.Enabled = False
                        mnuProfileOperations.Enabled = False
                        ' Same day pair as the matching computer search (29 and -1). The label
                        ' text alone decides the pair, whichever parent the node sits under.
                        OlderDays = 29
                        YoungerDays = -1
                        ' The bounds above are set before the parameterless call, so this order
                        ' has to be kept when adding a new user search.
                        Call Get_User_Search()
                        ' Note the "=" with no surrounding spaces. With 8 users in ListView9 this
                        ' reads "Total Number of AD Users with Recently Logged On < 30 Days=8".
                        ToolStripStatusLabel1.Text = "Total Number of AD Users with " + TreeView1.SelectedNode.Text +
                               "=" + ListView9.Items.Count.ToString()
                        ToolStripStatusLabel1.Visible = True
                        Me.Update()


                    Case "Last Logon 30 Days to 60 Days"
                        TabControl1.Visible = True
                        TabControl1.TabPages.Clear()
                        TabControl1.TabPages.Add(TabPage16)
                        TabPage16.Text = TreeView1.SelectedNode.Text
                        mnuView.Enabled = True
                        cmsTreeView.Enabled = True
                        DeleteADUsers.Visible = True
                        ToolStripSeparator9.Visible = True
                        PingComputers.Visible = False
                        ToolStripSeparator6.Visible = False
                        PCInfo.Visible = False
                        ToolStripSeparator8.Visible = False
                        ScanProfiles.Visible = False
                        ToolStripSeparator7.Visible = False
                        DeleteComputers.Visible = False
                        DeleteProfiles.Visible = False
                        mnuDeleteComputers.Enabled = False
                        DeleteUsersToolStripMenuItem.Enabled = True
                        BackUp.Visible = False
                        ToolStripSeparator14.Visible = False
                        Restore.Visible = False
                        ToolStripSeparator15.Visible = False
                        mnuComputerOperations.Enabled = False
                        mnuProfileOperations.Enabled = False
                        ' 60 and 30 for the 30-to-60-day user search, the same pair as under
                        ' Computers.
                        OlderDays = 60
                        YoungerDays = 30
                        Call Get_User_Search()
                        ToolStripStatusLabel1.Text = "Total Number of AD Users with " + TreeView1.SelectedNode.Text +
                               "=" + ListView9.Items.Count.ToString()
                        ToolStripStatusLabel1.Visible = True
                        Me.Update()


                    Case "Last Logon 61 Days to 90 Days"
                        TabControl1.Visible = True
                        TabControl1.TabPages.Clear()
                        TabControl1.TabPages.Add(TabPage16)
                        TabPage16.Text = TreeView1.SelectedNode.Text
                        mnuView.Enabled = True
                        cmsTreeView.Enabled = True
                        DeleteADUsers.Visible = True
                        ToolStripSeparator9.Visible = True
                        PingComputers.Visible = False
                        ToolStripSeparator6.Visible = False
                        PCInfo.Visible = False
                        ToolStripSeparator8.Visible = False
                        ScanProfiles.Visible = False
                        ToolStripSeparator7.Visible = False
                        DeleteComputers.Visible = False
                        DeleteProfiles.Visible = False
                        mnuDeleteComputers.Enabled = False
                        DeleteUsersToolStripMenuItem.Enabled = True
                        BackUp.Visible = False
                        ToolStripSeparator14.Visible = False
                        Restore.Visible = False
                        ToolStripSeparator15.Visible = False
                        mnuComputerOperations.Enabled = False
                        mnuProfileOperations.Enabled = False
                        ' 90 and 61 for the 61-to-90-day user search, again matching the label's
                        ' numbers.
                        OlderDays = 90
                        YoungerDays = 61
                        Call Get_User_Search()
                        ToolStripStatusLabel1.Text = "Total Number of AD Users with " + TreeView1.SelectedNode.Text +
                               "=" + ListView9.Items.Count.ToString()
                        ToolStripStatusLabel1.Visible = True
                        Me.Update()


                    Case "Last Logon > 91 Days"
                        TabControl1.Visible = True
                        TabControl1.TabPages.Clear()
                        TabControl1.TabPages.Add(TabPage16)
                        TabPage16.Text = TreeView1.SelectedNode.Text
                        mnuView.Enabled = True
                        cmsTreeView.Enabled = True
                        DeleteADUsers.Visible = True
                        ToolStripSeparator9.Visible = True
                        PingComputers.Visible = False
                        ToolStripSeparator6.Visible = False
                        PCInfo.Visible = False
                        ToolStripSeparator8.Visible = False
                        ScanProfiles.Visible = False
                        ToolStripSeparator7.Visible = False
                        DeleteComputers.Visible = False
                        DeleteProfiles.Visible = False
                        mnuDeleteComputers.Enabled = False
                        DeleteUsersToolStripMenuItem.Enabled = True
                        BackUp.Visible = False
                        ToolStripSeparator14.Visible = False
                        Restore.Visible = False
                        ToolStripSeparator15.Visible = False
                        mnuComputerOperations.Enabled = False
                        mnuProfileOperations.Enabled = False
                        ' 91 and 0 for the over-91-days user search, the same pair the computer
                        ' search uses.
                        OlderDays = 91
                        YoungerDays = 0
                        Call Get_User_Search()
                        ToolStripStatusLabel1.Text = "Total Number of AD Users with " + TreeView1.SelectedNode.Text +
                               "=" + ListView9.Items.Count.ToString()
                        ToolStripStatusLabel1.Visible = True
                        Me.Update()

                    Case "Never Logged On"
                        TabControl1.Visible = True
                        TabControl1.TabPages.Clear()
                        TabControl1.TabPages.Add(TabPage16)
                        TabPage16.Text = TreeView1.SelectedNode.Text
                        mnuView.Enabled = True
                        cmsTreeView.Enabled = True
                        DeleteADUsers.Visible = True
                        ToolStripSeparator9.Visible = True
                        PingComputers.Visible = False
                        ToolStripSeparator6.Visible = False
                        PCInfo.Visible = False
                        ToolStripSeparator8.Visible = False
                        ScanProfiles.Visible = False
                        ToolStripSeparator7.Visible = False
                        DeleteComputers.Visible = False
                        DeleteProfiles.Visible = False
                        mnuDeleteComputers.Enabled = False
                        DeleteUsersToolStripMenuItem.Enabled = True
                        BackUp.Visible = False
                        ToolStripSeparator14.Visible = False
                        Restore.Visible = False
                        ToolStripSeparator15.Visible = False
                        mnuComputerOperations.Enabled = False
                        mnuProfileOperations.Enabled = False
                        ' Both bounds are 0 for users who never logged on. The status text for
                        ' this case alone begins "Total Number of User with".
                        OlderDays = 0
                        YoungerDays = 0
                        Call Get_User_Search()
                        ToolStripStatusLabel1.Text = "Total Number of User with " + TreeView1.SelectedNode.Text + "=" +
                               ListView9.Items.Count.ToString()
                        ToolStripStatusLabel1.Visible = True
                        Me.Update()

                End Select

        End Select

        ' The sixth block covers the profile searches. It uses TabPage17, reads from ListView10,
        ' calls Get_Profile_Search, and enables profile delete and backup while keeping restore
        ' off.
        Select Case Selected_Parent_NodeText              ' frmMain       ' Profile Searches

            Case "Profiles"
                Select Case TreeView1.SelectedNode.Text   ' frmMain
                    Case "Recently Logged On < 30 Days"
                        TabControl1.Visible = True
                        TabControl1.TabPages.Clear()
                        ' TabPage17 is shared by all five profile searches, and its caption is
                        ' replaced each time with the selected label.
                        TabControl1.TabPages.Add(TabPage17)
                        TabPage17.Text = TreeView1.SelectedNode.Text
                        mnuView.Enabled = True
                        cmsTreeView.Enabled = True
                        DeleteProfiles.Visible = True
                        ToolStripSeparator9.Visible = True
                        PingComputers.Visible = False
                        ToolStripSeparator6.Visible = False
                        PCInfo.Visible = False
                        ToolStripSeparator8.Visible = False
                        ScanProfiles.Visible = False
                        ToolStripSeparator7.Visible = False
                        DeleteComputers.Visible = False
                        DeleteADUsers.Visible = False
                        mnuDeleteComputers.Enabled = False
                        DeleteUsersToolStripMenuItem.Enabled = False
                        BackUp.Visible = True
                        ToolStripSeparator14.Visible = True
                        Restore.Visible = False
                        ToolStripSeparator15.Visible = False
                        mnuComputerOperations.Enabled = False
                        mnuProfileOperations.Enabled = True
                        mnuDeleteProfile.Enabled = True
                        mnuBackup.Enabled = True
                        mnuRestore.Enabled = False
                        ' Same 29/-1 pair as the other under-30-days searches, but here it feeds
                        ' Get_Profile_Search.
                        OlderDays = 29
                        YoungerDays = -1
                        ' The count on the next line is read from ListView10 after this call, so
                        ' the results must already be in the list when it returns.
                        Call Get_Profile_Search()
                        ToolStripStatusLabel1.Text = "Total Number of Profiles with " + TreeView1.SelectedNode.Text +
                               "=" + ListView10.Items.Count.ToString()
                        ToolStripStatusLabel1.Visible = True
                        ' Only this first profile search clears and hides status labels 2 and 3.
                        ' The other profile searches leave those labels as the previous view set
                        ' them.
                        ToolStripStatusLabel2.Text = ""
                        ToolStripStatusLabel2.Visible = False
                        ToolStripStatusLabel3.Visible = False
                        Me.Update()

                    Case "Last Logon 30 Days to 60 Days"
                        TabControl1.Visible = True
                        TabControl1.TabPages.Clear()
                        TabControl1.TabPages.Add(TabPage17)
                        TabPage17.Text = TreeView1.SelectedNode.Text
                        mnuView.Enabled = True
                        cmsTreeView.Enabled = True
                        DeleteProfiles.Visible = True
                        ToolStripSeparator9.Visible = True
                        PingComputers.Visible = False
                        ToolStripSeparator6.Visible = False
                        PCInfo.Visible = False
                        ToolStripSeparator8.Visible = False
                        ScanProfiles.Visible = False
                        ToolStripSeparator7.Visible = False
                        DeleteComputers.Visible = False
                        DeleteADUsers.Visible = False
                        mnuDeleteComputers.Enabled = False
                        DeleteUsersToolStripMenuItem.Enabled = False
                        BackUp.Visible = True
                        ToolStripSeparator14.Visible = True
                        Restore.Visible = False
                        ToolStripSeparator15.Visible = False
                        mnuComputerOperations.Enabled = False
                        mnuProfileOperations.Enabled = True
                        mnuDeleteProfile.Enabled = True
                        mnuBackup.Enabled = True
                        mnuRestore.Enabled = False
                        ' 60 and 30 for profiles last used 30 to 60 days ago, matching the label.
                        OlderDays = 60
                        YoungerDays = 30
                        Call Get_Profile_Search()
                        ToolStripStatusLabel1.Text = "Total Number of Profiles with " + TreeView1.SelectedNode.Text +
                               "=" + ListView10.Items.Count.ToString()
                        ToolStripStatusLabel1.Visible = True
                        Me.Update()

                    Case "Last Logon 61 Days to 90 Days"
                        TabControl1.Visible = True
                        TabControl1.TabPages.Clear()
                        TabControl1.TabPages.Add(TabPage17)
                        TabPage17.Text = TreeView1.SelectedNode.Text
                        mnuView.Enabled = True
                        cmsTreeView.Enabled = True
                        DeleteProfiles.Visible = True
                        ToolStripSeparator9.Visible = True
                        PingComputers.Visible = False
                        ToolStripSeparator6.Visible = False
                        PCInfo.Visible = False
                        ToolStripSeparator8.Visible = False
                        ScanProfiles.Visible = False
                        ToolStripSeparator7.Visible = False
                        DeleteComputers.Visible = False
                        DeleteADUsers.Visible = False
                        mnuDeleteComputers.Enabled = False
                        DeleteUsersToolStripMenuItem.Enabled = False
                        BackUp.Visible = True
                        ToolStripSeparator14.Visible = True
                        Restore.Visible = False
                        ToolStripSeparator15.Visible = False
                        mnuComputerOperations.Enabled = False
                        mnuProfileOperations.Enabled = True
                        mnuDeleteProfile.Enabled = True
                        mnuBackup.Enabled = True
                        mnuRestore.Enabled = False
                        ' 90 and 61 for the 61-to-90-day profile search.
                        OlderDays = 90
                        YoungerDays = 61
                        Call Get_Profile_Search()
                        ToolStripStatusLabel1.Text = "Total Number of Profiles with " + TreeView1.SelectedNode.Text +
                               "=" + ListView10.Items.Count.ToString()
                        ToolStripStatusLabel1.Visible = True
                        Me.Update()

                    Case "Last Logon > 91 Days"
                        TabControl1.Visible = True
                        TabControl1.TabPages.Clear()
                        TabControl1.TabPages.Add(TabPage17)
                        TabPage17.Text = TreeView1.SelectedNode.Text
                        mnuView.Enabled = True
                        cmsTreeView.Enabled = True
                        DeleteProfiles.Visible = True
                        ToolStripSeparator9.Visible = True
                        PingComputers.Visible = False
                        ToolStripSeparator6.Visible = False
                        PCInfo.Visible = False
                        ToolStripSeparator8.Visible = False
                        ScanProfiles.Visible = False
                        ToolStripSeparator7.Visible = False
                        DeleteComputers.Visible = False
                        DeleteADUsers.Visible = False
                        mnuDeleteComputers.Enabled = False
                        DeleteUsersToolStripMenuItem.Enabled = False
                        BackUp.Visible = True
                        ToolStripSeparator14.Visible = True
                        Restore.Visible = False
                        ToolStripSeparator15.Visible = False
                        mnuComputerOperations.Enabled = False
                        mnuProfileOperations.Enabled = True
                        mnuDeleteProfile.Enabled = True
                        mnuBackup.Enabled = True
                        mnuRestore.Enabled = False
                        ' 91 and 0 for the over-91-days profile search. The action set is
                        ' identical in all five profile cases.
                        OlderDays = 91
                        YoungerDays = 0
                        Call Get_Profile_Search()
                        ToolStripStatusLabel1.Text = "Total Number of Profiles with " + TreeView1.SelectedNode.Text +
                               "=" + ListView10.Items.Count.ToString()
                        ToolStripStatusLabel1.Visible = True
                        Me.Update()

                    ' Invalid Profiles takes the place of Never Logged On in this block. Within
                    ' the profile searches it is the only case with the 0/0 pair.
                    Case "Invalid Profiles"   ' Invalid Profiles
                        TabControl1.Visible = True
                        TabControl1.TabPages.Clear()
                        TabControl1.TabPages.Add(TabPage17)
                        TabPage17.Text = TreeView1.SelectedNode.Text
                        mnuView.Enabled = True
                        cmsTreeView.Enabled = True
                        DeleteProfiles.Visible = True
                        ToolStripSeparator9.Visible = True
                        PingComputers.Visible = False
                        ToolStripSeparator6.Visible = False
                        PCInfo.Visible = False
                        ToolStripSeparator8.Visible = False
                        ScanProfiles.Visible = False
                        ToolStripSeparator7.Visible = False
                        DeleteComputers.Visible = False
                        DeleteADUsers.Visible = False
                        mnuDeleteComputers.Enabled = False
                        DeleteUsersToolStripMenuItem.Enabled = False
                        BackUp.Visible = True
                        ToolStripSeparator14.Visible = True
                        Restore.Visible = False
                        ToolStripSeparator15.Visible = False
                        mnuComputerOperations.Enabled = False
                        mnuProfileOperations.Enabled = True
                        mnuDeleteProfile.Enabled = True
                        mnuBackup.Enabled = True
                        mnuRestore.Enabled = False
                        ' Both bounds are 0 here, the same pair the Never Logged On cases use.
                        ' Within this block no other case shares it.
                        OlderDays = 0
                        YoungerDays = 0
                        Call Get_Profile_Search()
                        ' With 3 items in ListView10 the status bar reads "Total Number of
                        ' Profiles with Invalid Profiles=3".
                        ToolStripStatusLabel1.Text = "Total Number of Profiles with " + TreeView1.SelectedNode.Text +
                               "=" + ListView10.Items.Count.ToString()
                        ToolStripStatusLabel1.Visible = True
                        Me.Update()

                End Select

        End Select

    End Sub

End Class
