Imports System.IO
Imports ADODB
Partial Public Class ProScnFrm
    Inherits System.Windows.Forms.Form

    Private Sub Create_Manifest(ByVal Path2Get As String)
        ' Status text always goes to the last ListView row, so the list must hold at least one row
        ' before this is called.
        Dim iCount As Integer = ListView1.Items.Count
        Dim RoboString As String = ""
        Dim FileMatch As String = ""
        Dim Result As Integer
        Dim ProFile As String
        Dim rArray As Array
        Dim fString As String = ""
        Dim TempFold As String
        Dim TempManifestFile As String
        Dim fsOut As FileStream
        Dim tWriter As StreamWriter
        Dim tNap As String
        Dim q As Integer
        Dim LongRetString As String
        Dim ppcFileinfo As System.IO.FileInfo
        Dim filesize As Long
        cManifest.Clear()
        ManifestFile = sWorkingDirectory & "\ProfManifest.man"
        TempManifestFile = sWorkingDirectory & "\ProfManifest.tmp"
        TempFold = sWorkingDirectory & "\tmp"
        xpdFile = sWorkingDirectory & "\WPMRC.xpd"
        xpdExpand = TempFold & "\Robocopy.exe"
        LongRetString = Path2Get
        ProfileSize = 0
        If Directory.Exists(TempFold) Then
        Else
            Directory.CreateDirectory(TempFold)
        End If
        If File.Exists(ManifestFile) Then
            File.Delete(ManifestFile)
        End If
        If File.Exists(TempManifestFile) Then
            File.Delete(TempManifestFile)
        End If
        ' An existing copy of the tool is reused; otherwise it is copied from xpdFile.
        If File.Exists(xpdExpand) Then
        Else
            File.Copy(xpdFile, xpdExpand)
        End If
        ' The tool runs in list-only mode (/L) with sWorkingDirectory as target, so nothing is
        ' copied. /E descends into subfolders, /XJ skips junctions, /XD excludes Temporary
        ' Internet Files, /FP logs full paths and /LOG writes the listing to ManifestFile.
        RoboString = xpdExpand + " " _
            + Chr(34) + LongRetString + Chr(34) + " " _
            + Chr(34) + sWorkingDirectory + Chr(34) + " " _
            + "/E /R:1 /W:1 /XJ /XD " + Chr(34) + "Temporary Internet Files" + Chr(34) _
            + " /L /V /FP /LOG:" + Chr(34) + ManifestFile + Chr(34)

        ' Shell waits for the process to end; only a zero result is treated as a created manifest.
        Result = Shell(RoboString, AppWinStyle.Hide, True)
        If Result = 0 Then
            ListView1.Items.Item(iCount - 1).SubItems(2).Text = "Manifest Created"
            Update()
        Else
            ListView1.Items.Item(iCount - 1).SubItems(2).Text = "Manifest Failed"
            Update()
            ' The tool is deleted before the tmp folder because Directory.Delete without the
            ' recursive flag removes only an empty folder.
            If File.Exists(xpdExpand) Then
                File.Delete(xpdExpand)
            End If
            If Directory.Exists(TempFold) Then
                System.IO.Directory.Delete(TempFold)
            End If
            If File.Exists(ManifestFile) Then
                File.Delete(ManifestFile)
            End If
            If File.Exists(TempManifestFile) Then
                File.Delete(TempManifestFile)
            End If
            bManifestComplete = False
            Exit Sub
        End If
        ListView1.Items.Item(iCount - 1).SubItems(2).Text = "Verifying Manifest"
        Update()
        ' Removing the tool here empties tmp, so the non-recursive folder delete further down can
        ' succeed.
        If File.Exists(xpdExpand) Then
            File.Delete(xpdExpand)
        End If
        'Create a FileStream
        fsOut = New FileStream(TempManifestFile, FileMode.Create)
        'Create a StreamWriter, which will take care of streaming string data for us
        tWriter = New StreamWriter(fsOut)
        ' File number 1 is also used by Update_DB and Clean_DB, so these reads must not overlap.
        FileOpen(1, ManifestFile, OpenMode.Input)
        Do Until EOF(1)
            FileMatch = LineInput(1)
            ' A retry-limit error in the log means some file could not be reached, so the manifest
            ' is marked incomplete and the method stops.
            If FileMatch.Contains("ERROR: RETRY LIMIT EXCEEDED") Then
                bManifestComplete = False
                FileClose(1)
                tWriter.Close()
                fsOut.Close()
                Return
            End If
            ' Only "New File" lines name files; headers and other log lines are skipped.
            If FileMatch.Contains("New File") Then
                ProFile = FileMatch
                ' Splitting on a double backslash isolates a UNC path. A line ending in
                ' "\\srv\share\a.txt" gives two parts, and "\\" plus the second part rebuilds
                ' "\\srv\share\a.txt". A local path gives one part and a line with two UNC paths
                ' gives three; either case marks the manifest invalid.
                rArray = Split(ProFile, "\\")
                If rArray.Length = 2 Then
                    tWriter.WriteLine("\\" + rArray(1))
                    cManifest.Add("\\" + rArray(1))
                Else
                    ListView1.Items.Item(iCount - 1).SubItems(2).Text = "Invalid Manifest File"
                    Update()
                    bManifestComplete = False
                    FileClose(1)
                    tWriter.Close()
                    fsOut.Close()
                    Return
                End If
            End If
        Loop
        ' The temporary file holds only the extracted paths and replaces the raw log as
        ' ManifestFile.
        FileClose(1)
        tWriter.Close()
        fsOut.Close()
        If File.Exists(ManifestFile) Then
            File.Delete(ManifestFile)
        End If
        If File.Exists(TempManifestFile) Then
            File.Move(TempManifestFile, ManifestFile)
        End If
        If Directory.Exists(TempFold) Then
            System.IO.Directory.Delete(TempFold)
        End If
        ListView1.Items.Item(iCount - 1).SubItems(2).Text = "Manifest Complete"
        Update()
        bManifestComplete = True
        ListView1.Items.Item(iCount - 1).SubItems(2).Text = "Scanning Profile Filesystem"
        Update()
        lblStat.Text = ""
        lblStat.Visible = True
        ' Sizes come from cManifest rather than the file; entries removed since the listing are
        ' skipped by File.Exists.
        For q = 1 To cManifest.Count()
            fString = cManifest(q)
            ' The upper-cased copy makes the TEMP and Temporary Internet Files checks
            ' case-insensitive, while fString keeps the original case for file access.
            tNap = UCase(cManifest(q))
            If File.Exists(fString) Then
                If tNap.Contains("\TEMP\") Then
                Else
                    If tNap.Contains("\TEMPORARY INTERNET FILES\") Then
                    Else
                        If File.Exists(fString) Then
                            lblStat.Text = "Scanning - " + fString
                            Update()
                            ppcFileinfo = New FileInfo(fString)
                            ' Any exception here ends the scan with ProfileSize left at the sum so
                            ' far. When the message names a missing path, an unreachable network
                            ' path or an invalid connection, ProfileSize is zeroed and
                            ' bLostConnection is set instead.
                            Try
                                filesize = ppcFileinfo.Length
                                ProfileSize = ProfileSize + filesize
                            Catch ex As Exception
                                If UCase(ex.Message).Contains(UCase("find a part of the path")) Then
                                    ProfileSize = 0
                                    bLostConnection = True
                                    ListView1.Items.Item(iCount - 1).SubItems(2).Text = "Connection Lost"
                                    Update()
                                    Exit Sub
                                Else
                                    If UCase(ex.Message).Contains(UCase("network path was not found")) Then
                                        ProfileSize = 0
                                        bLostConnection = True
                                        ListView1.Items.Item(iCount - 1).SubItems(2).Text = "Connection Lost"
                                        Update()
                                        Exit Sub
                                    Else
                                        If UCase(ex.Message).Contains(UCase("no longer valid")) Then
                                            ProfileSize = 0
                                            bLostConnection = True
                                            ListView1.Items.Item(iCount - 1).SubItems(2).Text = "Connection Lost"
                                            Update()
                                            Exit Sub
                                        End If
                                    End If
                                End If
                                Exit Sub
                            End Try
                            ppcFileinfo = Nothing
                            filesize = 0
                        End If
                    End If
                End If
            End If
        Next
        ' Both manifest files are removed after the scan, so only cManifest and ProfileSize remain
        ' as results.
        If File.Exists(ManifestFile) Then
            File.Delete(ManifestFile)
        End If
        If File.Exists(TempManifestFile) Then
            File.Delete(TempManifestFile)
        End If
        lblStat.Text = ""
        lblStat.Visible = False
    End Sub

    ''' <summary>
    ''' Replaces the table rows for every profile in TempFile: rows whose second field matches a
    ''' profile name are deleted, then one new row is added per file line. Each line's values sit at
    ''' the same index across fourteen parallel collections.
    ''' </summary>
    Private Sub Update_DB()


        Dim ThisLine, BackArray As Array
        Dim tempClient, tempOS As Collection
        Dim tempSlowProfile, tempTime, tempBackupSize As Collection
        Dim tempSize, tempClockSize, tempNewClock As Collection
        Dim tempBackupDate, tempLogoutTime, tempBackupStatus As Collection
        Dim txtTempLine As String
        Dim txtSize, txtBackupDate As String
        Dim DBProblem As Boolean
        Dim NumberProf As Integer
        Dim mCount As Integer
        Dim tempPNAME, tempUsername As New Collection
        Dim tempBackupType As Collection
        tempBackupType = New Collection
        tempOS = New Collection
        tempBackupStatus = New Collection
        tempSize = New Collection
        tempBackupSize = New Collection
        tempTime = New Collection
        tempClient = New Collection
        tempSlowProfile = New Collection
        tempBackupDate = New Collection
        tempClockSize = New Collection
        tempNewClock = New Collection
        tempLogoutTime = New Collection
        DBProblem = False
        NumberProf = 0
        mCount = 0
        If File.Exists(TempFile) Then
            ToolStripStatusLabel1.Text = "Updating Database Profiles..."
            FileOpen(1, TempFile, OpenMode.Input)
            Do Until EOF(1)
                txtTempLine = LineInput(1)
                ' Values 0 to 13 are read by position; a line with fewer than fourteen values
                ' makes the indexing throw.
                ThisLine = Split(txtTempLine, ";")
                tempPNAME.Add(ThisLine(0))
                tempUsername.Add(ThisLine(1))
                tempBackupType.Add(ThisLine(2))
                tempOS.Add(ThisLine(3))
                tempBackupStatus.Add(ThisLine(4))

                ' An empty size becomes "0.00" and an empty client becomes "Unknown"; all other
                ' values are stored as read.
                If ThisLine(5) = "" Then
                    txtSize = "0.00"
                Else
                    txtSize = ThisLine(5)
                End If
                tempSize.Add(txtSize)
                tempBackupSize.Add(ThisLine(6))
                tempTime.Add(ThisLine(7))
                If ThisLine(8) = "" Then
                    tempClient.Add("Unknown")
                Else
                    tempClient.Add(ThisLine(8))
                End If
                tempSlowProfile.Add(ThisLine(9))
                tempBackupDate.Add(ThisLine(10))
                tempClockSize.Add(ThisLine(11))
                tempNewClock.Add(ThisLine(12))
                tempLogoutTime.Add(ThisLine(13))

                NumberProf = NumberProf + 1
            Loop
            FileClose(1)
            ' An empty or missing work file leaves the database untouched and the connection
            ' unopened.
            If NumberProf = 0 Then
                Exit Sub
            End If

            ToolStripProgressBar1.Minimum = 0
            ' The bar takes one step per profile, advanced after each added row.
            ToolStripProgressBar1.Maximum = NumberProf
            ToolStripProgressBar1.Step = 1
            ToolStripProgressBar1.Visible = True
            Update()

            With ObjConn
                .ConnectionTimeout = 30
                .CommandTimeout = 30
                .Provider = "Microsoft.Jet.OLEDB.4.0"
                .ConnectionString = DataSource
            End With
            ObjConn.Open()
            ObjRS.Open(strRequest3, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            ' MoveFirst throws on an empty recordset; DBProblem then skips the delete pass and
            ' goes straight to adding rows.
            Try
                ObjRS.MoveFirst()
            Catch ex As Exception
                DBProblem = True
            End Try
            If DBProblem = False Then
                Try
                    ObjRS.MoveFirst()
                Catch exc As Exception
                End Try
                ' For each profile name, the recordset is scanned from its first row for a row
                ' whose second field matches.
                For mCount = 1 To tempPNAME.Count
                    Try
                        ObjRS.MoveFirst()
                    Catch exp As Exception
                    End Try
                    Do While ObjRS.EOF = False
                        If ObjRS.Fields(1).Value = tempPNAME(mCount) Then
                            ObjRS.Delete(AffectEnum.adAffectCurrent)
                            ObjRS.Update()
                            ' After a deletion, mCount is set to 0 so Next resumes at the first
                            ' profile. The pass repeats until a full sweep over all names deletes
                            ' nothing, which also removes duplicate rows for one name.
                            mCount = 0
                            Exit Do
                        Else
                            ObjRS.MoveNext()
                        End If
                    Loop
                Next
                ' Setting DBProblem here sends the non-empty case into the add step too, so both
                ' paths end with the new rows added.
                DBProblem = True
            End If
            If DBProblem = True Then

                For mCount = 1 To tempPNAME.Count
                    Try
                        ObjRS.AddNew()
                    Catch exc As Exception
                        MsgBox(exc.Message)
                        Exit Sub
                    End Try
                    ' Fields 1 to 14 take the fourteen file values in order; field 0 is never
                    ' written here.
                    ObjRS.Fields(1).Value = tempPNAME(mCount)
                    ObjRS.Fields(2).Value = tempUsername(mCount)
                    ObjRS.Fields(3).Value = tempBackupType(mCount)
                    ObjRS.Fields(4).Value = tempOS(mCount)
                    ObjRS.Fields(5).Value = tempBackupStatus(mCount)
                    ObjRS.Fields(6).Value = tempSize(mCount)
                    ObjRS.Fields(7).Value = tempBackupSize(mCount)
                    ObjRS.Fields(8).Value = tempTime(mCount)
                    ObjRS.Fields(9).Value = tempClient(mCount)
                    ObjRS.Fields(10).Value = tempSlowProfile(mCount)
                    ' An empty backup date stores a fixed placeholder. Otherwise only the text
                    ' before the first space is kept, so "A B" stores "A", and a value with no
                    ' space leaves field 11 unset.
                    If tempBackupDate(mCount) = "" Then
                        ObjRS.Fields(11).Value = "1/1/1900 12:00:00 AM"
                    Else
                        txtBackupDate = tempBackupDate(mCount)
                        BackArray = Split(txtBackupDate, " ")
                        If BackArray.Length > 1 Then
                            ObjRS.Fields(11).Value = BackArray(0)
                        End If
                    End If
                    ObjRS.Fields(12).Value = tempClockSize(mCount)

                    ObjRS.Fields(13).Value = tempNewClock(mCount)
                    ObjRS.Fields(14).Value = tempLogoutTime(mCount)

                    ' A failed update shows the message and asks the form to close.
                    Try
                        ObjRS.Update()
                    Catch exc As Exception
                        MsgBox(exc.Message, MsgBoxStyle.Critical, "Error updating Profiles Table")
                        Me.Close()
                    End Try
                    ToolStripProgressBar1.PerformStep()
                    Update()
                Next
            End If
            ToolStripProgressBar1.Visible = False
            ObjRS.Close()
            ObjConn.Close()
        End If
    End Sub
    ''' <summary>
    ''' Deletes every table row whose second field matches a profile name in ProfileCountFile. It
    ''' uses the same restart-on-delete pass as Update_DB but adds nothing back.
    ''' </summary>
    Private Sub Clean_DB()

        Dim ThisLine As Array
        Dim txtTempLine As String
        Dim DBProblem As Boolean
        Dim mCount As Integer
        Dim tempName, tempUsername, tempOS As Collection
        Dim tempStatus As Collection
        tempName = New Collection
        tempUsername = New Collection
        tempOS = New Collection
        tempStatus = New Collection
        DBProblem = False

        ToolStripStatusLabel1.Text = "Updating Database Profiles..."
        If File.Exists(ProfileCountFile) Then
            FileOpen(1, ProfileCountFile, OpenMode.Input)
            Do Until EOF(1)
                txtTempLine = LineInput(1)
                ThisLine = Split(txtTempLine, ",")
                tempName.Add(ThisLine(0))
                tempUsername.Add(ThisLine(1))
                tempOS.Add(ThisLine(2))
                ' The status value is "Yes-" plus the third value, so "X" becomes "Yes-X".
                tempStatus.Add("Yes-" + ThisLine(2))
            Loop
            FileClose(1)
            ' An empty file skips opening the connection.
            If tempName.Count > 0 Then
                With ObjConn
                    .ConnectionTimeout = 30
                    .CommandTimeout = 30
                    .Provider = "Microsoft.Jet.OLEDB.4.0"
                    .ConnectionString = DataSource
                End With
                ObjConn.Open()
                ObjRS.Open(strRequest3, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                Try
                    ObjRS.MoveFirst()
                Catch ex As Exception
                    ' An empty recordset has nothing to delete, so the delete pass is skipped.
                    DBProblem = True
                End Try
                If DBProblem = False Then
                    Try
                        ObjRS.MoveFirst()
                    Catch exc As Exception
                    End Try
                    For mCount = 1 To tempName.Count
                        Try
                            ObjRS.MoveFirst()
                        Catch exp As Exception
                        End Try
                        Do While ObjRS.EOF = False
                            If ObjRS.Fields(1).Value = tempName(mCount) Then
                                ObjRS.Delete(AffectEnum.adAffectCurrent)
                                ObjRS.Update()
                                ' As in Update_DB, restarting at the first name after each
                                ' deletion repeats the pass until no row matches any name.
                                mCount = 0
                                Exit Do
                            Else
                                ObjRS.MoveNext()
                            End If
                        Loop
                    Next
                    DBProblem = True
                End If
                ObjRS.Close()
                ObjConn.Close()
            End If
        End If
    End Sub

End Class
