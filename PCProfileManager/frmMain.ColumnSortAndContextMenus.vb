Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A trace of one column. The first click on "Name" sorts ascending and shows "v Name". The
    ''' second click sees "v ", strips it and shows "^ Name" descending. A third click finds no "v "
    ''' and returns to "v Name". Clicking "Size" next restores "Name" and shows "v Size" ascending.
    ''' </summary>
    Private Sub ListView3_ColumnClick(ByVal sender As Object,
      ByVal e As ColumnClickEventArgs) Handles ListView3.ColumnClick
        ' Get the new sorting column.
        Dim new_sorting_column As ColumnHeader =
            ListView3.Columns(e.Column)

        ' Figure out the new sorting order.
        Dim sort_order As System.Windows.Forms.SortOrder
        ' m_SortingColumn is Nothing only before any column in any of these lists has been
        ' clicked, so there is no old prefix to strip.
        If m_SortingColumn Is Nothing Then
            ' New column. Sort ascending.
            sort_order = SortOrder.Ascending
        Else
            ' See if this is the same column.
            If new_sorting_column.Equals(m_SortingColumn) Then
                ' Same column. Switch the sort order.
                If m_SortingColumn.Text.StartsWith("v ") Then
                    ' The header still shows the ascending marker, so this click reverses the
                    ' order to descending.
                    sort_order = SortOrder.Descending
                Else
                    ' This branch is reached when the header shows "^ ", so a descending column
                    ' flips back to ascending.
                    sort_order = SortOrder.Ascending
                End If
            Else
                ' New column. Sort ascending.
                sort_order = SortOrder.Ascending
            End If

            ' Remove the old sort indicator.
            m_SortingColumn.Text =
                m_SortingColumn.Text.Substring(2)
        End If

        ' Display the new sort order.
        m_SortingColumn = new_sorting_column
        ' The old prefix was already stripped above, so each header carries exactly one
        ' two-character marker. The Substring(2) on the next click depends on that: it would cut
        ' real caption text if the marker were missing.
        If sort_order = SortOrder.Ascending Then
            m_SortingColumn.Text = "v " & m_SortingColumn.Text
        Else
            ' The "^" caret marks descending, the reverse of the "v" used for ascending.
            m_SortingColumn.Text = "^ " & m_SortingColumn.Text
        End If

        ' Create a comparer.
        ListView3.ListViewItemSorter =
            New ListViewComparer3(e.Column, sort_order)

        ' Sort.
        ListView3.Sort()
    End Sub

    ''' <summary>
    ''' Uses the same cycle as ListView3 but builds a ListViewComparer4. Equals compares the header
    ''' objects themselves, so a header from another list never matches one here. The first click
    ''' after using another list therefore always sorts ascending.
    ''' </summary>
    Private Sub ListView4_ColumnClick(ByVal sender As Object,
      ByVal e As ColumnClickEventArgs) Handles ListView4.ColumnClick
        ' Get the new sorting column.
        Dim new_sorting_column As ColumnHeader =
            ListView4.Columns(e.Column)

        ' Figure out the new sorting order.
        Dim sort_order As System.Windows.Forms.SortOrder
        ' This is also non-Nothing when the last click was in a different list. The Else branch
        ' then strips that list's marker, but its rows stay in the order they were last sorted.
        If m_SortingColumn Is Nothing Then
            ' New column. Sort ascending.
            sort_order = SortOrder.Ascending
        Else
            ' See if this is the same column.
            If new_sorting_column.Equals(m_SortingColumn) Then
                ' Same column. Switch the sort order.
                If m_SortingColumn.Text.StartsWith("v ") Then
                    ' Descending is chosen only when this same header already showed "v ".
                    sort_order = SortOrder.Descending
                Else
                    sort_order = SortOrder.Ascending
                End If
            Else
                ' New column. Sort ascending.
                sort_order = SortOrder.Ascending
            End If

            ' Remove the old sort indicator.
            m_SortingColumn.Text =
                m_SortingColumn.Text.Substring(2)
        End If

        ' Display the new sort order.
        m_SortingColumn = new_sorting_column
        ' This marker is the only thing the next click reads to pick the order, so changing the
        ' caption elsewhere changes how the toggle behaves.
        If sort_order = SortOrder.Ascending Then
            m_SortingColumn.Text = "v " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "^ " & m_SortingColumn.Text
        End If

        ' Create a comparer.
        ListView4.ListViewItemSorter =
            New ListViewComparer4(e.Column, sort_order)

        ' Sort.
        ListView4.Sort()
    End Sub

    ''' <summary>
    ''' Uses the same toggle for ListView5, sorting through a ListViewComparer5 built from the
    ''' clicked column index and the chosen order.
    ''' </summary>
    Private Sub ListView5_ColumnClick(ByVal sender As Object,
      ByVal e As ColumnClickEventArgs) Handles ListView5.ColumnClick
        ' Get the new sorting column.
        Dim new_sorting_column As ColumnHeader =
            ListView5.Columns(e.Column)

        ' Figure out the new sorting order.
        Dim sort_order As System.Windows.Forms.SortOrder
        ' Any header left in m_SortingColumn by ListView3 or ListView4 is un-marked in the Else
        ' branch before this list's header gets its marker.
        If m_SortingColumn Is Nothing Then
            ' New column. Sort ascending.
            sort_order = SortOrder.Ascending
        Else
            ' See if this is the same column.
            If new_sorting_column.Equals(m_SortingColumn) Then
                ' Same column. Switch the sort order.
                If m_SortingColumn.Text.StartsWith("v ") Then
                    sort_order = SortOrder.Descending
                Else
                    sort_order = SortOrder.Ascending
                End If
            Else
                ' New column. Sort ascending.
                sort_order = SortOrder.Ascending
            End If

            ' Remove the old sort indicator.
            m_SortingColumn.Text =
                m_SortingColumn.Text.Substring(2)
        End If

        ' Display the new sort order.
        m_SortingColumn = new_sorting_column
        If sort_order = SortOrder.Ascending Then
            m_SortingColumn.Text = "v " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "^ " & m_SortingColumn.Text
        End If

        ' Create a comparer.
        ListView5.ListViewItemSorter =
            New ListViewComparer5(e.Column, sort_order)

        ' Sort.
        ListView5.Sort()
    End Sub

    ''' <summary>
    ''' ListView6's sorter. It follows the same cycle, using ListViewComparer6.
    ''' </summary>
    Private Sub ListView6_ColumnClick(ByVal sender As Object,
      ByVal e As ColumnClickEventArgs) Handles ListView6.ColumnClick
        ' Get the new sorting column.
        Dim new_sorting_column As ColumnHeader =
            ListView6.Columns(e.Column)

        ' Figure out the new sorting order.
        Dim sort_order As System.Windows.Forms.SortOrder
        ' The shared field may point at a header in any of the other lists, which is un-marked
        ' here.
        If m_SortingColumn Is Nothing Then
            ' New column. Sort ascending.
            sort_order = SortOrder.Ascending
        Else
            ' See if this is the same column.
            If new_sorting_column.Equals(m_SortingColumn) Then
                ' Same column. Switch the sort order.
                If m_SortingColumn.Text.StartsWith("v ") Then
                    sort_order = SortOrder.Descending
                Else
                    sort_order = SortOrder.Ascending
                End If
            Else
                ' New column. Sort ascending.
                sort_order = SortOrder.Ascending
            End If

            ' Remove the old sort indicator.
            m_SortingColumn.Text =
                m_SortingColumn.Text.Substring(2)
        End If

        ' Display the new sort order.
        m_SortingColumn = new_sorting_column
        If sort_order = SortOrder.Ascending Then
            m_SortingColumn.Text = "v " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "^ " & m_SortingColumn.Text
        End If

        ' Create a comparer.
        ListView6.ListViewItemSorter =
            New ListViewComparer6(e.Column, sort_order)

        ' Sort.
        ListView6.Sort()
    End Sub

    ''' <summary>
    ''' ListView7's sorter. It sorts through ListViewComparer7.
    ''' </summary>
    Private Sub ListView7_ColumnClick(ByVal sender As Object,
      ByVal e As ColumnClickEventArgs) Handles ListView7.ColumnClick
        ' Get the new sorting column.
        Dim new_sorting_column As ColumnHeader =
            ListView7.Columns(e.Column)

        ' Figure out the new sorting order.
        Dim sort_order As System.Windows.Forms.SortOrder
        If m_SortingColumn Is Nothing Then
            ' New column. Sort ascending.
            sort_order = SortOrder.Ascending
        Else
            ' See if this is the same column.
            If new_sorting_column.Equals(m_SortingColumn) Then
                ' Same column. Switch the sort order.
                If m_SortingColumn.Text.StartsWith("v ") Then
                    ' A repeated click on an ascending header gives descending. Any other state of
                    ' the same header gives ascending.
                    sort_order = SortOrder.Descending
                Else
                    sort_order = SortOrder.Ascending
                End If
            Else
                ' New column. Sort ascending.
                sort_order = SortOrder.Ascending
            End If

            ' Remove the old sort indicator.
            m_SortingColumn.Text =
                m_SortingColumn.Text.Substring(2)
        End If

        ' Display the new sort order.
        m_SortingColumn = new_sorting_column
        If sort_order = SortOrder.Ascending Then
            m_SortingColumn.Text = "v " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "^ " & m_SortingColumn.Text
        End If

        ' Create a comparer.
        ListView7.ListViewItemSorter =
            New ListViewComparer7(e.Column, sort_order)

        ' Sort.
        ListView7.Sort()
    End Sub

    ''' <summary>
    ''' This is ListView8's sorter. The marker logic is identical, and the comparer is
    ''' ListViewComparer8.
    ''' </summary>
    Private Sub ListView8_ColumnClick(ByVal sender As Object,
      ByVal e As ColumnClickEventArgs) Handles ListView8.ColumnClick
        ' Get the new sorting column.
        Dim new_sorting_column As ColumnHeader =
            ListView8.Columns(e.Column)

        ' Figure out the new sorting order.
        Dim sort_order As System.Windows.Forms.SortOrder
        If m_SortingColumn Is Nothing Then
            ' New column. Sort ascending.
            sort_order = SortOrder.Ascending
        Else
            ' See if this is the same column.
            If new_sorting_column.Equals(m_SortingColumn) Then
                ' Same column. Switch the sort order.
                If m_SortingColumn.Text.StartsWith("v ") Then
                    sort_order = SortOrder.Descending
                Else
                    sort_order = SortOrder.Ascending
                End If
            Else
                ' New column. Sort ascending.
                sort_order = SortOrder.Ascending
            End If

            ' Remove the old sort indicator.
            m_SortingColumn.Text =
                m_SortingColumn.Text.Substring(2)
        End If

        ' Display the new sort order.
        m_SortingColumn = new_sorting_column
        If sort_order = SortOrder.Ascending Then
            m_SortingColumn.Text = "v " & m_SortingColumn.Text
        Else
            ' Prefixing writes the caption directly, so a header that was never clicked keeps its
            ' plain text.
            m_SortingColumn.Text = "^ " & m_SortingColumn.Text
        End If

        ' Create a comparer.
        ListView8.ListViewItemSorter =
            New ListViewComparer8(e.Column, sort_order)

        ' Sort.
        ListView8.Sort()
    End Sub

    ''' <summary>
    ''' This is ListView9's sorter. It builds ListViewComparer9 from the column index and the
    ''' order.
    ''' </summary>
    Private Sub ListView9_ColumnClick(ByVal sender As Object,
      ByVal e As ColumnClickEventArgs) Handles ListView9.ColumnClick
        ' Get the new sorting column.
        Dim new_sorting_column As ColumnHeader =
            ListView9.Columns(e.Column)

        ' Figure out the new sorting order.
        Dim sort_order As System.Windows.Forms.SortOrder
        If m_SortingColumn Is Nothing Then
            ' New column. Sort ascending.
            sort_order = SortOrder.Ascending
        Else
            ' See if this is the same column.
            If new_sorting_column.Equals(m_SortingColumn) Then
                ' Same column. Switch the sort order.
                If m_SortingColumn.Text.StartsWith("v ") Then
                    sort_order = SortOrder.Descending
                Else
                    sort_order = SortOrder.Ascending
                End If
            Else
                ' New column. Sort ascending.
                sort_order = SortOrder.Ascending
            End If

            ' Remove the old sort indicator.
            m_SortingColumn.Text =
                m_SortingColumn.Text.Substring(2)
        End If

        ' Display the new sort order.
        m_SortingColumn = new_sorting_column
        ' The toggle reads back only "v "; any header not starting with it is treated as
        ' descending and sorts ascending on the next click.
        If sort_order = SortOrder.Ascending Then
            m_SortingColumn.Text = "v " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "^ " & m_SortingColumn.Text
        End If

        ' Create a comparer.
        ListView9.ListViewItemSorter =
            New ListViewComparer9(e.Column, sort_order)

        ' Sort.
        ListView9.Sort()
    End Sub

    ''' <summary>
    ''' This is ListView10's sorter. It follows the same cycle and sorts through
    ''' ListViewComparer10.
    ''' </summary>
    Private Sub ListView10_ColumnClick(ByVal sender As Object,
      ByVal e As ColumnClickEventArgs) Handles ListView10.ColumnClick
        ' Get the new sorting column.
        Dim new_sorting_column As ColumnHeader =
            ListView10.Columns(e.Column)

        ' Figure out the new sorting order.
        Dim sort_order As System.Windows.Forms.SortOrder
        ' Only the very first click in the form takes this branch; after that, one header
        ' somewhere always holds a marker.
        If m_SortingColumn Is Nothing Then
            ' New column. Sort ascending.
            sort_order = SortOrder.Ascending
        Else
            ' See if this is the same column.
            If new_sorting_column.Equals(m_SortingColumn) Then
                ' Same column. Switch the sort order.
                If m_SortingColumn.Text.StartsWith("v ") Then
                    sort_order = SortOrder.Descending
                Else
                    sort_order = SortOrder.Ascending
                End If
            Else
                ' New column. Sort ascending.
                sort_order = SortOrder.Ascending
            End If

            ' Remove the old sort indicator.
            m_SortingColumn.Text =
                m_SortingColumn.Text.Substring(2)
        End If

        ' Display the new sort order.
        m_SortingColumn = new_sorting_column
        If sort_order = SortOrder.Ascending Then
            m_SortingColumn.Text = "v " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "^ " & m_SortingColumn.Text
        End If

        ' Create a comparer.
        ListView10.ListViewItemSorter =
            New ListViewComparer10(e.Column, sort_order)

        ' Sort.
        ListView10.Sort()
    End Sub

    ''' <summary>
    ''' These context handlers forward to the menu items. PerformClick raises Click only while the
    ''' target item is enabled and available, so disabling mnuRefresh also silences this entry.
    ''' </summary>
    Private Sub cmsRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsRefresh.Click
        'REFRESH LISTVIEW CONTENTS IN COMPUTERS PANEL
        mnuRefresh.PerformClick()
    End Sub

    ''' <summary>
    ''' The select-all entries of every panel call this one mnuSelectAll item, so they all run the
    ''' same action.
    ''' </summary>
    Private Sub cmsSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsSelectAll.Click
        'SELECT ALL ITEMS IN LISTVIEW IN COMPUTERS PANEL
        mnuSelectAll.PerformClick()
    End Sub

    ''' <summary>
    ''' Computer-profile refresh calls the same mnuRefresh as the computers, users and profiles
    ''' panels.
    ''' </summary>
    Private Sub cmsViewRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsViewRefresh.Click
        'REFRESH LISTVIEW CONTENTS IN COMPUTER PROFILES PANEL
        mnuRefresh.PerformClick()
    End Sub

    ''' <summary>
    ''' This forwards to mnuSelectAll, the same item used by the computers, users and profiles
    ''' panels.
    ''' </summary>
    Private Sub cmdViewSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdViewSelectAll.Click
        'SELECT ALL ITEMS IN LISTVIEW IN COMPUTER PROFILES PANEL
        mnuSelectAll.PerformClick()
    End Sub

    ''' <summary>
    ''' The add-computers dialog runs through AddComputersToolStripMenuItem's own Click handler, so
    ''' menu and context entry behave the same.
    ''' </summary>
    Private Sub cmsAddComputers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsAddComputers.Click
        'SHOW ADD COMPUTER ADLIB DIALOG
        AddComputersToolStripMenuItem.PerformClick()
    End Sub

    ''' <summary>
    ''' This forwards to mnuDeleteComputers; whether it does anything depends on that item being
    ''' enabled.
    ''' </summary>
    Private Sub cmsDeleteComputers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsDeleteComputers.Click
        'SHOW DELETE COMPUTERS DIALOG
        mnuDeleteComputers.PerformClick()
    End Sub

    ''' <summary>
    ''' This forwards to mnuComputerLastLogonTime; the user-panel counterpart calls
    ''' mnuUserLastLogonTime.
    ''' </summary>
    Private Sub cmsPCLLT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsPCLLT.Click
        'SHOW LAST LOGON TIME DIALOG FOR COMPUTERS
        mnuComputerLastLogonTime.PerformClick()
    End Sub

    ''' <summary>
    ''' This forwards to mnuPingComputers.
    ''' </summary>
    Private Sub cmsPing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsPing.Click
        'SHOW PING COMPUTERS DIALOG
        mnuPingComputers.PerformClick()
    End Sub

    ''' <summary>
    ''' The target here is the PCInfo toolbar button rather than a menu item, but PerformClick
    ''' raises its Click in the same way.
    ''' </summary>
    Private Sub cmsPCInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsPCInfo.Click
        'SHOW PC INFO FORM
        PCInfo.PerformClick()
    End Sub

    ''' <summary>
    ''' This forwards to ScanComputerProfilesToolStripMenuItem.
    ''' </summary>
    Private Sub cmsScanProfiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsScanProfiles.Click
        'SHOW SCAN COMPUTER PROFILES DIALOG
        ScanComputerProfilesToolStripMenuItem.PerformClick()
    End Sub

    ''' <summary>
    ''' This forwards to mnuUserLastLogonTime, kept separate from the computer last-logon item.
    ''' </summary>
    Private Sub cmsUserLLT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsUserLLT.Click
        'SHOW LAST LOGON TIME DIALOG FOR USERS
        mnuUserLastLogonTime.PerformClick()
    End Sub

    ''' <summary>
    ''' This forwards to mnuAddADUsers.
    ''' </summary>
    Private Sub cmsUserAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsUserAdd.Click
        'SHOW ADD ADUSERS DIALOG
        mnuAddADUsers.PerformClick()
    End Sub

    ''' <summary>
    ''' This forwards to DeleteUsersToolStripMenuItem.
    ''' </summary>
    Private Sub cmsUserDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsUserDelete.Click
        'SHOW DELETE USERS DIALOG
        DeleteUsersToolStripMenuItem.PerformClick()
    End Sub

    ''' <summary>
    ''' The users panel shares mnuSelectAll with the other panels.
    ''' </summary>
    Private Sub cmsUserSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsUserSelectAll.Click
        'SELECT ALL ITEMS IN LISTVIEW IN USERS PANEL
        mnuSelectAll.PerformClick()
    End Sub

    ''' <summary>
    ''' The users panel shares mnuRefresh with the other panels.
    ''' </summary>
    Private Sub cmsUserRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsUserRefresh.Click
        'REFRESH LISTVIEW CONTENTS IN USERS PANEL
        mnuRefresh.PerformClick()
    End Sub

    ''' <summary>
    ''' This forwards to mnuDeleteProfile.
    ''' </summary>
    Private Sub cmsDeleteProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsDeleteProfile.Click
        'SHOW DELETE COMPUTER PROFILES DIALOG
        mnuDeleteProfile.PerformClick()
    End Sub

    ''' <summary>
    ''' The profiles panel shares mnuSelectAll with the other panels.
    ''' </summary>
    Private Sub cmsProfileSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsProfileSelectAll.Click
        'SELECT ALL ITEMS IN LISTVIEW IN PROFILES PANEL
        mnuSelectAll.PerformClick()
    End Sub

    ''' <summary>
    ''' The profiles panel shares mnuRefresh with the other panels.
    ''' </summary>
    Private Sub cmsProfileRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsProfileRefresh.Click
        'REFRESH LISTVIEW CONTENTS IN PROFILES PANEL
        mnuRefresh.PerformClick()
    End Sub

    ''' <summary>
    ''' This forwards to mnuBackup, so the backup dialog always opens through the main-menu item's
    ''' handler.
    ''' </summary>
    Private Sub cmdBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBackup.Click
        'SHOW BACKUP COMPUTER PROFILES DIALOG
        mnuBackup.PerformClick()
    End Sub
End Class
