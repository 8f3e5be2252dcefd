Option Strict Off
Option Explicit On

Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' LicenseFile is read as one length-prefixed string and compared with LicenseKey. ExpiredFile
    ''' is deleted once that comparison matches.
    ''' </summary>
    Friend LicenseFile, LicenseKey, ExpiredFile As String
    ''' <summary>
    ''' The sync commands run only while bIsLicensed is True; bIsEval only produces a warning.
    ''' </summary>
    Friend bIsExpired As Boolean
    ''' <summary>
    ''' Opened by the license handler over LicenseFile and closed again before that handler ends.
    ''' </summary>
    Friend BFS1 As FileStream
    ''' <summary>
    ''' ListView1 and ListView2 share this one field, so it may hold a header from the other list.
    ''' The header text carries a "v " or "^ " prefix that records the current sort direction.
    ''' </summary>
    Private m_SortingColumn As ColumnHeader

    Friend WithEvents Restore As ToolStripButton
    Friend WithEvents mnuRestore As ToolStripMenuItem
    Friend WithEvents mnuSyncPC As ToolStripMenuItem
    Friend WithEvents mnuSyncUsers As ToolStripMenuItem

    ''' <summary>
    ''' Collects the selected computers and shows the Restore dialog once for each of them. If
    ''' ProfRS.tmp then has content, it runs Profile_Restore and stores each line of RSData.mrg in
    ''' the results table. Finally it raises the Refresh item.
    ''' </summary>
    Private Sub mnuRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRestore.Click

        Dim objPrfRs As New WPMPrfRs.WPMPrfRs
        Dim X As Integer
        Dim sStr As String
        Dim WholeLine As String
        Dim arSElements() As String
        Dim sStrF0, sStrF1, sStrF2, sStrF3, sStrF4, sStrF5, sStrF6, sStrF7, sStrF8 As String
        Dim bFS3 As FileStream
        Dim bValue1 As Boolean
        Dim tLVItem As ListViewItem
        Dim objectIndex As Integer
        Dim PCOS, sTmp As String
        Dim Rstr As New Restore
        Dim sFile, sFile2 As String
        Dim LV1Items, ResultsCol2 As Collection
        Dim SelPCs As New Collection
        Dim OSPCM As New Collection
        Dim SelToRest As System.Windows.Forms.ListView.SelectedListViewItemCollection
        Dim wStrm As StreamWriter

        LV1Items = New Collection
        ResultsCol2 = New Collection

        ' Both scratch files are deleted first, so a restore never reads selections or results
        ' left behind by an earlier run.
        sFile = sWorkingDirectory & "\ProfRS.tmp"
        sFile2 = sWorkingDirectory & "\DBM\RSData.mrg"
        sTmp = ""
        bValue1 = False

        If File.Exists(sFile) Then
            File.Delete(sFile)
        End If

        If File.Exists(sFile2) Then
            File.Delete(sFile2)
        End If

        ' Only one list is used. ListView1 takes precedence over ListView2, and ListView2 over
        ' ListView8, so a selection in a later list is ignored whenever an earlier list also has
        ' one.
        If ListView1.SelectedItems.Count > 0 Then
            SelToRest = ListView1.SelectedItems()
            sTmp = "LV1"
        ElseIf ListView2.SelectedItems.Count > 0 Then
            SelToRest = ListView2.SelectedItems()
            sTmp = "LV2"
        ElseIf ListView8.SelectedItems.Count > 0 Then
            SelToRest = ListView8.SelectedItems()
            sTmp = "LV8"
        Else
            MsgBox("No items have been selected from the list. Select the computers that you want to restore the backup to and then try again.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "No Items Selected for Profile Restore")
            Exit Sub
        End If

        'Begin to scan through the list of seleted items.

        If SelToRest.Count > 0 Then
            For Each tLVItem In SelToRest
                ' LV1Items and OSPCM are filled in step. Position X in one (1-based, as in a VB
                ' Collection) belongs with position X in the other, and column 2 of the row
                ' supplies the value later passed to the dialog as PCOS.
                objectIndex = tLVItem.Index
                If sTmp = "LV1" Then
                    LV1Items.Add(ListView1.Items(objectIndex).Text)
                    OSPCM.Add(ListView1.Items(objectIndex).SubItems(2).Text)
                    SelPCs.Add(objectIndex)
                End If
                If sTmp = "LV2" Then
                    LV1Items.Add(ListView2.Items(objectIndex).Text)
                    OSPCM.Add(ListView2.Items(objectIndex).SubItems(2).Text)
                    SelPCs.Add(objectIndex)
                End If
                If sTmp = "LV8" Then
                    LV1Items.Add(ListView8.Items(objectIndex).Text)
                    OSPCM.Add(ListView8.Items(objectIndex).SubItems(2).Text)
                    SelPCs.Add(objectIndex)
                End If
            Next
        Else
            MsgBox("No computers were selected to restore profiles to.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Profile Restore")
            Exit Sub
        End If

        ' Creates ProfRS.tmp empty, truncating any existing file. The read after the dialogs needs
        ' at least one line in it before the restore can go on.
        bFS3 = New FileStream(sFile, FileMode.Create)
        wStrm = New StreamWriter(bFS3)
        wStrm.Close()
        bFS3.Close()

        If LV1Items.Count = 0 Then
            Exit Sub
        End If

        If LV1Items.Count > 0 Then
            Try

                ' Only properties are set here. The connection is opened in the next Try, so an
                ' error there is reported separately.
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

            Try

                With ObjConn
                    .Open()
                    With ObjRS
                        ' Dynamic cursor with pessimistic locking. The recordset is used only to
                        ' test whether strRequest5 returns any rows.
                        .Open(strRequest5, ObjConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    End With
                End With

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Database Connection Error")
                If ObjConn.State <> ADODB.ObjectStateEnum.adStateClosed Then ObjConn.Close()
                Exit Sub
            Finally

            End Try

            Try

                With ObjRS
                    ' ADO raises an error from MoveFirst when a recordset has no rows, so this
                    ' Catch doubles as the empty-table test.
                    .MoveFirst()
                End With

            Catch ex1 As Exception
                bValue1 = True
            End Try

            If bValue1 = True Then
                MsgBox("The Backup Table in the Database is blank. Populate it by backing up some profiles before attempting a restore.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "No Backup Data")
                ObjRS.Close()
                ObjConn.Close()
                Exit Sub
            Else

                ' The database is closed before the dialogs open, so nothing is held while the
                ' user chooses. The same Restore instance is shown modally once per selected
                ' computer, in selection order, with only PCOS and the label changed; three
                ' selected computers mean three dialogs.
                ObjRS.Close()
                ObjConn.Close()
                For X = 1 To LV1Items.Count
                    PCOS = OSPCM.Item(X)
                    Rstr.PCOS = PCOS
                    Rstr.Label2.Text = "Select the profile(s) to restore to " + LV1Items.Item(X)
                    Rstr.ShowDialog()
                Next
            End If
        End If
        ' LineInput raises an error at end of file. If ProfRS.tmp is still empty, the Catch shows
        ' the no-machines message and the restore stops.
        FileOpen(1, sFile, OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)

        Try
            sStr = LineInput(1)
            FileClose(1)

        Catch ex As Exception
            MsgBox("There are no machines that can be restored")
            FileClose(1)
            Exit Sub
        End Try

        If File.Exists(sFile) Then
            objPrfRs.Profile_Restore()
        Else
            MsgBox("Restore selections file does not exist. Cannot continue operation.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Missing Selection File")
            Exit Sub
        End If

        ' Results are stored only when RSData.mrg exists after Profile_Restore. Otherwise the
        ' method goes straight to the refresh.
        If File.Exists(sFile2) Then

            FileOpen(1, sFile2, OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)

            ' Each line of the results file becomes one collection entry, later split on
            ' semicolons into nine values.
            Do While Not EOF(1)
                WholeLine = LineInput(1)
                ResultsCol2.Add(WholeLine)
            Loop

            ' FileClose with no argument closes every file opened with FileOpen, including file
            ' number 1.
            FileClose()

            If ResultsCol2.Count > 0 Then
                Try
                    ' Same setup as before the restore, now for the results recordset from
                    ' strRequest6.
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

                Try
                    With ObjConn
                        .Open()
                        With ObjRS
                            .Open(strRequest6, ObjConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                        End With
                    End With

                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Database Connection Error")
                    If ObjConn.State <> ADODB.ObjectStateEnum.adStateClosed Then ObjConn.Close()
                    Exit Sub
                Finally

                End Try

                Try
                    With ObjRS
                        ' bValue1 is still False at this point, because the earlier empty check
                        ' exits whenever it is True. It becomes True here only if the results
                        ' recordset has no rows.
                        .MoveFirst()
                    End With

                Catch ex1 As Exception
                    bValue1 = True
                End Try
            End If

            ' In an empty table no duplicates can exist, so each line is appended directly. The
            ' first line that does not split into exactly nine values stops the loop, and lines
            ' already written stay in the table.
            If bValue1 = True Then
                'Write the records to the database.

                For X = 1 To ResultsCol2.Count
                    sStr = ResultsCol2.Item(X)
                    arSElements = Split(sStr, ";")

                    If arSElements.Length = 9 Then
                        ObjRS.AddNew()
                        ' Element n goes to field n+1, so field 0 is never assigned here.
                        ObjRS.Fields(1).Value = arSElements(0)
                        ObjRS.Fields(2).Value = arSElements(1)
                        ObjRS.Fields(3).Value = arSElements(2)
                        ObjRS.Fields(4).Value = arSElements(3)
                        ObjRS.Fields(5).Value = arSElements(4)
                        ObjRS.Fields(6).Value = arSElements(5)
                        ObjRS.Fields(7).Value = arSElements(6)
                        ObjRS.Fields(8).Value = arSElements(7)
                        ObjRS.Fields(9).Value = arSElements(8)
                        ObjRS.Update()
                    Else
                        MsgBox("Invalid Restore Data Results File. Database not updated.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Invalid Database Restore Data File")
                        ObjRS.Close()
                        ObjConn.Close()
                        Exit Sub
                    End If
                Next

            ElseIf bValue1 = False Then
                'Add records to the database. Delete duplicates...

                For X = 1 To ResultsCol2.Count
                    ' When the table already has rows, the whole recordset is rewound and scanned
                    ' for every line, so the work grows with the number of lines times the number
                    ' of rows.
                    sStr = ResultsCol2.Item(X)
                    arSElements = Split(sStr, ";")
                    ' A line that does not split into 9 fields stops the merge, as in the branch above.
                    If arSElements.Length <> 9 Then
                        MsgBox("Invalid Restore Data Results File. Database not updated.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Invalid Database Restore Data File")
                        ObjRS.Close()
                        ObjConn.Close()
                        Exit Sub
                    End If
                    sStrF0 = arSElements(0)
                    sStrF1 = arSElements(1)
                    sStrF2 = arSElements(2)
                    sStrF3 = arSElements(3)
                    sStrF4 = arSElements(4)
                    sStrF5 = arSElements(5)
                    sStrF6 = arSElements(6)
                    sStrF7 = arSElements(7)
                    sStrF8 = arSElements(8)

                    With ObjRS
                        Try
                            .MoveFirst()
                        Catch ex As Exception

                        End Try

                        Do While ObjRS.EOF <> True
                            ' A row holding the line's profile (field 2) and target (field 3) is
                            ' deleted. For example, the line a;b;c;… removes rows where field 2 is b
                            ' and field 3 is c.
                            If sStrF1 = ObjRS.Fields(2).Value And sStrF2 = ObjRS.Fields(3).Value Then
                                .Delete(ADODB.AffectEnum.adAffectCurrent)
                                ObjRS.Update()
                            End If
                            ' Errors from MoveNext are swallowed; the loop ends only when EOF
                            ' becomes True.
                            Try
                                .MoveNext()
                            Catch ex As Exception

                            End Try
                        Loop

                        ' The new row is appended after the scan, so each line is stored once,
                        ' however many matching rows were removed.
                        .AddNew()
                        .Fields(1).Value = sStrF0
                        .Fields(2).Value = sStrF1
                        .Fields(3).Value = sStrF2
                        .Fields(4).Value = sStrF3
                        .Fields(5).Value = sStrF4
                        .Fields(6).Value = sStrF5
                        .Fields(7).Value = sStrF6
                        .Fields(8).Value = sStrF7
                        .Fields(9).Value = sStrF8
                        .Update()
                    End With
                Next
            End If
            ' Both branches leave the recordset open until here, and then the connection is
            ' released; an empty results file left it closed.
            If ResultsCol2.Count > 0 Then
                ObjRS.Close()
                ObjConn.Close()
            End If
        End If
        ' RSData.mrg is deleted after being loaded, so the next restore cannot pick it up again.
        If File.Exists(sFile2) Then
            File.Delete(sFile2)
        End If
        ' Raises the Refresh item's Click so that its handler runs after the database has changed.
        mnuRefresh.PerformClick()
    End Sub

    ''' <summary>
    ''' The context-menu entry reuses the restore logic by raising mnuRestore's Click.
    ''' </summary>
    Private Sub cmsRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsRestore.Click
        mnuRestore.PerformClick()
    End Sub

    ''' <summary>
    ''' The toolbar button reuses the restore logic in the same way.
    ''' </summary>
    Private Sub Restore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Restore.Click
        mnuRestore.PerformClick()
    End Sub

    Private Sub mnuSyncPC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSyncPC.Click

        Dim ZALNEBEX As New ZALNEBEX.ZALNEBEX
        Dim bValue1 As Boolean

        ' The warning does not stop the handler. Whether anything runs depends only on
        ' bIsLicensed, so with neither flag set the click does nothing at all.
        If bIsEval = True Then
            MsgBox("This function only works on licensed versions.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Eval Version Detected")
        End If

        If bIsLicensed = True Then
            bValue1 = False

            Try

                ' The provider, timeouts and source are reapplied on every call, matching the
                ' restore handler.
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

            Try

                With ObjConn
                    .Open()
                    With ObjRS
                        .Open(strRequest1, ObjConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    End With
                End With

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Database Connection Error")
                If ObjConn.State <> ADODB.ObjectStateEnum.adStateClosed Then ObjConn.Close()
                Exit Sub
            Finally

            End Try

            Try

                With ObjRS
                    ' MoveFirst throws on an empty recordset, which here means there are no
                    ' computers to synchronise.
                    .MoveFirst()
                End With

            Catch ex1 As Exception
                bValue1 = True
            End Try

            ' The recordset and connection are closed on either outcome, before PC_Sync is called.
            ObjRS.Close()
            ObjConn.Close()

            If bValue1 = True Then
                MsgBox("You must first add computers to the Console Database before you can Synchronize with Active Directory.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "No PC Data")
                Exit Sub
            End If

            If bValue1 = False Then
                ' Reached only when strRequest1 returned at least one row.
                ZALNEBEX.PC_Sync()
            End If

        End If
    End Sub

    Private Sub mnuSyncUsers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSyncUsers.Click

        Dim ELVETRO As New ELVETRO.ELVETRO
        Dim bValue1 As Boolean

        ' As in the PC sync, this warning does not stop the handler; only bIsLicensed gates the
        ' work.
        If bIsEval = True Then
            MsgBox("This function only works on licensed versions.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Eval Version Detected")
        End If

        If bIsLicensed = True Then
            bValue1 = False

            Try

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

            Try

                With ObjConn
                    .Open()
                    With ObjRS
                        .Open(strRequest3, ObjConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    End With
                End With

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Database Connection Error")
                If ObjConn.State <> ADODB.ObjectStateEnum.adStateClosed Then ObjConn.Close()
                Exit Sub
            Finally
                'Don't do anything.
            End Try

            Try

                With ObjRS
                    ' An error here means strRequest3 returned no user rows, and the sync is
                    ' refused.
                    .MoveFirst()
                End With

            Catch ex1 As Exception
                bValue1 = True
            End Try

            ' Closed before User_Sync runs, whether or not rows were found.
            ObjRS.Close()
            ObjConn.Close()

            If bValue1 = True Then

                MsgBox("You must first add AD User to the Console Database before you can Synchronize with Active Directory.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "No User Data")
                Exit Sub

            End If

            If bValue1 = False Then
                ' Reached only when the user table has at least one row.
                ELVETRO.User_Sync()
            End If

        End If

    End Sub

    Private Sub SynchPC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SynchPC.Click
        ' The toolbar button reuses the PC sync by raising mnuSyncPC's Click.
        mnuSyncPC.PerformClick()
    End Sub

    Private Sub SynchUsers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SynchUsers.Click
        ' The toolbar button reuses the user sync by raising mnuSyncUsers's Click.
        mnuSyncUsers.PerformClick()
    End Sub

    Private Sub AddLicenseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddLicenseToolStripMenuItem.Click
        Dim WPMLDLib As New WPMLDLib.WPMLDLib

        ' The license file is checked only after WPM_Lock_Down returns.
        WPMLDLib.WPM_Lock_Down()

        Call Read_License_File()
        ' The close prompt depends only on the flag, so it also appears when bIsLicensed was
        ' already True and the license file is missing.
        If bIsLicensed = True Then
            MsgBox("The console needs to be closed and then reopened for the license to be in effect.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "License Entry")
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Reads the licence state from LicenseFile into the flags; the start of the program and Add
    ''' License both read it here.
    ''' </summary>
    Private Sub Read_License_File()
        Dim BR1 As BinaryReader
        Dim LFV As String

        If File.Exists(LicenseFile) Then
            BFS1 = New FileStream(LicenseFile, FileMode.Open)
            BR1 = New BinaryReader(BFS1)

            ' ReadString expects the length-prefixed format written by BinaryWriter. A value that
            ' is neither LicenseKey nor "Evaluation" leaves all three flags unchanged.
            LFV = BR1.ReadString()

            If LFV = LicenseKey Then
                bIsLicensed = True
                bIsEval = False
                bIsExpired = False
                'Delete the expired marker file since the license is now valid.
                If File.Exists(ExpiredFile) Then
                    File.Delete(ExpiredFile)
                End If

            ElseIf LFV = "Evaluation" Then
                ' The evaluation case leaves bIsExpired untouched and does not delete the expired
                ' marker.
                bIsLicensed = False
                bIsEval = True
            End If
            BR1.Close()
            BFS1.Close()
        End If
    End Sub

    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        ' Example: the first click on Name sorts ascending and shows "v Name". A second click sees
        ' "v ", strips it and shows "^ Name" descending. A third click finds no "v " prefix and
        ' returns to ascending.
        Dim clickedCol As ColumnHeader = Me.ListView1.Columns(e.Column)
        Dim newSortOrder As SortOrder

        ' Determine what the last sort order was and change it.
        If m_SortingColumn Is Nothing Then
            newSortOrder = SortOrder.Ascending
        Else
            ' Se dio clic a una nueva columna. Ordena ascendente.
            If clickedCol.Equals(m_SortingColumn) Then
                If m_SortingColumn.Text.StartsWith("v ") Then
                    newSortOrder = SortOrder.Descending
                Else
                    newSortOrder = SortOrder.Ascending
                End If
            Else
                newSortOrder = SortOrder.Ascending
            End If

            ' Elimina el ordenamiento de la antera columna.
            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)
        End If

        ' Guarda el nuevo ordenamiento de la columna.
        m_SortingColumn = clickedCol

        '  Escribe el ordenamiento
        If newSortOrder = SortOrder.Ascending Then
            ' "v " marks ascending and "^ " marks descending. The next click reads this prefix
            ' back, so changing either string also changes the toggle test above.
            m_SortingColumn.Text = "v " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "^ " & m_SortingColumn.Text
        End If

        ' Crea una nueva instancia del IComparer.
        Me.ListView1.ListViewItemSorter = New ListViewComparer1(e.Column, newSortOrder)
        ' Realiza el ordenamiento.
        Me.ListView1.Sort()
    End Sub

    ''' <summary>
    ''' Works the same way as the ListView1 handler but uses ListViewComparer2. Because
    ''' m_SortingColumn is shared, clicking here after sorting ListView1 strips the prefix from
    ''' ListView1's header and starts this list ascending.
    ''' </summary>
    Private Sub ListView2_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView2.ColumnClick
        Dim clickedCol As ColumnHeader = Me.ListView2.Columns(e.Column)
        Dim newSortOrder As SortOrder

        ' Determine what the last sort order was and change it.
        If m_SortingColumn Is Nothing Then
            newSortOrder = SortOrder.Ascending
        Else
            ' Se dio clic a una nueva columna. Ordena ascendente.
            If clickedCol.Equals(m_SortingColumn) Then
                ' This branch is reached only when the same header of this list is clicked again,
                ' so its prefix decides the toggle.
                If m_SortingColumn.Text.StartsWith("v ") Then
                    newSortOrder = SortOrder.Descending
                Else
                    newSortOrder = SortOrder.Ascending
                End If
            Else
                newSortOrder = SortOrder.Ascending
            End If

            ' Elimina el ordenamiento de la antera columna.
            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)
        End If

        ' Guarda el nuevo ordenamiento de la columna.
        m_SortingColumn = clickedCol

        '  Escribe el ordenamiento
        If newSortOrder = SortOrder.Ascending Then
            ' The prefix is always added after Substring(2) has removed the old one, so a header
            ' never carries two prefixes.
            m_SortingColumn.Text = "v " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "^ " & m_SortingColumn.Text
        End If

        ' Crea una nueva instancia del IComparer.
        Me.ListView2.ListViewItemSorter = New ListViewComparer2(e.Column, newSortOrder)
        ' Realiza el ordenamiento.
        Me.ListView2.Sort()
    End Sub

End Class
