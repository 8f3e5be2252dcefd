Imports System.IO
Imports ADODB

''' <summary>
''' Holds two routines that filter queued account lists against the local pmdb.mdb Access file. Each
''' opens its own connection and reads column 0 of the chosen table. It then removes matching
''' entries from a text file in the application folder, shows the kept and dropped names, and on
''' success leaves an empty complete.flg behind.
''' </summary>
Public Class WMPDBChkDup

    ''' <summary>
    ''' Table2Check selects both the SQL table and the queue file that is processed: "MACHINES" uses
    ''' Load.cfg, "USERS" uses Users.cfg, and "GROUPS" only moves Grps.cfg aside and back. The steps
    ''' run in a fixed order: clear the old flag and temp file, read the table, back up and read the
    ''' queue file, move it to temp.tmp, compare, rewrite it, show the result dialog, delete
    ''' temp.tmp, write complete.flg. Every failure shows a message box and returns early without
    ''' writing the flag, so a missing flag means the check did not finish.
    ''' </summary>
    Public Sub Check_For_Duplicates(ByVal Table2Check)

        Dim ManComArr As Array
        Dim TblStr As String
        Dim FileExtract As String
        Dim DBFilePath As String
        Dim ADOConnStr As String
        Dim ADOCmdStr As String
        Dim Col() As String
        Dim ADOSearchCMD As String
        Dim ColLoc As Integer
        Dim NoDups As Boolean
        Dim FDup As Boolean
        Dim OutputFilePathLoad As String
        Dim OutputFilePathLoadBAK As String
        Dim OutputFilePathGroups As String
        Dim OutputFilePathUsers As String
        Dim OutputFilePathUsersBK As String
        Dim OutputFilePathTemp As String
        Dim OutputFilePathComplete As String
        Dim WPMDBT As String
        Dim CDUsers As Boolean
        Dim CDGroups As Boolean
        Dim CDMan As Boolean
        Dim ExitLoop As Boolean
        Dim LoadFile As String
        Dim GroupsFile As String
        Dim UsersFile As String
        Dim EntMC As String
        Dim MCOldName As String
        Dim AppPath As String
        Dim MCarr As Collection
        Dim UserArr As Collection
        Dim GrpArr As Collection
        Dim MC2Add As Collection
        Dim Result4Add As Collection
        Dim User2Add As Collection
        Dim Grp2Add As Collection
        Dim MC2Rem As Collection
        Dim User2Rem As Collection
        Dim Grp2Rem As Collection
        Dim OutputFilePathLoadStream As System.IO.FileStream
        Dim OutputFilePathLoadStreamWriter As System.IO.StreamWriter
        Dim MCRowLoc As Integer
        Dim Result0 As Collection
        Dim Result1 As Collection
        Dim DBEmptyMsg As DBEmpty
        Dim FileMoveValue As Integer
        Dim Folder2Create As String
        Dim FolderToEdit As String
        Dim dummy As String
        Dim DBConn As New ADODB.Connection
        Dim DBRecSet As New ADODB.Recordset
        Dim OpenDBerr As ADODB.Error
        Dim GrpMembers As String
        Dim Result2 As New Outputform
        Dim Result3 As Collection
        Dim Result5 As Collection
        Dim BackupLoadFile As String
        Dim TempFile4Move As String
        Dim Result9 As Collection

        MCarr = New Collection
        UserArr = New Collection
        GrpArr = New Collection

        ' MC2Add and Result9 hold the upper-cased first field of each queue line (computers and
        ' users). Result3 holds each whole upper-cased line, and Result4Add collects the entries
        ' found in the database. Result3 and the key collection get one item per line in the same
        ' order, so an index in one names the same line in the other.
        MC2Add = New Collection
        Result9 = New Collection
        Result3 = New Collection
        Result5 = New Collection
        Result4Add = New Collection
        Dim UserOutput As New UsrOutPutForm

        DBEmptyMsg = New DBEmpty
        ' All files are resolved against the executable's folder, so the queue files, backups,
        ' flag and pmdb.mdb must sit beside the program.
        AppPath = Application.StartupPath
        LoadFile = AppPath & "\Load.cfg"
        BackupLoadFile = AppPath & "\Load.bak"
        GroupsFile = AppPath & "\Grps.cfg"
        UsersFile = AppPath & "\Users.cfg"
        OutputFilePathUsersBK = AppPath & "\Users.bak"
        OutputFilePathTemp = AppPath & "\temp.tmp"
        OutputFilePathComplete = AppPath & "\complete.flg"
        ' Table2Check is untyped, so it is converted to String once here, and WPMDBT drives every
        ' later Select Case. Any value other than the three names leaves TblStr unset and matches
        ' none of the processing branches.
        WPMDBT = CType(Table2Check, String)
        'Define table names and location
        Select Case WPMDBT
            Case "MACHINES"
                TblStr = "Computers table"
            Case "USERS"
                TblStr = "Users Table"
            Case "GROUPS"
                TblStr = "AD Groups Table"
        End Select
        FileExtract = AppPath & "\pmdb.mdb"

        'Define ACCESS database push info
        ADOConnStr = "Data Source=" & FileExtract
        ' The table name is inserted in brackets after PMDB., so "MACHINES" gives SELECT * FROM
        ' PMDB.[MACHINES]. Only the first column of each row is used later.
        ADOCmdStr = "SELECT * FROM PMDB.[" & WPMDBT & "]"

        'Initialize local variables
        NoDups = False
        FDup = False
        'Delete the flag file "complete.flg" if exits that was created for user file move.
        Try
            ' complete.flg is removed first, so a flag found after this call can only come from
            ' this run. A failed delete is reported, but processing continues.
            If File.Exists(OutputFilePathComplete) = True Then
                File.Delete(OutputFilePathComplete)
            End If
        Catch err As Exception
            MsgBox(err.Message, MsgBoxStyle.Critical, "Error Deleting No Duplicates Flag File")
        End Try

        Try
            ' temp.tmp must not exist, because File.Move later throws when its destination is
            ' already present.
            If File.Exists(OutputFilePathTemp) = True Then
                File.Delete(OutputFilePathTemp)
            End If
        Catch err As Exception
            MsgBox(err.Message, MsgBoxStyle.Critical, "Error Deleting Temp File")
        End Try

        'Establsh DB connection
        With DBConn
            ' Provider and connection string are set separately; the string carries only the Data
            ' Source path to pmdb.mdb.
            .ConnectionTimeout = 30
            .CommandTimeout = 30
            .Provider = "Microsoft.Jet.OLEDB.4.0"
            .ConnectionString = ADOConnStr
        End With
        'Set and open data recordset

        Try
            ' If either the connection or the recordset fails to open, the call ends before any
            ' file is touched, leaving the queue file as it was and the flag absent.
            DBConn.Open()
            DBRecSet.Open(ADOCmdStr, DBConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
        Catch err As Exception
            MsgBox(err.Message, MsgBoxStyle.Critical, "Failed to Open Connection to Database")
            If DBConn.State = ADODB.ObjectStateEnum.adStateOpen Then DBConn.Close()
            Return
        End Try

        'Load Database values into an array
        Try
            ' MoveFirst raises an error on a recordset with no rows, and any exception here is
            ' taken to mean the table is empty.
            DBRecSet.MoveFirst()
        Catch ex As Exception
            NoDups = True
        End Try

        'March through the record set and add all values to a collection.
        If NoDups = True Then
            ' With an empty table nothing can be a duplicate. The queue file is left unchanged,
            ' the connection is closed, and only the empty flag file is written before returning.
            DBEmptyMsg.Label1.Text = "There are no duplicates in the " & TblStr & "."
            DBEmptyMsg.Label2.Text = "All items will be added to the database."
            DBEmptyMsg.ShowDialog()
            DBConn.Close()
            Try
                ' FileMode.Create makes or truncates complete.flg; the file is written empty and
                ' only its existence matters.
                OutputFilePathLoadStream = New FileStream(OutputFilePathComplete, FileMode.Create)
                OutputFilePathLoadStreamWriter = New StreamWriter(OutputFilePathLoadStream)
            Catch err As Exception
                MsgBox(err.Message, MsgBoxStyle.Critical, "Error creating No Duplicates flag file.")
                If OutputFilePathLoadStreamWriter IsNot Nothing Then OutputFilePathLoadStreamWriter.Close()
                If OutputFilePathLoadStream IsNot Nothing Then OutputFilePathLoadStream.Close()
                Return
            End Try
            OutputFilePathLoadStreamWriter.Close()
            OutputFilePathLoadStream.Close()
            Return
        Else

            ' Each branch reads Fields(0) of every row until EOF into its own collection. The
            ' values are stored as returned, not upper-cased.
            Select Case WPMDBT
                Case "MACHINES"
                    While Not DBRecSet.EOF
                        MCarr.Add(DBRecSet.Fields(0).Value)
                        DBRecSet.MoveNext()
                    End While
                Case "USERS"
                    While Not DBRecSet.EOF
                        UserArr.Add(DBRecSet.Fields(0).Value)
                        DBRecSet.MoveNext()
                    End While
                Case "GROUPS"
                    While Not DBRecSet.EOF
                        GrpArr.Add(DBRecSet.Fields(0).Value)
                        DBRecSet.MoveNext()
                    End While
            End Select
        End If

        ' The connection is closed here, after all rows are copied, so the comparison below works
        ' only on the in-memory collections.
        DBConn.Close()

        'Back up the load file before processing it.
        If WPMDBT = "MACHINES" Then
            ' Errors while refreshing Load.bak are reported but do not stop the check.
            Try
                If File.Exists(BackupLoadFile) = True Then
                    File.Delete(BackupLoadFile)
                End If
                File.Copy(LoadFile, BackupLoadFile)
            Catch err As Exception
                MsgBox(err.Message, MsgBoxStyle.Critical, "Error Deleting or copying Computer Backup File")
            End Try
            'Import machine name file.
            Try
                ' File number 1 is the legacy VB file handle used by EOF, LineInput and FileClose
                ' below. The USERS branch opens the same number, which works because only one
                ' branch runs per call.
                FileOpen(1, LoadFile, OpenMode.Input)
            Catch err As Exception
                MsgBox(err.Message, MsgBoxStyle.Critical, "Error opening Load File for DB Duplicate Read")
                Return
            End Try
        End If

        ' Index 0 of the Split result is the first ";"-separated field, so "pc01;Lab" yields the
        ' key "PC01".
        MCRowLoc = 0

        If WPMDBT = "USERS" Then
            Try
                ' Users.bak is replaced by a fresh copy of Users.cfg before the file is read. Copy
                ' errors are reported, but processing continues.
                If File.Exists(OutputFilePathUsersBK) = True Then
                    File.Delete(OutputFilePathUsersBK)
                    File.Copy(UsersFile, OutputFilePathUsersBK)
                Else
                    File.Copy(UsersFile, OutputFilePathUsersBK)
                End If
            Catch err As Exception
                MsgBox(err.Message, MsgBoxStyle.Critical, "Error Deleting or copying User Backup File")
            End Try
            Try
                FileOpen(1, UsersFile, OpenMode.Input)
            Catch err As Exception
                MsgBox(err.Message, MsgBoxStyle.Critical, "Error opening User File for DB Duplicate Read")
                Return
            End Try
        End If

        Select Case WPMDBT
            Case "MACHINES"

                'Read values from Machine Name load file into array
                Try
                    While EOF(1) = False
                        ' A line "pc01;Lab" is stored twice: as "PC01;LAB" in Result3 for
                        ' rewriting and as "PC01" in MC2Add for comparison. The rewritten file
                        ' therefore comes out entirely upper-cased.
                        EntMC = LineInput(1)
                        Result3.Add(UCase(EntMC))
                        ManComArr = Split(EntMC, ";")
                        MC2Add.Add(UCase(ManComArr(MCRowLoc)))
                    End While
                    ' File number 1 is closed on both the normal and error paths, so the same file
                    ' can be moved and recreated next.
                    FileClose(1)
                Catch err As Exception
                    MsgBox(err.Message, MsgBoxStyle.Critical, "Error reading Data File for Duplicate Comparison.")
                    FileClose(1)
                    Return
                End Try
            Case "USERS"

                'Read values from User Load file into array
                Try
                    While EOF(1) = False
                        EntMC = LineInput(1)
                        Result3.Add(UCase(EntMC))
                        ManComArr = Split(EntMC, ";")
                        ' Same pairing as for computers: Result9 takes the upper-cased key and
                        ' Result3 the upper-cased line, at matching positions.
                        Result9.Add(UCase(ManComArr(MCRowLoc)))
                    End While
                    FileClose(1)
                Catch err As Exception
                    MsgBox(err.Message, MsgBoxStyle.Critical, "Error reading Data File for Duplicate Comparison.")
                    FileClose(1)
                    Return
                End Try
            Case "GROUPS"

        End Select

        'Move files in check dups to append with "temp.tmp"
        Select Case WPMDBT
            Case "MACHINES"
                Try
                    If File.Exists(LoadFile) = True Then
                        ' The queue file is moved rather than copied so it can be recreated from
                        ' scratch below. temp.tmp keeps the original content until the end of the
                        ' call.
                        File.Move(LoadFile, OutputFilePathTemp)
                    End If
                Catch err As Exception
                    MsgBox(err.Message, MsgBoxStyle.Critical, "Error moving Load File to Temp File")
                    Return
                End Try
            Case "USERS"
                Try
                    If File.Exists(UsersFile) = True Then
                        File.Move(UsersFile, OutputFilePathTemp)
                    End If
                Catch err As Exception
                    MsgBox(err.Message, MsgBoxStyle.Critical, "Error moving User File to Temp File")
                    Return
                End Try
            Case "GROUPS"
                Try
                    If File.Exists(GroupsFile) = True Then
                        File.Move(GroupsFile, OutputFilePathTemp)
                    End If
                Catch err As Exception
                    MsgBox(err.Message, MsgBoxStyle.Critical, "Error moving Group File to Temp File")
                    Return
                End Try

        End Select

        'Compare array members to check for duplicates.
        Select Case WPMDBT
            Case "MACHINES"
                ' For each database value, the queue keys are scanned in order. The first equal
                ' key is moved to Result4Add, and that position is removed from both MC2Add and
                ' Result3. Example: the table holds "PC02" and the queue lines are "pc01;a" and
                ' "pc02;b". At z = 2 the match removes "PC02" and "PC02;B", leaving "PC01;A" to be
                ' written back.
                For i = 1 To MCarr.Count
                    For z = 1 To MC2Add.Count
                        If MC2Add.Count > 0 Then
                            ' The database value, as stored, is compared with the upper-cased key
                            ' taken from the queue line.
                            If MCarr.Item(i) = MC2Add.Item(z) Then
                                Result4Add.Add(MC2Add.Item(z))
                                ' Result3 is indexed by the same z as MC2Add. Both removals must
                                ' happen together, or later matches would drop the wrong line from
                                ' the rewritten file.
                                Result3.Remove(z)
                                MC2Add.Remove(z)
                                FDup = True
                                ' Exit For ends the scan after one removal, so the loop bound,
                                ' fixed when the loop began, never runs past the shrunken
                                ' collection. Each database value therefore drops at most one
                                ' queue entry.
                                Exit For
                            End If
                        Else
                            Exit For
                        End If
                    Next
                    FDup = False
                Next
                'Output the collection to name load file
                Try
                    ' Load.cfg is recreated empty and then filled with the surviving lines; if
                    ' every line was a duplicate, it stays empty.
                    OutputFilePathLoadStream = New FileStream(LoadFile, FileMode.Create)
                    OutputFilePathLoadStreamWriter = New StreamWriter(OutputFilePathLoadStream)
                Catch err As Exception
                    MsgBox(err.Message, MsgBoxStyle.Critical, "Error creating Load File")
                    If OutputFilePathLoadStreamWriter IsNot Nothing Then OutputFilePathLoadStreamWriter.Close()
                    If OutputFilePathLoadStream IsNot Nothing Then OutputFilePathLoadStream.Close()
                    Return
                End Try

                If Result3.Count > 0 Then
                    For x = 1 To Result3.Count
                        OutputFilePathLoadStreamWriter.WriteLine(Result3.Item(x))
                    Next
                End If

                ' When every entry was dropped, Load.bak is overwritten from temp.tmp, so the
                ' original list survives the deletion of temp.tmp below.
                If Result3.Count = 0 Then
                    If File.Exists(BackupLoadFile) = True Then
                        File.Delete(BackupLoadFile)
                    End If
                    File.Copy(OutputFilePathTemp, BackupLoadFile)
                End If

                OutputFilePathLoadStreamWriter.Close()
                OutputFilePathLoadStream.Close()

                'Create a listing of computers to be added and removed to collections
                Result2.Label1.Text = MC2Add.Count.ToString() & " computers to be added"
                ' The dialog reports counts after filtering: MC2Add holds what will be added
                ' (ListBox1), and Result4Add holds what was dropped (ListBox2).
                Result2.Label2.Text = Result4Add.Count.ToString() & " computers NOT to be added"
                'Add computers to be added.
                For NoADD = 1 To MC2Add.Count
                    Result2.ListBox1.Items.Add(MC2Add.Item(NoADD))
                Next
                'Add computers to be removed.
                For NoRem = 1 To Result4Add.Count
                    Result2.ListBox2.Items.Add(Result4Add.Item(NoRem))
                Next
                ' ShowDialog blocks until the user closes the form, so temp.tmp is deleted and the
                ' flag written only afterward.
                Result2.ShowDialog()
                'Delete the Temp file.
                Try
                    ' A failure deleting temp.tmp returns before the flag is created, so the check
                    ' is not marked complete while the temp file remains.
                    If File.Exists(OutputFilePathTemp) = True Then
                        File.Delete(OutputFilePathTemp)
                    End If
                Catch err As Exception
                    MsgBox(err.Message, MsgBoxStyle.Critical, "Error Deleting Temp File")
                    Return
                End Try
                'Make Output File to mark completion of duplicate check for Computer Account Enable
                Try
                    ' complete.flg is written last and left empty; it marks that the computer
                    ' queue has been filtered.
                    OutputFilePathLoadStream = New FileStream(OutputFilePathComplete, FileMode.Create)
                    OutputFilePathLoadStreamWriter = New StreamWriter(OutputFilePathLoadStream)
                Catch err As Exception
                    MsgBox(err.Message, MsgBoxStyle.Critical, "Unable to create Flag File")
                    If OutputFilePathLoadStreamWriter IsNot Nothing Then OutputFilePathLoadStreamWriter.Close()
                    If OutputFilePathLoadStream IsNot Nothing Then OutputFilePathLoadStream.Close()
                    Return
                End Try
                OutputFilePathLoadStreamWriter.Close()
                OutputFilePathLoadStream.Close()
            Case "USERS"
                ' The user branch repeats the computer comparison with UserArr against Result9,
                ' removing the matching position from Result9 and Result3 together.
                For i = 1 To UserArr.Count
                    For z = 1 To Result9.Count
                        If Result9.Count > 0 Then
                            If UserArr.Item(i) = Result9.Item(z) Then
                                Result4Add.Add(Result9.Item(z))
                                Result3.Remove(z)
                                Result9.Remove(z)
                                FDup = True
                                Exit For
                            End If
                        Else
                            Exit For
                        End If
                    Next
                    FDup = False
                Next
                'Output the collection to name load file
                Try
                    ' Users.cfg is recreated from the surviving upper-cased lines in their
                    ' original order.
                    OutputFilePathLoadStream = New FileStream(UsersFile, FileMode.Create)
                    OutputFilePathLoadStreamWriter = New StreamWriter(OutputFilePathLoadStream)
                Catch err As Exception
                    MsgBox(err.Message, MsgBoxStyle.Critical, "Error creating User Load File")
                    If OutputFilePathLoadStreamWriter IsNot Nothing Then OutputFilePathLoadStreamWriter.Close()
                    If OutputFilePathLoadStream IsNot Nothing Then OutputFilePathLoadStream.Close()
                    Return
                End Try

                If Result3.Count > 0 Then
                    For x = 1 To Result3.Count
                        OutputFilePathLoadStreamWriter.WriteLine(Result3.Item(x))
                    Next
                End If

                ' When every user was dropped, Users.bak is overwritten from temp.tmp so the
                ' pre-filter list is kept.
                If Result3.Count = 0 Then
                    If File.Exists(OutputFilePathUsersBK) = True Then
                        File.Delete(OutputFilePathUsersBK)
                    End If
                    File.Copy(OutputFilePathTemp, OutputFilePathUsersBK)
                End If

                OutputFilePathLoadStreamWriter.Close()
                OutputFilePathLoadStream.Close()

                ' UsrOutPutForm shows the same split as the computer dialog: the remaining Result9
                ' keys as additions and Result4Add as excluded.
                UserOutput.Label1.Text = Result9.Count.ToString() & " users to be added"
                UserOutput.Label2.Text = Result4Add.Count.ToString() & " users NOT to be added"
                'Add account names to be added.
                For NoADD = 1 To Result9.Count
                    UserOutput.ListBox1.Items.Add(Result9.Item(NoADD))
                Next
                'Add account names to be removed.
                For NoRem = 1 To Result4Add.Count
                    UserOutput.ListBox2.Items.Add(Result4Add.Item(NoRem))
                Next
                UserOutput.ShowDialog()
                'Delete the Temp file.
                Try
                    If File.Exists(OutputFilePathTemp) = True Then
                        File.Delete(OutputFilePathTemp)
                    End If
                Catch err As Exception
                    MsgBox(err.Message, MsgBoxStyle.Critical, "Error Deleting Temp File")
                    Return
                End Try
                'Make Output File to mark completion of duplicate check for User Account Enable
                Try
                    ' The flag is created only after the dialog closes and temp.tmp is gone.
                    OutputFilePathLoadStream = New FileStream(OutputFilePathComplete, FileMode.Create)
                    OutputFilePathLoadStreamWriter = New StreamWriter(OutputFilePathLoadStream)
                Catch err As Exception
                    MsgBox(err.Message, MsgBoxStyle.Critical, "Unable to create Flag File")
                    If OutputFilePathLoadStreamWriter IsNot Nothing Then OutputFilePathLoadStreamWriter.Close()
                    If OutputFilePathLoadStream IsNot Nothing Then OutputFilePathLoadStream.Close()
                    Return
                End Try
                OutputFilePathLoadStreamWriter.Close()
                OutputFilePathLoadStream.Close()

            Case "GROUPS"
                ' Groups are not compared: Grps.cfg goes back as it was, so the group list is kept.
                If File.Exists(OutputFilePathTemp) = True Then File.Move(OutputFilePathTemp, GroupsFile)
        End Select

    End Sub

    ''' <summary>
    ''' Filters MLoad.cfg against column 0 of whichever table Table2Check names, using MTemp.tmp as
    ''' the holding file. The table name only selects the query; the file, dialog and messages are
    ''' the same for every table. The steps and failure returns mirror Check_For_Duplicates, but no
    ''' backup file is made.
    ''' </summary>
    Public Sub Check_Manual_Duplicates(ByVal Table2Check)

        Dim ManComArr As Array
        Dim TblStr As String
        Dim FileExtract As String
        Dim DBFilePath As String
        Dim ADOConnStr As String
        Dim ADOCmdStr As String
        Dim Col() As String
        Dim ADOSearchCMD As String
        Dim ColLoc As Integer
        Dim NoDups As Boolean
        Dim FDup As Boolean
        Dim OutputFilePathLoad As String
        Dim OutputFilePathLoadBAK As String
        Dim OutputFilePathGroups As String
        Dim OutputFilePathUsers As String
        Dim OutputFilePathUsersBK As String
        Dim OutputFilePathTemp As String
        Dim OutputFilePathComplete As String
        Dim WPMDBT As String
        Dim CDUsers As Boolean
        Dim CDGroups As Boolean
        Dim CDMan As Boolean
        Dim ExitLoop As Boolean
        Dim LoadFile As String
        Dim GroupsFile As String
        Dim UsersFile As String
        Dim EntMC As String
        Dim MCOldName As String
        Dim AppPath As String
        Dim MCarr As Collection
        Dim Result7 As Collection
        Dim GroupMembers As Collection
        Dim MC2Add As Collection
        Dim Result4Add As Collection
        Dim User2Add As Collection
        Dim Grp2Add As Collection
        Dim MC2Rem As Collection
        Dim User2Rem As Collection
        Dim Grp2Rem As Collection
        Dim OutputFilePathLoadStream As System.IO.FileStream
        Dim OutputFilePathLoadStreamWriter As System.IO.StreamWriter
        Dim MCRowLoc As Integer
        Dim Result0 As Collection
        Dim Result1 As Collection
        Dim DBEmptyMsg As DBEmpty
        Dim FileMoveValue As Integer
        Dim Folder2Create As String
        Dim FolderToEdit As String
        Dim dummy As String
        Dim DBConn As New ADODB.Connection
        Dim DBRecSet As New ADODB.Recordset
        Dim OpenDBerr As ADODB.Error
        Dim GrpMembers As String
        Dim Result2 As New Outputform
        Dim TempFile As String
        Dim TempFile4Rename As String


        DBEmptyMsg = New DBEmpty
        MCarr = New Collection
        Result7 = New Collection
        GroupMembers = New Collection

        Result4Add = New Collection

        AppPath = Application.StartupPath
        ' MLoad.cfg and MTemp.tmp are separate from the files of Check_For_Duplicates, but
        ' complete.flg is shared, so either routine clears and sets the same flag.
        LoadFile = AppPath & "\MLoad.cfg"
        TempFile = AppPath & "\MTemp.tmp"
        OutputFilePathComplete = AppPath & "\complete.flg"
        WPMDBT = CType(Table2Check, String)
        'Define database location
        FileExtract = AppPath & "\pmdb.mdb"

        'Define ACCESS database push info
        ADOConnStr = "Data Source=" & FileExtract
        ' Table2Check goes straight into the bracketed table name, so any table in pmdb.mdb can be
        ' checked.
        ADOCmdStr = "SELECT * FROM PMDB.[" & WPMDBT & "]"

        'Initialize local variables
        NoDups = False
        FDup = False

        Dim ColNum As Integer = 0
        Dim RowNum As Integer = 0

        'Delete the flag file "complete.flg" if exits that was created for user file move.
        Try
            If File.Exists(OutputFilePathComplete) = True Then
                File.Delete(OutputFilePathComplete)
            End If
        Catch err As Exception
            MsgBox(err.Message, MsgBoxStyle.Critical, "Error Deleting No Duplicates Flag File")
        End Try

        Try
            If File.Exists(TempFile) = True Then
                File.Delete(TempFile)
            End If
        Catch err As Exception
            MsgBox(err.Message, MsgBoxStyle.Critical, "Error Deleting Temp File")
        End Try

        'Establsh DB connection
        With DBConn
            .ConnectionTimeout = 30
            .CommandTimeout = 30
            .Provider = "Microsoft.Jet.OLEDB.4.0"
            .ConnectionString = ADOConnStr
        End With
        'Set and open data recordset
        DBConn.Open()
        ' Errors from opening the connection or recordset reach the caller. Nothing has been
        ' written at that point apart from the earlier deletions of the flag and temp file.
        Try
            DBRecSet.Open(ADOCmdStr, DBConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
        Catch
            DBConn.Close()
            Throw
        End Try

        'Load Database values into an array
        Try
            ' An exception from MoveFirst again stands for an empty table.
            DBRecSet.MoveFirst()
        Catch ex As Exception
            NoDups = True
        End Try

        'Create if condition to notifiy User that no duplicates in the DataBase if True
        'March through the record set and add all values to a collection.
        If NoDups = True Then
            ' The raw table name appears in the message. The queue file is left untouched, and
            ' only the flag is written.
            DBEmptyMsg.Label1.Text = "There are no duplicates in the " & WPMDBT & "."
            DBEmptyMsg.Label2.Text = "All items will be added to the database."
            DBEmptyMsg.ShowDialog()
            DBConn.Close()
            Try
                OutputFilePathLoadStream = New FileStream(OutputFilePathComplete, FileMode.Create)
                OutputFilePathLoadStreamWriter = New StreamWriter(OutputFilePathLoadStream)
            Catch err As Exception
                MsgBox(err.Message, MsgBoxStyle.Critical, "Error creating No Duplicates flag file.")
                If OutputFilePathLoadStreamWriter IsNot Nothing Then OutputFilePathLoadStreamWriter.Close()
                If OutputFilePathLoadStream IsNot Nothing Then OutputFilePathLoadStream.Close()
                Return
            End Try
            OutputFilePathLoadStreamWriter.Close()
            OutputFilePathLoadStream.Close()
            Return
        Else
            While Not DBRecSet.EOF
                ' Every row's first column is collected whatever the table, without upper-casing.
                MCarr.Add(DBRecSet.Fields(0).Value)
                DBRecSet.MoveNext()
            End While
        End If
        DBConn.Close()

        Try
            ' Uses the same legacy file number 1 as the other routine. A missing MLoad.cfg ends
            ' the call before the flag is written.
            FileOpen(1, LoadFile, OpenMode.Input)
        Catch err As Exception
            MsgBox(err.Message, MsgBoxStyle.Critical, "Error opening Manual Entry Load File for DB Duplicate Read")
            Return
        End Try

        ColNum = 0
        'Read values from Machine Name load file into array
        Try
            While EOF(1) = False
                EntMC = LineInput(1)
                ' GroupMembers keeps each whole upper-cased line and Result7 its first field,
                ' index for index, so removing position z from both drops one line.
                GroupMembers.Add(UCase(EntMC))
                ManComArr = Split(EntMC, ";")
                Result7.Add(UCase(ManComArr(ColNum)))
            End While
            FileClose(1)
        Catch err As Exception
            MsgBox(err.Message, MsgBoxStyle.Critical, "Error reading Data File for Duplicate Comparison.")
            FileClose(1)
            Return
        End Try

        'Move LoadFile to Tempfile
        Try
            If File.Exists(LoadFile) = True Then
                ' Moving MLoad.cfg out requires MTemp.tmp to be absent, which the earlier delete
                ' ensures. The original content stays there until the dialog closes.
                File.Move(LoadFile, TempFile)
            End If
        Catch err As Exception
            MsgBox(err.Message, MsgBoxStyle.Critical, "Error moving Load File to Temp File")
            Return
        End Try

        'Compare array members to check for duplicates.
        For i = 1 To MCarr.Count
            ' Same first-match scan as the automatic check: each table value removes at most one
            ' queue entry, and Exit For stops before the loop bound can exceed the shrunken count.
            For z = 1 To Result7.Count
                If Result7.Count > 0 Then
                    If MCarr.Item(i) = Result7.Item(z) Then
                        Result4Add.Add(Result7.Item(z))
                        GroupMembers.Remove(z)
                        ' Removing the same z from GroupMembers and Result7 keeps the rewritten
                        ' lines in step with the remaining keys.
                        Result7.Remove(z)
                        FDup = True
                        Exit For
                    End If
                Else
                    Exit For
                End If
            Next
            FDup = False
        Next
        'Output the collection to name load file
        Try
            ' MLoad.cfg is recreated from the remaining lines; with no survivors it is left empty.
            OutputFilePathLoadStream = New FileStream(LoadFile, FileMode.Create)
            OutputFilePathLoadStreamWriter = New StreamWriter(OutputFilePathLoadStream)
        Catch err As Exception
            MsgBox(err.Message, MsgBoxStyle.Critical, "Error creating Load File")
            If OutputFilePathLoadStreamWriter IsNot Nothing Then OutputFilePathLoadStreamWriter.Close()
            If OutputFilePathLoadStream IsNot Nothing Then OutputFilePathLoadStream.Close()
            Return
        End Try

        If GroupMembers.Count > 0 Then
            For x = 1 To GroupMembers.Count
                OutputFilePathLoadStreamWriter.WriteLine(GroupMembers.Item(x))
            Next
        End If

        OutputFilePathLoadStreamWriter.Close()
        OutputFilePathLoadStream.Close()

        'Create a listing of computers to be added and removed to collections
        Result2.Label1.Text = Result7.Count.ToString() & " computers to be added"
        ' Labels and lists come from Result7 (to add) and Result4Add (dropped); the text says
        ' computers whatever table was checked.
        Result2.Label2.Text = Result4Add.Count.ToString() & " computers NOT to be added"
        'Add computers to be added.
        For NoADD = 1 To Result7.Count
            Result2.ListBox1.Items.Add(Result7.Item(NoADD))
        Next
        'Add computers to be removed.
        For NoRem = 1 To Result4Add.Count
            Result2.ListBox2.Items.Add(Result4Add.Item(NoRem))
        Next
        ' The dialog is modal, so cleanup and the flag wait until it is closed.
        Result2.ShowDialog()
        'Delete the Temp file.
        Try
            If File.Exists(TempFile) = True Then
                File.Delete(TempFile)
            End If
        Catch err As Exception
            MsgBox(err.Message, MsgBoxStyle.Critical, "Error Deleting Temp File")
            Return
        End Try
        'Make Output File to mark completion of duplicate check for Computer Account Enable
        Try
            ' The empty flag is written only when every earlier step in this routine has
            ' succeeded.
            OutputFilePathLoadStream = New FileStream(OutputFilePathComplete, FileMode.Create)
            OutputFilePathLoadStreamWriter = New StreamWriter(OutputFilePathLoadStream)
        Catch err As Exception
            MsgBox(err.Message, MsgBoxStyle.Critical, "Unable to create Flag File")
            If OutputFilePathLoadStreamWriter IsNot Nothing Then OutputFilePathLoadStreamWriter.Close()
            If OutputFilePathLoadStream IsNot Nothing Then OutputFilePathLoadStream.Close()
            Return
        End Try
        OutputFilePathLoadStreamWriter.Close()
        OutputFilePathLoadStream.Close()

    End Sub

End Class
