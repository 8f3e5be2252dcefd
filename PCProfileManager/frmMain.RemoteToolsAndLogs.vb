Imports System.IO

Partial Public Class frmMain
   Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' The handlers put this folder in front of mstsc.exe, compmgmt.msc, Shutdown.exe and
   ''' wscript.exe, so it must be set before any menu handler runs.
   ''' </summary>
   Friend sSystemFolder As String

#Region "Menu_Items"


   ''' <summary>
   ''' Opens Remote Desktop Connection and types the selected machine name into it. It writes a
   ''' VBScript that starts mstsc, waits until the window can be activated and sends the name as
   ''' keystrokes. It then runs the script with wscript, waits for it to finish and deletes it.
   ''' </summary>
   Private Sub mnuRemoteDesktop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRemoteDesktop.Click
      Dim ListItem As ListViewItem
      Dim FileStream As FileStream = Nothing
      Dim StreamWriter As StreamWriter = Nothing
      Dim Index As Integer
      Dim listname As String
      Dim SinglePC As String = ""
      Dim MyLs As ListView.SelectedListViewItemCollection
      'List View
      If ListView1.SelectedItems.Count > 0 Then
         MyLs = ListView1.SelectedItems
         listname = "LV1"
      ElseIf ListView2.SelectedItems.Count > 0 Then
         MyLs = ListView2.SelectedItems
         listname = "LV2"
      ElseIf ListView8.SelectedItems.Count > 0 Then
         MyLs = ListView8.SelectedItems
         listname = "LV8"
      Else
         MsgBox("No items have been selected from the list. Select the items you want to delete " & _
            "and then try again.", MsgBoxStyle.Exclamation, "No Items Selected for Deletion")
         Return
      End If

      ' Exactly one machine is required. The branch above already ensures at least one selected
      ' item, so these checks reject only two or more.
      If (listname = "LV1") And (MyLs.Count <> 1) Then
         MsgBox("You can only select one machine for this operation.", MsgBoxStyle.Exclamation, _
            "Multiple Selections")
         Return
      End If

      If (listname = "LV2") And (MyLs.Count <> 1) Then
         MsgBox("You can only select one machine for this operation.", MsgBoxStyle.Exclamation, _
            "Multiple Selections")
         Return
      End If

      If (listname = "LV8") And (MyLs.Count <> 1) Then
         MsgBox("You can only select one machine for this operation.", MsgBoxStyle.Exclamation, _
            "Multiple Selections")
         Return
      End If

      ' Because of the checks above, the loop runs once and leaves the row's first-column text in
      ' SinglePC. Index is the item's position in its own list, so the text is read from the list
      ' the selection came from.
      If MyLs.Count > 0 Then
         For Each ListItem In MyLs
            Index = ListItem.Index
            If listname = "LV1" Then SinglePC = ListView1.Items(Index).Text
            If listname = "LV2" Then SinglePC = ListView2.Items(Index).Text
            If listname = "LV8" Then SinglePC = ListView8.Items(Index).Text
         Next
      Else
         MsgBox("No computers were selected to attach to remotely", MsgBoxStyle.Critical, _
                "No Computers Selected")
         Return
      End If

      Dim VBSPath As String
      ' The script name is fixed, so a Remote.vbs left from an earlier run is deleted and
      ' replaced.
      VBSPath = sWorkingDirectory & "\Remote.vbs"

      Dim ProgramPath As String
      ProgramPath = sSystemFolder & "\mstsc.exe"

      If File.Exists(VBSPath) = True Then File.Delete(VBSPath)
      FileStream = New FileStream(VBSPath, FileMode.Create)
      StreamWriter = New StreamWriter(FileStream)


      StreamWriter.WriteLine("Dim wshell")
      StreamWriter.WriteLine("Dim Check")
      StreamWriter.WriteLine("")
      StreamWriter.WriteLine("set wshell = CreateObject(""WScript.Shell"")")
      ' Inside the VBScript string, the program path is wrapped in double quotes so that a path
      ' with spaces reaches wshell.Run as one command.
      StreamWriter.WriteLine("wshell.Run """ & ProgramPath & """")
      StreamWriter.WriteLine("")
      ' Polls every 100 ms until AppActivate succeeds, which means a window with that title exists
      ' and has focus. There is no timeout, so the script keeps waiting if the window never
      ' appears.
      StreamWriter.WriteLine("Do")
      StreamWriter.WriteLine(vbTab & "check = wshell.AppActivate(""Remote Desktop Connection"")")
      StreamWriter.WriteLine(vbTab & "wscript.sleep 100")
      StreamWriter.WriteLine("Loop Until Check=True")
      StreamWriter.WriteLine("")
      ' Doubles any double quote in the machine name so the VBScript string literal stays intact;
      ' for example, PC"1 is written as "PC""1". SendKeys treats characters such as + ^ % ~ ( )
      ' and braces as key codes rather than text.
      StreamWriter.WriteLine("wshell.SendKeys(""" & Replace(SinglePC, """", """""") & """)")
      StreamWriter.WriteLine("set wshell = Nothing")
      ' The writer is closed before wscript runs so the script's contents are flushed to disk.
      StreamWriter.Close()
      FileStream.Close()

      Dim TempValue As Integer
      Dim RegCMD As String
      Dim WScript As String

      WScript = sSystemFolder & "\wscript.exe"
      RegCMD = WScript & " " & """" & VBSPath & """"

      ' With Wait set to True and a timeout of -1, Shell blocks this UI thread until wscript
      ' exits, meaning after the keys have been sent. Only then is the script file deleted.
      TempValue = Shell(RegCMD, AppWinStyle.NormalFocus, True, -1)

      If File.Exists(VBSPath) = True Then File.Delete(VBSPath)
   End Sub


   ''' <summary>
   ''' Starts the Computer Management console for the selected machine by passing /computer=\\name
   ''' as its argument.
   ''' </summary>
   Private Sub mnuManage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuManage.Click
      Dim ProcessPath As String
      Dim RemotePath As String
      Dim MachineName As String
      Dim ListItem As ListViewItem
      Dim Index As Integer
      Dim listname As String

      'Listview
      Dim MyLs As ListView.SelectedListViewItemCollection


      ProcessPath = sSystemFolder & "\compmgmt.msc"
      Dim PS As New Process

      MachineName = ""

      ' Uses the same selection rules as the remote desktop handler: the first list with a
      ' selection wins, and exactly one item is required.
      If ListView1.SelectedItems.Count > 0 Then
         MyLs = ListView1.SelectedItems
         listname = "LV1"
      ElseIf ListView2.SelectedItems.Count > 0 Then
         MyLs = ListView2.SelectedItems
         listname = "LV2"
      ElseIf ListView8.SelectedItems.Count > 0 Then
         MyLs = ListView8.SelectedItems
         listname = "LV8"
      Else
         MsgBox("No items have been selected from the list. Select the items you want to delete " & _
            "and then try again.", MsgBoxStyle.Exclamation, "No Items Selected for Deletion")
         Return
      End If

      If (listname = "LV1") And (MyLs.Count <> 1) Then
         MsgBox("You can only select one machine for this operation.", MsgBoxStyle.Exclamation, _
            "Multiple Selections")
         Return
      End If

      If (listname = "LV2") And (MyLs.Count <> 1) Then
         MsgBox("You can only select one machine for this operation.", MsgBoxStyle.Exclamation, _
            "Multiple Selections")
         Return
      End If

      If (listname = "LV8") And (MyLs.Count <> 1) Then
         MsgBox("You can only select one machine for this operation.", MsgBoxStyle.Exclamation, _
            "Multiple Selections")
         Return
      End If

      If MyLs.Count > 0 Then
         For Each ListItem In MyLs
            Index = ListItem.Index
            If listname = "LV1" Then MachineName = ListView1.Items(Index).Text
            If listname = "LV2" Then MachineName = ListView2.Items(Index).Text
            If listname = "LV8" Then MachineName = ListView8.Items(Index).Text
         Next
      Else
         MsgBox("No computers were selected to attach to remotely", MsgBoxStyle.Critical, _
                "No Computers Selected")
         Return
      End If

      ' For a machine named WS01, the argument becomes " /computer=\\WS01".
      RemotePath = " /computer=\\" & MachineName

      Dim startInfo As New ProcessStartInfo(ProcessPath, RemotePath)
      PS.StartInfo = startInfo
      ' Start returns without waiting, so the console runs on its own while the form stays
      ' responsive.
      PS.Start()

   End Sub


   ''' <summary>
   ''' Opens Registry Editor and connects it to the selected machine through scripted keystrokes. It
   ''' follows the same pattern as the remote desktop handler: write the script, run it with wscript
   ''' while waiting, then delete it.
   ''' </summary>
   Private Sub mnuRemoteRegistry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRemoteRegistry.Click
      Dim ListItem As ListViewItem
      Dim FileStream As FileStream = Nothing
      Dim StreamWriter As StreamWriter = Nothing
      Dim Index As Integer
      Dim listname As String
      Dim SinglePC As String = ""
      Dim MyLs As ListView.SelectedListViewItemCollection
      'List View
      If ListView1.SelectedItems.Count > 0 Then
         MyLs = ListView1.SelectedItems
         listname = "LV1"
      ElseIf ListView2.SelectedItems.Count > 0 Then
         MyLs = ListView2.SelectedItems
         listname = "LV2"
      ElseIf ListView8.SelectedItems.Count > 0 Then
         MyLs = ListView8.SelectedItems
         listname = "LV8"
      Else
         MsgBox("No items have been selected from the list. Select the items you want to delete " & _
            "and then try again.", MsgBoxStyle.Exclamation, "No Items Selected for Deletion")
         Return
      End If

      If (listname = "LV1") And (MyLs.Count <> 1) Then
         MsgBox("You can only select one machine for this operation.", MsgBoxStyle.Exclamation, _
            "Multiple Selections")
         Return
      End If

      If (listname = "LV2") And (MyLs.Count <> 1) Then
         MsgBox("You can only select one machine for this operation.", MsgBoxStyle.Exclamation, _
            "Multiple Selections")
         Return
      End If

      If (listname = "LV8") And (MyLs.Count <> 1) Then
         MsgBox("You can only select one machine for this operation.", MsgBoxStyle.Exclamation, _
            "Multiple Selections")
         Return
      End If

      If MyLs.Count > 0 Then
         For Each ListItem In MyLs
            Index = ListItem.Index
            If listname = "LV1" Then SinglePC = ListView1.Items(Index).Text
            If listname = "LV2" Then SinglePC = ListView2.Items(Index).Text
            If listname = "LV8" Then SinglePC = ListView8.Items(Index).Text
         Next
      Else
         MsgBox("No computers were selected to attach to remotely", MsgBoxStyle.Critical, _
                "No Computers Selected")
         Return
      End If

      Dim VBSPath As String
      VBSPath = sWorkingDirectory & "\RemoteReg.vbs"

      If File.Exists(VBSPath) = True Then File.Delete(VBSPath)
      FileStream = New FileStream(VBSPath, FileMode.Create)
      StreamWriter = New StreamWriter(FileStream)


      StreamWriter.WriteLine("Dim wshell")
      StreamWriter.WriteLine("Dim Check")
      StreamWriter.WriteLine("")
      StreamWriter.WriteLine("set wshell = CreateObject(""WScript.Shell"")")
      StreamWriter.WriteLine("wshell.Run ""regedit.exe""")
      StreamWriter.WriteLine("")
      StreamWriter.WriteLine("Do")
      StreamWriter.WriteLine(vbTab & "check = wshell.AppActivate(""Registry Editor"")")
      StreamWriter.WriteLine(vbTab & "wscript.sleep 100")
      StreamWriter.WriteLine("Loop Until Check=True")
      StreamWriter.WriteLine("")
      ' Alt+F opens Registry Editor's File menu and C picks a menu item. The script then waits for
      ' a dialog titled Select Computer.
      StreamWriter.WriteLine("wshell.SendKeys(""%F"")")
      StreamWriter.WriteLine("wshell.SendKeys(""C"")")
      StreamWriter.WriteLine("Do")
      StreamWriter.WriteLine(vbTab & "check = wshell.AppActivate(""Select Computer"")")
      StreamWriter.WriteLine(vbTab & "wscript.sleep 100")
      StreamWriter.WriteLine("Loop Until Check=True")
      ' Five Tab presses move focus from the dialog's default control to the box that receives the
      ' name. The count depends on the dialog's tab order, so the typed name lands elsewhere if
      ' that order is different.
      StreamWriter.WriteLine("wshell.SendKeys(""{TAB}"")")
      StreamWriter.WriteLine("wshell.SendKeys(""{TAB}"")")
      StreamWriter.WriteLine("wshell.SendKeys(""{TAB}"")")
      StreamWriter.WriteLine("wshell.SendKeys(""{TAB}"")")
      StreamWriter.WriteLine("wshell.SendKeys(""{TAB}"")")
      StreamWriter.WriteLine("wshell.SendKeys(""" & Replace(SinglePC, """", """""") & """)")
      ' Enter confirms the dialog with the typed machine name.
      StreamWriter.WriteLine("wshell.SendKeys(""{ENTER}"")")
      StreamWriter.WriteLine("set wshell = Nothing")
      StreamWriter.Close()
      FileStream.Close()

      Dim TempValue As Integer
      Dim RegCMD As String
      Dim WScript As String

      WScript = sSystemFolder & "\wscript.exe"
      RegCMD = WScript & " " & """" & VBSPath & """"

      ' Waits for wscript to exit so the script is not deleted while it is still being read.
      TempValue = Shell(RegCMD, AppWinStyle.NormalFocus, True, -1)

      If File.Exists(VBSPath) = True Then File.Delete(VBSPath)
   End Sub


   ''' <summary>
   ''' Reboots every selected machine. After a Yes/No confirmation, it collects the names and starts
   ''' Shutdown.exe once per name, stepping a progress bar in the status strip.
   ''' </summary>
   Private Sub mnuRemoteReboot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRemoteReboot.Click
      Dim ListItem As ListViewItem
      Dim listname As String
      Dim KillCol As New Collection
      Dim ProcessPath As String
      ProcessPath = sSystemFolder & "\Shutdown.exe"
      Dim PS As New Process

      'ListView
      Dim MyLs As ListView.SelectedListViewItemCollection
      ' Unlike the other remote handlers, this one accepts any number of selected items.
      If ListView1.SelectedItems.Count > 0 Then
         MyLs = ListView1.SelectedItems
         listname = "LV1"
      ElseIf ListView2.SelectedItems.Count > 0 Then
         MyLs = ListView2.SelectedItems
         listname = "LV2"
      ElseIf ListView8.SelectedItems.Count > 0 Then
         MyLs = ListView8.SelectedItems
         listname = "LV8"
      Else
         MsgBox("No items have been selected from the list. Select the items you want to delete " & _
            "and then try again.", MsgBoxStyle.Exclamation, "No Items Selected for Deletion")
         Return
      End If

      Dim Val As Integer
      Val = MsgBox("Are you sure you want to reboot the selected computers? User's cannot stop this process.", MsgBoxStyle.YesNo, "System Reboot")

      ' vbNo is the value MsgBox returns for No, and any other answer continues.
      If Val = vbNo Then
         Exit Sub
      End If

      ' Resets the progress bar before it is shown.
      tsPBar1.Maximum = 0
      tsPBar1.Step = 0

      Dim Index As Integer
      If MyLs.Count > 0 Then
         For Each ListItem In MyLs
            Index = ListItem.Index
            ' KillCol is a VB Collection indexed from 1, and it holds the names in selection
            ' order.
            If listname = "LV1" Then KillCol.Add(ListView1.Items(Index).Text)
            If listname = "LV2" Then KillCol.Add(ListView2.Items(Index).Text)
            If listname = "LV8" Then KillCol.Add(ListView8.Items(Index).Text)
         Next
      Else
         MsgBox("No computers were selected to attach to remotely", MsgBoxStyle.Critical, _
                "No Computers Selected")
         Exit Sub
      End If

      'Showing Progress in status bar w/ progress bar
      ToolStripStatusLabel1.Visible = False
      ' Hides the normal label and shows the progress label and bar. Me.Update repaints
      ' immediately because the loop below runs on the UI thread without yielding.
      ToolStripStatusLabel2.Visible = True
      ToolStripStatusLabel3.Visible = False
      ToolStripStatusLabel2.Text = "Rebooting Selected Computers..."
      tsPBar1.Visible = True

      ' Maximum equals the number of selected items, and each launch performs one step. For
      ' example, three machines give a maximum of 3 and three steps of 1, so the bar is full once
      ' every command has been started.
      tsPBar1.Maximum = MyLs.Count
      tsPBar1.Step = 1
      Me.Update()


      Dim VBSPath As String
      Dim RemoteCMD As String
      Dim Count As Integer

      ' In this handler RemBoot.vbs is only deleted if present; nothing is written to it.
      VBSPath = sWorkingDirectory & "\RemBoot.vbs"
      If File.Exists(VBSPath) = True Then File.Delete(VBSPath)

      If KillCol.Count > 0 Then
         For Count = 1 To KillCol.Count
            ' Shutdown.exe gets -r to restart, -t 30 for a 30-second delay, -f to force
            ' applications to close and -m \\name for the target. For example, PC7 gives " -r -t
            ' 30 -f -m \\PC7".
            RemoteCMD = " -r -t 30 -f -m \\" + KillCol(Count)
            Dim startInfo As New ProcessStartInfo(ProcessPath, RemoteCMD)
            startInfo.WindowStyle = ProcessWindowStyle.Hidden
            ' One Process object is reused by giving it a new StartInfo on each pass. Start does
            ' not wait, so all commands are launched back to back and their results are not
            ' checked.
            PS.StartInfo = startInfo
            PS.Start()
            tsPBar1.PerformStep()
         Next
      End If

      ' Switches the status strip back to the normal label, and ToolStripStatusLabel3 stays
      ' hidden.
      tsPBar1.Visible = False
      ToolStripStatusLabel1.Visible = True
      ToolStripStatusLabel2.Visible = False
      tsPBar1.Visible = False
      Me.Update()
   End Sub

   ''' <summary>
   ''' Opens the selected backup's BackupLog.txt in Notepad, taking the folder from subitem 6 of the
   ''' single selected ListView11 row.
   ''' </summary>
   Private Sub mnuViewLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewLog.Click
      Dim ListItem As ListViewItem
      Dim listname As String = ""
      Dim KillString As String = ""
      Dim KillString2 As String
      Dim KillConn As String
      Dim Index As Integer
      Dim Findex As Integer

      KillString2 = "\backuplog.txt"
      KillConn = "notepad.exe"

      Index = 0
      Findex = 0

      'ListView
      Dim MyLs As ListView.SelectedListViewItemCollection
      If ListView11.SelectedItems.Count > 0 Then
         MyLs = ListView11.SelectedItems
         listname = "LV11"
      Else
         MsgBox("No computers were selected to attach to remotely", MsgBoxStyle.Critical, _
                "No Computers Selected")
         Exit Sub
      End If

      If (listname = "LV11") And (MyLs.Count <> 1) Then
         MsgBox("You can only select one machine for this operation.", MsgBoxStyle.Exclamation, _
            "Multiple Selections")
         Return
      End If

      If MyLs.Count > 0 Then
         For Each ListItem In MyLs
            Index = ListItem.Index
            If listname = "LV11" Then KillString = ListView11.Items(Index).SubItems(6).Text
         Next
      Else
         MsgBox("No computers were selected to attach to remotely", MsgBoxStyle.Critical, _
                "No Computers Selected")
         Exit Sub
      End If

      KillString = KillString & KillString2

      Dim Logview As String

      Logview = KillConn & " " & KillString

      ' Shell waits until Notepad is closed, so the form does not respond while the log is open.
      Findex = Shell(Logview, AppWinStyle.NormalFocus, True, -1)

   End Sub

   ''' <summary>
   ''' Deletes one selected backup after confirmation. It removes the row from ListView11, deletes
   ''' the .wpm data file and BackupLog.txt from the backup folder, deletes the folder, and then
   ''' deletes the matching database records through ADODB.
   ''' </summary>
   Private Sub mnuDeleteBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteBackup.Click
      Dim ListItem As ListViewItem
      Dim listname As String
      Dim KillString As String = ""
      Dim PathName As Array
      Dim newPath As String
      Dim KillString2 As String
      Dim Index As Integer
      Dim MUser As String
      Dim MDomain As String
      Dim Findex As Integer

      KillString2 = ""
      MDomain = ""
      MUser = ""
      listname = ""

      Index = 0
      Findex = 0
      Dim askme As Integer = 0

      'ListView
      Dim MyLs As ListView.SelectedListViewItemCollection
      If ListView11.SelectedItems.Count > 0 Then
         MyLs = ListView11.SelectedItems
         listname = "LV11"
      Else
         MsgBox("No computers were selected to attach to remotely", MsgBoxStyle.Critical, _
                "No Computers Selected")
         Exit Sub
      End If

      If (listname = "LV11") And (MyLs.Count <> 1) Then
         MsgBox("You can only select one machine for this operation.", MsgBoxStyle.Exclamation, _
            "Multiple Selections")
         Return
      End If

      ' The confirmation comes before any change, so answering No leaves the list, files and
      ' database untouched.
      askme = MsgBox("Continuing this action will remove the backup data file, the backup log file, the backup folder, " & _
         "the database entry, and Item from the List, are you sure you want to continue?", MsgBoxStyle.YesNo, "Delete Backup")

      If askme = vbNo Then
         Exit Sub
      End If


      If MyLs.Count > 0 Then
         For Each ListItem In MyLs
            Index = ListItem.Index
            If listname = "LV11" Then
               ' Reads the folder path, user (subitem 1) and domain (subitem 3) before the row is
               ' removed, because all three are needed after the item is gone.
               KillString = ListView11.Items(Index).SubItems(6).Text
               MUser = ListView11.Items(Index).SubItems(1).Text
               MDomain = ListView11.Items(Index).SubItems(3).Text
               ' Removing the item inside the For Each happens only once, because exactly one item
               ' is selected.
               ListView11.Items(Index).Remove()
            End If
         Next
      Else
         MsgBox("No computers were selected to attach to remotely", MsgBoxStyle.Critical, _
                "No Computers Selected")
         Exit Sub
      End If

      Dim MyKill As String = KillString

      ' The last path segment names the data file. For example, D:\Backups\DOM_user1 splits into
      ' D:, Backups and DOM_user1, giving D:\Backups\DOM_user1\DOM_user1.wpm. If the path ends
      ' with a backslash, the last segment is empty and the file name is just .wpm.
      PathName = Split(MyKill, "\")

      newPath = KillString + "\" + PathName(PathName.Length - 1) + ".wpm"

      KillString2 = KillString & "\backuplog.txt"

      ' The two known files are deleted first; the folder goes with whatever else it holds, such
      ' as the logs of restores made from this backup.
      If File.Exists(newPath) = True Then File.Delete(newPath)
      If File.Exists(KillString2) = True Then File.Delete(KillString2)
      If Directory.Exists(KillString) = True Then Directory.Delete(KillString, True)

      ' open the database
      Try
         ' Setting these properties does not open the connection. An exception here shows its
         ' message and stops before any database change.
         With ObjConn
            .ConnectionTimeout = 30
            .CommandTimeout = 30
            .Provider = "Microsoft.Jet.OLEDB.4.0"
            .ConnectionString = DataSource
         End With
      Catch ex As Exception
         MsgBox(ex.Message, MsgBoxStyle.Critical, "Cannot open the database")
         Exit Sub
      End Try

      'open the recordset on the data
      Try
         ' Opens with DataSource and the Jet 4.0 provider. The recordset is dynamic with
         ' pessimistic locking so that rows can be deleted in place while scanning.
         ObjConn.Open()
         ObjRS.Open(strRequest5, ObjConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
      Catch ex As Exception
         MsgBox(ex.Message, MsgBoxStyle.Critical, "Database Connection Error")
         ' Database connection error, close and exit
         If ObjConn.State <> ADODB.ObjectStateEnum.adStateClosed Then ObjConn.Close()
         Exit Sub
      End Try

      Dim NoInfo As Boolean
      NoInfo = False

      ' If MoveFirst raises an error, as it can on an empty recordset, NoInfo is set and the scan
      ' is skipped.
      Try
         ObjRS.MoveFirst()
      Catch ex As Exception
         NoInfo = True
      End Try

      If NoInfo = False Then
         Try
            ObjRS.MoveFirst()
         Catch ex As Exception

         End Try

         ' Every record is compared, so all records whose field 2 matches the domain and field 3
         ' matches the user are deleted, not just the first. For example, two rows for DOM and
         ' user1 are both removed.
         Do Until ObjRS.EOF
            If (MDomain = ObjRS.Fields(2).Value) And (MUser = ObjRS.Fields(3).Value) Then
               ' Delete followed by Update commits the removal of the current row. The next step
               ' moves past it, and errors from MoveNext are ignored so the loop runs on until
               ' EOF.
               ObjRS.Delete(ADODB.AffectEnum.adAffectCurrent)
               ObjRS.Update()
            End If

            Try
               ObjRS.MoveNext()
            Catch ex As Exception

            End Try
         Loop
         ObjRS.Close()
         ObjConn.Close()
      End If
   End Sub

   ''' <summary>
   ''' Opens a restore log in Notepad. The file name is built from the selected ListView12 row as
   ''' Domain_Computer_RestoreLog.txt inside the folder held in subitem 6.
   ''' </summary>
   Private Sub mnuRestoreLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRestoreLog.Click
      Dim ListItem As ListViewItem
      Dim listname As String = ""
      Dim RSults As String = ""
      Dim RestoreLog As String = "RestoreLog.txt"
      Dim KillConn As String
      Dim Index As Integer
      Dim Findex As Integer
      Dim RsComp As String
      Dim RsDomain As String

      KillConn = "notepad.exe"

      Index = 0
      Findex = 0

      'ListView
      Dim MyLs As ListView.SelectedListViewItemCollection
      If ListView12.SelectedItems.Count > 0 Then
         MyLs = ListView12.SelectedItems
         listname = "LV12"
      Else
         MsgBox("No computers were selected to attach to remotely", MsgBoxStyle.Critical, _
                "No Computers Selected")
         Exit Sub
      End If

      If (listname = "LV12") And (MyLs.Count <> 1) Then
         MsgBox("You can only select one machine for this operation.", MsgBoxStyle.Exclamation, _
            "Multiple Selections")
         Return
      End If

      If MyLs.Count > 0 Then
         For Each ListItem In MyLs
            Index = ListItem.Index
            If listname = "LV12" Then
               ' Subitem 1 supplies the computer and subitem 4 the domain, whereas ListView11
               ' keeps its domain in subitem 3.
               RSults = ListView12.Items(Index).SubItems(6).Text
               RsComp = ListView12.Items(Index).SubItems(1).Text
               RsDomain = ListView12.Items(Index).SubItems(4).Text
            End If
         Next
      Else
         MsgBox("No computers were selected to attach to remotely", MsgBoxStyle.Critical, _
                "No Computers Selected")
         Exit Sub
      End If

      ' For example, folder \\srv\restores with domain DOM and computer WS01 gives
      ' \\srv\restores\DOM_WS01_RestoreLog.txt.
      RestoreLog = "\" & RsDomain & "_" & RsComp & "_" & RestoreLog
      RSults = RSults & RestoreLog

      Dim Logview As String

      Logview = KillConn & " " & RSults

      ' Blocks until Notepad closes, like the backup log view.
      Findex = Shell(Logview, AppWinStyle.NormalFocus, True, -1)

   End Sub

#End Region

End Class
