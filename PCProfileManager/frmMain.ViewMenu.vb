Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Paired with YoungerDays as the day range handed to the search loaders. Each search branch of
    ''' the refresh handler sets both fields just before it calls Get_PC_Search, Get_User_Search or
    ''' Get_Profile_Search. The pairs written, as OlderDays/YoungerDays, are 29/-1, 60/30, 90/61,
    ''' 91/0 and 0/0. Any new search caption must set both fields itself rather than rely on values
    ''' an earlier refresh left here.
    ''' </summary>
    Friend OlderDays As Integer
    ''' <summary>
    ''' Second half of the day pair. It is only ever written together with OlderDays, and nothing
    ''' else in this class resets it, so it keeps the last search branch's value until another
    ''' search refresh runs.
    ''' </summary>
    Friend YoungerDays As Integer
    ''' <summary>
    ''' Results of profile searches, filled by Get_Profile_Search.
    ''' </summary>
    Friend WithEvents ListView10 As System.Windows.Forms.ListView

#Region "Events"

#Region "Context Menus"
    ''' <summary>
    ''' Reloads the list that belongs to the selected tree node. A Select Case on the node caption
    ''' handles the main lists, the computer searches and the group lists. Two later blocks check
    ''' the parent and grandparent captions to rerun user and profile searches. Each branch wraps
    ''' its clear and load in BeginUpdate/EndUpdate so the list does not repaint for every added
    ''' item, then writes the new count to the status label.
    ''' </summary>
    Private Sub mnuRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefresh.Click
        Dim Menu1 As String
        Dim Menu2 As String
        Dim Menu3 As String
        ' Get the current selection of the Listview and 
        ' reload the listview
        Menu1 = TreeView1.SelectedNode.Text
        ' The parent and grandparent captions are read up front because only the search blocks at
        ' the end of this method use them.
        Menu2 = TreeView1.SelectedNode.Parent.Text
        ' These reads need the selected node to have both a parent and a grandparent. On a
        ' shallower node, reading Text of Nothing throws NullReferenceException before any list is
        ' cleared.
        Menu3 = TreeView1.SelectedNode.Parent.Parent.Text

        ' Refresh the Computers, Profiles and Computer Searches
        If Menu3 <> "Searches" Or Menu2 = "Computers" Then
        Select Case Menu1
            ' Cases compare the exact caption text, including case and spacing, so each label here
            ' must match the tree node text character for character.
            Case "All Computers"
                ' Clear the context Listview
                ListView1.BeginUpdate()
                ListView1.Items.Clear()

                ' Load the Computer Data for the Listview and Statusbar
                Load_Data_LV1()
                ' The count is read after the loader returns and before EndUpdate, so it reflects
                ' only the freshly loaded items. For example, 250 loaded computers gives "Total
                ' Number of Computers = 250".
                Me.ToolStripStatusLabel1.Text = "Total Number of Computers = " + ListView1.Items.Count.ToString
                ListView1.EndUpdate()

            ' Same clear, load, count and EndUpdate sequence, aimed at the directory user list.
            Case "Active Directory Users"
                ' Clear the context Listview
                ListView4.BeginUpdate()
                ListView4.Items.Clear()

                ' Load the Computer Data for the Listview and Statusbar
                Load_AD_User_Info()
                Me.ToolStripStatusLabel1.Text = "Total Number of Active Directory Users = " + ListView4.Items.Count.ToString
                ListView4.EndUpdate()

            ' The profile branches below differ only in target list and loader, and all write the
            ' same "Total Number of Profiles" prefix.
            Case "All Profiles"
                ' Clear the context Listview
                ListView3.BeginUpdate()
                ListView3.Items.Clear()

                ' Load the Computer Data for the Listview and Statusbar
                Load_All_Profile_Data()
                Me.ToolStripStatusLabel1.Text = "Total Number of Profiles = " + ListView3.Items.Count.ToString
                ListView3.EndUpdate()
            Case "Active Directory Users Profiles"
                ' Clear the context Listview
                ListView5.BeginUpdate()
                ListView5.Items.Clear()


                ' Load the Computer Data for the Listview and Statusbar
                Load_AD_User_Profiles()
                Me.ToolStripStatusLabel1.Text = "Total Number of Profiles = " + ListView5.Items.Count.ToString
                ListView5.EndUpdate()
            Case "Local System Profiles"
                ' Clear the context Listview
                ListView6.BeginUpdate()
                ListView6.Items.Clear()

                ' Load the Computer Data for the Listview and Statusbar
                Load_Local_User_Profiles()
                Me.ToolStripStatusLabel1.Text = "Total Number of Profiles = " + ListView6.Items.Count.ToString
                ListView6.EndUpdate()
            Case "Roaming Profiles"
                ' Clear the context Listview
                ListView7.BeginUpdate()
                ListView7.Items.Clear()

                ' Load the Computer Data for the Listview and Statusbar
                Load_Roaming_Profiles()
                Me.ToolStripStatusLabel1.Text = "Total Number of Profiles = " + ListView7.Items.Count.ToString
                ListView7.EndUpdate()
            ' All five search captions in this Select Case reload ListView8 through Get_PC_Search.
            ' Matching is on caption alone, so user and profile search nodes, which share these
            ' captions, skip this Select Case and are refreshed by the search blocks below.
            Case "Recently Logged On < 30 Days"
                ' Clear the context Listview
                ListView8.BeginUpdate()
                ListView8.Items.Clear()
                ' For this caption the pair is 29 and -1. The later cases use 60/30, 90/61, 91/0
                ' and 0/0, and the search method alone decides what each pair selects.
                OlderDays = 29
                YoungerDays = -1
                Get_PC_Search()
                Me.ToolStripStatusLabel1.Text = "Total Number of Computers with " + TreeView1.SelectedNode.Text + " = " + ListView8.Items.Count.ToString
                ' Form.Update repaints invalidated areas at once, so the new status text is drawn
                ' before EndUpdate lets the list redraw.
                Me.Update()
                ListView8.EndUpdate()
            Case "Last Logon 30 Days to 60 Days"
                ' Clear the context Listview
                ListView8.BeginUpdate()
                ListView8.Items.Clear()

                ' Both fields are overwritten on every search branch, so the order of these
                ' assignments relative to the Get_PC_Search call is what matters: they must come
                ' before it.
                OlderDays = 60
                YoungerDays = 30
                Get_PC_Search()
                Me.ToolStripStatusLabel1.Text = "Total Number of Computers with " + TreeView1.SelectedNode.Text + " = " + ListView8.Items.Count.ToString
                Me.Update()
                ListView8.EndUpdate()
            Case "Last Logon 61 Days to 90 Days"
                ' Clear the context Listview
                ListView8.BeginUpdate()
                ListView8.Items.Clear()

                OlderDays = 90
                YoungerDays = 61
                Get_PC_Search()
                Me.ToolStripStatusLabel1.Text = "Total Number of Computers with " + TreeView1.SelectedNode.Text + " = " + ListView8.Items.Count.ToString
                Me.Update()
                ListView8.EndUpdate()
            Case "Last Logon > 91 Days"
                ' Clear the context Listview
                ListView8.BeginUpdate()
                ListView8.Items.Clear()

                OlderDays = 91
                YoungerDays = 0
                Get_PC_Search()
                Me.ToolStripStatusLabel1.Text = "Total Number of Computers with " + TreeView1.SelectedNode.Text + " = " + ListView8.Items.Count.ToString
                Me.Update()
                ListView8.EndUpdate()
            ' Both fields are 0 here, the same pair that "Invalid Profiles" uses in the profile
            ' searches below.
            Case "Never Logged On"
                ' Clear the context Listview
                ListView8.BeginUpdate()
                ListView8.Items.Clear()

                OlderDays = 0
                YoungerDays = 0
                Get_PC_Search()
                Me.ToolStripStatusLabel1.Text = "Total Number of Computers with " + TreeView1.SelectedNode.Text + " = " + ListView8.Items.Count.ToString
                Me.Update()
                ListView8.EndUpdate()
            ' Any caption not matched above is treated as a computer group name and passed
            ' straight to Load_Group_Info, which fills ListView2.
            Case Else
                ' Clear the context Listview
                ListView2.Items.Clear()
                ListView2.BeginUpdate()

                ' Load the Computer Data for the Listview and Statusbar
                Load_Group_Info(TreeView1.SelectedNode.Text)
                ' The group name shown is the node caption, so a node "Lab" with 12 loaded members
                ' shows "Total Number of Lab Computers = 12".
                Me.ToolStripStatusLabel1.Text = "Total Number of " + TreeView1.SelectedNode.Text + " Computers = " + ListView2.Items.Count.ToString
                ListView2.EndUpdate()
        End Select
        End If
        ' Refresh Searches based on Parnt Menu
        If Menu3 = "Searches" Then
            ' User searches run only when the grandparent caption is "Searches" and the parent is
            ' "Users". The caption then picks the same five day pairs used for computer searches,
            ' but results go to ListView9 through Get_User_Search.
            If Menu2 = "Users" Then
                If Menu1 = "Recently Logged On < 30 Days" Then
                    ' Clear the context Listview
                    ListView9.BeginUpdate()
                    ListView9.Items.Clear()

                    OlderDays = 29
                    YoungerDays = -1
                    Get_User_Search()
                    ' The label says "Users" and counts ListView9. It replaces any text the
                    ' computer-search branch above wrote for the same caption.
                    Me.ToolStripStatusLabel1.Text = "Total Number of Users with " + TreeView1.SelectedNode.Text + " = " + ListView9.Items.Count.ToString
                    Me.Update()
                    ListView9.EndUpdate()
                ElseIf Menu1 = "Last Logon 30 Days to 60 Days" Then
                    ' Clear the context Listview
                    ListView9.BeginUpdate()
                    ListView9.Items.Clear()

                    OlderDays = 60
                    YoungerDays = 30
                    Get_User_Search()
                    Me.ToolStripStatusLabel1.Text = "Total Number of Users with " + TreeView1.SelectedNode.Text + " = " + ListView9.Items.Count.ToString
                    Me.Update()
                    ListView9.EndUpdate()
                ElseIf Menu1 = "Last Logon 61 Days to 90 Days" Then
                    ' Clear the context Listview
                    ListView9.BeginUpdate()
                    ListView9.Items.Clear()

                    OlderDays = 90
                    YoungerDays = 61
                    Get_User_Search()
                    Me.ToolStripStatusLabel1.Text = "Total Number of Users with " + TreeView1.SelectedNode.Text + " = " + ListView9.Items.Count.ToString
                    Me.Update()
                    ListView9.EndUpdate()
                ElseIf Menu1 = "Last Logon > 91 Days" Then
                    ' Clear the context Listview
                    ListView9.BeginUpdate()
                    ListView9.Items.Clear()

                    OlderDays = 91
                    YoungerDays = 0
                    Get_User_Search()
                    Me.ToolStripStatusLabel1.Text = "Total Number of Users with " + TreeView1.SelectedNode.Text + " = " + ListView9.Items.Count.ToString
                    Me.Update()
                    ListView9.EndUpdate()
                ElseIf Menu1 = "Never Logged On" Then
                    ' Clear the context Listview
                    ListView9.BeginUpdate()
                    ListView9.Items.Clear()

                    OlderDays = 0
                    YoungerDays = 0
                    Get_User_Search()
                    Me.ToolStripStatusLabel1.Text = "Total Number of Users with " + TreeView1.SelectedNode.Text + " = " + ListView9.Items.Count.ToString
                    Me.Update()
                    ListView9.EndUpdate()
                End If
            End If
        End If

        ' Profile searches follow the same pattern into ListView10 through Get_Profile_Search.
        ' Here the fifth caption is "Invalid Profiles" rather than "Never Logged On", and it still
        ' sets both fields to 0.
        If Menu3 = "Searches" Then
            If Menu2 = "Profiles" Then
                If Menu1 = "Recently Logged On < 30 Days" Then
                    ' Clear the context Listview
                    ListView10.BeginUpdate()
                    ListView10.Items.Clear()

                    ' The day pairs match the user and computer searches exactly, so changing a
                    ' range means editing all three blocks.
                    OlderDays = 29
                    YoungerDays = -1
                    Get_Profile_Search()
                    Me.ToolStripStatusLabel1.Text = "Total Number of Profiles with " + TreeView1.SelectedNode.Text + " = " + ListView10.Items.Count.ToString
                    Me.Update()
                    ListView10.EndUpdate()
                ElseIf Menu1 = "Last Logon 30 Days to 60 Days" Then
                    ' Clear the context Listview
                    ListView10.BeginUpdate()
                    ListView10.Items.Clear()

                    OlderDays = 60
                    YoungerDays = 30
                    Get_Profile_Search()
                    Me.ToolStripStatusLabel1.Text = "Total Number of Profiles with " + TreeView1.SelectedNode.Text + " = " + ListView10.Items.Count.ToString
                    Me.Update()
                    ListView10.EndUpdate()
                ElseIf Menu1 = "Last Logon 61 Days to 90 Days" Then
                    ' Clear the context Listview
                    ListView10.BeginUpdate()
                    ListView10.Items.Clear()

                    OlderDays = 90
                    YoungerDays = 61
                    Get_Profile_Search()
                    Me.ToolStripStatusLabel1.Text = "Total Number of Profiles with " + TreeView1.SelectedNode.Text + " = " + ListView10.Items.Count.ToString
                    Me.Update()
                    ListView10.EndUpdate()
                ElseIf Menu1 = "Last Logon > 91 Days" Then
                    ' Clear the context Listview
                    ListView10.BeginUpdate()
                    ListView10.Items.Clear()

                    OlderDays = 91
                    YoungerDays = 0
                    Get_Profile_Search()
                    Me.ToolStripStatusLabel1.Text = "Total Number of Profiles with " + TreeView1.SelectedNode.Text + " = " + ListView10.Items.Count.ToString
                    Me.Update()
                    ListView10.EndUpdate()
                ElseIf Menu1 = "Invalid Profiles" Then
                    ' Keep each BeginUpdate paired with an EndUpdate, because a list left in
                    ' update mode stops repainting.
                    ListView10.BeginUpdate()
                    ListView10.Items.Clear()

                    OlderDays = 0
                    YoungerDays = 0
                    Get_Profile_Search()
                    Me.ToolStripStatusLabel1.Text = "Total Number of Profiles with " + TreeView1.SelectedNode.Text + " = " + ListView10.Items.Count.ToString
                    Me.Update()
                    ListView10.EndUpdate()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selects every item in the list tied to the selected tree node. The first Select Case covers
    ''' the main lists and falls back to ListView2. Then the parent caption chooses a search list,
    ''' and three Focused checks reselect a search list that already holds keyboard focus. Setting
    ''' Selected to True again changes nothing, so a list reached by several steps ends up the same.
    ''' </summary>
    Private Sub mnuSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectAll.Click
        Dim LV_Count As Integer = 0
        Dim Menu1 As String
        Dim Menu2 As String
        Menu1 = TreeView1.SelectedNode.Text
        Menu2 = ""

        ' Select all items in the main tabs
        Select Case Menu1
            ' Each loop runs from 0 to Count - 1. On an empty list that is 0 To -1, so neither
            ' Focus nor any selection happens, and focus stays where it was.
            Case "All Computers"
                ' Computer Data Load
                For x As Integer = 0 To ListView1.Items.Count - 1
                    'Focus on the item that is selected.
                    ListView1.Focus()
                    'Select Item
                    ListView1.Items(x).Selected = True
                Next
            ' Focus is called on every pass before the item is selected, so the list holding the
            ' selection also holds keyboard focus once the loop ends.
            Case "Active Directory Users"
                For x As Integer = 0 To ListView4.Items.Count - 1
                    ListView4.Focus()
                    ListView4.Items(x).Selected = True
                Next
            Case "All Profiles"
                ' Computer Data Load
                For x As Integer = 0 To ListView3.Items.Count - 1
                    'Focus on the item that is selected.
                    ListView3.Focus()
                    'Select Item
                    ListView3.Items(x).Selected = True
                Next
            Case "Active Directory Users Profiles"
                ' Computer Data Load
                For x As Integer = 0 To ListView5.Items.Count - 1
                    'Focus on the item that is selected.
                    ListView5.Focus()
                    'Select Item
                    ListView5.Items(x).Selected = True
                Next
            Case "Local System Profiles"
                ' Computer Data Load
                For x As Integer = 0 To ListView6.Items.Count - 1
                    'Focus on the item that is selected.
                    ListView6.Focus()
                    'Select Item
                    ListView6.Items(x).Selected = True
                Next
            Case "Roaming Profiles"
                ' Computer Data Load
                For x As Integer = 0 To ListView7.Items.Count - 1
                    'Focus on the item that is selected.
                    ListView7.Focus()
                    'Select Item
                    ListView7.Items(x).Selected = True
                Next
            ' Every other caption lands here first, including all search captions. Only a group
            ' node shows ListView2, so only there are its items selected; the search blocks below
            ' select the search lists.
            Case Else
                If TreeView1.SelectedNode.Parent.Text = "AD Computer Groups" Then
                ' Computer Data Load
                For x As Integer = 0 To ListView2.Items.Count - 1
                    'Focus on the item that is selected.
                    ListView2.Focus()
                    'Select Item
                    ListView2.Items(x).Selected = True
                Next
                End If
        End Select

        ' Select All Items in Searches
        Menu2 = TreeView1.SelectedNode.Parent.Text

        ' Only the parent caption is checked, not the grandparent, so select-all does not look for
        ' "Searches". Menu2 is read from the parent just before this line, after the first
        ' selection has already been applied.
        If Menu2 = "Computers" Then
            Select Case Menu1
                Case "Recently Logged On < 30 Days"
                    ' Computer Data Load
                    For x As Integer = 0 To ListView8.Items.Count - 1
                        'Focus on the item that is selected.
                        ListView8.Focus()
                        'Select Item
                        ListView8.Items(x).Selected = True
                    Next
                Case "Last Logon 30 Days to 60 Days"
                    ' Computer Data Load
                    For x As Integer = 0 To ListView8.Items.Count - 1
                        'Focus on the item that is selected.
                        ListView8.Focus()
                        'Select Item
                        ListView8.Items(x).Selected = True
                    Next
                Case "Last Logon 61 Days to 90 Days"
                    ' Computer Data Load
                    For x As Integer = 0 To ListView8.Items.Count - 1
                        'Focus on the item that is selected.
                        ListView8.Focus()
                        'Select Item
                        ListView8.Items(x).Selected = True
                    Next
                Case "Last Logon > 91 Days"
                    ' Computer Data Load
                    For x As Integer = 0 To ListView8.Items.Count - 1
                        'Focus on the item that is selected.
                        ListView8.Focus()
                        'Select Item
                        ListView8.Items(x).Selected = True
                    Next
                Case "Never Logged On"
                    ' Computer Data Load
                    For x As Integer = 0 To ListView8.Items.Count - 1
                        'Focus on the item that is selected.
                        ListView8.Focus()
                        'Select Item
                        ListView8.Items(x).Selected = True
                    Next
            End Select
        End If

        ' If ListView8 holds keyboard focus at this point, its items are selected again. The focus
        ' may come from the loop above or from the user clicking the list. This also applies when
        ' no case above matched the caption.
        If ListView8.Focused = True Then
            ' Computer Data Load
            For x As Integer = 0 To ListView8.Items.Count - 1
                'Focus on the item that is selected.
                ListView8.Focus()
                'Select Item
                ListView8.Items(x).Selected = True
            Next
        End If

        ' For user search captions, ListView9 gets the same focus-then-select loop. Its five
        ' captions are the same as those of the computer searches.
        If Menu2 = "Users" Then
            Select Case Menu1
                Case "Recently Logged On < 30 Days"
                    ' User Data Load
                    For x As Integer = 0 To ListView9.Items.Count - 1
                        'Focus on the item that is selected.
                        ListView9.Focus()
                        'Select Item
                        ListView9.Items(x).Selected = True
                    Next
                Case "Last Logon 30 Days to 60 Days"
                    ' User Data Load
                    For x As Integer = 0 To ListView9.Items.Count - 1
                        'Focus on the item that is selected.
                        ListView9.Focus()
                        'Select Item
                        ListView9.Items(x).Selected = True
                    Next
                Case "Last Logon 61 Days to 90 Days"
                    ' User Data Load
                    For x As Integer = 0 To ListView9.Items.Count - 1
                        'Focus on the item that is selected.
                        ListView9.Focus()
                        'Select Item
                        ListView9.Items(x).Selected = True
                    Next
                Case "Last Logon > 91 Days"
                    ' User Data Load
                    For x As Integer = 0 To ListView9.Items.Count - 1
                        'Focus on the item that is selected.
                        ListView9.Focus()
                        'Select Item
                        ListView9.Items(x).Selected = True
                    Next
                Case "Never Logged On"
                    ' User Data Load
                    For x As Integer = 0 To ListView9.Items.Count - 1
                        'Focus on the item that is selected.
                        ListView9.Focus()
                        'Select Item
                        ListView9.Items(x).Selected = True
                    Next
            End Select
        End If

        ' Same focus check as for ListView8, applied to the user search list.
        If ListView9.Focused = True Then
            ' User Data Load
            For x As Integer = 0 To ListView9.Items.Count - 1
                'Focus on the item that is selected.
                ListView9.Focus()
                'Select Item
                ListView9.Items(x).Selected = True
            Next
        End If

        ' For profile search captions, ListView10 gets the loop. "Invalid Profiles" appears in
        ' place of "Never Logged On", matching the refresh handler.
        If Menu2 = "Profiles" Then
            Select Case Menu1
                Case "Recently Logged On < 30 Days"
                    ' Profile Data Load
                    For x As Integer = 0 To ListView10.Items.Count - 1
                        'Focus on the item that is selected.
                        ListView10.Focus()
                        'Select Item
                        ListView10.Items(x).Selected = True
                    Next
                Case "Last Logon 30 Days to 60 Days"
                    ' Profile Data Load
                    For x As Integer = 0 To ListView10.Items.Count - 1
                        'Focus on the item that is selected.
                        ListView10.Focus()
                        'Select Item
                        ListView10.Items(x).Selected = True
                    Next
                Case "Last Logon 61 Days to 90 Days"
                    ' Profile Data Load
                    For x As Integer = 0 To ListView10.Items.Count - 1
                        'Focus on the item that is selected.
                        ListView10.Focus()
                        'Select Item
                        ListView10.Items(x).Selected = True
                    Next
                Case "Last Logon > 91 Days"
                    ' Profile Data Load
                    For x As Integer = 0 To ListView10.Items.Count - 1
                        'Focus on the item that is selected.
                        ListView10.Focus()
                        'Select Item
                        ListView10.Items(x).Selected = True
                    Next
                ' The caption text must match the one the refresh handler uses for this search, or
                ' the two menu commands act on different nodes.
                Case "Invalid Profiles"
                    ' Profile Data Load
                    For x As Integer = 0 To ListView10.Items.Count - 1
                        'Focus on the item that is selected.
                        ListView10.Focus()
                        'Select Item
                        ListView10.Items(x).Selected = True
                    Next
            End Select
        End If

        ' Same focus check, applied to the profile search list.
        If ListView10.Focused = True Then
            ' Profile Data Load
            For x As Integer = 0 To ListView10.Items.Count - 1
                'Focus on the item that is selected.
                ListView10.Focus()
                'Select Item
                ListView10.Items(x).Selected = True
            Next
        End If
    End Sub

#End Region

#Region "Toolstrip"
    ''' <summary>
    ''' Forwards the menu command to the toolbar button, so the computer-info logic lives only in
    ''' the PCInfo handler.
    ''' </summary>
    Private Sub GetComputerOSAndSNToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GetComputerOSAndSNToolStripMenuItem.Click
        ' PerformClick raises the button's Click event, so the menu item runs whatever that
        ' handler does with the current selection.
        PCInfo.PerformClick()
    End Sub
#End Region

#End Region

End Class
