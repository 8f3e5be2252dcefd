Imports System.IO
Imports ADODB
''' <summary>
''' Runs a three-page wizard whose middle page executes a blocking pipeline on the UI thread: an
''' Active Directory scan, a duplicate check, a group load and a machine load into the local Access
''' database. Load_Defaults must run first, on form load, because every file path, the connection
''' string and the machine query come from it. After the scan call, the load file in the startup
''' folder must exist and begin with a non-empty line. The duplicate check must leave a flag file
''' behind. The shared ObjConn and ObjRS are opened and closed by Load_Groups and then reopened by
''' cmdStart_Click, so those two calls must keep that order. Each step reports through a status
''' label and icon pair, and most failures hide the later steps and leave Close as the only button.
''' </summary>
Public Class AdPCWiz
    Private sWorkingDirectory As String
    Private LoadFile As String
    Private LoadFileBackup As String
    Private ManualLoadFile As String
    Private FlagFile As String
    Private TempFile As String
    Private GroupFile As String
    Private RawFile As String
    Private TODAYSDATE As Date = Nothing
    Private DBLocation As String
    ''' <summary>
    ''' Shared by cmdStart_Click and Load_Groups; each one opens it with the Jet provider against
    ''' the database in the startup folder and closes it when done, so the same object is reused
    ''' across steps.
    ''' </summary>
    Private ObjConn As New ADODB.Connection
    ''' <summary>
    ''' The single recordset used first for the GROUPS inserts and then for the MACHINES inserts; it
    ''' must be closed before it is opened on the next query.
    ''' </summary>
    Private ObjRS As New ADODB.Recordset
    Private DataSource As String
    Private strRequest As String
    Private bFileExists As Boolean
    Private bProcessList As Boolean
    Private bDBLoad As Boolean
    ''' <summary>
    ''' Load_Defaults must run here, before any button can be clicked, since every handler builds
    ''' its paths from sWorkingDirectory.
    ''' </summary>
    Private Sub AdPCWiz_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Load_Defaults()
    End Sub
    Private Sub Load_Defaults()
        ' Every file the wizard reads, deletes or loads images from is resolved against the
        ' executable's folder, not the current directory.
        sWorkingDirectory = Application.StartupPath
        LoadFile = sWorkingDirectory & "\Load.cfg"
        LoadFileBackup = sWorkingDirectory & "\Load.bak"
        GroupFile = sWorkingDirectory & "\Grps.cfg"
        RawFile = sWorkingDirectory & "\Mach.cfg"
        TempFile = sWorkingDirectory & "\MTemp.tmp"
        FlagFile = sWorkingDirectory & "\complete.flg"
        DBLocation = sWorkingDirectory & "\pmdb.mdb"
        ' The provider is set separately on the connection, so only the data source part is kept
        ' here.
        DataSource = "Data Source=" & DBLocation
        ' Selects every row so the recordset can be opened updatable and new rows appended with
        ' AddNew.
        strRequest = "SELECT * FROM PMDB.[MACHINES]"
        ToolStripStatusLabel1.Text = "Welcome to the Add PC Wizard-Page 1"
        TODAYSDATE = Today
        ' Page 1 has nothing to go back to, and the status box and Close button appear only once a
        ' scan has been started.
        cmdBack.Visible = False
        gbAddStatus.Visible = False
        cmdClose.Visible = False
        bFileExists = False
        bProcessList = False
        bDBLoad = False
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Closes only on an explicit Yes from the confirmation dialog; any other result leaves the
        ' wizard open on its current page.
        Dim CancelADPCWizF As New CancelADPCWiz
        CancelADPCWizF.ShowDialog()
        If CancelADPCWizF.DialogResult = Windows.Forms.DialogResult.Yes Then
            Me.Close()
        Else
            Exit Sub
        End If
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Dim CheckDups As New WPMDBDup.WMPDBChkDup
        Dim FlagFile, ChkDateString As String
        Dim FlagFileExists As Boolean
        FlagFile = sWorkingDirectory & "\complete.flg"
        ChkDateString = ""
        FlagFileExists = False
        ' Next is disabled on page 2 until cmdStart_Click finishes a successful load and
        ' re-enables it, so the scan cannot be skipped.
        If Me.TabControl1.SelectedTab Is Me.TabPage1 Then
            Me.TabControl1.SelectedTab = Me.TabPage2
            cmdBack.Visible = True
            cmdNext.Enabled = False
            ToolStripStatusLabel1.Text = "Add all computers from Active Directory-Page 2"
            Exit Sub
        End If
        ' Moving to the final page removes Back and Cancel and relabels Next, so the following
        ' click falls through to the Finish branch below.
        If Me.TabControl1.SelectedTab Is Me.TabPage2 Then
            Me.TabControl1.SelectedTab = Me.TabPage4
            cmdBack.Visible = False
            cmdNext.Enabled = True
            cmdNext.Text = "&Finish"
            cmdCancel.Visible = False
            ToolStripStatusLabel1.Text = "Add PC Wizard Complete-Page 3"
            Exit Sub
        End If
        ' The text check ties closing to the relabel done above; each branch before it exits, so
        ' one click advances only one page.
        If Me.TabControl1.SelectedTab Is Me.TabPage4 And cmdNext.Text = "&Finish" Then
            Me.Close()
        End If
    End Sub

    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        ' Back acts only on page 2, because page 4 hides the button. It resets every status label
        ' and icon so that a later return to page 2 shows a fresh, unstarted scan.
        If Me.TabControl1.SelectedTab Is Me.TabPage2 Then
            Me.TabControl1.SelectedTab = Me.TabPage1
            cmdBack.Visible = False
            cmdNext.Enabled = True
            gbAddStatus.Visible = False
            lblStat1B.Text = "Pending"
            lblStat2B.Text = "Pending"
            lblStat3B.Text = "Pending"
            lblStatComplete.Visible = False
            ' The icons are loaded from the startup folder on every call, and a missing png raises
            ' an error out of this handler.
            Load_Image(pb1, sWorkingDirectory & "\NoOp.png")
            Load_Image(pb2, sWorkingDirectory & "\NoOp.png")
            Load_Image(pb3, sWorkingDirectory & "\NoOp.png")
            Load_Image(pbComplete, sWorkingDirectory & "\NoOp.png")
            pbComplete.Visible = False
            ToolStripStatusLabel1.Text = "Welcome to the Add PC Wizard-Page 1"
        End If
    End Sub

    Private Sub Load_Image(ByVal pb As PictureBox, ByVal sFile As String)
        Dim oldImage As System.Drawing.Image = pb.Image
        pb.Image = Image.FromFile(sFile)
        If oldImage IsNot Nothing Then oldImage.Dispose()
    End Sub
    ''' <summary>
    ''' Runs the whole pipeline synchronously: scan, duplicate check, group load, then machine load.
    ''' A step that fails paints its row with the failure icon and returns, so later steps run only
    ''' after the earlier ones have passed their checks.
    ''' </summary>
    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.Click
        Dim myADScan As New WPMADScn.WPMADScn
        Dim CheckDups As New WPMDBDup.WMPDBChkDup
        Dim DataRow As Array
        Dim LoadPCName, FlagFile, ChkDateString As String
        Dim pcnames As New Collection
        Dim pctypes As New Collection
        Dim pcgroups As New Collection
        Dim pcstatus As New Collection
        Dim pcdata As New Collection
        Dim iCnt As Integer = 0
        '================= Clear Variables =============================
        FlagFile = sWorkingDirectory & "\complete.flg"
        ChkDateString = ""
        '==================== Start Scan =============================
        panelAddDB.Visible = False
        Load_Image(pbAddPC, sWorkingDirectory & "\Upload Database.png")
        lblStat1B.Text = "Running"
        lblStat2B.Text = "Pending"
        lblStat3B.Text = "Pending"
        lblStatComplete.Visible = False
        Load_Image(pb1, sWorkingDirectory & "\RunOp.png")
        Load_Image(pb2, sWorkingDirectory & "\NoOp.png")
        Load_Image(pb3, sWorkingDirectory & "\NoOp.png")
        Load_Image(pbComplete, sWorkingDirectory & "\NoOp.png")
        pbComplete.Visible = False
        gbAddStatus.Visible = True
        ' The work below blocks the message loop, so Update is called after each status change to
        ' repaint the form before the next long call.
        Me.Update()
        ' Old output is removed first so that the existence checks after the scan see only files
        ' written during this run; a load file left from an earlier run could otherwise pass as a
        ' successful scan.
        If System.IO.File.Exists(LoadFile) = True Then
            System.IO.File.Delete(LoadFile)
        End If
        If System.IO.File.Exists(GroupFile) = True Then
            System.IO.File.Delete(GroupFile)
        End If
        If System.IO.File.Exists(RawFile) = True Then
            System.IO.File.Delete(RawFile)
        End If
        lblStat1B.Text = "Scanning Active Directory"
        Me.Update()
        Try
            ' Exceptions from the scan are only shown here; success is judged afterwards by
            ' whether the load file exists and has a non-empty first line.
            myADScan.Get_AD_Machines()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        If System.IO.File.Exists(LoadFile) = True Then
            Try
                ' File number 1 is used by every file read in this class, so each open must be
                ' matched by a FileClose before the next read.
                FileOpen(1, LoadFile, OpenMode.Input)
                'False-then read 1st line to determin if file has content
                LoadPCName = LineInput(1)
                ' Any non-empty first line counts as a successful scan. An empty file makes
                ' LineInput fail at the end of the file, which lands in the Catch below with the
                ' same failed display.
                If LoadPCName > "" Then
                    lblStat1B.Text = "Successfull"
                    Load_Image(pb1, sWorkingDirectory & "\GoodOp.png")
                    Me.Update()
                    FileClose(1)
                Else
                    lblStat1B.Text = "Failed"
                    Load_Image(pb1, sWorkingDirectory & "\BadOp.png")
                    Me.Update()
                    MsgBox("Scan of Active Directory Failed. Insure you have rights and can access Active Directory.", MsgBoxStyle.Critical, "Scan of Active Directory Failed")
                    FileClose(1)
                    pb2.Visible = False
                    pb3.Visible = False
                    lblStat2A.Visible = False
                    lblStat2B.Visible = False
                    lblStat3A.Visible = False
                    lblStat3B.Visible = False
                    lblStatComplete.Text = "Operation Failed. Click Close to Continue"
                    Load_Image(pbComplete, sWorkingDirectory & "\BadOp.png")
                    pbComplete.Visible = True
                    lblStatComplete.Visible = True
                    cmdNext.Visible = False
                    cmdBack.Visible = False
                    cmdCancel.Visible = False
                    cmdClose.Visible = True
                    Exit Sub
                End If
            Catch ex As Exception
                lblStat1B.Text = "Failed"
                Load_Image(pb1, sWorkingDirectory & "\BadOp.png")
                Me.Update()
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Scan of Active Directory Failed")
                FileClose(1)
                pb2.Visible = False
                pb3.Visible = False
                lblStat2A.Visible = False
                lblStat2B.Visible = False
                lblStat3A.Visible = False
                lblStat3B.Visible = False
                lblStatComplete.Text = "Operation Failed. Click Close to Continue"
                Load_Image(pbComplete, sWorkingDirectory & "\BadOp.png")
                pbComplete.Visible = True
                lblStatComplete.Visible = True
                cmdNext.Visible = False
                cmdBack.Visible = False
                cmdCancel.Visible = False
                cmdClose.Visible = True
                Exit Sub
            End Try
        Else
            ' Having no load file at all after the scan is treated the same way as an empty one.
            lblStat1B.Text = "Failed"
            Load_Image(pb1, sWorkingDirectory & "\BadOp.png")
            Me.Update()
            MsgBox("Scan of Active Directory Failed. Insure you have rights and Network Access to retrieve Active Directory Information.", MsgBoxStyle.Critical, "Scan of Active Directory Failed")
            FileClose(1)
            pb2.Visible = False
            pb3.Visible = False
            lblStat2A.Visible = False
            lblStat2B.Visible = False
            lblStat3A.Visible = False
            lblStat3B.Visible = False
            lblStatComplete.Text = "Operation Failed. Click Close to Continue"
            Load_Image(pbComplete, sWorkingDirectory & "\BadOp.png")
            pbComplete.Visible = True
            lblStatComplete.Visible = True
            cmdNext.Visible = False
            cmdBack.Visible = False
            cmdCancel.Visible = False
            cmdClose.Visible = True
            Exit Sub
        End If
        lblStat2B.Text = "Scanning Database for Duplicate Computers"
        Load_Image(pb2, sWorkingDirectory & "\RunOp.png")
        Me.Update()
        ' The duplicate check reports only through the flag file: its presence after this call is
        ' the sole success signal, and it is deleted again at the end of a run so it cannot
        ' satisfy the next run.
        CheckDups.Check_For_Duplicates("MACHINES")
        If System.IO.File.Exists(FlagFile) = True Then
            lblStat2B.Text = "Duplicate Scan Complete"
            Load_Image(pb2, sWorkingDirectory & "\GoodOp.png")
            Me.Update()
        Else
            lblStat2B.Text = "Failed Scanning for Duplicates"
            Load_Image(pb2, sWorkingDirectory & "\BadOp.png")
            pb3.Visible = False
            lblStat3A.Visible = False
            lblStat3B.Visible = False
            lblStatComplete.Text = "Operation Failed. Click Close to Continue"
            Load_Image(pbComplete, sWorkingDirectory & "\BadOp.png")
            pbComplete.Visible = True
            lblStatComplete.Visible = True
            Me.Update()
            Exit Sub
        End If
        ' Groups are loaded before machines. Load_Groups opens and closes ObjConn itself and
        ' reuses file number 1, which is free here because the first-line read above closed it.
        Call Load_Groups()
        ' A failed group load has shown its failure and the Close button; the computers are then
        ' not loaded.
        If cmdClose.Visible Then Exit Sub
        lblStat3B.Text = "Loading Computers into Database"
        Load_Image(pb3, sWorkingDirectory & "\RunOp.png")
        Me.Update()
        LoadPCName = ""
        If System.IO.File.Exists(LoadFile) = True Then
            lblStat3B.Text = "Accessing AD Computer Data"
            Me.Update()
            Try
                FileOpen(1, LoadFile, OpenMode.Input)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Error Opening Load File")
                FileClose(1)
                lblStat3B.Text = "Failed to open Load File"
                Load_Image(pb3, sWorkingDirectory & "\BadOp.png")
                Me.Update()
                lblStatComplete.Text = "Operation Failed. Click Close to Continue"
                Load_Image(pbComplete, sWorkingDirectory & "\BadOp.png")
                pbComplete.Visible = True
                lblStatComplete.Visible = True
                cmdNext.Visible = False
                cmdBack.Visible = False
                cmdCancel.Visible = False
                cmdClose.Visible = True
                Exit Sub
            End Try
            lblStat3B.Text = "Reading AD Computer Data"
            Me.Update()
            Try
                ' Each line must carry at least four semicolon-separated fields. For example, the
                ' line PC01;Desktop;SALES;x yields name PC01, type Desktop, group SALES and data
                ' x, with status fixed at 1. A line with fewer fields throws on the index, which
                ' fails the whole read.
                Do While Not EOF(1)
                    LoadPCName = LineInput(1)
                    DataRow = Split(LoadPCName, ";", -1)
                    pcnames.Add(DataRow(0))
                    pctypes.Add(DataRow(1))
                    pcgroups.Add(DataRow(2))
                    pcstatus.Add(1)
                    pcdata.Add(DataRow(3))
                Loop
                FileClose(1)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Error reading Load Data File")
                lblStat3B.Text = "Failed to open Load File"
                Load_Image(pb3, sWorkingDirectory & "\BadOp.png")
                Me.Update()
                FileClose(1)
                lblStatComplete.Text = "Operation Failed. Click Close to Continue"
                Load_Image(pbComplete, sWorkingDirectory & "\BadOp.png")
                pbComplete.Visible = True
                lblStatComplete.Visible = True
                cmdNext.Visible = False
                cmdBack.Visible = False
                cmdCancel.Visible = False
                cmdClose.Visible = True
                Exit Sub
            End Try
            ' Calling Open on an ADODB object that is already open raises an error, so both
            ' objects are closed first; errors from closing objects that are not open are ignored.
            Try
                ObjConn.Close()
            Catch ex As Exception

            End Try
            Try
                ObjRS.Close()
            Catch ex As Exception

            End Try
            '=============== Open Database ===========================
            lblStat3B.Text = "Opening Database"
            ' These properties can be set only while the connection is closed, which the Close
            ' above ensures.
            With ObjConn
                .ConnectionTimeout = 30
                .CommandTimeout = 30
                .Provider = "Microsoft.Jet.OLEDB.4.0"
                .ConnectionString = DataSource
            End With
            Try
                ObjConn.Open()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Database Connection Error")
                lblStat3B.Text = "Failed to open Database Connection"
                Load_Image(pb3, sWorkingDirectory & "\BadOp.png")
                Me.Update()
                lblStatComplete.Text = "Operation Failed. Click Close to Continue"
                Load_Image(pbComplete, sWorkingDirectory & "\BadOp.png")
                pbComplete.Visible = True
                lblStatComplete.Visible = True
                cmdNext.Visible = False
                cmdBack.Visible = False
                cmdCancel.Visible = False
                cmdClose.Visible = True
                Exit Sub
            End Try
            Try
                ' A dynamic cursor with pessimistic locking gives an updatable recordset, which
                ' the AddNew and Update calls below need.
                ObjRS.Open(strRequest, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Database Connection Error")
                lblStat3B.Text = "Failed to open Database Connection"
                Load_Image(pb3, sWorkingDirectory & "\BadOp.png")
                Me.Update()
                lblStatComplete.Text = "Operation Failed. Click Close to Continue"
                Load_Image(pbComplete, sWorkingDirectory & "\BadOp.png")
                pbComplete.Visible = True
                lblStatComplete.Visible = True
                cmdNext.Visible = False
                cmdBack.Visible = False
                cmdCancel.Visible = False
                cmdClose.Visible = True
                Exit Sub
            End Try
            '================= Determin Add or Compare List ==========================
            panelAddDB.Visible = True
            lblStat3B.Visible = False
            Me.Update()
            '================== Load List into Database =========================
            pbar1.Maximum = pcnames.Count
            pbar1.Step = 1
            If pcnames.Count > 0 Then
                ' VB Collection indexes start at 1, so the loop runs from 1 to Count and reads the
                ' five parallel collections at the same index.
                For iCnt = 1 To pcnames.Count
                    lblPCAdd.Text = "Adding-" + pcnames(iCnt)
                    Me.Update()
                    ObjRS.AddNew()
                    Try
                        ' Fields are written by position, so this depends on the MACHINES column
                        ' order: 0 is the name, 1 the type, 2 the group, 9 the status, 10 the data
                        ' and 11 a fixed Unknown. Name, type and group are upper-cased; status and
                        ' data are stored as read.
                        ObjRS.Fields(0).Value = UCase(pcnames(iCnt))
                        ObjRS.Fields(1).Value = UCase(pctypes(iCnt))
                        ObjRS.Fields(2).Value = UCase(pcgroups(iCnt))
                        ObjRS.Fields(9).Value = pcstatus(iCnt)
                        ObjRS.Fields(10).Value = pcdata(iCnt)
                        ObjRS.Fields(11).Value = "Unknown"
                    Catch ex As Exception

                    End Try
                    ' Errors from the field writes and from Update are both swallowed, so one bad
                    ' row does not stop the loop, and the bar still steps for that row.
                    Try
                        ObjRS.Update()
                    Catch ex As Exception

                    End Try
                    pbar1.PerformStep()
                Next
                ObjConn.Close()
                panelAddDB.Visible = False
                lblStat3B.Visible = True
                lblStat3B.Text = "Database Load Completed Successfully"
                Load_Image(pb3, sWorkingDirectory & "\GoodOp.png")
                Me.Update()
            Else
                panelAddDB.Visible = False
                lblStat3B.Text = "No computers to load into the database"
                lblStatComplete.Text = "Click Close to Continue"
                Load_Image(pb3, sWorkingDirectory & "\NoOp.png")
                lblStat3B.Visible = True
                lblStatComplete.Visible = True
                cmdNext.Visible = False
                cmdCancel.Visible = False
                cmdBack.Visible = False
                cmdClose.Visible = True
                Me.Update()
                ObjConn.Close()
                Try
                    If System.IO.File.Exists(FlagFile) = True Then
                        System.IO.File.Delete(FlagFile)
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Error Deleting Flag File")
                    Exit Sub
                End Try
                MsgBox("There are no new computers to add to the PC Profile Manager Database.", MsgBoxStyle.Information, "Database and AD are Synchronized")
                Exit Sub
            End If
            '------------Delete Flag File---------
            Try
                ' Removing the flag file resets the duplicate-check signal for the next run.
                If System.IO.File.Exists(FlagFile) = True Then
                    System.IO.File.Delete(FlagFile)
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Error Deleting Flag File")
                Exit Sub
            End Try
            pbComplete.Visible = True
            lblStatComplete.Visible = True
            Load_Image(pbComplete, sWorkingDirectory & "\GoodOp.png")
            ' Next is re-enabled only here, after a full successful load, which lets the user
            ' reach the final page.
            cmdNext.Enabled = True
            cmdBack.Enabled = False
            cmdCancel.Enabled = False
            Me.Update()
        End If

    End Sub
    ''' <summary>
    ''' Reads every line of the group file into memory, then appends each line as a new GROUPS row,
    ''' upper-cased, in the first field. It opens ObjConn and ObjRS itself and closes the connection
    ''' when done, so cmdStart_Click must reopen both for the machine load.
    ''' </summary>
    Private Sub Load_Groups()
        Dim grplist As New Collection
        Dim GroupRequest As String = "SELECT * FROM PMDB.[GROUPS]"
        Dim i As Integer
        '---------------Determine if Groups File Exists-------------------
        If System.IO.File.Exists(GroupFile) = True Then
            ' Read the File into Data Array
            FileOpen(1, GroupFile, OpenMode.Input)
            ' Reads until the end of the file, so an empty group file gives an empty list and
            ' inserts no rows, yet still reports Group Load Complete.
            Do While EOF(1) = False
                grplist.Add(LineInput(1))
            Loop
            FileClose(1)
            '=============== Open Database ===========================
            lblStat3B.Text = "Opening Database"
            Me.Update()
            With ObjConn
                .ConnectionTimeout = 30
                .CommandTimeout = 30
                .Provider = "Microsoft.Jet.OLEDB.4.0"
                .ConnectionString = DataSource
            End With
            Try
                ObjConn.Open()
                ObjRS.Open(GroupRequest, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Database Connection Error")
                lblStat3B.Text = "Failed to open Database Connection"
                Load_Image(pb3, sWorkingDirectory & "\BadOp.png")
                Me.Update()
                lblStatComplete.Text = "Operation Failed. Click Close to Continue"
                Load_Image(pbComplete, sWorkingDirectory & "\BadOp.png")
                pbComplete.Visible = True
                lblStatComplete.Visible = True
                cmdNext.Visible = False
                cmdBack.Visible = False
                cmdCancel.Visible = False
                cmdClose.Visible = True
                Exit Sub
            End Try
            lblStat3B.Text = "Loading Group Data"
            Me.Update()
            '--------------------Read Data and Insert into Database-------------------------
            For i = 1 To grplist.Count
                ' Failures from AddNew and Update are swallowed per row, so one rejected group
                ' does not stop the rest.
                Try
                    ObjRS.AddNew()
                Catch ex As Exception

                End Try
                ObjRS.Fields(0).Value = UCase(grplist(i))
                Try
                    ObjRS.Update()
                Catch ex As Exception

                End Try
            Next
            ObjConn.Close()
        Else 'Group File Doesn't Exist
            ' A missing group file fails this step with the same failure display used by the other
            ' steps.
            MsgBox("Cannot locate the Groups configuration file.", MsgBoxStyle.Critical, "Missing Groups File")
            lblStat3B.Text = "Failed to locate Groups File"
            Load_Image(pb3, sWorkingDirectory & "\BadOp.png")
            Me.Update()
            lblStatComplete.Text = "Operation Failed. Click Close to Continue"
            Load_Image(pbComplete, sWorkingDirectory & "\BadOp.png")
            pbComplete.Visible = True
            lblStatComplete.Visible = True
            cmdNext.Visible = False
            cmdBack.Visible = False
            cmdCancel.Visible = False
            cmdClose.Visible = True
            Exit Sub
        End If
        lblStat3B.Text = "Group Load Complete"
        Me.Update()
    End Sub

    ''' <summary>
    ''' Close is shown after most failed runs and when there is nothing to load, at which point Next
    ''' and Cancel are hidden.
    ''' </summary>
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
