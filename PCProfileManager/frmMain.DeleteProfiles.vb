Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes the selection from one list, finds each selected name and SID pair in the scan table,
    ''' writes the matches to DelProf.tmp, runs the deletion component and then refreshes the lists.
    ''' </summary>
    Private Sub mnuDeleteProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteProfile.Click

        Dim DeleteProfile As WPMprDlt.WPMPrDlt

        Dim NamesToDel As New Collection
        Dim SIDssToDel As New Collection
        Dim indexes As New Collection
        Dim ObjectID As New Collection
        Dim and_Profiles As New Collection
        Dim and_Domains As New Collection
        Dim and_Servers As New Collection
        Dim and_CopyToDates As New Collection
        Dim and_LastUsedOns As New Collection

        Dim DeleteFileName As String
        Dim LVForSelection As String

        Dim CanConnect As Boolean

        Dim el As Integer
        Dim iIndex As Integer
        Dim ListViewItem1 As ListViewItem
        Dim SelectedItems1 As System.Windows.Forms.ListView.SelectedListViewItemCollection
        Dim DeleteStream As FileStream
        Dim DeleteWriter As StreamWriter

        Dim DeleteOK As Boolean

        DeleteProfile = New WPMprDlt.WPMPrDlt
        ' The file name is fixed, so a file left by an earlier run is removed first and only this
        ' run's lines end up in it.
        DeleteFileName = sWorkingDirectory & "\DelProf.tmp"
        LVForSelection = ""
        CanConnect = False
        DeleteOK = False
        el = 0
        iIndex = 0

        If IO.File.Exists(DeleteFileName) Then
            IO.File.Delete(DeleteFileName)
        End If

        ' Only one list is used, checked in the order 3, 5, 6, 7, 10; items selected in any list
        ' after the first one with a selection are ignored.
        If (ListView3.SelectedItems.Count > 0) Then
            SelectedItems1 = ListView3.SelectedItems
            LVForSelection = "LV3"
        ElseIf (ListView5.SelectedItems.Count > 0) Then
            SelectedItems1 = ListView5.SelectedItems
            LVForSelection = "LV5"
        ElseIf (ListView6.SelectedItems.Count > 0) Then
            SelectedItems1 = ListView6.SelectedItems
            LVForSelection = "LV6"
        ElseIf (ListView7.SelectedItems.Count > 0) Then
            SelectedItems1 = ListView7.SelectedItems
            LVForSelection = "LV7"
        ElseIf (ListView10.SelectedItems.Count > 0) Then
            SelectedItems1 = ListView10.SelectedItems
            LVForSelection = "LV10"
        Else
            MsgBox("No items have been selected from the list. Select the profiles that you want to delete and then try again.", MsgBoxStyle.Exclamation, "No Items Selected for Profile Deletion")
            Return
        End If

        If SelectedItems1.Count > 0 Then
            For Each ListViewItem1 In SelectedItems1
                ' The index reads the item back from the same list; the name is its Text and the
                ' SID is subitem 2.
                iIndex = ListViewItem1.Index
                If LVForSelection = "LV3" Then
                    NamesToDel.Add(ListView3.Items(iIndex).Text)
                    SIDssToDel.Add(ListView3.Items(iIndex).SubItems(2).Text)
                    indexes.Add(iIndex)
                End If

                If LVForSelection = "LV5" Then
                    NamesToDel.Add(ListView5.Items(iIndex).Text)
                    SIDssToDel.Add(ListView5.Items(iIndex).SubItems(2).Text)
                    indexes.Add(iIndex)
                End If

                If LVForSelection = "LV6" Then
                    NamesToDel.Add(ListView6.Items(iIndex).Text)
                    SIDssToDel.Add(ListView6.Items(iIndex).SubItems(2).Text)
                    indexes.Add(iIndex)
                End If

                ' A selection in ListView7 holds roaming profiles, so the first item ends the
                ' whole operation before the database or the file is touched.
                If LVForSelection = "LV7" Then
                    MsgBox("You cannot delete a Roaming Profile with Profile Manager.", MsgBoxStyle.Exclamation, "Roaming Profile")
                    Return
                End If

                If LVForSelection = "LV10" Then
                    NamesToDel.Add(ListView10.Items(iIndex).Text)
                    SIDssToDel.Add(ListView10.Items(iIndex).SubItems(2).Text)
                    indexes.Add(iIndex)
                End If
            Next
        Else
            MsgBox("No Profiles were selected for Deletion", MsgBoxStyle.Critical, "Profile Delete")
            Return
        End If

        Try
            With ObjConn
                .ConnectionTimeout = 30
                .CommandTimeout = 30
                .Provider = "Microsoft.Jet.OLEDB.4.0"
                .ConnectionString = DataSource
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Cannot open the database")
            Return
        End Try

        Try
            ObjConn.Open()
            ObjRS.Open(strRequest4, ObjConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Database Connection Error")
            If ObjConn.State <> ADODB.ObjectStateEnum.adStateClosed Then ObjConn.Close()
            Return
        End Try

        ' MoveFirst throws when the recordset has no rows, so CanConnect being True here means the
        ' table is empty.
        Try
            ObjRS.MoveFirst()
        Catch ex As Exception
            CanConnect = True
        End Try

        If CanConnect Then
            ObjConn.Close()
            MsgBox("The Profiles Table in the Database is blank. Populate by doing a profile scan on some computers.", MsgBoxStyle.Exclamation, "No Profile Data")
            Exit Sub
        End If

        ' For each selected profile the whole recordset is rewound and scanned, so 3 selections
        ' against 200 rows read 600 rows in all.
        For el = 1 To NamesToDel.Count
            Try
                ' Any error from the rewind is ignored and the scan starts from the current row.
                ObjRS.MoveFirst()
            Catch ex As Exception
            End Try

            Do While Not ObjRS.EOF
                ' A row matches only when both the name and the SID match; duplicate rows each add
                ' a line, and a selection with no matching row adds nothing.
                If ObjRS.Fields(1).Value = NamesToDel(el) And ObjRS.Fields(4).Value = SIDssToDel(el) Then
                    ' The name saved is the selected name, not the field value, and the five
                    ' collections grow together so index el lines up across them.
                    ObjectID.Add(NamesToDel(el))
                    and_Profiles.Add(ObjRS.Fields(5).Value)
                    and_Domains.Add(ObjRS.Fields(8).Value)
                    and_CopyToDates.Add(ObjRS.Fields(13).Value)
                    and_LastUsedOns.Add(ObjRS.Fields(14).Value)
                End If
                ObjRS.MoveNext()
            Loop
        Next

        'ObjectID is the username (Example: someone)
        'and_Profile is the ProfileName (Example: someone.{guid} or someone.PRO.V2)
        'and_Domains is the domain that it was scanned from (Example: work, workgroup, computer name, or machine name)

        ObjRS.Close()
        ' The connection is closed before the file is written, so a failure to create the file
        ' leaves no open connection.
        ObjConn.Close()

        Try
            DeleteStream = New FileStream(DeleteFileName, FileMode.Create)
            DeleteWriter = New StreamWriter(DeleteStream)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error creating Scan File")
            Return
        End Try

        ' Each match becomes one line of five fields joined by semicolons, for example
        ' someone;someone.PRO.V2;work;<copy date>;<last used date>.
        For el = 1 To ObjectID.Count
            DeleteWriter.WriteLine(ObjectID(el) + ";" + and_Profiles(el) + ";" + and_Domains(el) + ";" + and_CopyToDates(el) + ";" + and_LastUsedOns(el))
        Next

        DeleteWriter.Close()
        DeleteStream.Close()

        ' Called only after the writer and the stream are closed, so the file is complete on disk
        ' when the component runs.
        DeleteProfile.Delete_Profile(DeleteOK)


        ' The file is removed after the call, so no profile details stay in the working directory.
        If (IO.File.Exists(DeleteFileName)) Then
            IO.File.Delete(DeleteFileName)
        End If

        ' Clicking the refresh item reloads the lists so that deleted profiles drop out of them.
        mnuRefresh.PerformClick()

    End Sub

    ''' <summary>
    ''' The toolbar button passes the click on to the delete menu item, so both routes run the same
    ''' code.
    ''' </summary>
    Private Sub DeleteProfiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteProfiles.Click
        mnuDeleteProfile.PerformClick()
    End Sub

End Class
