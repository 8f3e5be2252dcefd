Imports ADODB
Imports System.IO
Imports WPMADScn


''' <summary>
''' Runs a three-page wizard that reconciles computer names from a directory scan with the MACHINES
''' table of a local Access database. Pressing Next on the first page calls Scan_AD. Scan_AD runs
''' the external scanner, then calls Load_From_File, Load_From_Database and Compare_Data in that
''' order, and checks the flag each one sets before going on. Compare_Data strips every name found
''' in both sources, which leaves ADMachines holding names to add and DBMachines holding names to
''' remove. Pressing Next again calls Show_Results, which writes those changes and fills the two
''' result lists. The form-level connection and recordset are reused by every database step, so each
''' step opens and closes them in turn.
''' </summary>
Public Class PCSync

    'File variables. Defaults to this working directory
    Dim sWorkingDirectory As String
    ''' <summary>
    ''' Scan_AD judges whether the scanner succeeded by whether this file exists afterwards and has
    ''' a non-empty first line. Both Scan_AD and Load_From_File read it through file number 1.
    ''' </summary>
    Dim LoadFile As String
    Dim LoadFileBackup As String
    Dim ManualLoadFile As String
    Dim FlagFile As String
    Dim TempFile As String
    Dim GroupFile As String
    Dim RawFile As String
    'Dates
    Dim TODAYSDATE As Date = Nothing
    'Database Location
    Dim DBLocation As String
    ''' <summary>
    ''' The connection and recordset are shared by Load_From_Database, Update_Database_Add and
    ''' Update_Database_Remove. Each step sets the connection properties and opens it again, so a
    ''' step must leave both objects closed or the next Open raises an error.
    ''' </summary>
    Dim ObjConn As New Connection
    Dim ObjRS As New Recordset
    Dim DataSource As String
    ''' <summary>
    ''' strRequest1 (MACHINES) is used by all three database steps. strRequest2 (PROFILES) is used
    ''' only by the removal step.
    ''' </summary>
    Dim strRequest1 As String
    Dim strRequest2 As String
    Dim strRequest3 As String

    'Collections
    Dim DBMachines As New Collection
    ''' <summary>
    ''' These four collections are parallel: item n of each comes from the same load-file line.
    ''' Every Remove must use the same index on all four, or names stop lining up with their path,
    ''' group and added values.
    ''' </summary>
    Dim ADMachines As New Collection
    Dim ADPath As New Collection
    Dim ADGroup As New Collection
    Dim ADAdded As New Collection

    'Flags
    Dim bFileExists As Boolean
    ''' <summary>
    ''' bADLoad, bDBLoad and bCompared are set by Load_From_File, Load_From_Database and
    ''' Compare_Data. Scan_AD reads them right after each call to decide whether to carry on.
    ''' </summary>
    Dim bProcessList As Boolean
    Dim bADLoad As Boolean
    Dim bDBLoad As Boolean
    Dim bCompared As Boolean


    Private Sub PCSync_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        'Initiate variables
        Load_Defaults()

    End Sub

    ''' <summary>
    ''' Every path is built from Application.StartupPath. The database, the scan output files and
    ''' the status images must therefore sit beside the executable.
    ''' </summary>
    Private Sub Load_Defaults()
        'Default Variables
        sWorkingDirectory = Application.StartupPath
        LoadFile = sWorkingDirectory & "\Load.cfg"
        LoadFileBackup = sWorkingDirectory & "\Load.bak"
        GroupFile = sWorkingDirectory & "\Grps.cfg"
        RawFile = sWorkingDirectory & "\Mach.cfg"
        TempFile = sWorkingDirectory & "\MTemp.tmp"
        FlagFile = sWorkingDirectory & "\complete.flg"
        'Database Location
        DBLocation = sWorkingDirectory & "\pmdb.mdb"

        'Adding Source to the Database Location
        DataSource = "Data Source=" & DBLocation
        'SQL Queries for the database
        strRequest1 = "SELECT * FROM PMDB.[MACHINES]"
        strRequest2 = "SELECT * FROM PMDB.[PROFILES]"
        strRequest3 = "SELECT * FROM PMDB.[GROUPS]"
        'ToolStripStatusLabel's default text
        ToolStripStatusLabel1.Text = "Welcome to the AD Computer Synchronization Wizard-Page 1"
        'Get today's date
        TODAYSDATE = Today()
        'Hide Close Button
        cmdClose.Visible = False
        'Set initial Flag Values
        bFileExists = False
        bProcessList = False
        bADLoad = False
        bDBLoad = False
        bCompared = False

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The selected tab decides what Next does. From page 1 it scans and compares. From page 2 it
    ''' calls Show_Results, and only that call changes the database. From page 3 it closes the form.
    ''' </summary>
    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click

        If TabControl1.SelectedTab Is TabPage1 Then
            'Switch to page 2
            TabControl1.SelectedTab = TabPage2
            'Start to Scan Active Directory
            Scan_AD()

        ElseIf TabControl1.SelectedTab Is TabPage2 Then
            'Switch to page 3
            TabControl1.SelectedTab = TabPage3
            'Comparison is complete; now either delete or add
            'Change cmdNext.Text to Finish; Finish button closes the form
            cmdNext.Text = "&Finish"
            Show_Results()
        ElseIf TabControl1.SelectedTab Is TabPage3 Then
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' Drives the scan page. Each stage updates its status label and picture and calls Me.Update so
    ''' the label and picture are repainted at once. On any failure it hides Next and Cancel, shows
    ''' Close, and returns.
    ''' </summary>
    Private Sub Scan_AD()
        Dim sLine As String
        Dim oResult As WPMADScn.WPMADScn = New WPMADScn.WPMADScn
        'Run Scan of AD
        lblStat1B.Text = "Running"
        lblStat2B.Text = "Pending"
        lblStat3B.Text = "Pending"
        lblStatComplete.Visible = False
        pb1.Image = Image.FromFile(sWorkingDirectory & "\RunOp.png")
        pb2.Image = Image.FromFile(sWorkingDirectory & "\NoOp.png")
        pb3.Image = Image.FromFile(sWorkingDirectory & "\NoOp.png")
        pbComplete.Image = Image.FromFile(sWorkingDirectory & "\NoOp.png")
        pbComplete.Visible = False
        Me.Update()
        ' Old output files are deleted first, so a LoadFile found after the scanner call can only
        ' come from this run.
        If File.Exists(LoadFile) Then
            File.Delete(LoadFile)
        End If
        If File.Exists(GroupFile) Then
            File.Delete(GroupFile)
        End If
        If File.Exists(RawFile) Then
            File.Delete(RawFile)
        End If
        
        cmdNext.Enabled = False
        cmdCancel.Visible = False
        lblStat1B.Text = "Scanning Active Directory"
        Me.Update()
        ' A scanner exception is only shown to the user. The outcome is decided by the LoadFile
        ' checks below.
        Try
            oResult.Get_AD_Machines()
        Catch exp As Exception
            MsgBox(exp.Message)
        End Try
        If File.Exists(LoadFile) Then
            Try
                FileOpen(1, LoadFile, OpenMode.Input)
                'Read the first line from LoadFile
                sLine = LineInput(1)
                ' A plain string comparison, true for any first line with at least one character.
                ' This only proves the file is not blank; the full format is checked in
                ' Load_From_File.
                If sLine > "" Then
                    'Check to see if the log is empty
                    lblStat1B.Text = "Successfull"
                    pb1.Image = Image.FromFile(sWorkingDirectory & "\GoodOp.png")
                    Me.Update()
                    'Close File
                    FileClose(1)
                Else
                    lblStat1B.Text = "Failed"
                    pb1.Image = Image.FromFile(sWorkingDirectory & "\BadOp.png")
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
                    pbComplete.Image = Image.FromFile(sWorkingDirectory & "\BadOp.png")
                    pbComplete.Visible = True
                    lblStatComplete.Visible = True
                    cmdNext.Visible = False
                    cmdCancel.Visible = False
                    cmdClose.Visible = True
                    Exit Sub
                End If
            Catch exp As Exception
                lblStat1B.Text = "Failed"
                pb1.Image = Image.FromFile(sWorkingDirectory & "\BadOp.png")
                Me.Update()
                MsgBox(exp.Message, MsgBoxStyle.Critical, "Scan of Active Directory Failed")
                FileClose(1)
                pb2.Visible = False
                pb3.Visible = False
                lblStat2A.Visible = False
                lblStat2B.Visible = False
                lblStat3A.Visible = False
                lblStat3B.Visible = False
                lblStatComplete.Text = "Operation Failed. Click Close to Continue"
                pbComplete.Image = Image.FromFile(sWorkingDirectory & "\BadOp.png")
                pbComplete.Visible = True
                lblStatComplete.Visible = True
                cmdNext.Visible = False
                cmdCancel.Visible = False
                cmdClose.Visible = True
                Exit Sub
            End Try

        Else
            ' Reached when the scanner produced no LoadFile at all.
            lblStat1B.Text = "Failed"
            pb1.Image = Image.FromFile(sWorkingDirectory & "\BadOp.png")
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
            pbComplete.Image = Image.FromFile(sWorkingDirectory & "\BadOp.png")
            pbComplete.Visible = True
            lblStatComplete.Visible = True
            cmdNext.Visible = False
            cmdCancel.Visible = False
            cmdClose.Visible = True
            Exit Sub
        End If
        lblStat2B.Text = "Loading Information"
        pb2.Image = Image.FromFile(sWorkingDirectory & "\RunOp.png")
        Me.Update()
        'Read From AD Load File
        lblStat2B.Text = "Loading AD Machines"
        Me.Update()
        ' Runs only after the first line has been checked. Load_From_File parses every line and
        ' sets bADLoad.
        Load_From_File()
        If bADLoad = False Then
            cmdNext.Visible = False
            cmdClose.Visible = True
            Exit Sub
        End If
        'Read From Database
        If bADLoad = True Then
            lblStat2B.Text = "Loading Console Machines"
            Me.Update()
            Load_From_Database()
        End If
        If bDBLoad = False Then
            cmdNext.Visible = False
            cmdClose.Visible = True
            Exit Sub
        End If
        If bDBLoad = True Then
            lblStat2B.Text = "Information Loaded"
            pb2.Image = Image.FromFile(sWorkingDirectory & "\GoodOp.png")
            Me.Update()
            lblStat3B.Text = "Synchronizing Database and AD Info"
            pb3.Image = Image.FromFile(sWorkingDirectory & "\RunOp.png")
            Me.Update()
            Compare_Data()
        End If
        If bCompared = False Then
            lblStat3B.Text = "Comparison Failed"
            pb3.Image = Image.FromFile(sWorkingDirectory & "\BadOp.png")
            lblStatComplete.Text = "Operation Failed. Click Close to Continue"
            pbComplete.Image = Image.FromFile(sWorkingDirectory & "\BadOp.png")
            pbComplete.Visible = True
            lblStatComplete.Visible = True
            cmdNext.Visible = False
            cmdCancel.Visible = False
            cmdClose.Visible = True
            Exit Sub

        End If

        If bCompared = True Then
            lblStat3B.Text = "Comparison Completed"
            pb3.Image = Image.FromFile(sWorkingDirectory & "\GoodOp.png")
            Me.Update()
            ' Both collections are empty only when every scanned name matched a database row, so
            ' nothing would be added or removed and Next stays hidden.
            If (ADMachines.Count = 0) And (DBMachines.Count = 0) Then
                lblStatComplete.Text = "Synchronization Complete-No Changes Made"
                pbComplete.Image = Image.FromFile(sWorkingDirectory & "\GoodOp.png")
                pbComplete.Visible = True
                lblStatComplete.Visible = True
                cmdNext.Visible = False
                cmdCancel.Visible = False
                cmdClose.Visible = True
                Me.Update()
                Exit Sub
            ElseIf (ADMachines.Count > 0) Or (DBMachines.Count > 0) Then
                lblStatComplete.Text = "Synchronization Complete-Changes Made"
                pbComplete.Image = Image.FromFile(sWorkingDirectory & "\GoodOp.png")
                pbComplete.Visible = True
                lblStatComplete.Visible = True
                cmdNext.Visible = True
                cmdNext.Enabled = True
                cmdCancel.Visible = False
                cmdClose.Visible = False
                Me.Update()
                Exit Sub
            End If

        End If
    End Sub
    ''' <summary>
    ''' Each line is upper-cased and split on semicolons. For example, "pc01;ou=a;grp;x" gives the
    ''' four parts PC01, OU=A, GRP and X, which go into ADMachines, ADPath, ADGroup and ADAdded at
    ''' the same index.
    ''' </summary>
    Private Sub Load_From_File()
        'Read the load file into the AD collections
        Dim sMachine As String
        Dim uMachine As Array
        If File.Exists(LoadFile) Then
            FileOpen(1, LoadFile, OpenMode.Input)
            Do While Not EOF(1)
                sMachine = UCase(LineInput(1))
                uMachine = Split(sMachine, ";")
                ' Exactly four parts are required. A line with a missing or extra semicolon splits
                ' into three or five parts and fails the whole load.
                If uMachine.Length = 4 Then
                    ADMachines.Add(uMachine(0))
                    ADPath.Add(uMachine(1))
                    ADGroup.Add(uMachine(2))
                    ADAdded.Add(uMachine(3))
                Else
                    FileClose(1)
                    lblStat2B.Text = "Failed"
                    pb2.Image = Image.FromFile(sWorkingDirectory & "\BadOp.png")
                    Me.Update()
                    MsgBox("Invalid AD Scan Information. Insure you have rights and Network Access to retrieve Active Directory Information.", MsgBoxStyle.Critical, "Invalid AD Information")
                    pb3.Visible = False
                    lblStat3A.Visible = False
                    lblStat3B.Visible = False
                    lblStatComplete.Text = "Operation Failed. Click Close to Continue"
                    pbComplete.Image = Image.FromFile(sWorkingDirectory & "\BadOp.png")
                    pbComplete.Visible = True
                    lblStatComplete.Visible = True
                    cmdNext.Visible = False
                    cmdCancel.Visible = False
                    cmdClose.Visible = True
                    ' Scan_AD checks this flag right after the call and stops the wizard when it
                    ' is False.
                    bADLoad = False
                    Exit Sub
                End If
            Loop
            FileClose(1)
        Else
            lblStat2B.Text = "Failed"
            pb2.Image = Image.FromFile(sWorkingDirectory & "\BadOp.png")
            Me.Update()
            MsgBox("Invalid AD Scan Information. Insure you have rights and Network Access to retrieve Active Directory Information.", MsgBoxStyle.Critical, "Invalid AD Information")
            pb3.Visible = False
            lblStat3A.Visible = False
            lblStat3B.Visible = False
            lblStatComplete.Text = "Operation Failed. Click Close to Continue"
            pbComplete.Image = Image.FromFile(sWorkingDirectory & "\BadOp.png")
            pbComplete.Visible = True
            lblStatComplete.Visible = True
            cmdNext.Visible = False
            cmdCancel.Visible = False
            cmdClose.Visible = True
            bADLoad = False
            Exit Sub
        End If
        ' Reached only when every line parsed into four parts.
        bADLoad = True
    End Sub
    ''' <summary>
    ''' Opens the Jet database at DBLocation and copies column 0 of every MACHINES row into
    ''' DBMachines. bDBLoad is set False on any failure and True only after both objects are closed
    ''' again.
    ''' </summary>
    Private Sub Load_From_Database()
        With ObjConn
            .ConnectionTimeout = 30
            .CommandTimeout = 30
            .Provider = "Microsoft.Jet.OLEDB.4.0"
            .ConnectionString = DataSource
        End With
        Try
            ObjConn.Open()
        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Database Connection Error")
            lblStat2B.Text = "Failed to open Database Connection"
            pb2.Image = Image.FromFile(sWorkingDirectory & "\BadOp.png")
            Me.Update()
            lblStatComplete.Text = "Operation Failed. Click Close to Continue"
            pbComplete.Image = Image.FromFile(sWorkingDirectory & "\BadOp.png")
            pbComplete.Visible = True
            lblStatComplete.Visible = True
            cmdNext.Visible = False
            cmdCancel.Visible = False
            cmdClose.Visible = True
            bDBLoad = False
            Exit Sub
        End Try
        Try
            ' The dynamic cursor with pessimistic locking matches what the later add and delete
            ' steps use on the same table.
            ObjRS.Open(strRequest1, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        Catch exp As Exception
            ObjConn.Close()
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Database Connection Error")
            lblStat2B.Text = "Failed to open Database Connection"
            pb2.Image = Image.FromFile(sWorkingDirectory & "\BadOp.png")
            Me.Update()
            lblStatComplete.Text = "Operation Failed. Click Close to Continue"
            pbComplete.Image = Image.FromFile(sWorkingDirectory & "\BadOp.png")
            pbComplete.Visible = True
            lblStatComplete.Visible = True
            cmdNext.Visible = False
            cmdCancel.Visible = False
            cmdClose.Visible = True
            bDBLoad = False
            Exit Sub
        End Try
        ' ADO's MoveFirst raises an error on a recordset with no rows. The catch therefore treats
        ' an empty MACHINES table as a failure.
        Try
            ObjRS.MoveFirst()
        Catch exp As Exception
            ObjRS.Close()
            ObjConn.Close()
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Empty Database")
            lblStat2B.Text = "Database Empty"
            pb2.Image = Image.FromFile(sWorkingDirectory & "\BadOp.png")
            Me.Update()
            lblStatComplete.Text = "Operation Failed. Click Close to Continue"
            pbComplete.Image = Image.FromFile(sWorkingDirectory & "\BadOp.png")
            pbComplete.Visible = True
            lblStatComplete.Visible = True
            cmdNext.Visible = False
            cmdCancel.Visible = False
            cmdClose.Visible = True
            bDBLoad = False
            Exit Sub
        End Try
        ObjRS.MoveFirst()
        Do While ObjRS.EOF = False
            ' Column 0 is taken to be the machine name. Update_Database_Add writes the name into
            ' the same position.
            DBMachines.Add(ObjRS.Fields(0).Value)
            ObjRS.MoveNext()
        Loop
        ObjRS.Close()
        ' Both objects are closed so that Update_Database_Add and Update_Database_Remove can open
        ' them again later.
        ObjConn.Close()
        bDBLoad = True
    End Sub
    ''' <summary>
    ''' Removes every name present in both sources from both sides. For example, AD {A,B,C} and DB
    ''' {B,D}: B matches, both copies are removed, and the scan restarts. No more matches are found,
    ''' so A and C remain to add and D remains to remove.
    ''' </summary>
    Private Sub Compare_Data()
        Dim iADCount As Integer
        Dim iDBCount As Integer
        Dim iOX As Integer = 0
        Dim iOY As Integer = 0


        ' When either side is empty nothing can match. All scanned names are then left to add and
        ' all database names left to remove.
        If (ADMachines.Count > 0) And (DBMachines.Count > 0) Then
            'Check if both equal
            If ADMachines.Count = DBMachines.Count Then
                iADCount = ADMachines.Count
                For iOX = 1 To iADCount
                    ' A VB For loop fixes its upper bound when the loop starts. This check stops
                    ' the loop once removals have shrunk the collection below the current index.
                    If iOX > iADCount Then Exit For
                    For iOY = 1 To DBMachines.Count
                        If ADMachines(iOX) = DBMachines(iOY) Then
                            DBMachines.Remove(iOY)
                            ADMachines.Remove(iOX)
                            ADPath.Remove(iOX)
                            ADGroup.Remove(iOX)
                            ADAdded.Remove(iOX)
                            iADCount = iADCount - 1
                            ' Removal shifts the remaining 1-based items down. Resetting to 0
                            ' makes Next restart the outer scan at item 1, so no item is skipped.
                            iOX = 0
                            Exit For
                        End If
                    Next
                Next
            End If
            'Check if AD has more machines
            If ADMachines.Count > DBMachines.Count Then
                iADCount = ADMachines.Count
                For iOX = 1 To iADCount
                    If iOX > iADCount Then Exit For
                    For iOY = 1 To DBMachines.Count
                        If ADMachines(iOX) = DBMachines(iOY) Then
                            DBMachines.Remove(iOY)
                            ADMachines.Remove(iOX)
                            ADPath.Remove(iOX)
                            ADGroup.Remove(iOX)
                            ADAdded.Remove(iOX)
                            iADCount = iADCount - 1
                            iOX = 0
                            Exit For
                        End If
                    Next
                Next
            End If
            ' Each match removes one item from both sides, so the difference in counts never
            ' changes. In practice only one of the three branches finds matches.
            If DBMachines.Count > ADMachines.Count Then
                iDBCount = DBMachines.Count
                For iOX = 1 To iDBCount
                    If iOX > iDBCount Then Exit For
                    For iOY = 1 To ADMachines.Count
                        If DBMachines(iOX) = ADMachines(iOY) Then
                            DBMachines.Remove(iOX)
                            ADMachines.Remove(iOY)
                            ADPath.Remove(iOY)
                            ADGroup.Remove(iOY)
                            ADAdded.Remove(iOY)
                            iDBCount = iDBCount - 1
                            iOX = 0
                            Exit For
                        End If
                    Next
                Next
            End If


        End If
        ' Set on every path, so Scan_AD's comparison-failed branch is never reached from this
        ' method.
        bCompared = True
    End Sub
    ''' <summary>
    ''' Applies the comparison result. Additions run before removals, and each step is skipped when
    ''' its collection is empty.
    ''' </summary>
    Private Sub Show_Results()
        'Write Changes to the database
        'Call Sub to append to database and add new machines being added
        'Enter sub to remove machines not found in the AD
        If ADMachines.Count > 0 Then
            Update_Database_Add()
        End If
        If DBMachines.Count > 0 Then
            Update_Database_Remove()
        End If
    End Sub
    ''' <summary>
    ''' Appends one MACHINES row per name left in ADMachines, then lists the names saved in ListView1.
    ''' An error on opening the connection or recordset shows a message and returns before any row
    ''' is written.
    ''' </summary>
    Private Sub Update_Database_Add()
        Dim oX As Integer
        Dim oY As Integer
        Dim bEOF As Boolean
        Dim _Add As New Collection
        bEOF = False
        oX = 0
        Dim AddItem As ListViewItem
        'Machines exist in AD but not in DB
        Dim iADCount As Integer
        Dim iDBCount As Integer
        If ADMachines.Count > 0 Then
            'Open Database
            With ObjConn
                .ConnectionTimeout = 30
                .CommandTimeout = 30
                .Provider = "Microsoft.Jet.OLEDB.4.0"
                .ConnectionString = DataSource
            End With
            Try
                ObjConn.Open()
            Catch exp As Exception
                MsgBox("Database connection failed to open.", MsgBoxStyle.Critical, "Database Connection Failed")
                Exit Sub
            End Try
            Try
                ObjRS.Open(strRequest1, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            Catch exp As Exception
                ObjConn.Close()
                MsgBox(exp.Message, MsgBoxStyle.Critical, "Database Record Open Failed")
                Exit Sub
            End Try
            For oX = 1 To ADMachines.Count
                Try
                    'Add New Record
                    ObjRS.AddNew()
                Catch exp As Exception
                    Continue For
                End Try
                ' Columns are addressed by position, so this relies on the table's column order.
                ' Columns not set here are left to the table's defaults.
                ObjRS.Fields(0).Value = UCase(ADMachines(oX))
                ObjRS.Fields(1).Value = UCase(ADPath(oX))
                ObjRS.Fields(2).Value = UCase(ADGroup(oX))
                ObjRS.Fields(9).Value = 1
                ' ADAdded holds the upper-cased fourth part of the load-file line and is stored
                ' unchanged.
                ObjRS.Fields(10).Value = ADAdded(oX)
                ObjRS.Fields(11).Value = "Unknown"
                Try
                    ObjRS.Update()
                    _Add.Add(ADMachines(oX))
                Catch exp As Exception
                    ObjRS.CancelUpdate()
                End Try
            Next
            Try
                ObjRS.Close()
            Catch exp As Exception
            End Try
            ObjConn.Close()
            'List Added Machines
            'Add to the list view
            If ADMachines.Count > 0 Then
                ListView1.Items.Clear()
                ListView1.Sorting = SortOrder.Ascending
                ListView1.BeginUpdate()
                For oX = 1 To _Add.Count
                    AddItem = New ListViewItem(_Add(oX).ToString())
                    ListView1.Items.AddRange(New ListViewItem() {AddItem})
                Next
                ListView1.EndUpdate()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Deletes, for each name left in DBMachines, the MACHINES row and then a PROFILES row that
    ''' refers to it. It then lists those names in ListView2.
    ''' </summary>
    Private Sub Update_Database_Remove()
        Dim oX As Integer
        Dim oY As Integer
        Dim AddItem As ListViewItem
        oX = 0
        oY = 0
        Dim bEOF As Boolean
        bEOF = False
        If DBMachines.Count > 0 Then
            With ObjConn
                .ConnectionTimeout = 30
                .CommandTimeout = 30
                .Provider = "Microsoft.Jet.OLEDB.4.0"
                .ConnectionString = DataSource
            End With
            Try
                ObjConn.Open()
            Catch exp As Exception
                MsgBox("Database connection failed to open.", MsgBoxStyle.Critical, "Database Connection Failed")
                Exit Sub
            End Try
            Try
                ObjRS.Open(strRequest1, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            Catch exp As Exception
                ObjConn.Close()
                MsgBox(exp.Message, MsgBoxStyle.Critical, "Database Record Open Failed")
                Exit Sub
            End Try
            Try
                ObjRS.MoveFirst()
            Catch exp As Exception
                ObjRS.Close()
                ObjConn.Close()
                MsgBox(exp.Message, MsgBoxStyle.Critical, "Database Empty")
                Exit Sub
            End Try
            ObjRS.MoveFirst()
            ' The cursor is moved back to the first row for every name. The Exit Do means only the
            ' first row whose column 0 equals the name is deleted.
            For oX = 1 To DBMachines.Count
                ObjRS.MoveFirst()
                Do While ObjRS.EOF = False
                    If ObjRS.Fields(0).Value = DBMachines(oX) Then
                        ObjRS.Delete()
                        ObjRS.Update()
                        Exit Do
                    Else
                        ObjRS.MoveNext()
                    End If
                Loop
            Next
            ObjRS.Close()
            Try
                ' The same open connection is reused for PROFILES, where column 1 is compared with
                ' the machine name.
                ObjRS.Open(strRequest2, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            Catch exp As Exception
                ObjConn.Close()
                MsgBox(exp.Message, MsgBoxStyle.Critical, "Database Record Open Failed")
                Exit Sub
            End Try
            ' An empty PROFILES table makes MoveFirst raise an error. The catch then closes both
            ' objects and sets bEOF, so the profile deletion below is skipped.
            Try
                ObjRS.MoveFirst()
            Catch exp As Exception
                ObjRS.Close()
                ObjConn.Close()
                bEOF = True
            End Try
            If bEOF = False Then
                ObjRS.MoveFirst()
                For oX = 1 To DBMachines.Count
                    ObjRS.MoveFirst()
                    Do While ObjRS.EOF = False
                        ' As with MACHINES, only the first profile row whose column 1 matches the
                        ' name is deleted for each name.
                        If ObjRS.Fields(1).Value = DBMachines(oX) Then
                            ObjRS.Delete()
                            ObjRS.Update()
                            Exit Do
                        Else
                            ObjRS.MoveNext()
                        End If
                    Loop
                Next
                ObjRS.Close()
                ObjConn.Close()
            End If
            ' The list is filled from DBMachines, not from the rows actually deleted.
            If DBMachines.Count > 0 Then
                ListView2.Items.Clear()
                ListView2.Sorting = SortOrder.Ascending
                ListView2.BeginUpdate()
                For oX = 1 To DBMachines.Count
                    AddItem = New ListViewItem(DBMachines(oX).ToString())
                    ListView2.Items.AddRange(New ListViewItem() {AddItem})
                Next
                ListView2.EndUpdate()
            End If
        End If

    End Sub

End Class
