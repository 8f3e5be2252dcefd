#Region "Imports"
Imports System
Imports Microsoft.Win32
Imports System.Drawing
Imports System.Drawing.Color
imports System.IO
Imports System.IO.File
Imports System.IO.StreamReader
Imports System.IO.FileStream
Imports System.Security.Cryptography
Imports System.Net.Sockets
Imports System.Windows.Forms.Application
Imports ADODB
Imports Microsoft.VisualBasic
#End Region
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Variables"
''' <summary>
''' Passed, together with each computer name, to Delete_PC_From_AD when the user asks for computers
''' to be removed from the directory as well.
''' </summary>
Friend DomainName As String
''' <summary>
''' Query whose rows Load_Restore shows in ListView12.
''' </summary>
Friend strRequest6 As String
''' <summary>
''' Decides which add-computer wizard opens.
''' </summary>
Friend bIsLicensed As Boolean
''' <summary>
''' When set, the delete-computers action stops before it does anything.
''' </summary>
Friend bIsEval As Boolean
#End Region

    Friend WithEvents ListView12 As System.Windows.Forms.ListView

#Region "Load and Restore functions"
    ''' <summary>
    ''' Counts the strRequest6 rows first so the progress bar can be sized, then walks them a second
    ''' time to build the ListView12 rows. ToolStripStatusLabel3 shows while the load runs, and
    ''' ToolStripStatusLabel1 is restored at the end.
    ''' </summary>
    Private Sub Load_Restore()
        Dim UserDomain As Array
        Dim noADUsers As Boolean = False
        Dim UserList As String
        Dim PC_LVitm As ListViewItem
        Dim i As Integer

        ' Clearing first means a repeat call replaces the rows instead of adding to them.
        ListView12.Items.Clear()

        ToolStripStatusLabel1.Visible = False
        ToolStripStatusLabel2.Visible = False
        ToolStripStatusLabel3.Visible = True
        ' A zero maximum keeps the bar from moving if the method leaves early.
        tsPBar1.Maximum = 0
        tsPBar1.Step = 0
        ' Repaints the form so the status change shows before the blocking database work starts.
        Update()

        'Load Users
        Try
            ' If any of these assignments fails, the user sees a message and the method returns
            ' before any open is tried.
            ObjConn.ConnectionTimeout = 30
            ObjConn.CommandTimeout = 30
            ObjConn.Provider = "Microsoft.Jet.OLEDB.4.0"
            ObjConn.ConnectionString = DataSource
        Catch excpt As Exception
            MsgBox(excpt.Message, MsgBoxStyle.Critical, "Cannot open the database")
            Exit Sub
        End Try

        ' Open the connection.
        Try
            ObjConn.Open()
            ObjRS.Open(strRequest6, ObjConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Catch excpt As Exception
            MsgBox(excpt.Message, MsgBoxStyle.Critical, "Database Connection Error")
            If ObjConn.State <> ADODB.ObjectStateEnum.adStateClosed Then ObjConn.Close()
            Exit Sub
        End Try
        Try
            ' Any exception from MoveFirst is taken to mean there are no rows. The connection is
            ' then closed and the list is left empty.
            ObjRS.MoveFirst()
        Catch excpt As Exception
            noADUsers = True
        End Try
        If noADUsers = True Then
            ToolStripStatusLabel1.Visible = True
            ToolStripStatusLabel3.Visible = False
            ObjConn.Close()
            Exit Sub
        End If
        Try
            ObjRS.MoveFirst()
        Catch excpt As Exception

        End Try
        ' The rows are counted by walking to EOF, and the count becomes the progress maximum. For
        ' example, 4 rows give Maximum 4 and Step 1, so four PerformStep calls fill the bar.
        i = 0
        While Not ObjRS.EOF
            i = i + 1
            Me.ObjRS.MoveNext()
        End While
        If i > 0 Then
            ObjRS.MoveFirst()
            tsPBar1.Maximum = i
            tsPBar1.Step = 1
            tsPBar1.Visible = True
            Update()
            ListView12.Sorting = SortOrder.None
            ListView12.BeginUpdate()
            While Not ObjRS.EOF
                ' Only the first space-separated token of field 1 is shown. For example, "abc XYZ"
                ' is shown as "abc". The comparison with "" is true for any non-empty string.
                If Me.ObjRS.Fields(1).Value.ToString > "" Then
                    UserList = Me.ObjRS.Fields(1).Value.ToString
                    UserDomain = Split(UserList, " ")
                    UserList = UserDomain(0)
                    PC_LVitm = New ListViewItem(UserList)
                End If
                ' The subitems are added in the field order 2, 6, 4, 3, 9, 5, so the ListView12
                ' columns follow that order and not the field numbers. An empty field still adds
                ' "" so every column stays aligned.
                If Me.ObjRS.Fields(2).Value.ToString = "" Then
                    PC_LVitm.SubItems.Add("")
                Else
                    PC_LVitm.SubItems.Add(Me.ObjRS.Fields(2).Value)
                End If
                If Me.ObjRS.Fields(6).Value.ToString = "" Then
                    PC_LVitm.SubItems.Add("")
                Else
                    PC_LVitm.SubItems.Add(Me.ObjRS.Fields(6).Value)
                End If
                If Me.ObjRS.Fields(4).Value.ToString = "" Then
                    PC_LVitm.SubItems.Add("")
                Else
                    PC_LVitm.SubItems.Add(Me.ObjRS.Fields(4).Value)
                End If
                If Me.ObjRS.Fields(3).Value.ToString = "" Then
                    PC_LVitm.SubItems.Add("")
                Else
                    PC_LVitm.SubItems.Add(Me.ObjRS.Fields(3).Value)
                End If
                If Me.ObjRS.Fields(9).Value.ToString = "" Then
                    PC_LVitm.SubItems.Add("")
                Else
                    PC_LVitm.SubItems.Add(Me.ObjRS.Fields(9).Value)
                End If
                If Me.ObjRS.Fields(5).Value.ToString = "" Then
                    PC_LVitm.SubItems.Add("")
                Else
                    PC_LVitm.SubItems.Add(Me.ObjRS.Fields(5).Value)
                End If
                ListView12.Items.AddRange(New System.Windows.Forms.ListViewItem() {PC_LVitm})
                Me.ObjRS.MoveNext()
                tsPBar1.PerformStep()
            End While
            ListView12.EndUpdate()
        End If

        'Close the connection.
        ObjConn.Close()

        ' Restores the normal status display and hides the progress bar.
        ToolStripStatusLabel1.Visible = True
        ToolStripStatusLabel2.Visible = False
        ToolStripStatusLabel3.Visible = False
        tsPBar1.Visible = False
        Update()
    End Sub
#End Region
#Region "Menu Items and Buttons"

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Close()
    End Sub

    Private Sub AddComputersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddComputersToolStripMenuItem.Click
        Dim WizLoad As New wpmapcwiz.wpmapcwiz
        Dim wizload2 As New WPMEPC.WPMEPC
        ' Both wizard objects are created, but only the one chosen by bIsLicensed is run.
        If bIsLicensed Then
            WizLoad.Add_PC_Wizard()
        Else
            wizload2.Add_Eval_PC_Wizard()
        End If
    End Sub

    Private Sub AddComputers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddComputers.Click
        ' Each toolbar button forwards to its menu item through PerformClick, so every action has
        ' a single handler.
        AddComputersToolStripMenuItem.PerformClick()
    End Sub

    Private Sub mnuAddADUsers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddADUsers.Click
        Dim WizLoad As New wpmauwiz.WPMAUWIZ
        WizLoad.Add_AD_Users()
    End Sub

    Private Sub AddADUsers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddADUsers.Click
        mnuAddADUsers.PerformClick()
    End Sub

    Private Sub DeleteComputers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteComputers.Click
        mnuDeleteComputers.PerformClick()
    End Sub

    Private Sub DeleteADUsers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteADUsers.Click
        DeleteUsersToolStripMenuItem.PerformClick()
    End Sub

    Private Sub mnuComputerLastLogonTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuComputerLastLogonTime.Click
        Dim WizLoad As New WPMADScn.WPMADScn
        WizLoad.Get_PC_LastLogon()
    End Sub

    Private Sub ComputerLastLogon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComputerLastLogon.Click
        mnuComputerLastLogonTime.PerformClick()
    End Sub

    ''' <summary>
    ''' Checks that the strRequest3 query returns at least one row before the user last-logon lookup
    ''' starts. If it returns none, the user is warned and nothing runs.
    ''' </summary>
    Private Sub mnuUserLastLogonTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUserLastLogonTime.Click
        Dim WizLoad As New WPMADScn.WPMADScn
        Dim noADUsers As Boolean = False

        'First check the Database connection.
        Try
            ObjConn.ConnectionTimeout = 30
            ObjConn.CommandTimeout = 30
            ObjConn.Provider = "Microsoft.Jet.OLEDB.4.0"
            ObjConn.ConnectionString = DataSource
        Catch excpt As Exception
            MsgBox(excpt.Message, MsgBoxStyle.Critical, "Cannot open the database")
            Exit Sub
        End Try

        ' Open the connection.
        Try
            ObjConn.Open()
            ObjRS.Open(strRequest3, ObjConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Catch excpt As Exception
            MsgBox(excpt.Message, MsgBoxStyle.Critical, "Database Connection Error")
            If ObjConn.State <> ADODB.ObjectStateEnum.adStateClosed Then ObjConn.Close()
            Exit Sub
        End Try
        Try
            ObjRS.MoveFirst()
        Catch excpt As Exception
            noADUsers = True
        End Try
        If noADUsers = True Then
            ' The recordset and the connection are both closed before the message, so the shared
            ' objects are free for other routines.
            ObjRS.Close()
            ObjConn.Close()
            MsgBox("You must scan for AD Users first before getting the Last Logon Time for Users.", MsgBoxStyle.Exclamation, "No User Data")
            Exit Sub
        End If
        ObjRS.Close()
        ObjConn.Close()
        ' Always true at this point, because the empty case has already returned.
        If noADUsers = False Then
            WizLoad.Get_User_LastLogon()
        End If
    End Sub

    Private Sub UserLastLogon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserLastLogon.Click
        mnuUserLastLogonTime.PerformClick()
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        mnuExit.PerformClick()
    End Sub
#End Region
    ''' <summary>
    ''' Runs in this order: a check for eval mode, a choice of selected items, a confirmation
    ''' dialog, a question about directory deletion, removal of the items from the view, two
    ''' database passes, and then the optional directory deletion.
    ''' </summary>
    Private Sub mnuDeleteComputers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteComputers.Click
        Dim LVItem As ListViewItem
        ' VB Collection indexes start at 1, which is why the loops below run from 1 to Count.
        Dim PCArray As New Collection
        Dim index As Integer
        Dim source As String = ""
        Dim DoADDel As New DeletePCDialog
        Dim SOLVOTIX As New SOLVOTIX.SOLVOTIX
        Dim SelItems As ListView.SelectedListViewItemCollection
        Dim optval As Integer
        Dim i As Integer = 0
        Dim noComputerData As Boolean
        If bIsEval Then
            MsgBox("This function is only allowed in the fully licensed version.", MsgBoxStyle.Information, "Eval Mode for Delete")
            Exit Sub
        End If
        ' If both lists have selected items, only those in ListView1 are used.
        If ListView1.SelectedItems.Count > 0 Then
            SelItems = ListView1.SelectedItems
            source = "LV1"
        ElseIf ListView2.SelectedItems.Count > 0 Then
            SelItems = ListView2.SelectedItems
            source = "LV2"
        Else
            MsgBox("No items have been selected from the list. Select the items you want to delete and then try again.", MsgBoxStyle.Exclamation, "No Items Selected for Deletion")
            Exit Sub
        End If
        DoADDel.ShowDialog()
        ' Any dialog result other than Cancel carries on with the deletion.
        If DoADDel.DialogResult = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        ' The answer is stored now but acted on only after both database passes have finished.
        optval = MsgBox("Would you also like to delete the selected computer(s) from Active Directory?", MsgBoxStyle.YesNo, "Delete Computers from AD")
        ' Each selected item's text is collected as a computer name and the item is removed from
        ' its list. The database has not been opened yet at this point.
        For Each LVItem In SelItems
            index = LVItem.Index
            If source = "LV1" Then
                PCArray.Add(ListView1.Items(index).Text)
                ListView1.Items(index).Remove()
            ElseIf source = "LV2" Then
                PCArray.Add(ListView2.Items(index).Text)
                ListView2.Items(index).Remove()

            End If
        Next
        'Try to delete the records from the database.
        Try
            ObjConn.ConnectionTimeout = 30
            ObjConn.CommandTimeout = 30
            ObjConn.Provider = "Microsoft.Jet.OLEDB.4.0"
            ObjConn.ConnectionString = DataSource
        Catch excpt As Exception
            MsgBox(excpt.Message, MsgBoxStyle.Critical, "Cannot open the database")
            Exit Sub
        End Try
        ' Open the connection.
        Try
            ObjConn.Open()
            ObjRS.Open(strRequest1, ObjConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Catch excpt As Exception
            MsgBox(excpt.Message, MsgBoxStyle.Critical, "Database Connection Error")
            If ObjConn.State <> ADODB.ObjectStateEnum.adStateClosed Then ObjConn.Close()
            Exit Sub
        End Try
        Try
            ObjRS.MoveFirst()
        Catch excpt As Exception
            noComputerData = True
        End Try
        If noComputerData = True Then
            ObjConn.Close()
            Exit Sub
        End If
        ' For each name, the scan starts again at the first row and deletes only the first row
        ' whose field 0 matches, then stops. So with two rows named A, only one of them is removed
        ' in this pass.
        For i = 1 To PCArray.Count
            ObjRS.MoveFirst()
                While Not ObjRS.EOF
                    If Me.ObjRS.Fields(0).Value = PCArray.Item(i) Then
                        Me.ObjRS.Delete(ADODB.AffectEnum.adAffectCurrent)
                        ObjRS.Update()
                        Exit While
                    Else
                        Me.ObjRS.MoveNext()
                    End If
                End While
        Next
        ' Closed here so it can be reopened on strRequest4 over the connection, which stays open.
        ObjRS.Close()
        Try
            ObjRS.Open(strRequest4, ObjConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Catch excpt As Exception
            MsgBox(excpt.Message, MsgBoxStyle.Critical, "Database Connection Error")
            ObjConn.Close()
            Exit Sub
        End Try
        ' noComputerData is still False on this path, so only an exception from this MoveFirst can
        ' set it.
        Try
            ObjRS.MoveFirst()
        Catch excpt As Exception
            noComputerData = True
        End Try
        ' No profile rows leave nothing to delete here; the directory question is still answered
        ' below.
        If noComputerData = False Then ObjRS.MoveFirst()
        ' Here the outer loop runs over the rows and the inner loop over the names, so every row
        ' whose field 1 matches any collected name is deleted. This differs from the first pass,
        ' which deletes only one row per name.
        While Not ObjRS.EOF
            For i = 1 To PCArray.Count
                ' An error while comparing or deleting one row is ignored, and the scan goes on
                ' with the next row.
                Try
                    If Me.ObjRS.Fields(1).Value = PCArray.Item(i) Then
                        Me.ObjRS.Delete(ADODB.AffectEnum.adAffectCurrent)
                        ObjRS.Update()
                        Exit For
                    End If
                Catch excpt As Exception

                End Try
            Next
            ' An error from MoveNext is ignored as well. The loop then ends only when EOF is
            ' reached.
            Try
                ObjRS.MoveNext()
            Catch excpt As Exception

            End Try
        End While
        ObjRS.Close()

        ObjConn.Close()
        ' 6 is the value of MsgBoxResult.Yes. The directory is reached unless the computer table
        ' could not be read.
        If optval = 6 Then
            For i = 1 To PCArray.Count
                ' Each name is sent together with DomainName, one call per collected computer.
                SOLVOTIX.Delete_PC_From_AD(PCArray.Item(i), DomainName)
            Next
        End If


    End Sub
End Class
