Partial Public Class frmMain
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set True when a ping run starts and back to False when the user aborts. The two scan flags
    ''' next to it are cleared at the same start.
    ''' </summary>
    Friend bPingFunction As Boolean
    Friend bOSScanFunction As Boolean
    Friend bProfileScanFunction As Boolean

    ''' <summary>
    ''' Holds the name of the machine that the confirmation loop is currently checking. It is set
    ''' before the warning form is shown for that machine.
    ''' </summary>
    Friend MachineToPing As String
    ''' <summary>
    ''' Holds one of "Date", "Manual" or "NoScan" while a machine is being checked. An "Abort" value
    ''' is tested right after the warning dialog. It is cleared at the end of each pass, so a status
    ''' never carries over to the next machine.
    ''' </summary>
    Friend MachinePingStatus As String
    'Declare PingYes and PingNo Boolean variable to pass strings from subordinate forms
    Friend PingYes As Boolean
    ''' <summary>
    ''' The four answer flags are read after the warning dialog closes. The YesToAll and NoToAll
    ''' flags stay set for the rest of the run once they become True.
    ''' </summary>
    Friend PingNo As Boolean
    Friend PingYesToAll As Boolean
    Friend PingNoToAll As Boolean

    Friend WithEvents ListView8 As System.Windows.Forms.ListView

    'Begin Sub mnuPingComputers_Click
    Private Sub mnuPingComputers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPingComputers.Click
        'Declare needed variables
        Dim oPingCountCol, oIndexCol, oQualPingCountCol, oConfirmIndexCol As New Collection
        ' The file stream and the writer stay open through the whole confirmation loop. Every exit
        ' after they are created closes both.
        Dim fsPing As System.IO.FileStream
        Dim swPing As System.IO.StreamWriter
        Dim sPingFilePath As String = sWorkingDirectory & "\ping.tmp"
        ' After the collection loop, this holds the index of the last selected item, not the index
        ' of the machine being confirmed.
        Dim iIndex As Integer = 0
        Dim oSelItems As System.Windows.Forms.ListView.SelectedListViewItemCollection
        Dim oLVItem As System.Windows.Forms.ListViewItem
        ' Records which list the selection came from ("LV1", "LV2" or "LV8"), so later lookups
        ' read rows from that same ListView.
        Dim sListViewNo As String = ""
        Dim i As Integer = 0
        Dim objPng As New WPMPng.WPMPng
        ' One warning form is created and reused for every flagged machine in the run.
        Dim fWarn As New WarnForm
        'Initialize PingYes and PingNo Boolean to false
        PingYes = False
        ' The answers are reset at the start so choices from an earlier run, such as Yes to All,
        ' do not carry into this one.
        PingNo = False
        PingYesToAll = False
        PingNoToAll = False

        'Initialize bPingFunction to true and bOSScan to false before any selection screen is initiated
        bPingFunction = True
        bOSScanFunction = False
        bProfileScanFunction = False

        'Begin loop to determine which ListView has records currently selected to Ping
        If ListView1.SelectedItems.Count > 0 Then
            oSelItems = ListView1.SelectedItems
            sListViewNo = "LV1"
        ElseIf ListView2.SelectedItems.Count > 0 Then
            oSelItems = ListView2.SelectedItems
            sListViewNo = "LV2"
        ElseIf ListView8.SelectedItems.Count > 0 Then
            oSelItems = ListView8.SelectedItems
            sListViewNo = "LV8"
        Else
            'If no items are selected in our ListView's then send the user a Warning and exit the subroutine
            MsgBox("No items have been selected from the list. Select the Computers that you want to Ping and then try again.", MsgBoxStyle.Exclamation, "No Items Selected for Pinging")
            Exit Sub
        End If

        'Use For-Each loop to get Names of the user's selected Computers to Ping
        If oSelItems.Count > 0 Then
            For Each oLVItem In oSelItems
                ' Each item's index is stored with its name in parallel collections. Later,
                ' oIndexCol.Item(i) finds the row whose name is oPingCountCol.Item(i).
                iIndex = oLVItem.Index
                If sListViewNo = "LV1" Then
                    oPingCountCol.Add(ListView1.Items(iIndex).Text)
                    oIndexCol.Add(iIndex)
                End If
                If sListViewNo = "LV2" Then
                    oPingCountCol.Add(ListView2.Items(iIndex).Text)
                    oIndexCol.Add(iIndex)
                End If
                If sListViewNo = "LV8" Then
                    oPingCountCol.Add(ListView8.Items(iIndex).Text)
                    oIndexCol.Add(iIndex)
                End If
            Next
        Else
            'If no Items are selected in our ListViews then send the user a warning and exit the subroutine
            MsgBox("No computers were selected to Ping", MsgBoxStyle.Critical, "No Computers Selected")
            Exit Sub
        End If

        'Try to delete the existing Ping file
        Try
            ' An old list is removed first. If the file is locked, the run stops before anything
            ' is written or shown to the user.
            If System.IO.File.Exists(sPingFilePath) Then
                System.IO.File.Delete(sPingFilePath)
            End If
        Catch exError As Exception
            MsgBox(exError.Message, MsgBoxStyle.Critical, "Error deleting Ping File")
            Exit Sub
        End Try

        'Try to create a new Ping file
        Try
            ' FileMode.Create makes a new, empty file. If it cannot be opened, the method exits
            ' before the loop, so no stream is left open.
            fsPing = New System.IO.FileStream(sPingFilePath, System.IO.FileMode.Create)
            swPing = New System.IO.StreamWriter(fsPing)
        Catch exError As Exception
            MsgBox(exError.Message, MsgBoxStyle.Critical, "Error creating Ping File")
            Exit Sub
        End Try

        'Check to see if the PC is valid to Ping or if the user was over ridden and ask to ping the PC
        For i = 1 To oPingCountCol.Count
            MachineToPing = oPingCountCol.Item(i)

            'Check to see if date in  Date of Last OSScan is blank
            If sListViewNo = "LV1" Then
                ' The second column's text is matched with 1/1/1601 as the list writes that date.
                ' If PingYesToAll is already True, all three checks are skipped, the status stays
                ' empty, and the machine is accepted without a prompt.
                If ListView1.Items(oIndexCol.Item(i)).SubItems(1).Text = CStr(New Date(1601, 1, 1)) And PingYesToAll = False Then
                    'If text in this field = 1/1/1601 then set the MachinePingStatus variable to Date and show the Warning() Form
                    MachinePingStatus = "Date"
                End If
            End If
            If sListViewNo = "LV2" Then
                If ListView2.Items(oIndexCol.Item(i)).SubItems(1).Text = CStr(New Date(1601, 1, 1)) And PingYesToAll = False Then
                    'If text in this field = 1/1/1601 then set the MachinePingStatus variable to Date and show the Warning() Form
                    MachinePingStatus = "Date"
                End If
            End If
            If sListViewNo = "LV8" Then
                If ListView8.Items(oIndexCol.Item(i)).SubItems(1).Text = CStr(New Date(1601, 1, 1)) And PingYesToAll = False Then
                    'If text in this field = 1/1/1601 then set the MachinePingStatus variable to Date and show the Warning() Form
                    MachinePingStatus = "Date"
                End If
            End If

            'Check to see if the user entered the date and time manually and hasn't been OSScan
            If sListViewNo = "LV1" Then
                ' Column 11 (SubItems(10)) must exist on every row. A blank scan date combined
                ' with "Manual" marks a machine that has never been scanned. The "1/1/1601" case
                ' and the blank case cannot both be true, so at most one status is set.
                If ListView1.Items(oIndexCol.Item(i)).SubItems(1).Text = "" And ListView1.Items(oIndexCol.Item(i)).SubItems(10).Text = "Manual" And PingYesToAll = False Then
                    'If the machine has not been scanned and was entered manually then set the MachinePingStatus variable to Manual
                    MachinePingStatus = "Manual"
                End If
            End If
            If sListViewNo = "LV2" Then
                If ListView2.Items(oIndexCol.Item(i)).SubItems(1).Text = "" And ListView2.Items(oIndexCol.Item(i)).SubItems(10).Text = "Manual" And PingYesToAll = False Then
                    'If the machine has not been scanned and was entered manually then set the MachinePingStatus variable to Manual
                    MachinePingStatus = "Manual"
                End If
            End If
            If sListViewNo = "LV8" Then
                If ListView8.Items(oIndexCol.Item(i)).SubItems(1).Text = "" And ListView8.Items(oIndexCol.Item(i)).SubItems(10).Text = "Manual" And PingYesToAll = False Then
                    'If the machine has not been scanned and was entered manually then set the MachinePingStatus variable to Manual
                    MachinePingStatus = "Manual"
                End If
            End If

            'Check to see if the method the machine was created was Automatic and this is the first scan
            If sListViewNo = "LV1" Then
                ' "Automatic" and "Manual" exclude each other in column 11. Together with the
                ' blank-date test, each row ends up with at most one of the three statuses.
                If ListView1.Items(oIndexCol.Item(i)).SubItems(1).Text = "" And ListView1.Items(oIndexCol.Item(i)).SubItems(10).Text = "Automatic" And PingYesToAll = False Then
                    'If the Machine was created automatically and has not been scanned then set the MachinePingStatus variable to NoScan
                    MachinePingStatus = "NoScan"
                End If
            End If
            If sListViewNo = "LV2" Then
                If ListView2.Items(oIndexCol.Item(i)).SubItems(1).Text = "" And ListView2.Items(oIndexCol.Item(i)).SubItems(10).Text = "Automatic" And PingYesToAll = False Then
                    'If the Machine was created automatically and has not been scanned then set the MachinePingStatus variable to NoScan
                    MachinePingStatus = "NoScan"
                End If
            End If
            If sListViewNo = "LV8" Then
                If ListView8.Items(oIndexCol.Item(i)).SubItems(1).Text = "" And ListView8.Items(oIndexCol.Item(i)).SubItems(10).Text = "Automatic" And PingYesToAll = False Then
                    'If the Machine was created automatically and has not been scanned then set the MachinePingStatus variable to NoScan
                    MachinePingStatus = "NoScan"
                End If
            End If

            'Begin If loop to activate warning if manual entry or machine has not been scanned
            If MachinePingStatus = "Date" Or MachinePingStatus = "Manual" Or MachinePingStatus = "NoScan" Then
                If PingYesToAll = False Then
                    ' Once No to All is chosen, the dialog is skipped. PingYes then stays False,
                    ' so every later flagged machine is left out without asking. ShowDialog blocks
                    ' until the user answers.
                    If PingNoToAll = False Then
                        'Show the Warning() Form
                        If fWarn.pbWarn.Image IsNot Nothing Then fWarn.pbWarn.Image.Dispose()
                        fWarn.Text = "Ping Selected Computers" : fWarn.pbWarn.Image = Image.FromFile(sWorkingDirectory & "\Ping.png") : fWarn.ShowDialog()
                    End If
                    'If the user has indicated that this PC is ok to ping add its index to Sel Collection
                    If PingYes = True Then
                        ' The machine's name goes into oConfirmIndexCol. Only that collection is
                        ' written to the file.
                        oQualPingCountCol.Add(iIndex)
                        oConfirmIndexCol.Add(MachineToPing)
                        ' PingYes is cleared so the next flagged machine needs its own answer.
                        PingYes = False
                    End If
                    'If the user has indicated that this PC is OK to ping all
                    If PingYesToAll = True Then
                        oQualPingCountCol.Add(iIndex)
                        oConfirmIndexCol.Add(MachineToPing)
                    End If
                    'If the user has chosen to abort the operation then leave the loop
                    If MachinePingStatus = "Abort" Then
                        ' Exit For skips the reset at the end of the loop body. That leaves
                        ' "Abort" in MachinePingStatus for the check after the loop.
                        Exit For
                    End If
                Else
                    oQualPingCountCol.Add(iIndex)
                    oConfirmIndexCol.Add(MachineToPing)
                End If
            Else
                oQualPingCountCol.Add(iIndex)
                oConfirmIndexCol.Add(MachineToPing)
            End If
            ' Clearing the status here makes each machine's checks start from an empty value.
            MachinePingStatus = ""
        Next
        If fWarn.pbWarn.Image IsNot Nothing Then fWarn.pbWarn.Image.Dispose()
        fWarn.Dispose()

        'If the user has decided to abort this operation then close any newly created objects and withdraw from the subroutine
        If MachinePingStatus = "Abort" Then
            swPing.Close()
            fsPing.Close()
            If System.IO.File.Exists(sPingFilePath) Then
                System.IO.File.Delete(sPingFilePath)
            End If
            MsgBox("The Ping operation has been aborted by the user.", MsgBoxStyle.Information, "Ping Aborted")
            bPingFunction = False
            bOSScanFunction = False
            Exit Sub
        End If


        'Begin If loop to Determine if any computers actually need to be pinged
        If oConfirmIndexCol.Count > 0 Then
            'Begin For loop to count through the Computers to Ping collection
            For i = 1 To oConfirmIndexCol.Count
                ' Each machine name is written on its own line, in the order the names were
                ' selected.
                swPing.WriteLine(oConfirmIndexCol.Item(i))
            Next

            'Dispose of the Write Stream Objects
            swPing.Close()
            fsPing.Close()
        Else
            'If no items are selected to Ping then send the user a Warning and exit the subroutine
            'Dispose of the Write Stream Objects
            swPing.Close()
            fsPing.Close()
            ' On this path, ping.tmp is left on disk as an empty file. It is deleted at the start
            ' of the next run.
            MsgBox("No items selected by user are qualified to ping.", MsgBoxStyle.Information, "No Qualified Computers Selected")
            Exit Sub
        End If

        ' This runs only after a non-empty list has been written and closed. The menu's refresh
        ' handler then reloads the ListViews so the results are visible.
        objPng.main()

        'Reload the ListViews
        mnuRefresh.PerformClick()

    End Sub
    'End Sub mnuPingComputers_Click

    Private Sub PingComputers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PingComputers.Click
        ' The button raises the menu item's Click, so both controls share one code path and one
        ' set of reset flags.
        mnuPingComputers.PerformClick()
    End Sub

End Class
