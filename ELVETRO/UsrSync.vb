Imports ADODB
''' <summary>
''' Runs a three-page wizard that asks a helper component for the directory's users, then reads the
''' resulting Users.cfg and the USERS table of pmdb.mdb into collections. It cancels out every name
''' found in both lists. Names left in the AD collections are inserted into USERS; names left in
''' DBUsers are deleted from USERS and flagged in PROFILES. Scan_AD drives the load and compare
''' steps, and each step reports through a Boolean field that Scan_AD checks before starting the
''' next. Nothing is written to the database until Show_Results runs on the second Next click. All
''' collections, flags and the single ADO connection and recordset are form fields shared across
''' these methods.
''' </summary>
Public Class UsrSync
    ''' <summary>
    ''' Startup folder of the application. Every file and image path is built from it, so Users.cfg,
    ''' pmdb.mdb and the status PNG files must sit beside the executable for the wizard to run.
    ''' </summary>
    Dim sWorkingDirectory As String
    Dim LoadFile As String
    Dim LoadFileBackup As String
    Dim ManualLoadFile As String
    Dim FlagFile As String
    Dim TempFile As String
    Dim GroupFile As String
    Dim RawFile As String
    ''' <summary>
    ''' Set once in Load_Defaults, so every user added in a session is stamped with the date the
    ''' form was opened, not the date Next was clicked.
    ''' </summary>
    Dim TODAYSDATE As Date = Nothing
    Dim DBLocation As String
    ''' <summary>
    ''' One ADO connection and one recordset shared by Load_From_Database, Update_Database_Add and
    ''' Update_Database_Remove. Each method opens and closes them again, so the next method can
    ''' reopen them on another query.
    ''' </summary>
    Dim ObjConn As New Connection
    Dim ObjRS As New Recordset
    Dim DataSource As String
    ''' <summary>
    ''' Queries over USERS and PROFILES. The code reads and writes their columns by position, so the
    ''' column order of those tables is part of what this form relies on.
    ''' </summary>
    Dim strRequest1, strRequest2 As String
    'Variables used in the comparison of data from the Console Database to AD
    Dim DBUsers As New Collection
    ''' <summary>
    ''' These five collections are parallel and 1-based: item n of each describes the same directory
    ''' user. Any removal must take the same index out of all five, as Compare_Data does.
    ''' </summary>
    Dim ADUsers As New Collection
    Dim ADFullName As New Collection
    Dim ADGuid As New Collection
    Dim ADPath As New Collection
    Dim ADAdded As New Collection
    ''' <summary>
    ''' bADLoad and the two flags on the next line start false and are set by Load_From_File,
    ''' Load_From_Database and Compare_Data; Scan_AD tests each one before moving on.
    ''' </summary>
    Dim bFileExists, bProcessList, bADLoad As Boolean
    Dim bDBLoad, bCompared As Boolean
    Private Sub UsrSync_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Load_Defaults()
    End Sub
    ''' <summary>
    ''' The collections are not cleared here; they start empty only because each form instance is
    ''' loaded once.
    ''' </summary>
    Private Sub Load_Defaults()
        sWorkingDirectory = Application.StartupPath
        LoadFile = sWorkingDirectory & "\Users.cfg"
        LoadFileBackup = sWorkingDirectory & "\Users.bak"
        TempFile = sWorkingDirectory & "\MTemp.tmp" 'Placeholder file. Do not remove.
        FlagFile = sWorkingDirectory & "\complete.flg"
        DBLocation = sWorkingDirectory & "\pmdb.mdb"
        ' Passed as the connection string while the Jet provider is set separately, so it only
        ' needs the file path.
        DataSource = "Data Source=" & DBLocation
        strRequest1 = "SELECT * FROM PMDB.[USERS]"
        strRequest2 = "SELECT * FROM PMDB.[PROFILES]"
        ToolStripStatusLabel1.Text = "Welcome to the AD Users Synchronization Wizard-Page 1"
        TODAYSDATE = Today
        ' Close only appears when a run ends; before the scan, Cancel is the way out.
        cmdClose.Visible = False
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
    ''' The selected tab decides what Next does: page 1 starts the scan, page 2 writes the results
    ''' to the database and lists them, and page 3 closes. The tab is switched before the long
    ''' synchronous work, so the new page is already shown while that work runs.
    ''' </summary>
    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        If TabControl1.SelectedTab Is TabPage1 Then
            TabControl1.SelectedTab = TabPage2
            Scan_AD()
        ElseIf TabControl1.SelectedTab Is TabPage2 Then
            TabControl1.SelectedTab = TabPage3
            ' On the last page the button reads Finish, and the third branch treats the next click
            ' as close.
            cmdNext.Text = "&Finish"
            Show_Results()
        ElseIf TabControl1.SelectedTab Is TabPage3 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Works through the three status rows in order: directory scan, load of both user lists, then
    ''' comparison. Each failure shows the bad icon, hides the rows below, swaps Next and Cancel for
    ''' Close and exits, so a later step runs only when the earlier one succeeded. The Me.Update
    ''' calls force a repaint, because the work runs on the UI thread and the form would not redraw
    ''' until the method returns.
    ''' </summary>
    Private Sub Scan_AD()
        Dim LineToRead As String
        Dim MySyncRoutine As New WPMADScn.WPMADScn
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
        ' Deleting the old file first means the existence check after Get_AD_Users can only
        ' succeed on a file written during this run.
        If System.IO.File.Exists(LoadFile) Then
            System.IO.File.Delete(LoadFile)
        End If

        ' Next is disabled and Cancel hidden for the whole scan, so the user cannot start the scan
        ' twice or leave mid-step.
        cmdNext.Enabled = False
        cmdCancel.Visible = False
        lblStat1B.Text = "Scanning Active Directory"
        Me.Update()
        ' An exception from the helper is only shown. The outcome is judged solely by the file
        ' check that follows, so a call that throws after writing the file still counts as a
        ' successful scan.
        Try
            MySyncRoutine.Get_AD_Users()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        If System.IO.File.Exists(LoadFile) Then
            Try
                ' File number 1 is reused by Load_From_File, so it has to be closed here before
                ' that method opens it again.
                FileOpen(1, LoadFile, OpenMode.Input)
                LineToRead = LineInput(1)
                ' Any non-empty first line counts as success; the line is not parsed here, because
                ' Load_From_File checks every line later. An empty file makes LineInput raise an
                ' end-of-file error, which lands in the Catch below and takes the failure path.
                If LineToRead > "" Then
                    lblStat1B.Text = "Successfull"
                    pb1.Image = Image.FromFile(sWorkingDirectory & "\GoodOp.png")
                    Me.Update()
                    FileClose(1)
                Else
                    lblStat1B.Text = "Failed"
                    pb1.Image = Image.FromFile(sWorkingDirectory & "\BadOp.png")
                    Me.Update()
                    MsgBox("Scan of Active Directory Failed. Insure you have rights and can access Active Directory.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Scan of Active Directory Failed")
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
            Catch ex As Exception
                lblStat1B.Text = "Failed"
                pb1.Image = Image.FromFile(sWorkingDirectory & "\BadOp.png")
                Me.Update()
                MsgBox(ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Scan of Active Directory Failed")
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
            lblStat1B.Text = "Failed"
            pb1.Image = Image.FromFile(sWorkingDirectory & "\BadOp.png")
            Me.Update()
            MsgBox("Scan of Active Directory Failed. Insure you have rights and Network Access to retrieve Active Directory Information.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Scan of Active Directory Failed")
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
        lblStat2B.Text = "Loading AD Users"
        Me.Update()
        ' Load_From_File fills the AD collections and sets bADLoad. On failure it has already
        ' updated the status rows, so this method only swaps the buttons and leaves.
        Load_From_File()
        If Not bADLoad Then
            cmdNext.Visible = False
            cmdClose.Visible = True
            Exit Sub
        ElseIf bADLoad Then
            lblStat2B.Text = "Loading Console Users"
            Me.Update()
            Load_From_Database()
        End If
        If Not bDBLoad Then
            cmdNext.Visible = False
            cmdClose.Visible = True
            Exit Sub
        ElseIf bDBLoad Then
            lblStat2B.Text = "Information Loaded"
            pb2.Image = Image.FromFile(sWorkingDirectory & "\GoodOp.png")
            Me.Update()
            lblStat3B.Text = "Synchronizing Database and AD Info"
            pb3.Image = Image.FromFile(sWorkingDirectory & "\RunOp.png")
            Me.Update()
            Compare_Data()
        End If

        If Not bCompared Then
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
        ElseIf bCompared Then
            lblStat3B.Text = "Comparison Completed"
            pb3.Image = Image.FromFile(sWorkingDirectory & "\GoodOp.png")
            Me.Update()
            ' After Compare_Data, ADUsers holds only names to add and DBUsers only names to
            ' remove. If both are empty the lists already agree and the wizard ends here with
            ' Close. Otherwise Next is re-enabled and leads to the results page, where the writes
            ' happen.
            If ADUsers.Count = 0 And DBUsers.Count() = 0 Then
                lblStatComplete.Text = "Synchronization Complete-No Changes Made"
                pbComplete.Image = Image.FromFile(sWorkingDirectory & "\GoodOp.png")
                pbComplete.Visible = True
                lblStatComplete.Visible = True
                cmdNext.Visible = False
                cmdCancel.Visible = False
                cmdClose.Visible = True
                Me.Update()
                Exit Sub
            ElseIf ADUsers.Count() > 0 Or DBUsers.Count() > 0 Then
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
    ''' Reads Users.cfg line by line, uppercases each line and splits it on semicolons into name,
    ''' full name, path and GUID. It appends one item to each AD collection, plus today's date to
    ''' ADAdded. A line must give exactly four fields: "USER1;FULL NAME;OU PATH;GUID" is accepted,
    ''' but a path that itself contains a semicolon gives five fields and fails the whole load.
    ''' Lines read before the bad one stay in the collections.
    ''' </summary>
    Private Sub Load_From_File()
        Dim strSearchArray As Array
        Dim LineToRead As String

        'Make Sure File exists
        If System.IO.File.Exists(LoadFile) Then
            FileOpen(1, LoadFile, OpenMode.Input)
            Do While Not EOF(1)
                ' Uppercasing here is what lets Compare_Data match these names against the
                ' uppercased names that Update_Database_Add writes.
                LineToRead = UCase(LineInput(1))
                strSearchArray = Split(LineToRead, ";")

                If strSearchArray.Length = 4 Then
                    ADUsers.Add(strSearchArray(0))
                    ADFullName.Add(strSearchArray(1))
                    ADPath.Add(strSearchArray(2))
                    ADGuid.Add(strSearchArray(3))
                    ADAdded.Add(TODAYSDATE.ToShortDateString())
                Else
                    FileClose(1)
                    lblStat2B.Text = "Failed"
                    pb2.Image = Image.FromFile(sWorkingDirectory & "\BadOp.png")
                    Me.Update()
                    MsgBox("Invalid AD Scan Information. Insure you have rights and Network Access to retrieve Active Directory Information.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Invalid AD Information")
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
            Loop
            FileClose(1)
        Else
            lblStat2B.Text = "Failed"
            pb2.Image = Image.FromFile(sWorkingDirectory & "\BadOp.png")
            Me.Update()
            MsgBox("Invalid AD Scan Information. Insure you have rights and Network Access to retrieve Active Directory Information.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Invalid AD Information")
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
        ' Reached only when every line split into four fields.
        bADLoad = True
    End Sub
    ''' <summary>
    ''' Opens pmdb.mdb through the Jet provider and copies column 0 of every USERS row into DBUsers.
    ''' Opening the connection, opening the recordset and moving to the first row each have their
    ''' own failure path, which sets bDBLoad to false and leaves Close as the only button.
    ''' </summary>
    Private Sub Load_From_Database()
        With ObjConn
            .ConnectionTimeout = 30
            .CommandTimeout = 30
            .Provider = "Microsoft.Jet.OLEDB.4.0" 'Or whatever provider you want to use
            .ConnectionString = DataSource        'Specify the database to connect to
        End With
        Try
            ObjConn.Open()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Database Connection Error")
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
            ObjRS.Open(strRequest1, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        Catch ex As Exception
            ObjConn.Close()
            MsgBox(ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Database Connection Error")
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

        ' MoveFirst raises an error when the recordset has no rows, so an empty USERS table is
        ' reported as an empty database and stops the wizard.
        Try
            ObjRS.MoveFirst()
        Catch ex As Exception
            ObjRS.Close()
            ObjConn.Close()
            MsgBox(ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Empty Database")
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
        Do Until ObjRS.EOF
            ' Column 0 is the name column that Update_Database_Add fills, so rows written by this
            ' wizard hold names in the same uppercase form as ADUsers.
            DBUsers.Add(ObjRS.Fields.Item(0).Value)
            ObjRS.MoveNext()
        Loop
        ' Both are closed so that the update methods can reopen the shared objects later.
        ObjRS.Close()
        ObjConn.Close()
        bDBLoad = True
    End Sub
    ''' <summary>
    ''' Removes every name present in both ADUsers and DBUsers, leaving additions in the AD
    ''' collections and removals in DBUsers. Only one of the three blocks does work in a call,
    ''' chosen by whether the counts are equal, AD is larger or DB is larger. Each match lowers both
    ''' counts by one, so the relation between the counts never changes. If either list starts
    ''' empty, nothing is compared and every entry in the other list counts as a difference.
    ''' bCompared is always set at the end.
    ''' </summary>
    Private Sub Compare_Data()
        Dim ADUserCount, DBUserCount As Integer
        Dim Ctr1, Ctr2 As Integer
        Ctr1 = 0
        Ctr2 = 0

        If ADUsers.Count > 0 And DBUsers.Count > 0 Then
            'Cycle through the collections
            If ADUsers.Count = DBUsers.Count Then
                ADUserCount = ADUsers.Count
                For Ctr1 = 1 To ADUserCount
                    ' A VB For loop evaluates its upper bound once, so this check against the
                    ' shrinking count is what ends the loop early after removals.
                    If Ctr1 > ADUserCount Then
                        Exit For
                    Else
                        For Ctr2 = 1 To DBUsers.Count
                            ' The Exit For below leaves only the inner loop, so Ctr2 never indexes
                            ' the collection that just shrank.
                            If ADUsers.Item(Ctr1) = DBUsers.Item(Ctr2) Then
                                ' All five AD collections must drop the same index, or their items
                                ' stop describing the same user.
                                DBUsers.Remove(Ctr2)
                                ADUsers.Remove(Ctr1)
                                ADFullName.Remove(Ctr1)
                                ADPath.Remove(Ctr1)
                                ADAdded.Remove(Ctr1)
                                ADGuid.Remove(Ctr1)
                                ADUserCount = ADUserCount - 1
                                ' Setting Ctr1 to 0 lets Next bring it back to 1, restarting the
                                ' scan from the front, because the removal shifted every later
                                ' item down one index.
                                Ctr1 = 0
                                Exit For
                            End If
                        Next
                    End If
                Next
            End If
            If ADUsers.Count > DBUsers.Count Then
                ADUserCount = ADUsers.Count
                For Ctr1 = 1 To ADUserCount
                    If Ctr1 > ADUserCount Then
                        Exit For
                    Else
                        For Ctr2 = 1 To DBUsers.Count
                            If ADUsers.Item(Ctr1) = DBUsers.Item(Ctr2) Then
                                DBUsers.Remove(Ctr2)
                                ADUsers.Remove(Ctr1)
                                ADFullName.Remove(Ctr1)
                                ADPath.Remove(Ctr1)
                                ADAdded.Remove(Ctr1)
                                ADGuid.Remove(Ctr1)
                                ADUserCount = ADUserCount - 1
                                ' Example: AD {A,B,C} and DB {B,D}. B matches at AD 2 and DB 1,
                                ' both are removed and the scan restarts. A and C find no match,
                                ' and Ctr1 reaches 3, which is above the new count of 2. The
                                ' result is AD {A,C} to add and DB {D} to remove.
                                Ctr1 = 0
                                Exit For
                            End If
                        Next
                    End If
                Next
            End If
            ' Same scan with the roles swapped: the outer loop walks DBUsers and the inner loop
            ' searches ADUsers, so Ctr2 is the index removed from the five AD collections.
            If DBUsers.Count > ADUsers.Count Then
                DBUserCount = DBUsers.Count
                For Ctr1 = 1 To DBUserCount
                    If Ctr1 > DBUserCount Then
                        Exit For
                    Else
                        For Ctr2 = 1 To ADUsers.Count
                            If DBUsers.Item(Ctr1) = ADUsers.Item(Ctr2) Then
                                DBUsers.Remove(Ctr1)
                                ADUsers.Remove(Ctr2)
                                ADFullName.Remove(Ctr2)
                                ADPath.Remove(Ctr2)
                                ADAdded.Remove(Ctr2)
                                ADGuid.Remove(Ctr2)
                                DBUserCount = DBUserCount - 1
                                Ctr1 = 0
                                Exit For
                            End If
                        Next
                    End If
                Next
            End If
        End If
        bCompared = True
    End Sub
    ''' <summary>
    ''' Additions are written first, then removals. Each method reopens the shared connection that
    ''' the previous one closed, and returns early on its own connection or recordset error, leaving
    ''' its list view unfilled.
    ''' </summary>
    Private Sub Show_Results()

        'Add Information to Databse & Display Adds Performed
        If ADUsers.Count() > 0 Then
            Update_Database_Add()
        End If

        'Flag Information for deletion and Display users that can be deleted.
        If DBUsers.Count > 0 Then
            Update_Database_Remove()
        End If

    End Sub
    ''' <summary>
    ''' Inserts one USERS row for each remaining AD user, then lists the names saved in ListView1.
    ''' </summary>
    Private Sub Update_Database_Add()
        Dim ADRecAddCount As Integer
        Dim ADControl1 As Integer
        Dim lItem As ListViewItem
        Dim ADUserRid As New Collection
        Dim _Add As New Collection
        Dim bAddRec As Boolean

        bAddRec = False
        ADRecAddCount = 0
        'Update the database
        If ADUsers.Count > 0 Then            'Make a connection to the Workstation Database
            With ObjConn
                .ConnectionTimeout = 30
                .CommandTimeout = 30
                .Provider = "Microsoft.Jet.OLEDB.4.0" 'Or whatever provider you want to use
                .ConnectionString = DataSource        'Specify the database to connect to
            End With

            Try
                ObjConn.Open()
            Catch ex As Exception
                MsgBox("Database connection failed to open.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Database Connection Failed")
                Exit Sub
            End Try

            Try
                ' A dynamic cursor with pessimistic locking gives an updatable recordset, which
                ' AddNew needs.
                ObjRS.Open(strRequest1, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            Catch ex As Exception
                ObjConn.Close()
                MsgBox(ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Database Record Open Failed")
                Exit Sub
            End Try
            For ADControl1 = 1 To ADUsers.Count
                Try
                    ObjRS.AddNew()
                Catch ex As Exception
                    Continue For
                End Try
                ' Columns are set by position: 0 name, 1 full name, 2 GUID, 4 path and 5 date
                ' added. Column 3 is not set.
                ObjRS.Fields.Item(0).Value = UCase(ADUsers.Item(ADControl1))
                ObjRS.Fields.Item(1).Value = UCase(ADFullName.Item(ADControl1))
                ObjRS.Fields.Item(2).Value = UCase(ADGuid.Item(ADControl1))
                ObjRS.Fields.Item(4).Value = UCase(ADPath.Item(ADControl1))
                ObjRS.Fields.Item(5).Value = ADAdded.Item(ADControl1)
                Try
                    ObjRS.Update()
                    _Add.Add(ADUsers.Item(ADControl1))
                Catch ex As Exception
                    ObjRS.CancelUpdate()
                End Try
            Next
            Try
                ObjRS.Close()
            Catch ex As Exception
            End Try
            ObjConn.Close()
            If ADUsers.Count > 0 Then
                ListView1.Items.Clear()
                ' Sorting is set before the items are added, so each item lands in ascending order
                ' as it is inserted.
                ListView1.Sorting = System.Windows.Forms.SortOrder.Ascending
                ListView1.BeginUpdate()
                For ADControl1 = 1 To _Add.Count
                    lItem = New ListViewItem(_Add.Item(ADControl1).ToString)
                    ListView1.Items.AddRange(New System.Windows.Forms.ListViewItem() {lItem})
                Next
                ListView1.EndUpdate()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Deletes from USERS each name left in DBUsers, marks PROFILES rows with a reason text, and
    ''' lists the names in ListView2. For each name the recordset is rewound and scanned up to the
    ''' first row whose column 0 equals it. Only that row is deleted, so a name stored twice loses
    ''' one row per run.
    ''' </summary>
    Private Sub Update_Database_Remove()
        Dim DBControl1 As Integer
        Dim DBConRec As Integer
        Dim lItem As ListViewItem
        Dim bFlagDelete As Boolean

        DBControl1 = 0
        DBConRec = 0
        bFlagDelete = False
        If DBUsers.Count > 0 Then
            With ObjConn
                .ConnectionTimeout = 30
                .CommandTimeout = 30
                .Provider = "Microsoft.Jet.OLEDB.4.0" 'Or whatever provider you want to use
                .ConnectionString = DataSource        'Specify the database to connect to
            End With

            Try
                ObjConn.Open()
            Catch ex As Exception
                MsgBox("Database connection failed to open.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Database Connection Failed")
                Exit Sub
            End Try

            Try
                ObjRS.Open(strRequest1, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            Catch ex As Exception
                ObjConn.Close()
                MsgBox(ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Database Record Open Failed")
                Exit Sub
            End Try

            Try
                ObjRS.MoveFirst()
            Catch ex As Exception
                ObjRS.Close()
                ObjConn.Close()
                MsgBox(ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Database Empty")
                Exit Sub
            End Try
            ObjRS.MoveFirst()
            For DBControl1 = 1 To DBUsers.Count
                ObjRS.MoveFirst()
                Do Until ObjRS.EOF 'Cycle through the recordset to find the matching record
                    If ObjRS.Fields.Item(0).Value = DBUsers.Item(DBControl1) Then
                        ' Delete followed by Update commits the removal. Exit Do is needed because
                        ' the current record is now deleted, and the next name restarts from
                        ' MoveFirst.
                        ObjRS.Delete()
                        ObjRS.Update()
                        Exit Do
                    End If
                    ObjRS.MoveNext()
                Loop
            Next
            ' The USERS recordset must be closed before the same object can be opened on PROFILES.
            ObjRS.Close()
            'Mark matching records in the Profiles table with the reason for the action.
            Try
                ObjRS.Open(strRequest2, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            Catch ex As Exception
                ObjConn.Close()
                MsgBox(ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Database Record Open Failed")
                Exit Sub
            End Try

            ' An empty PROFILES table makes MoveFirst raise an error. The handler closes both
            ' objects and sets bFlagDelete, so the marking loop is skipped while the USERS
            ' deletions above stand.
            Try
                ObjRS.MoveFirst()
            Catch ex As Exception
                ObjRS.Close()
                ObjConn.Close()
                bFlagDelete = True
            End Try


            If Not bFlagDelete Then
                ObjRS.MoveFirst()
                ' For each removed user, only the first PROFILES row whose column 8 holds the name
                ' gets the reason written to column 10 (ADFullName lists the users added, not the
                ' removed ones). The profile rows themselves are not deleted here.
                For DBControl1 = 1 To DBUsers.Count
                    ObjRS.MoveFirst()
                    Do Until ObjRS.EOF 'Cycle through the recordset to find the matching record
                        If ObjRS.Fields.Item(8).Value = DBUsers.Item(DBControl1) Then
                            ObjRS.Fields.Item(10).Value = "User no longer in AD-Delete Profile"
                            ObjRS.Update()
                            Exit Do
                        End If
                        ObjRS.MoveNext()
                    Loop
                Next
                ObjRS.Close()
                ObjConn.Close()
            End If

            ' The names come from DBUsers, not from the deletions made, so a name is listed even
            ' when no USERS row matched it.
            If DBUsers.Count > 0 Then
                ListView2.Items.Clear()
                ListView2.Sorting = System.Windows.Forms.SortOrder.Ascending
                ListView2.BeginUpdate()
                For DBControl1 = 1 To DBUsers.Count
                    lItem = New ListViewItem(DBUsers.Item(DBControl1).ToString)
                    ListView2.Items.AddRange(New System.Windows.Forms.ListViewItem() {lItem})
                Next
                ListView2.EndUpdate()
            End If
        End If
    End Sub

End Class
