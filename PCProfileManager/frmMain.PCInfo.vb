Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Friend MachineToScan As String

    ''' <summary>
    ''' Collects the names selected in one list, asks about flagged rows through WarnForm, writes
    ''' the accepted names one per line to Scan.tmp, then calls Scan_PC_Info and refreshes; an abort
    ''' deletes the file and scans nothing.
    ''' </summary>
    Private Sub PCInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PCInfo.Click
        Dim PCInfoScan As New SELLAVO.SELLAVO
        ' A single WarnForm instance is shown modally again for every flagged computer rather than
        ' being created per machine.
        Dim PingPCForm As New WarnForm
        Dim SaveChoice As Collection
        Dim Scan As Collection
        Dim Info As Collection
        Dim Location As Collection
        Dim ScanFile As String
        Dim fsScanFile As FileStream
        Dim SWScanFile As StreamWriter
        Dim SelectedItem As Integer
        Dim MachineCheckForScan As String
        Dim SelectedItems As ListView.SelectedListViewItemCollection
        Dim SelectedInfo As ListViewItem
        Dim AccessCheck As Integer = 0
        Dim I As Integer = 0

        SaveChoice = New Collection
        Scan = New Collection
        Location = New Collection
        Info = New Collection
        ' Fixed file name, so every run overwrites the list from the previous run.
        ScanFile = sWorkingDirectory & "\Scan.tmp"
        MachineCheckForScan = ""
        SelectedItem = 0

        'Set the Function to be called by Ping Procedure to this procedure
        bOSScanFunction = True
        bPingFunction = False
        bProfileScanFunction = False

        'Initialize PingYes and PingAll. The purpose of Ping Yes and PingYes to All is to disable the Ping Dialog 
        'box that pops up and asks the user if they want to skip a PC from the scan for the type of action that is 
        'being requested by the user. If set, the dialog box will not pop up asking for whether or not a PC has to 
        'be skipped for a particular scan, due to its last scanned date being the same as the last modified date - 
        'not applicable for an OS Info scan.
        PingYes = False
        PingNo = False
        PingYesToAll = False
        PingNoToAll = False

        'Get the number of PCs that have been selected by the user
        If ListView1.SelectedItems.Count > 0 Then
            SelectedItems = ListView1.SelectedItems
            MachineCheckForScan = "LV1"
        ElseIf ListView2.SelectedItems.Count > 0 Then
            SelectedItems = ListView2.SelectedItems
            MachineCheckForScan = "LV2"
        ElseIf ListView8.SelectedItems.Count > 0 Then
            SelectedItems = ListView8.SelectedItems
            MachineCheckForScan = "LV8"
        Else
            MsgBox("No items have been selected from the list. Select the Computers that you want to Scan and then try again.", MsgBoxStyle.Exclamation, "No Items Selected for Info Scan")
            Exit Sub
        End If

        If SelectedItems.Count > 0 Then
            'Put the items that have been checked by the user into the collection - "LocationDetails"
            For Each SelectedInfo In SelectedItems
                'Get the index of the item that has been checked
                SelectedItem = SelectedInfo.Index

                If MachineCheckForScan = "LV1" Then
                    ' SaveChoice and Location are parallel 1-based Collections: SaveChoice(I) is
                    ' the computer name (the item Text) and Location(I) is its row index, used
                    ' later to reread that row's columns.
                    SaveChoice.Add(ListView1.Items.Item(SelectedItem).Text)
                    Location.Add(SelectedItem)
                End If
                If MachineCheckForScan = "LV2" Then
                    SaveChoice.Add(ListView2.Items.Item(SelectedItem).Text)
                    Location.Add(SelectedItem)
                End If
                If MachineCheckForScan = "LV8" Then
                    SaveChoice.Add(ListView8.Items.Item(SelectedItem).Text)
                    Location.Add(SelectedItem)
                End If

            Next
        Else
            'No Computers have been selected for the Scan
            MsgBox("No computers were selected to Scan", MsgBoxStyle.Critical, "No Computers Selected")
            Exit Sub
        End If

        'Delete Scan File if exists
        Try
            ' Removing the old file first means a failure here returns before anything is written,
            ' leaving the previous file's fate visible in the message.
            If System.IO.File.Exists(ScanFile) Then
                System.IO.File.Delete(ScanFile)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error deleting Scan File")
            Exit Sub
        End Try

        'Creating scan file because we need to create file again after deleting
        Try
            ' The writer stays open across the whole selection loop; it is closed either on the
            ' abort path or after all accepted names are written.
            fsScanFile = New System.IO.FileStream(ScanFile, System.IO.FileMode.Create)
            SWScanFile = New System.IO.StreamWriter(fsScanFile)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error creating Scan File")
            Exit Sub
        End Try

        'Loop thru the Machines to Scan (in the collection returned by the Selection Form) for
        'building the colection containing the network paths of the PCs to be scanned.
        'This type of looping took place because we need 1. Need to know which all machines
        'can be pinged. This is needed because if a machine respnds to a ping, then it only that can
        'have some profile deletion related activity performed on it
        For I = 1 To SaveChoice.Count
            MachineToScan = SaveChoice(I)

            'Check the Last Scanned Date and Last Modified Date for all the PCs in the collection VersionFolderList.
            'If the Last Scanned Date is the same as the Last Modified Date, then indicate to the user that the Version number
            'could not be created and since version creation is an automatic process it is stored in the MachinePingStatus variable
            'and when the bPing Function is called , it catches this MachinePingStatus and so the Ping Form without all the other 
            'stuff appears so that the user can either say Yes or No for the scan operation for the PC

            If MachineCheckForScan = "LV1" Then
                ' A row is flagged "Date" only when column 1 shows the date 1/1/1601.
                If ListView1.Items.Item(Location(I)).SubItems(1).Text = CStr(New Date(1601, 1, 1)) And PingYesToAll = False Then MachinePingStatus = "Date"
            End If
            If MachineCheckForScan = "LV2" Then
                If ListView2.Items.Item(Location(I)).SubItems(1).Text = CStr(New Date(1601, 1, 1)) And PingYesToAll = False Then MachinePingStatus = "Date"
            End If
            If MachineCheckForScan = "LV8" Then
                If ListView8.Items.Item(Location(I)).SubItems(1).Text = CStr(New Date(1601, 1, 1)) And PingYesToAll = False Then MachinePingStatus = "Date"
            End If
            'If a PC is marked as Manual, then we go and check if the user wants to scan this PC.
            If MachineCheckForScan = "LV1" Then
                ' "Manual" and "NoScan" both need column 1 empty, so they can never coincide with
                ' the "Date" case; column 10 decides between them.
                If ListView1.Items.Item(Location(I)).SubItems(1).Text = "" And ListView1.Items.Item(Location(I)).SubItems(10).Text = "Manual" And PingYesToAll = False Then MachinePingStatus = "Manual"
            End If
            If MachineCheckForScan = "LV2" Then
                If ListView2.Items.Item(Location(I)).SubItems(1).Text = "" And ListView2.Items.Item(Location(I)).SubItems(10).Text = "Manual" And PingYesToAll = False Then MachinePingStatus = "Manual"
            End If
            If MachineCheckForScan = "LV8" Then
                If ListView8.Items.Item(Location(I)).SubItems(1).Text = "" And ListView8.Items.Item(Location(I)).SubItems(10).Text = "Manual" And PingYesToAll = False Then MachinePingStatus = "Manual"
            End If
            'If the function is a OS Info Scan and any Profile that is being marked for Scaning is marked as Automatic, 
            'then indicate that the Scan Can not be done because of this.

            If MachineCheckForScan = "LV1" Then
                If ListView1.Items.Item(Location(I)).SubItems(1).Text = "" And ListView1.Items.Item(Location(I)).SubItems(10).Text = "Automatic" And PingYesToAll = False Then MachinePingStatus = "NoScan"
            End If
            If MachineCheckForScan = "LV2" Then
                If ListView2.Items.Item(Location(I)).SubItems(1).Text = "" And ListView2.Items.Item(Location(I)).SubItems(10).Text = "Automatic" And PingYesToAll = False Then MachinePingStatus = "NoScan"
            End If
            If MachineCheckForScan = "LV8" Then
                If ListView8.Items.Item(Location(I)).SubItems(1).Text = "" And ListView8.Items.Item(Location(I)).SubItems(10).Text = "Automatic" And PingYesToAll = False Then MachinePingStatus = "NoScan"
            End If
            'If the Access is set to OFF, then the profile can not be scanned. Therefore go and put that PC into the NoCreate 
            'state and so when the Ping Not achieved will
            'achieved.Now check if ACCESS is off
            If MachineCheckForScan = "LV1" Then
                If InStr(1, ListView1.Items.Item(Location(I)).SubItems(7).Text, "No", CompareMethod.Text) > 0 And PingYesToAll = False Then MachinePingStatus = "NoAccess"
            End If
            If MachineCheckForScan = "LV2" Then
                If InStr(1, ListView2.Items.Item(Location(I)).SubItems(7).Text, "No", CompareMethod.Text) > 0 And PingYesToAll = False Then MachinePingStatus = "NoAccess"
            End If
            If MachineCheckForScan = "LV8" Then
                If InStr(1, ListView8.Items.Item(Location(I)).SubItems(7).Text, "No", CompareMethod.Text) > 0 And PingYesToAll = False Then MachinePingStatus = "NoAccess"
            End If

            ' Example with A, B and C selected and only B flagged: A goes straight to Scan; B
            ' opens the dialog. If PingYes comes back True, B is added and PingYes cleared so C
            ' would be asked again; if PingYesToAll comes back True, B is added and C's checks no
            ' longer fire, so C is added too.
            If MachinePingStatus = "Date" Or MachinePingStatus = "Manual" Or MachinePingStatus = "NoScan" Or MachinePingStatus = "NoAccess" Then
                'Indictae to the user that the Version number could not be created since a new copy has not been copied into the repository'
                'Since this is an automatic process, send these for the scan
                If PingYesToAll = False Then
                    'Need to ask to even if the last modified date is the same or not, because another condition of can create version
                    'is that the program should not be called from the Right Click option (PingNo or not)
                    If PingNoToAll = False Then
                        'Call the Form "PingForm". Note that since we have already put the Ping fucntion to call this function if there are any
                        'errors/inconsistencies, we do not need to put all that stuff here. However, note that if the Machine has been pinged and
                        'marked for scan, the Last Ping Status for that Machine in the database will show "Ping Successful" and if the Ping Has
                        'Failed for the Machine, then the last Ping status for that Machine will show "Ping Failed" and hence the users will know
                        'that the Ping For A Particular Machine has Failed because it was Marked to be Scanned.
                        PingPCForm.Text = "Get PC Info on Selected Computers"
                        If PingPCForm.pbWarn.Image IsNot Nothing Then PingPCForm.pbWarn.Image.Dispose()
                        PingPCForm.pbWarn.Image = Image.FromFile(sWorkingDirectory & "\PCInfo.png")
                        PingPCForm.ShowDialog()
                    End If

                    If PingYes = True Then
                        'PingYes is True; So Ping This Machine
                        Info.Add(SelectedItem)
                        Scan.Add(MachineToScan)
                        ' Cleared after each use so a single yes applies only to this computer.
                        PingYes = False
                    End If

                    If PingYesToAll = True Then
                        'PingYes is True; So Ping This Machine
                        Info.Add(SelectedItem)
                        Scan.Add(MachineToScan)
                    End If

                    ' Exit For jumps past the reset at the end of the loop, which is what lets the
                    ' check after the loop still see "Abort".
                    If MachinePingStatus = "Abort" Then Exit For
                Else
                    ' Reached only if PingYesToAll was False when the checks ran but the status
                    ' was still set, so the computer is accepted without asking.
                    Info.Add(SelectedItem)
                    Scan.Add(MachineToScan)
                End If
            Else
                'No Errors with the Version numbers or the inaccessible computer so go and scan this PC for version info
                Info.Add(SelectedItem)
                Scan.Add(MachineToScan)
            End If

            'Now Delete collection item for any PC(s) that can not be accessed for Scan:
            'Also Indicate which PCs can not be scanned for version
            'Here, the state signifies the MachinePingStatus variable. If it is set to "Manual" then it means that the version number
            'has been manually created and hence can not be automatically created. If it is set to "NoScan" then it means that
            'the Auto Cleanup policy has been set to Automatic. This is checked only if the scan is an OS Info scan. If it set to "NoAccess"
            'then it means that the Auto Cleanup has been disabled and the PC has ACCESS = No 
            MachinePingStatus = ""
        Next

        ' Nothing is written on this path: the open file is closed and deleted, Scan_PC_Info is
        ' never called and the view is not refreshed.
        If MachinePingStatus = "Abort" Then
            SWScanFile.Close()
            fsScanFile.Close()
            'Delete Scan File if exists
            If System.IO.File.Exists(ScanFile) Then
                System.IO.File.Delete(ScanFile)
            End If

            MsgBox("The System Scan operation has been aborted by the user.", MsgBoxStyle.Information, "System Scan Aborted")
            bPingFunction = False
            bOSScanFunction = False
            Exit Sub
        End If

        PingYes = False
        PingNo = False
        PingYesToAll = False
        PingNoToAll = False

        'Only after all comparisions and relisting of the selected PC names have been done can we write it into the Scan.tmp file
        'to be used by the Service to scan the machines for OS INFO
        For I = 1 To Scan.Count
            SWScanFile.WriteLine(Scan(I))
        Next
        ' Closing the writer before the scan starts flushes every name to disk, so Scan_PC_Info
        ' runs against the complete list.
        SWScanFile.Close()
        fsScanFile.Close()

        ' When every computer was declined, Scan.tmp has already been created and closed empty and
        ' stays on disk.
        If Scan.Count = 0 Then
            MsgBox("There are no Machines to scan based on the criteria chosen.", MsgBoxStyle.Information, "No Machines to Scan")
            Exit Sub
        Else
            'Start Scanning now for Version Info
            PCInfoScan.Scan_PC_Info()
            mnuRefresh.PerformClick()
        End If
    End Sub

End Class
