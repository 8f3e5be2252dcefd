Imports WPMEPC.Messaging
Imports ADODB
Imports WPMPrfBU.ProfileBackUp

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The one connection that both loaders share. Each run sets its provider and connection
    ''' string, opens it, and closes it again before returning, whether it succeeds or fails.
    ''' </summary>
    Friend ObjConn As ADODB.Connection
    ''' <summary>
    ''' The recordset that both loaders share. It is opened on ObjConn with a dynamic cursor and
    ''' pessimistic locking, and is walked twice per run: once to count the records and once to fill
    ''' a list.
    ''' </summary>
    Friend ObjRS As ADODB.Recordset
    ''' <summary>
    ''' Used as the ADO connection string. The Jet provider is set separately, so this value only
    ''' needs to identify the database.
    ''' </summary>
    Friend DataSource As String
    ''' <summary>
    ''' The query text that both loaders run. Load_Group_Info runs the same query and filters the
    ''' rows itself rather than narrowing the query.
    ''' </summary>
    Friend strRequest1 As String
    ''' <summary>
    ''' The caption of the last group node chosen under AD Computer Groups.
    ''' </summary>
    Friend GroupNodeName As String

    Friend WithEvents tsPBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel

    ''' <summary>
    ''' Sets what the loaders and the jobs share: the program folder, the database and its
    ''' queries, the domain, the system folder and the licence state. Then it shows the root page
    ''' and, when the computer table is empty, offers to add computers first.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim EmptyDB As New EmptyDatabase
        Dim noComputerData As Boolean = False

        sWorkingDirectory = Application.StartupPath
        DataSource = "Data Source=" & sWorkingDirectory & "\pmdb.mdb"
        ObjConn = New ADODB.Connection
        ObjRS = New ADODB.Recordset
        strRequest1 = "SELECT * FROM PMDB.[MACHINES]"
        strRequest3 = "SELECT * FROM PMDB.[USERS]"
        strRequest4 = "SELECT * FROM PMDB.[PROFILES]"
        strRequest5 = "SELECT * FROM PMDB.[BACKUP]"
        strRequest6 = "SELECT * FROM PMDB.[RESTORE]"
        DomainName = Environment.GetEnvironmentVariable("USERDOMAIN")
        sSystemFolder = Environment.SystemDirectory
        LicenseFile = sWorkingDirectory & "\WPMPLE.wpm"
        LicenseKey = "7-0-0-2-6-7-1-3-8-21-24-13-21-23-21-22"
        ExpiredFile = sWorkingDirectory & "\WPMEL.wpm"
        Call Read_License_File()

        TreeView1.Nodes(0).Expand()
        TreeView1.SelectedNode = TreeView1.Nodes(0)

        ' A database without a computer row is new: the Getting Started dialog offers to add computers.
        Try
            With ObjConn
                .ConnectionTimeout = 30
                .CommandTimeout = 30
                .Provider = "Microsoft.Jet.OLEDB.4.0"
                .ConnectionString = DataSource
            End With
            ObjConn.Open()
            ObjRS.Open(strRequest1, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Database Connection Error")
            If ObjConn.State <> ObjectStateEnum.adStateClosed Then
                ObjConn.Close()
            End If
            Return
        End Try
        Try
            ObjRS.MoveFirst()
        Catch ex As Exception
            noComputerData = True
        End Try
        ObjConn.Close()
        If noComputerData = True Then
            EmptyDB.ShowDialog()
            If EmptyDB.DialogResult = Windows.Forms.DialogResult.OK Then
                AddComputersToolStripMenuItem.PerformClick()
            End If
        End If
    End Sub

    Private Sub Load_Data_LV1()

        Dim Err_Check As Boolean = False
        Dim NewListViewItem As ListViewItem
        Dim CountGroups As Integer ' variable to store the number of profile groups

        ' Clearing first means every early return below leaves ListView1 empty instead of showing
        ' stale rows.
        ListView1.Items.Clear()
        ToolStripStatusLabel1.Visible = False
        ToolStripStatusLabel2.Visible = False
        ToolStripStatusLabel3.Visible = True

        ' The progress bar is zeroed until the counting pass knows how many records there are.
        tsPBar1.Maximum = 0
        tsPBar1.Step = 0
        ' Forces a repaint so the status label change is visible before the blocking database
        ' calls start.
        Update()

        ' first open the recordset to obtain the info
        ' Use ADO to open the recordset

        Try
            With ObjConn
                ' ADO timeouts are in seconds, so opening the connection and running the query
                ' each get up to 30 seconds.
                .ConnectionTimeout = 30
                .CommandTimeout = 30
                .Provider = "Microsoft.Jet.OLEDB.4.0"
                .ConnectionString = DataSource
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Cannot open the database")
            Return
        End Try

        ' open the connection

        Try
            ' If either open fails, the connection is closed when it got as far as opening, so a
            ' later call can open it again.
            ObjConn.Open()
            ' now the recordset
            ObjRS.Open(strRequest1, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Database Connection Error")
            If ObjConn.State <> ObjectStateEnum.adStateClosed Then
                ObjConn.Close()
            End If
            Return
        End Try

        Try
            ' A MoveFirst that throws is treated as nothing to list: the connection is closed and
            ' the cleared list stays empty.
            ObjRS.MoveFirst()
        Catch ex As Exception
            Err_Check = True
        End Try
        If Err_Check = True Then
            ToolStripStatusLabel1.Visible = True
            ToolStripStatusLabel3.Visible = False
            ObjConn.Close()
            Return
        End If

        Try
            ObjRS.MoveFirst()
        Catch ex As Exception

        End Try
        ' Counting pass. The records are counted before the list is built so the progress bar can
        ' be scaled. For example, 250 records give Maximum 250 and Step 1, and each PerformStep
        ' below advances one unit.
        While ObjRS.EOF = False
            CountGroups = CountGroups + 1
            ObjRS.MoveNext()
        End While

        If CountGroups > 0 Then

            tsPBar1.Maximum = CountGroups
            tsPBar1.Step = 1
            tsPBar1.Visible = True
            Update()

            ' The counting loop left the cursor at EOF, so it must be rewound before the fill
            ' loop.
            ObjRS.MoveFirst()

            ' No sorting keeps the rows in the order the query returned them.
            ListView1.Sorting = SortOrder.None

            ' BeginUpdate holds off repainting until EndUpdate, so the whole batch is drawn once
            ' instead of row by row.
            ListView1.BeginUpdate()
            While ObjRS.EOF = False
                ' Column order differs from field order. Field 0 is the item text, then fields 3,
                ' 4, 5, 6, 7, 8, 11, 1 and 10 follow as subitems, and field 9 comes last as the
                ' mode. Empty fields become empty cells.
                NewListViewItem = New ListViewItem(ObjRS.Fields.Item(0).Value.ToString)
                If ObjRS.Fields.Item(3).Value.ToString = "" Then
                    NewListViewItem.SubItems.Add("")
                Else
                    NewListViewItem.SubItems.Add(ObjRS.Fields.Item(3).Value)
                End If
                If ObjRS.Fields.Item(4).Value.ToString = "" Then
                    NewListViewItem.SubItems.Add("")
                Else
                    NewListViewItem.SubItems.Add(ObjRS.Fields.Item(4).Value)
                End If
                If ObjRS.Fields.Item(5).Value.ToString = "" Then
                    NewListViewItem.SubItems.Add("")
                Else
                    NewListViewItem.SubItems.Add(ObjRS.Fields.Item(5).Value)
                End If
                If ObjRS.Fields.Item(6).Value.ToString = "" Then
                    NewListViewItem.SubItems.Add("")
                Else
                    NewListViewItem.SubItems.Add(ObjRS.Fields.Item(6).Value)
                End If
                If ObjRS.Fields.Item(7).Value.ToString = "" Then
                    NewListViewItem.SubItems.Add("")
                Else
                    NewListViewItem.SubItems.Add(ObjRS.Fields.Item(7).Value)
                End If
                If ObjRS.Fields.Item(8).Value.ToString = "" Then
                    NewListViewItem.SubItems.Add("")
                Else
                    NewListViewItem.SubItems.Add(ObjRS.Fields.Item(8).Value)
                End If
                ' Only field 11 gets a placeholder. When it is empty, the cell shows "Unknown"
                ' rather than blank.
                If ObjRS.Fields.Item(11).Value.ToString = "" Then
                    NewListViewItem.SubItems.Add("Unknown")
                Else
                    NewListViewItem.SubItems.Add(ObjRS.Fields.Item(11).Value)
                End If
                If ObjRS.Fields.Item(1).Value.ToString = "" Then
                    NewListViewItem.SubItems.Add("")
                Else
                    NewListViewItem.SubItems.Add(ObjRS.Fields.Item(1).Value)
                End If
                If ObjRS.Fields.Item(10).Value.ToString = "" Then
                    NewListViewItem.SubItems.Add("")
                Else
                    NewListViewItem.SubItems.Add(ObjRS.Fields.Item(10).Value)
                End If
                ' Field 9 is shown as "Manual" for "0" and "Automatic" for "1". Any other value
                ' adds no subitem, so that row has one column fewer.
                If ObjRS.Fields.Item(9).Value.ToString = "0" Then
                    NewListViewItem.SubItems.Add("Manual")
                End If
                If ObjRS.Fields.Item(9).Value.ToString = "1" Then
                    NewListViewItem.SubItems.Add("Automatic")
                End If
                ListView1.Items.AddRange(New ListViewItem() {NewListViewItem})

                ObjRS.MoveNext()
                ' Steps once per record, so the bar reaches the counted maximum exactly when the
                ' loop hits EOF.
                tsPBar1.PerformStep()
            End While
            ListView1.EndUpdate()

        End If


        'close the database connection
        ObjConn.Close()
        ' Update status line and progress bar
        ToolStripStatusLabel1.Visible = True
        ' Restores the idle status line: label 1 is shown again, and the loading label and
        ' progress bar are hidden.
        ToolStripStatusLabel2.Visible = False
        ToolStripStatusLabel3.Visible = False
        tsPBar1.Visible = False
        Update()

    End Sub

    ' Procedure to load related group information
    Private Sub Load_Group_Info(ByVal Group2Search As String)

        Dim Err_Check As Boolean = False
        ' A row is listed only when field 2 equals this group value. The query itself is not
        ' filtered.
        Dim Temp_Var As String = Group2Search
        Dim NewListViewItem As ListViewItem
        Dim CountGroups As Integer ' variable to store the number of profile groups

        ' Only ListView2 is cleared and filled here. ListView1 is left as it was.
        ListView2.Items.Clear()
        ToolStripStatusLabel1.Visible = False
        ToolStripStatusLabel2.Visible = False
        ToolStripStatusLabel3.Visible = True

        tsPBar1.Maximum = 0
        tsPBar1.Step = 0
        Update()

        ' first open the recordset to obtain the info
        ' Use ADO to open the recordset

        Try
            With ObjConn
                .ConnectionTimeout = 30
                .CommandTimeout = 30
                .Provider = "Microsoft.Jet.OLEDB.4.0"
                .ConnectionString = DataSource
            End With
        Catch ex As Exception
            ' Same setup and error handling as in Load_Data_LV1. Any failure shows a message box
            ' and returns with ListView2 empty.
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Cannot open the database")
            Return
        End Try


        ' open the connection
        Try
            ObjConn.Open()
            ' now the recordset
            ObjRS.Open(strRequest1, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Database Connection Error")
            If ObjConn.State <> ObjectStateEnum.adStateClosed Then
                ObjConn.Close()
            End If
            Return
        End Try

        ' If the first MoveFirst fails, the method closes the connection and leaves the group list
        ' empty.
        Try
            ObjRS.MoveFirst()
        Catch ex As Exception
            Err_Check = True
        End Try
        If Err_Check = True Then
            ToolStripStatusLabel1.Visible = True
            ToolStripStatusLabel3.Visible = False
            ObjConn.Close()
            Return
        End If

        Try
            ObjRS.MoveFirst()
        Catch ex As Exception

        End Try
        ' Counts every record, not just those in the group. The progress bar therefore tracks the
        ' whole scan.
        While ObjRS.EOF = False
            CountGroups = CountGroups + 1
            ObjRS.MoveNext()
        End While


        ' This checks that the recordset has records at all. If none match the group, the loop
        ' still runs and ListView2 stays empty.
        If CountGroups > 0 Then

            tsPBar1.Maximum = CountGroups
            tsPBar1.Step = 1
            tsPBar1.Visible = True
            Update()

            ' Rewinds after the counting pass, which left the cursor at EOF.
            ObjRS.MoveFirst()

            ListView2.Sorting = SortOrder.None

            ListView2.BeginUpdate()
            While ObjRS.EOF = False
                ' Compares the group value against field 2 for each record. Non-matching records
                ' are skipped but still move the cursor and the bar.
                If Temp_Var = ObjRS.Fields.Item(2).Value Then
                    ' Columns are built exactly as in Load_Data_LV1, so both lists have the same
                    ' layout.
                    NewListViewItem = New ListViewItem(ObjRS.Fields.Item(0).Value.ToString)
                    If ObjRS.Fields.Item(3).Value.ToString = "" Then
                        NewListViewItem.SubItems.Add("")
                    Else
                        NewListViewItem.SubItems.Add(ObjRS.Fields.Item(3).Value)
                    End If
                    If ObjRS.Fields.Item(4).Value.ToString = "" Then
                        NewListViewItem.SubItems.Add("")
                    Else
                        NewListViewItem.SubItems.Add(ObjRS.Fields.Item(4).Value)
                    End If
                    If ObjRS.Fields.Item(5).Value.ToString = "" Then
                        NewListViewItem.SubItems.Add("")
                    Else
                        NewListViewItem.SubItems.Add(ObjRS.Fields.Item(5).Value)
                    End If
                    If ObjRS.Fields.Item(6).Value.ToString = "" Then
                        NewListViewItem.SubItems.Add("")
                    Else
                        NewListViewItem.SubItems.Add(ObjRS.Fields.Item(6).Value)
                    End If
                    If ObjRS.Fields.Item(7).Value.ToString = "" Then
                        NewListViewItem.SubItems.Add("")
                    Else
                        NewListViewItem.SubItems.Add(ObjRS.Fields.Item(7).Value)
                    End If
                    If ObjRS.Fields.Item(8).Value.ToString = "" Then
                        NewListViewItem.SubItems.Add("")
                    Else
                        NewListViewItem.SubItems.Add(ObjRS.Fields.Item(8).Value)
                    End If
                    ' An empty field 11 shows "Unknown", as in the full list.
                    If ObjRS.Fields.Item(11).Value.ToString = "" Then
                        NewListViewItem.SubItems.Add("Unknown")
                    Else
                        NewListViewItem.SubItems.Add(ObjRS.Fields.Item(11).Value)
                    End If
                    If ObjRS.Fields.Item(1).Value.ToString = "" Then
                        NewListViewItem.SubItems.Add("")
                    Else
                        NewListViewItem.SubItems.Add(ObjRS.Fields.Item(1).Value)
                    End If
                    If ObjRS.Fields.Item(10).Value.ToString = "" Then
                        NewListViewItem.SubItems.Add("")
                    Else
                        NewListViewItem.SubItems.Add(ObjRS.Fields.Item(10).Value)
                    End If
                    ' Field 9 becomes "Manual" for "0" and "Automatic" for "1". Other values leave
                    ' the mode column off that row.
                    If ObjRS.Fields.Item(9).Value.ToString = "0" Then
                        NewListViewItem.SubItems.Add("Manual")
                    End If
                    If ObjRS.Fields.Item(9).Value.ToString = "1" Then
                        NewListViewItem.SubItems.Add("Automatic")
                    End If

                    ListView2.Items.AddRange(New ListViewItem() {NewListViewItem})
                End If
                ObjRS.MoveNext()
                ' Steps for every record scanned, matched or not. With 250 records and 12 matches,
                ' the bar still fills to 250.
                tsPBar1.PerformStep()
            End While
            ListView2.EndUpdate()

        End If

        'close the database connection
        ObjConn.Close()
        ' Update status line and progress bar
        ToolStripStatusLabel1.Visible = True
        ToolStripStatusLabel2.Visible = False
        ToolStripStatusLabel3.Visible = False
        ' Hides the progress bar and repaints, returning the status strip to its idle state.
        tsPBar1.Visible = False
        Update()
    End Sub

    ' Procedure to load the group nodes under AD Computer Groups
    Private Sub Load_Group_Nodes()

        Dim Err_Check As Boolean = False
        Dim GroupRequest As String = "SELECT * FROM PMDB.[GROUPS]"

        Try
            With ObjConn
                .ConnectionTimeout = 30
                .CommandTimeout = 30
                .Provider = "Microsoft.Jet.OLEDB.4.0"
                .ConnectionString = DataSource
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Cannot open the database")
            Return
        End Try

        ' open the connection
        Try
            ObjConn.Open()
            ' now the recordset
            ObjRS.Open(GroupRequest, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Database Connection Error")
            If ObjConn.State <> ObjectStateEnum.adStateClosed Then
                ObjConn.Close()
            End If
            Return
        End Try

        ' No group rows leave the node without children, so the next selection tries again.
        Try
            ObjRS.MoveFirst()
        Catch ex As Exception
            Err_Check = True
        End Try
        If Err_Check = True Then
            ObjConn.Close()
            Return
        End If

        ' One child node per group, with field 0 as its caption.
        While ObjRS.EOF = False
            TreeView1.SelectedNode.Nodes.Add(ObjRS.Fields.Item(0).Value.ToString)
            ObjRS.MoveNext()
        End While
        TreeView1.SelectedNode.Expand()

        'close the database connection
        ObjConn.Close()
    End Sub

End Class
