Option Strict Off
Option Explicit On

Imports ADODB
Imports System.IO

''' <summary>
''' Dialog that lists backed-up profiles whose operating system matches PCOS, lets the user move
''' them from ListView1 into ListView2, and on Done appends each chosen profile's details to
''' ProfRS.tmp in the startup folder.
''' </summary>
Public Class Restore
    Inherits System.Windows.Forms.Form
    Friend sWorkingDirectory As String
    Friend ProfileRestoreFile As String
    Friend DBLocation As String
    Friend ObjConn As Connection = New Connection
    Friend ObjRS As Recordset = New Recordset
    Friend DataSource As String
    Friend strRequest4 As String
    ''' <summary>
    ''' PCName through GUID are parallel 1-based collections: entry i of each holds one column of
    ''' the same backup row, so they must always be filled and read together with the same index.
    ''' </summary>
    Friend PCName As New Collection
    Friend ProfileName As New Collection
    Friend Repository As New Collection
    Friend ProfilePath As New Collection
    Friend OS As New Collection
    Friend SID As New Collection
    Friend GUID As New Collection
    Friend bWrongOS As Boolean

    Friend PC As String
    Friend ProfName As String
    Friend ProfLocation As String
    Friend Path As String
    Friend ProfOS As String
    Friend ProfSID As String
    Friend ProfGUID As String
    Friend Target As String
    ''' <summary>
    ''' Must be set before the form loads, because Restore_Load calls Contains on it and the
    ''' grouping below depends on it.
    ''' </summary>
    Public PCOS As String

    Private Sub Restore_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        sWorkingDirectory = Application.StartupPath
        ProfileRestoreFile = sWorkingDirectory & "\ProfRS.tmp"
        Dim i As Integer
        DBLocation = sWorkingDirectory & "\PMDB.mdb"
        DataSource = "Data Source=" & DBLocation
        ' The loop below reads columns by position (2 to 8), not by name, so changing the column
        ' order of the BACKUP table would shift every value into the wrong collection.
        strRequest4 = "SELECT * FROM PMDB.[BACKUP]"
        Dim NoData As Boolean
        Dim lv As ListViewItem
        Dim OSVer As String = ""
        Dim OSCheck As String = ""
        Dim Index As Integer = 0
        'clear out all the collections
        PCName.Clear()
        ProfileName.Clear()
        ProfilePath.Clear()
        Repository.Clear()
        OS.Clear()
        SID.Clear()
        GUID.Clear()

        bWrongOS = False

        'connection to the DB and fill up recordset object
        Try
            With ObjConn
                .ConnectionTimeout = 30
                .CommandTimeout = 30
                .Provider = "Microsoft.Jet.OLEDB.4.0"
                .ConnectionString = DataSource
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical Or MsgBoxStyle.ApplicationModal, "Cannot open the database")
            Exit Sub
        End Try

        Try
            ObjConn.Open()
            ObjRS.Open(strRequest4, ObjConn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        Catch e1 As Exception
            MsgBox(e1.Message, MsgBoxStyle.Critical Or MsgBoxStyle.ApplicationModal, "Database Connection Error")
            If ObjConn.State = ObjectStateEnum.adStateOpen Then ObjConn.Close()
            Exit Sub
        End Try

        Try
            ' On an empty recordset MoveFirst raises an error, so the exception is used as the "no
            ' rows" test.
            ObjRS.MoveFirst()
        Catch
            NoData = True
        End Try

        If NoData Then
            ObjConn.Close()
            MsgBox("The Backup Table in the Database is blank. Populate it by backing up some profiles before attempting a restore.", MsgBoxStyle.Exclamation Or MsgBoxStyle.ApplicationModal, "No Backup Data")
            Exit Sub
        End If

        Try
            ObjRS.MoveFirst()
        Catch
            'do nothing
        End Try

        ' Each row adds exactly one entry to every collection, which keeps them aligned for
        ' cmdDone_Click.
        Do While (ObjRS.EOF = False)

            PCName.Add(ObjRS.Fields(2).Value)
            ProfileName.Add(ObjRS.Fields(3).Value)
            ProfilePath.Add(ObjRS.Fields(4).Value)
            Repository.Add(ObjRS.Fields(5).Value)
            OS.Add(ObjRS.Fields(6).Value)
            SID.Add(ObjRS.Fields(7).Value)
            GUID.Add(ObjRS.Fields(8).Value)
            ObjRS.MoveNext()
        Loop
        ObjRS.Close()
        ObjConn.Close()

        'get the os client of the machine selected in the main form for backup/restore
        If PCOS.Contains("2000") Then
            OSCheck = "2000"
        ElseIf PCOS.Contains("2003") Then
            OSCheck = "2003"
        ElseIf PCOS.Contains("2008") Then
            OSCheck = "2008"
        ElseIf UCase(PCOS).Contains("XP") Then
            OSCheck = "XP"
        ElseIf UCase(PCOS).Contains("VISTA") Then
            OSCheck = "VISTA"
        End If

        ListView1.Items.Clear()
        ListView2.Items.Clear()

        If PCName.Count > 0 Then
            ' Collection indexes start at 1.
            For i = 1 To PCName.Count
                OSVer = OS.Item(i)
                ' Backup OS names are reduced with the same rules as PCOS. A name that matches
                ' none of them keeps its full text, so with PCOS "Windows 7" OSCheck is "" while a
                ' backup's "Windows 7" stays "Windows 7", and that backup is not listed.
                If OSVer.Contains("2000") Then
                    OSVer = "2000"
                ElseIf OSVer.Contains("2003") Then
                    OSVer = "2003"
                ElseIf OSVer.Contains("2008") Then
                    OSVer = "2008"
                ElseIf UCase(OSVer).Contains("XP") Then
                    OSVer = "XP"
                ElseIf UCase(OSVer).Contains("VISTA") Then
                    OSVer = "VISTA"
                End If

                If OSVer = OSCheck Then
                    bWrongOS = False
                Else
                    bWrongOS = True
                End If

                If bWrongOS = False Then
                    ' Only rows whose reduced OS equals OSCheck are shown, so ListView1 holds only
                    ' profiles that may go to the target.
                    lv = New ListViewItem(PCName.Item(i).ToString)
                    lv.SubItems.Add(ProfileName.Item(i))
                    ListView1.Items.AddRange(New ListViewItem() {lv})
                End If
            Next

            If ListView1.Items.Count = 0 Then
                ' Closes the dialog through the Cancel handler when no backup matches the target's
                ' OS.
                cmdCancel.PerformClick()

            End If
        End If
    End Sub

    Private Sub cmdDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDone.Click
        Dim i, j, k As Integer
        Dim PiOS As FileStream
        Dim SWiOS As StreamWriter
        k = ListView2.Items.Count
        If k = 0 Then
            ' With nothing chosen the dialog closes, and the loop below runs zero times.
            cmdCancel.PerformClick()
        End If
        For i = 1 To k
            PC = ListView2.Items.Item(i - 1).Text
            ProfName = ListView2.Items.Item(i - 1).SubItems(1).Text
            ' Finds the backup row whose PC and profile name both match the chosen item. If
            ' several rows match, the last one's details are kept.
            For j = 1 To PCName.Count
                If PC = PCName.Item(j) And ProfName = ProfileName.Item(j) Then
                    ProfLocation = Repository.Item(j)
                    Path = ProfilePath.Item(j)
                    ProfOS = OS.Item(j)
                    ProfSID = SID.Item(j)
                    ProfGUID = GUID.Item(j)
                    ' The target name is the text left in Label2 after the prompt is removed. For
                    ' example "Select the profile(s) to restore to PC01" gives "PC01". So the
                    ' caller must set Label2 in exactly that form.
                    Target = Label2.Text.Replace("Select the profile(s) to restore to ", "")
                End If
            Next

            ' Write the profile details to the restore file
            If File.Exists(ProfileRestoreFile) Then
                PiOS = New FileStream(ProfileRestoreFile, FileMode.Append)
                SWiOS = New StreamWriter(PiOS)
                ' One line per profile with seven semicolon-separated fields: profile name,
                ' repository, profile path, OS, SID, GUID and target. The PC name is not written.
                SWiOS.WriteLine(ProfName & ";" & ProfLocation & ";" & Path & ";" & ProfOS & ";" & ProfSID & ";" & ProfGUID & ";" & Target)
                SWiOS.Close()
                PiOS.Close()
            End If

        Next

        Me.Close()
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim lv As ListViewItem
        Dim listing As String
        Dim index As Integer
        Dim PCSave, ProfileSave As String
        Dim listing_collection As ListView.SelectedListViewItemCollection
        ' A selection in ListView1 is checked first, so this button acts only on ListView1 items.
        If ListView1.SelectedItems.Count > 0 Then
            listing_collection = ListView1.SelectedItems
            listing = "LV1"
        ElseIf ListView2.SelectedItems.Count > 0 Then
            listing_collection = ListView2.SelectedItems
            listing = "LV2"
        End If

        If listing <> "LV1" Then Exit Sub

        If listing = "LV1" Then
            If listing_collection.Count > 0 Then
                ' MultiSelect is False on both lists, so this collection holds at most one item.
                ' Its text and profile name are saved before it is removed so they can be added to
                ' the other list.
                For Each lv In listing_collection
                    index = lv.Index
                    PCSave = ListView1.Items.Item(index).Text
                    ProfileSave = ListView1.Items.Item(index).SubItems(1).Text
                    ListView1.Items.Item(index).Remove()
                Next
            End If
        End If

        ' Moves the saved pair into ListView2, the list that cmdDone_Click writes out.
        lv = New ListViewItem(PCSave)
        lv.SubItems.Add(ProfileSave)
        ListView2.Items.AddRange(New ListViewItem() {lv})
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        Dim lv As ListViewItem
        Dim listing As String
        Dim index As Integer
        Dim PCSave, ProfileSave As String
        Dim listing_collection As ListView.SelectedListViewItemCollection
        ' Because a ListView1 selection is checked first, this button does nothing while any
        ' ListView1 item is selected, even if a ListView2 item is selected too.
        If ListView1.SelectedItems.Count > 0 Then
            listing_collection = ListView1.SelectedItems
            listing = "LV1"
        ElseIf ListView2.SelectedItems.Count > 0 Then
            listing_collection = ListView2.SelectedItems
            listing = "LV2"
        End If

        If listing <> "LV2" Then Exit Sub

        If listing = "LV2" Then
            If listing_collection.Count > 0 Then
                For Each lv In listing_collection
                    index = lv.Index
                    PCSave = ListView2.Items.Item(index).Text
                    ProfileSave = ListView2.Items.Item(index).SubItems(1).Text
                    ListView2.Items.Item(index).Remove()
                Next
            End If
        End If

        ' Puts the item back into ListView1 so it can be chosen again.
        lv = New ListViewItem(PCSave)
        lv.SubItems.Add(ProfileSave)
        ListView1.Items.AddRange(New ListViewItem() {lv})
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub Restore_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Load leaves ListView1 empty when no backup matches, so the user is told why and the
        ' dialog closes.
        If ListView1.Items.Count = 0 Then
            If PCName.Count > 0 Then MsgBox("The selected machine does not have the same operating system as the available backups. Operation aborted.", MsgBoxStyle.Information Or MsgBoxStyle.ApplicationModal, "No OS Match")
            cmdCancel.PerformClick()
        End If
    End Sub
End Class
