Imports ADODB
Imports System.Windows.Forms
Imports System.Threading

Public Class ScanPCInfo
    ''' <summary>
    ''' These fields hold the values for the machine being scanned. Scan_Machines and
    ''' Get_Service_Pack fill them in, and Update_DB reads them, so only one machine can be in
    ''' progress at a time.
    ''' </summary>
    Friend sComputer As String
    Friend sOS As String
    Friend sSP As String
    Friend sSN As String
    ''' <summary>
    ''' Holds the short date of the scan. Update_DB and the failed-connection path prefix it with
    ''' "Yes-" or "No-" before it is written to field 11 of the matching row.
    ''' </summary>
    Friend sDate As String
    Friend ErrMsg As String
    Friend PCSCANNED As String
    Friend DBLocation As String
    ''' <summary>
    ''' Shared by every Update_DB call. Each call closes it, sets it up again and reopens it rather
    ''' than keeping it open between machines.
    ''' </summary>
    Friend ObjConn As New Connection
    Friend ObjRS As New Recordset
    Friend DataSource As String
    Friend strRequest1 As String = "SELECT * FROM PMDB.[MACHINES]"
    Friend MachineCount As Integer
    Friend MachinesRemaining As Integer
    Friend MachinesSuccessful As Integer
    Friend sWorkingDirectory As String
    ''' <summary>
    ''' Set to the ListView item count right after a row is added, so IndexCounter - 1 is always the
    ''' index of the row for the current machine.
    ''' </summary>
    Friend IndexCounter As Integer
    Friend PC2ScanFile As String
    ''' <summary>
    ''' A one-based VB Collection of names read from Scan.tmp, one entry per line, duplicates kept.
    ''' </summary>
    Friend Machines As New Collection
    Friend TODAYSDATE As Date = Nothing
    ''' <summary>
    ''' Created once with the form. A Thread can be started only once, so the scan can run only once
    ''' per form instance.
    ''' </summary>
    Private oThread As New Threading.Thread(AddressOf Start_Info_scan)

    Private Sub ScanPCInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Load_Defaults()
    End Sub

    Private Sub Load_Defaults()
        ' The scan, started on oThread, sets label, button and ListView properties on the form's
        ' thread (see Start_Info_scan); this setting no longer comes into play.
        Control.CheckForIllegalCrossThreadCalls = False
        ToolStripStatusLabel1.Text = "Welcome to the PC Info Wizard - Page 1"

        sWorkingDirectory = Application.StartupPath
        ' The list of machines to scan comes from this temporary file in the startup folder.
        ' Cancel, Close and FormClosing all delete it.
        PC2ScanFile = sWorkingDirectory & "\Scan.tmp"
        IndexCounter = 0
        TODAYSDATE = Today
        lblSelected.Visible = False
        lblRemaining.Visible = False
        lblSuccessful.Visible = False
        cmdClose.Visible = False

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            ' Stops the worker if it is mid-scan. Errors are ignored so that the temp file is
            ' still deleted and the form still closes.
            If oThread.IsAlive Then
                oThread.Abort()
            End If
        Catch ex As Exception

        End Try
        If System.IO.File.Exists(PC2ScanFile) Then System.IO.File.Delete(PC2ScanFile)
        Me.Close()
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        If TabControl1.SelectedTab Is TabPage1 Then
            TabControl1.SelectedTab = TabPage2
            ToolStripStatusLabel1.Text = "Scanning PC and OS Information - Page 2"

            ' Hiding Next keeps Load_Computer_Names, and so oThread.Start, from running a second
            ' time. A second Start on the same thread would throw.
            cmdNext.Visible = False

            Load_Computer_Names()

        End If
    End Sub

    Private Sub Load_Computer_Names()
        MachineCount = 0
        MachinesRemaining = 0
        MachinesSuccessful = 0
        Dim fileposition As Integer = 0

        If System.IO.File.Exists(PC2ScanFile) Then
            ' Reads the file through file number 1 and takes each whole line as a computer name.
            ' Blank lines become empty entries.
            FileOpen(1, PC2ScanFile, OpenMode.Input)
            Do Until EOF(1)
                Machines.Add(LineInput(1))
            Loop
            FileClose(1)
        Else
            MsgBox("Missing File containing Machine Names to Scan for System Info. Contact Tech Support.", MsgBoxStyle.Critical, "Missing System Scan Data File")
            Me.Close()
        End If

        ' Both counters start at the number of names read. Scan_Machines lowers MachinesRemaining
        ' by one per machine, whatever the outcome.
        MachineCount = Machines.Count
        MachinesRemaining = Machines.Count
        lblSelected.Visible = True
        lblRemaining.Visible = True
        lblSuccessful.Visible = True
        lblSelected.Text = "Machines Selected=" & MachineCount.ToString
        lblRemaining.Text = "Machines Remaining=" & MachinesRemaining.ToString
        lblSuccessful.Text = "Machines Successful=" & MachinesSuccessful.ToString
        Me.Update()


        Cursor.Current = Cursors.WaitCursor

        ' Start_Info_scan, started on the background thread, walks the list on the form's
        ' thread.
        oThread.Start()
    End Sub

    Private Sub Start_Info_scan()
        ' Started on oThread, the job hands itself to the form's thread, the only one that may change the form.
        If InvokeRequired Then Invoke(New MethodInvoker(AddressOf Start_Info_scan)) : Return
        Dim Counter As Integer
        For Counter = 1 To Machines.Count
            Me.sComputer = ""
            Me.sOS = ""
            Me.sSP = ""
            Me.sSN = ""
            ' PCSCANNED must be set before Scan_Machines runs, because Get_Service_Pack builds its
            ' WMI scope from it rather than from a parameter.
            Me.PCSCANNED = Machines(Counter)
            Scan_Machines(Machines(Counter))
            Me.Update()
        Next
    End Sub

    Private Sub Scan_Machines(ByVal PC2Scan As String)
        Dim regOSkey As RegistryKey
        Dim regOSsurvey As RegistryKey
        Dim strKeyPath As String = ""
        Dim OSName As String = ""
        Me.sComputer = PC2Scan
        ' Reformatted for every machine because the previous machine's Update_DB call may already
        ' have added a "Yes-" or "No-" prefix.
        sDate = FormatDateTime(TODAYSDATE, DateFormat.ShortDate)
        MachinesRemaining = MachinesRemaining - 1
        lblRemaining.Text = "Machines Remaining=" & MachinesRemaining.ToString
        ListView1.Items.Add(PC2Scan)
        ' The row's subitems line up with the five columns: 0 name, 1 OS, 2 service pack, 3
        ' serial, 4 status. Example: the third machine gives a count of 3 and a row index of 2.
        IndexCounter = ListView1.Items.Count
        ListView1.Items.Item(IndexCounter - 1).SubItems.Add("")
        ListView1.Items.Item(IndexCounter - 1).SubItems.Add("")
        ListView1.Items.Item(IndexCounter - 1).SubItems.Add("")
        ListView1.Items.Item(IndexCounter - 1).SubItems.Add("Scanning OS")
        ListView1.SelectedItems.Clear()
        ListView1.Items.Item(IndexCounter - 1).Selected = True
        ListView1.Items.Item(IndexCounter - 1).Focused = True
        ListView1.Items.Item(IndexCounter - 1).EnsureVisible()
        ListView1.Select()
        Me.Update()

        Try
            ' Any failure here, such as an unreachable host or a denied registry connection, takes
            ' the early-exit path below. That path does not count the machine as successful.
            regOSkey = RegistryKey.OpenRemoteBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, PC2Scan)
        Catch EX As Exception
            ListView1.Items.Item(IndexCounter - 1).SubItems(1).Text = ""
            ListView1.Items.Item(IndexCounter - 1).SubItems(2).Text = ""
            ListView1.Items.Item(IndexCounter - 1).SubItems(3).Text = ""
            ListView1.Items.Item(IndexCounter - 1).SubItems(4).Text = "Failed to connect"
            Me.Update()
            ' With sDate set to "No-…", Update_DB leaves the OS, service pack and serial fields
            ' of the row untouched and writes only the "No-" date.
            Me.sOS = "Unknown"
            Me.sSP = "Unknown"
            Me.sSN = "Unknown"
            Me.sDate = "No-" & sDate
            Update_DB()
            ' When the last machine fails, this path swaps Cancel for Close and refreshes the
            ' counters, as the success path does.
            If Me.MachinesRemaining = 0 Then
                Me.cmdCancel.Visible = False
                Me.cmdClose.Visible = True
                lblRemaining.Text = "Machines Remaining=" & MachinesRemaining.ToString
                Me.Update()
                lblSuccessful.Text = "Machines Successful=" & MachinesSuccessful.ToString
                Me.Update()
            End If
            Exit Sub
        End Try


        ' Reads the OS product name from the remote registry. An empty result is shown as "Not
        ' Found" and stored as "Unknown".
        regOSsurvey = regOSkey.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion")
        OSName = regOSsurvey.GetValue("ProductName")
        sOS = OSName
        regOSsurvey.Close()
        If sOS = "" Then
            sOS = "Unknown"
            ListView1.Items.Item(IndexCounter - 1).SubItems(1).Text = "Not Found"
            ListView1.Items.Item(IndexCounter - 1).SubItems(4).Text = "Scanning Service Pack"
            Me.Update()
        Else
            ListView1.Items.Item(IndexCounter - 1).SubItems(1).Text = sOS
            ListView1.Items.Item(IndexCounter - 1).SubItems(4).Text = "Scanning Service Pack"
            Me.Update()
        End If
        ' Get_Service_Pack leaves its result in sSP: a major version number, "WMI Access Denied"
        ' or "Unknown". The text is then normalised below.
        Get_Service_Pack()

        ' WMI error text is kept as it is. An empty value or a major version of 0 becomes "Gold
        ' Release". Anything else is prefixed, so a major version of 2 shows as "Service Pack 2".
        If sSP.Contains("WMI") Then
            sSP = sSP
        ElseIf sSP = "" Or sSP = "0" Then
            sSP = "Gold Release"
        ElseIf sSP > "" And Not sSP.Contains("WMI") Then
            sSP = "Service Pack " & sSP
        End If


        ListView1.Items.Item(IndexCounter - 1).SubItems(2).Text = sSP
        ListView1.Items.Item(IndexCounter - 1).SubItems(4).Text = "Scanning System S/N"
        Me.Update()

        ' Reads the BIOS serial over WMI. If there are several instances, the last one wins. Both
        ' the connect failure and the enumeration failure are mapped to the same two fallback
        ' texts.
        Try
            Dim WmiQuery As New System.Management.ManagementObjectSearcher( _
                       "//" & PC2Scan & "\root\CIMV2", _
                       "SELECT * FROM Win32_BIOS")

            Try
                For Each wmio As Management.ManagementObject In WmiQuery.Get
                    sSN = wmio("SerialNumber").ToString
                Next
            Catch ex As Exception
                ErrMsg = ex.Message
                If ErrMsg.Contains("Access is denied") Then sSN = "WMI Access Denied" Else sSN = "Unknown"
            End Try
        Catch ex As Exception
            ErrMsg = ex.Message
            If ErrMsg.Contains("Access is denied") Then sSN = "WMI Access Denied" Else sSN = "Unknown"
        End Try


        ListView1.Items.Item(IndexCounter - 1).SubItems(3).Text = sSN
        Me.Update()


        ListView1.Items.Item(IndexCounter - 1).SubItems(4).Text = "Updating Database"
        Me.Update()
        ' The serial is written even when it is a fallback text, because the registry connected
        ' on this path.
        Update_DB()
        ListView1.Items.Item(IndexCounter - 1).SubItems(4).Text = "Complete"
        Me.Update()

        ' Counts a machine as successful once the registry connection worked, even if the OS name
        ' or the WMI values could not be read.
        MachinesSuccessful = MachinesSuccessful + 1
        lblRemaining.Text = "Machines Remaining=" & MachinesRemaining.ToString
        Me.Update()
        lblSuccessful.Text = "Machines Successful=" & MachinesSuccessful.ToString
        Me.Update()
        ' MachinesRemaining was already lowered at the start of Scan_Machines, so zero here means
        ' this was the last machine. Close then replaces Cancel.
        If Me.MachinesRemaining = 0 Then
            Me.cmdCancel.Visible = False
            Me.cmdClose.Visible = True
            lblRemaining.Text = "Machines Remaining=" & MachinesRemaining.ToString
            Me.Update()
            lblSuccessful.Text = "Machines Successful=" & MachinesSuccessful.ToString
            Me.Update()
        End If
    End Sub

    ''' <summary>
    ''' Queries Win32_OperatingSystem on PCSCANNED. Failures building the searcher and failures
    ''' while enumerating are handled separately but give the same results.
    ''' </summary>
    Private Sub Get_Service_Pack()
        Dim scope As New System.Management.ManagementScope("\\" & PCSCANNED & "\root\CIMV2")
        Dim query As New System.Management.ObjectQuery("SELECT * FROM Win32_OperatingSystem")
        Dim Searcher As System.Management.ManagementObjectSearcher
        Dim QueryInstance As Management.ManagementObject
        Dim Exception1 As Exception
        Dim MException As System.Management.ManagementException

        Try
            Searcher = New System.Management.ManagementObjectSearcher(scope, query)
            ' Seeds sSP with "0" through implicit conversion. If the query returns no instances,
            ' the value stays "0" and is later shown as "Gold Release".
            Me.sSP = 0
            Try
                For Each QueryInstance In Searcher.Get()
                    Me.sSP = QueryInstance("ServicePackMajorVersion")
                Next QueryInstance
            Catch Exception1
                ErrMsg = Exception1.Message
                If ErrMsg.Contains("Access is denied") Then sSP = "WMI Access Denied" Else sSP = "Unknown"
            End Try
        Catch MException
            ErrMsg = MException.Message
            If ErrMsg.Contains("Access is denied") Then sSP = "WMI Access Denied" Else sSP = "Unknown"
        End Try


    End Sub

    ''' <summary>
    ''' Opens pmdb.mdb from the startup folder through the Jet provider. It updates only an existing
    ''' row whose first field equals sComputer and never adds a row, so unknown machines leave the
    ''' database unchanged.
    ''' </summary>
    Private Sub Update_DB()
        Dim Counter As Integer = 0
        DBLocation = sWorkingDirectory & "\pmdb.mdb"
        DataSource = "Data Source=" & DBLocation
        Try
            ' Throws if the connection is not open yet, as on the first call. The error is ignored
            ' so that the properties can be set again.
            ObjConn.Close()
        Catch ex As Exception

        End Try
        With ObjConn
            .ConnectionTimeout = 30
            .CommandTimeout = 30
            .Provider = "Microsoft.Jet.OLEDB.4.0"
            .ConnectionString = DataSource
        End With

        Try
            ObjConn.Open()
            ObjRS.Open(strRequest1, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Database Connection Error")
            If ObjConn.State <> ObjectStateEnum.adStateClosed Then ObjConn.Close()
            Exit Sub
        End Try
        Try
            ObjRS.MoveFirst()
        Catch ex As Exception
            MsgBox("There are no Computers in the database to update.")
        End Try


        ' Counts the rows in the recordset. Counter stays 0 on an empty table, and the update loop
        ' is then skipped.
        Try
            Do Until ObjRS.EOF
                ObjRS.MoveNext()
                Counter = Counter + 1
            Loop
        Catch ex As Exception

        End Try


        ' The "Yes-" prefix is added whenever the registry connected, even with no OS name. The
        ' failed-connection path has already made sDate "No-…".
        If Not sDate.StartsWith("No-") Then sDate = "Yes-" & sDate
        If Counter > 0 Then
            Try
                ObjRS.MoveFirst()
            Catch ex As Exception
                MsgBox("Cannot Open the Connection")
            End Try

            ' A linear search from the first record. On the first match the fields are written and
            ' the loop exits, so duplicate names update only the first row.
            Do Until ObjRS.EOF
                If ObjRS.Fields(0).Value = sComputer Then
                    If sDate.StartsWith("Yes-") Then
                        Try
                            ObjRS.Fields(4).Value = sOS
                        Catch ex As Exception

                        End Try
                        Try
                            ObjRS.Fields(5).Value = sSP
                        Catch ex As Exception

                        End Try
                        Try
                            ObjRS.Fields(6).Value = sSN
                        Catch ex As Exception

                        End Try
                    End If
                    ' Each field write has its own Try, so a failing column does not stop the
                    ' others or the date from being saved.
                    Try
                        ObjRS.Fields(11).Value = sDate
                    Catch ex As Exception

                    End Try
                    Try
                        ObjRS.Update()
                        ObjRS.MoveFirst()
                    Catch ex As Exception

                    End Try
                    Exit Do
                Else
                    ObjRS.MoveNext()
                End If
            Loop
        End If
        ObjConn.Close()

    End Sub

    ''' <summary>
    ''' Runs for every way the form closes, including Me.Close from the Cancel and Close buttons, so
    ''' the temp file is removed here as well.
    ''' </summary>
    Private Sub ScanPCInfo_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If oThread.IsAlive Then
                oThread.Abort()
            End If
        Catch ex As Exception

        End Try
        If System.IO.File.Exists(PC2ScanFile) Then System.IO.File.Delete(PC2ScanFile)
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        If System.IO.File.Exists(PC2ScanFile) Then System.IO.File.Delete(PC2ScanFile)
        Me.Close()
    End Sub
End Class
