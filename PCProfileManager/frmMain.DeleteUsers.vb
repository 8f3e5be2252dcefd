Imports WPMprDlt.WPMPrDlt
Imports System.IO
Imports System
Imports System.Object
Imports System.Text.RegularExpressions
Imports SELLAVO.SELLAVO
Imports WPMLDLib.WPMLDLib
Imports WPMPrfBU.WPMPrfBU
Imports WPMPrfRs.WPMPrfRs
Imports ELVETRO.ELVETRO
Imports ZALNEBEX.ZALNEBEX
Imports WPMADScn.WPMADScn
Imports SOLVOTIX.SOLVOTIX
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports Microsoft.Win32
Imports wpmauwiz.wpmauwiz
Imports wpmapcwiz.PRFPRDCT
Imports System.Drawing.Drawing2D
Imports WPMPng.WPMPng


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Folder that holds DelProf.tmp, the semicolon-separated list of profile rows queued for
    ''' deletion.
    ''' </summary>
    Friend sWorkingDirectory As String

    ''' <summary>
    ''' Both flags are reset to False at the start of each delete and read only after
    ''' DeleteUserDialog closes, so no value from an earlier delete carries into this one.
    ''' </summary>
    Friend bDeleteAD As Boolean
    Friend bDeleteProfiles As Boolean

    Friend WithEvents ListView9 As System.Windows.Forms.ListView


    ''' <summary>
    ''' The handler removes the selected users from their list, then gathers their IDs and writes
    ''' matching profile rows to DelProf.tmp. Next it deletes the user rows, optionally removes the
    ''' accounts through SOLVOTIX, and finally calls WPMPrDlt. Each stage reopens ObjConn and ObjRS
    ''' because the stage before it closed them.
    ''' </summary>
    Private Sub DeleteUsersToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                   ByVal e As System.EventArgs) Handles DeleteUsersToolStripMenuItem.Click

        Dim oDeleteUsers As New WPMPrDlt.WPMPrDlt
        Dim colUsersToDelete As New Collection
        Dim dNewForm As New DeleteUserDialog
        Dim oDeleteADUsers As New SOLVOTIX.SOLVOTIX
        Dim ColADUsers As New Collection
        Dim colUserIDs As New Collection
        Dim fs As FileStream
        Dim ds As StreamWriter
        Dim colSelectedItems As ListView.SelectedListViewItemCollection

        'eval code
        If bIsEval = True Then
            MsgBox("This function is only allowed in the fully licensed version.", MsgBoxStyle.Information, "Eval Mode for Delete")
            Return
        End If

        'initialize variables
        Dim bUserdialog As Boolean = True
        Dim strListBoxFile As String = sWorkingDirectory & "\DelProf.tmp"
        Dim bDataRecordIsEmpty As Boolean = False

        bDeleteAD = False
        bDeleteProfiles = False

        Dim bDidProfilesToBeDeletedExist As Boolean = False
        ' This is passed unchanged to Delete_Profile; nothing in this handler sets it to False.
        Dim bDeleteUsers As Boolean = True

        Dim sListView As String = ""
        Dim sUserFromAD As String = ""
        Dim intComputers As Integer = 0
        Dim intUser As Integer = 0

        Dim intIndex As Integer

        'remove the existing tmp file if it exists
        If File.Exists(strListBoxFile) Then
            ' Clears any list left by an earlier run before this run decides whether to write a
            ' new one.
            File.Delete(strListBoxFile)
        End If

        'Read the LVs to verify what items are selected
        If ListView4.SelectedItems.Count > 0 Then
            ' The selection is kept as a reference, not copied; the loop below removes items from
            ' that same list.
            colSelectedItems = ListView4.SelectedItems
            sListView = "LV4"

        ElseIf ListView9.SelectedItems.Count > 0 Then
            colSelectedItems = ListView9.SelectedItems
            sListView = "LV9"

        Else
            MsgBox("No items have been selected from the list. Select the items you want to delete and then try again.", _
                   MsgBoxStyle.Exclamation, "No Items Selected for Deletion")
            Exit Sub

        End If

        'Run a Form that asks the user how to delete the selected users
        dNewForm.ShowDialog()

        ' Cancel ends the handler before any item is removed from the list or the database.
        If dNewForm.DialogResult = DialogResult.Cancel Then
            Exit Sub

        End If

        ' Each selected item's text is queued in the 1-based colUsersToDelete, and the item is
        ' removed from its list at once, so the list changes before the database does.
        For Each oMultiselectUserItem As ListViewItem In colSelectedItems
            intIndex = oMultiselectUserItem.Index
            'Match item to item value in colUsersToDelete of frmMain

            If sListView = "LV4" Then
                colUsersToDelete.Add(ListView4.Items(intIndex).Text)
                ListView4.Items(intIndex).Remove()

            End If

            If sListView = "LV9" Then
                colUsersToDelete.Add(ListView9.Items(intIndex).Text)
                ListView9.Items(intIndex).Remove()

            End If

        Next


        'Update the Users DB and ListView

        'Open the Connection and recordset
        With ObjConn
            .ConnectionTimeout = 30
            .CommandTimeout = 30
            .Provider = "Microsoft.Jet.OLEDB.4.0"
            .ConnectionString = DataSource
        End With

        Try
            ' Open errors are swallowed; a failed open shows up only as MoveFirst failing below,
            ' which ends the handler.
            ObjConn.Open()
        Catch objException As Exception
        End Try

        Try
            ' The dynamic cursor and pessimistic lock give an updatable recordset, which
            ' ObjRS.Delete and Update further down depend on.
            ObjRS.Open(strRequest3, ObjConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
        Catch objException As Exception
        End Try

        'Determine if there is any data
        Try
            ' MoveFirst throws on an empty or unopened recordset, and that exception is the
            ' emptiness test here.
            ObjRS.MoveFirst()
        Catch objException As Exception
            bDataRecordIsEmpty = True
        End Try

        ' With no user rows, nothing is deleted from the database, although the items are already
        ' gone from the list.
        If bDataRecordIsEmpty = True Then
            ObjConn.Close()
            Exit Sub
        End If

        If bDeleteProfiles = True Then

            'Add to a collection the list of the users whose profiles are to be deleted
            For intUser = 1 To colUsersToDelete.Count
                'Find the appropriate data record in the DB
                Try
                    ' The recordset is rewound for every user because each search may stop midway
                    ' with Exit While.
                    ObjRS.MoveFirst()
                Catch objException As Exception
                End Try

                While Not ObjRS.EOF
                    '>Here is where we are matching the user to be written to the profile delete list
                    If colUsersToDelete.Item(intUser) = ObjRS.Fields(0).Value Then
                        ' ColADUsers and colUserIDs grow together, so the same index gives a name
                        ' and its Fields(2) ID; a user with no row is skipped in both.
                        ColADUsers.Add(colUsersToDelete.Item(intUser))
                        colUserIDs.Add(ObjRS.Fields(2).Value)
                        Exit While
                    End If
                    ObjRS.MoveNext()
                End While

            Next intUser

            ' Closed before the profile query reuses the same ObjConn and ObjRS.
            ObjRS.Close()
            ObjConn.Close()

            'Open the Connection and recordset
            Try
                ObjConn.Open()
            Catch objException As Exception
            End Try

            Try
                ObjRS.Open(strRequest4, ObjConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            Catch objException As Exception
            End Try

            'Determine if there is any data
            Try
                ObjRS.MoveFirst()
            Catch objException As Exception
                bDataRecordIsEmpty = True
            End Try

            ' bDataRecordIsEmpty can be True here only from this second query, since the first
            ' emptiness check already returned.
            If bDataRecordIsEmpty = True Then
                MsgBox("No profile information is contained in the database. Run a profile scan before trying to delete this user.", MsgBoxStyle.Exclamation, _
                       "No Profile Information")

                ObjRS.Close()
                ObjConn.Close()
                Exit Sub
            End If


            'add data to file for deletion
            fs = New FileStream(strListBoxFile, FileMode.Create)
            ds = New StreamWriter(fs)
            Try
                Try
                    ObjRS.MoveFirst()
                Catch objException As Exception
                End Try

                ' Each profile row is tested against every collected ID. The first match writes one
                ' line and stops the inner loop, so a row is written at most once.
                While Not ObjRS.EOF
                    'Make appropriate entry in file
                    For intUser = 1 To colUserIDs.Count

                        ' Profile rows store the ID wrapped in braces; for example, ID abc becomes
                        ' {abc} before it is compared with Fields(14).
                        sUserFromAD = "{" + colUserIDs(intUser) + "}"

                        If (ObjRS.Fields(14).Value = sUserFromAD) Then

                            intComputers = intComputers + 1

                            ' Writes one line per matching row, with Fields 1, 5, 8, 13 and 14 joined
                            ' by semicolons; intComputers counts these lines.
                            ds.WriteLine(ObjRS.Fields(1).Value + ";" + ObjRS.Fields(5).Value + ";" + ObjRS.Fields(8).Value + ";" + ObjRS.Fields(13).Value + ";" + ObjRS.Fields(14).Value)
                            Exit For
                        End If
                    Next

                    ObjRS.MoveNext()
                End While

                ObjRS.Close()
                ObjConn.Close()
            Finally
                ds.Close()
                fs.Close()
            End Try

            ' If no line was written, the empty file is deleted and Delete_Profile is skipped
            ' later.
            If intComputers = 0 Then
                If File.Exists(strListBoxFile) Then
                    File.Delete(strListBoxFile)
                End If

                bDidProfilesToBeDeletedExist = False
                MsgBox("No computers contain profiles to be deleted based on the selected AD Users being removed.", MsgBoxStyle.Information, "No Profiles to Delete")

            Else
                bDidProfilesToBeDeletedExist = True

            End If

        End If

        Try
            ' The connection is reopened for the user-row delete.
            ObjConn.Open()
        Catch objException As Exception
        End Try

        Try
            ObjRS.Open(strRequest3, ObjConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
        Catch objException As Exception
        End Try

        'Determine if there is any data
        Try
            ' A failure here ends the handler after the list items are gone and any profile file
            ' is written, but before any database, directory or profile deletion.
            ObjRS.MoveFirst()
        Catch objException As Exception
            MsgBox("User data is missing from the database or the database is corrupt.", MsgBoxStyle.Critical, "Missing User Data")
            bDataRecordIsEmpty = True
            If ObjRS.State <> ADODB.ObjectStateEnum.adStateClosed Then ObjRS.Close()
            If ObjConn.State <> ADODB.ObjectStateEnum.adStateClosed Then ObjConn.Close()

            Exit Sub
        End Try

        'Remove the users from the database
        For intUser = 1 To colUsersToDelete.Count
            'Find the appropriate data record in the DB
            ObjRS.MoveFirst()
            While Not ObjRS.EOF
                ' Only the first row whose Fields(0) equals the name is deleted, and Update
                ' commits it before the search moves on to the next user.
                If ObjRS.Fields(0).Value = colUsersToDelete.Item(intUser) Then
                    ObjRS.Delete()
                    ObjRS.Update()
                    Exit While
                End If
                ObjRS.MoveNext()
            End While

        Next intUser

        ObjRS.Close()
        ObjConn.Close()

        'Remove Users from AD if preference has been set.
        If bDeleteAD Then
            ' Runs for every queued name, including names with no database row, each one with
            ' DomainName.
            For intUser = 1 To colUsersToDelete.Count

                'delete
                oDeleteADUsers.Delete_User_From_AD(colUsersToDelete.Item(intUser), DomainName)

            Next intUser
        End If

        'run the wpmprdlt module to delete the listed profiles
        If bDidProfilesToBeDeletedExist = True Then
            ' Called only when DelProf.tmp was written with at least one line; its only argument
            ' is bDeleteUsers, which is always True here.
            oDeleteUsers.Delete_Profile(bDeleteUsers)

        End If

    End Sub
End Class
