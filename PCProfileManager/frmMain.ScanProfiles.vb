Imports WPMEPC
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub ScanComputerProfilesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScanComputerProfilesToolStripMenuItem.Click
        Dim PromptBox As New WarnForm
        Dim sPrScan As New LorreTo.LorreTo
        Dim ListView_List As String
        Dim Scancount As Integer
        Dim MachinesSelected As Integer
        Dim AllMachineCol As New Collection
        Dim SelectedMachineCol As New Collection
        Dim LVPositionCol As New Collection
        Dim UnpingabledMachines As New Collection




        'Reset Flags

        bOSScanFunction = False
        ' bProfileScanFunction is set to True here and is still True on every exit path; the abort
        ' path clears only the ping and OS-scan flags.
        bPingFunction = False
        bProfileScanFunction = True
        PingYes = False
        PingNo = False
        PingYesToAll = False
        PingNoToAll = False

        Dim _RoutineDirectory As String = ""
        Dim _ListOfMachines As String = ""
        Dim _TempProfileList As String = ""
        Dim _NoProfileMachineList As String = ""


        ' Only Prscan.tmp is written here. All four work files are deleted before the scan and
        ' again after it, so files left by an earlier run cannot mix with this one.
        _RoutineDirectory = sWorkingDirectory & "\Prscan.tmp"
        _ListOfMachines = sWorkingDirectory & "\Profs.tmp"
        _TempProfileList = sWorkingDirectory & "\ProfCnt.tmp"
        _NoProfileMachineList = sWorkingDirectory & "\Noprofs.tmp"
        ListView_List = ""
        Scancount = 0

        If System.IO.File.Exists(_RoutineDirectory) Then
            System.IO.File.Delete(_RoutineDirectory)
        End If

        If System.IO.File.Exists(_ListOfMachines) Then
            System.IO.File.Delete(_ListOfMachines)
        End If

        If System.IO.File.Exists(_TempProfileList) Then
            System.IO.File.Delete(_TempProfileList)
        End If

        If System.IO.File.Exists(_NoProfileMachineList) Then
            System.IO.File.Delete(_NoProfileMachineList)
        End If

        'First let's figure out which list I'm dealing with
        Dim ActiveList As ListView.SelectedListViewItemCollection

        ' Only one list is used per scan, and the checks run in order. If rows are selected in
        ' both ListView1 and ListView8, only the ListView1 selection is scanned.
        If ListView1.SelectedItems.Count > 0 Then
            ActiveList = ListView1.SelectedItems
            ListView_List = "LV1"
        ElseIf ListView2.SelectedItems.Count > 0 Then
            ActiveList = ListView2.SelectedItems
            ListView_List = "LV2"
        ElseIf ListView8.SelectedItems.Count > 0 Then
            ActiveList = ListView8.SelectedItems
            ListView_List = "LV8"
        Else
            MsgBox("No items have been selected from the list. Select the Computers that you want to Scan and then try again.", MsgBoxStyle.Exclamation, "No Items Selected for Profile Scan")
            Exit Sub
        End If

        If ActiveList.Count > 0 Then
            For Each itmX As ListViewItem In ActiveList
                ' Scancount is the row's index in the source ListView. It is stored in
                ' LVPositionCol so the second loop can return to the same row and read its
                ' sub-items.
                Scancount = itmX.Index

                If ListView_List = "LV1" Then
                    'Now we need to make a list with all of the machines and one with just the selected machines
                    AllMachineCol.Add(ListView1.Items(Scancount).Text)
                    ' AllMachineCol and LVPositionCol are filled together, so entry n of each
                    ' describes the same selected row.
                    LVPositionCol.Add(Scancount)
                End If

                If ListView_List = "LV2" Then
                    'Now we need to make a list with all of the machines and one with just the selected machines
                    AllMachineCol.Add(ListView2.Items(Scancount).Text)
                    LVPositionCol.Add(Scancount)
                End If

                If ListView_List = "LV8" Then
                    'Now we need to make a list with all of the machines and one with just the selected machines
                    AllMachineCol.Add(ListView8.Items(Scancount).Text)
                    LVPositionCol.Add(Scancount)
                End If

                Next
        Else
            MsgBox("No computers were selected for Profile Scan", MsgBoxStyle.Critical, "Profile Scan")
            Exit Sub
        End If


        'The main file used to load the results is the _RoutineDirectory
        Dim BFile As IO.FileStream
        Dim BWriter As IO.StreamWriter

        Try
            ' FileMode.Create makes a new file or truncates an existing one, so Prscan.tmp starts
            ' empty.
            BFile = New IO.FileStream(_RoutineDirectory, IO.FileMode.Create)
            BWriter = New IO.StreamWriter(BFile)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error creating Scan File")
            Exit Sub
        End Try

        ' VB Collection indexes start at 1, so the loop runs from 1 to Count. MachinesSelected
        ' indexes AllMachineCol and LVPositionCol in step.
        For MachinesSelected = 1 To AllMachineCol.Count

            MachineToScan = AllMachineCol(MachinesSelected)

            If ListView_List = "LV1" Then
                ' A row whose sub-item 1 shows the date 1/1/1601 is marked "Date". Every check in
                ' this loop is skipped once PingYesToAll is True, so after Yes to All the status
                ' stays "".
                If ListView1.Items(LVPositionCol(MachinesSelected)).SubItems(1).Text = CStr(New Date(1601, 1, 1)) And PingYesToAll = False Then
                    MachinePingStatus = "Date"
                End If
            End If

            If ListView_List = "LV2" Then
                If ListView2.Items(LVPositionCol(MachinesSelected)).SubItems(1).Text = CStr(New Date(1601, 1, 1)) And PingYesToAll = False Then
                    MachinePingStatus = "Date"
                End If
            End If

            If ListView_List = "LV8" Then
                If ListView8.Items(LVPositionCol(MachinesSelected)).SubItems(1).Text = CStr(New Date(1601, 1, 1)) And PingYesToAll = False Then
                    MachinePingStatus = "Date"
                End If
            End If

            ' An empty sub-item 1 together with "Manual" in sub-item 10 marks the machine
            ' "Manual". An empty sub-item 1 with "Automatic" in sub-item 10 instead marks it
            ' "NoScan" in the next group.
            If ListView_List = "LV1" Then
                If ListView1.Items(LVPositionCol(MachinesSelected)).SubItems(1).Text = "" _
                       And ListView1.Items(LVPositionCol(MachinesSelected)).SubItems(10).Text = "Manual" And PingYesToAll = False Then
                    MachinePingStatus = "Manual"
                End If
            End If

            If ListView_List = "LV2" Then
                If ListView2.Items(LVPositionCol(MachinesSelected)).SubItems(1).Text = "" _
                       And ListView2.Items(LVPositionCol(MachinesSelected)).SubItems(10).Text = "Manual" And PingYesToAll = False Then
                    MachinePingStatus = "Manual"
                End If
            End If

            If ListView_List = "LV8" Then
                If ListView8.Items(LVPositionCol(MachinesSelected)).SubItems(1).Text = "" _
                       And ListView8.Items(LVPositionCol(MachinesSelected)).SubItems(10).Text = "Manual" And PingYesToAll = False Then
                    MachinePingStatus = "Manual"
                End If
            End If


            If ListView_List = "LV1" Then
                If ListView1.Items(LVPositionCol(MachinesSelected)).SubItems(1).Text = "" _
                    And ListView1.Items(LVPositionCol(MachinesSelected)).SubItems(10).Text = "Automatic" And PingYesToAll = False Then
                    MachinePingStatus = "NoScan"
                End If
            End If

            If ListView_List = "LV2" Then
                If ListView2.Items(LVPositionCol(MachinesSelected)).SubItems(1).Text = "" _
                    And ListView2.Items(LVPositionCol(MachinesSelected)).SubItems(10).Text = "Automatic" And PingYesToAll = False Then
                    MachinePingStatus = "NoScan"
                End If
            End If

            If ListView_List = "LV8" Then
                If ListView8.Items(LVPositionCol(MachinesSelected)).SubItems(1).Text = "" _
                    And ListView8.Items(LVPositionCol(MachinesSelected)).SubItems(10).Text = "Automatic" And PingYesToAll = False Then
                    MachinePingStatus = "NoScan"
                End If
            End If

            ' The checks run in sequence, and each later match overwrites the status. For example,
            ' a row with an empty sub-item 1, "Manual" in sub-item 10 and "No" in sub-item 7 ends
            ' as "NoAccess". InStr with vbTextCompare ignores case, so any sub-item 7 text
            ' containing "no" matches, such as "No" or "none".
            If ListView_List = "LV1" Then
                If InStr(1, ListView1.Items(LVPositionCol(MachinesSelected)).SubItems(7).Text, "No", vbTextCompare) > 0 And PingYesToAll = False Then
                    MachinePingStatus = "NoAccess"
                End If
            End If

            If ListView_List = "LV2" Then
                If InStr(1, ListView2.Items(LVPositionCol(MachinesSelected)).SubItems(7).Text, "No", vbTextCompare) > 0 And PingYesToAll = False Then
                    MachinePingStatus = "NoAccess"
                End If
            End If

            If ListView_List = "LV8" Then
                If InStr(1, ListView8.Items(LVPositionCol(MachinesSelected)).SubItems(7).Text, "No", vbTextCompare) > 0 And PingYesToAll = False Then
                    MachinePingStatus = "NoAccess"
                End If
            End If

            ' Only machines with one of the four warning reasons can cause a prompt. All other
            ' machines go straight to the scan list in the outer Else.
            If MachinePingStatus = "Date" Or MachinePingStatus = "Manual" Or MachinePingStatus = "NoScan" Or MachinePingStatus = "NoAccess" Then
                If PingYesToAll = False Then
                    ' After No to All, the dialog is no longer shown. A flagged machine is then
                    ' added only if PingYes or PingYesToAll is already True, and otherwise it is
                    ' dropped.
                    If PingNoToAll = False Then
                        PromptBox.Text = "Get Profile Info on Selected Computers"
                        If PromptBox.pbWarn.Image IsNot Nothing Then
                            PromptBox.pbWarn.Image.Dispose()
                        End If
                        PromptBox.pbWarn.Image = Image.FromFile(sWorkingDirectory & "\ProfileInfo.png")
                        PromptBox.ShowDialog()
                    End If

                    ' PingYes is reset right after use, so each flagged machine needs its own Yes.
                    If PingYes = True Then
                        UnpingabledMachines.Add(Scancount)
                        SelectedMachineCol.Add(MachineToScan)
                        PingYes = False
                    End If

                    If PingYesToAll = True Then
                        UnpingabledMachines.Add(Scancount)
                        SelectedMachineCol.Add(MachineToScan)
                    End If

                    ' Exit For skips the reset at the end of the loop body. "Abort" therefore
                    ' remains in MachinePingStatus for the check after the loop.
                    If MachinePingStatus = "Abort" Then
                        Exit For
                    End If

                Else
                    ' This branch runs for a flagged machine when PingYesToAll is True. It adds
                    ' the machine without a prompt.
                    UnpingabledMachines.Add(Scancount)
                    SelectedMachineCol.Add(MachineToScan)
                End If
            Else
                UnpingabledMachines.Add(Scancount)
                SelectedMachineCol.Add(MachineToScan)
            End If

            MachinePingStatus = ""
        Next

        ' On abort, the scan file is closed and deleted and the scanner is never run. The Yes and
        ' No flags keep their values until the next click resets them.
        If MachinePingStatus = "Abort" Then
            BWriter.Close()
            BFile.Close()

            If System.IO.File.Exists(_RoutineDirectory) Then
                System.IO.File.Delete(_RoutineDirectory)
            End If

            MsgBox("The Profile Scan operation has been aborted by the user.", MsgBoxStyle.Information, "Profile Scan Aborted")
            bPingFunction = False
            bOSScanFunction = False
            Exit Sub
        End If

        ' Clearing the answers here means Yes to All and No to All do not carry over to the next
        ' scan.
        PingYes = False
        PingNo = False
        PingYesToAll = False
        PingNoToAll = False

        ' Prscan.tmp receives one machine name per line, in selection order, with declined
        ' machines left out.
        For MachinesSelected = 1 To SelectedMachineCol.Count
            BWriter.WriteLine(SelectedMachineCol(MachinesSelected))
        Next

        BWriter.Close()
        BFile.Close()

        ' The file is closed before this check, so an empty Prscan.tmp exists for a moment and is
        ' then left in place when nothing was chosen.
        If SelectedMachineCol.Count = 0 Then
            MsgBox("There are no Machines to scan based on the criteria chosen.", MsgBoxStyle.Information, "No Machines to Scan")
            Exit Sub
        End If

        ' The scanner runs only after the writer and stream are closed, so the machine list is
        ' complete on disk when Scan_Profiles is called.
        sPrScan.Scan_Profiles()

        ' Clicking the Refresh menu item reloads the lists so the new scan results show. The work
        ' files are removed only after this refresh.
        mnuRefresh.PerformClick()

        If System.IO.File.Exists(_RoutineDirectory) Then
            System.IO.File.Delete(_RoutineDirectory)
        End If

        If System.IO.File.Exists(_ListOfMachines) Then
            System.IO.File.Delete(_ListOfMachines)
        End If

        If System.IO.File.Exists(_TempProfileList) Then
            System.IO.File.Delete(_TempProfileList)
        End If

        If System.IO.File.Exists(_NoProfileMachineList) Then
            System.IO.File.Delete(_NoProfileMachineList)
        End If
    End Sub

    ''' <summary>
    ''' The ScanProfiles button runs the same handler as the menu item, so both entry points share
    ''' the same prompts and file handling.
    ''' </summary>
    Private Sub ScanProfiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScanProfiles.Click
        ScanComputerProfilesToolStripMenuItem.PerformClick()
    End Sub

End Class
