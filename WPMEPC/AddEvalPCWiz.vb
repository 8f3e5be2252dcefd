Imports WPMADScn.WPMADScn
Imports ADODB
Imports System.IO
''' <summary>
''' Drives a four-page wizard on TabControl1, where cmdNext moves one page at a time: welcome,
''' Active Directory scan, machine selection, completion. Load reads the evaluation limit into
''' iEval, cmdStart runs the scan that writes Load.cfg, entering page 3 reads the database's
''' existing machines and Load.cfg into collections and fills the list views, and leaving page 3
''' writes the chosen machines and their groups back. ObjConn and ObjRS are shared by every database
''' stage, and each stage closes them so the next stage can configure and open them again.
''' </summary>
Public Class AddEvalPCWiz

    ''' <summary>
    ''' Set to Application.StartupPath in Load_Defaults; every file path below and the image files
    ''' loaded by the buttons are built from it.
    ''' </summary>
    Dim sWorkingDirectory As String
    Dim LoadFile As String
    Dim LoadFileBackup As String
    Dim ManualLoadFile As String
    Dim FlagFile As String
    Dim TempFile As String
    Dim GroupFile As String
    Dim RawFile As String
    Dim DBLocation As String
    Dim DataSource As String
    ''' <summary>
    ''' MACHINES query, used by List_Computers to read existing machines and by Update_DB to append
    ''' new ones; strRequest2 reads the system table in Load_Eval.
    ''' </summary>
    Dim strRequest1 As String
    Dim strRequest2 As String
    ''' <summary>
    ''' One connection and one recordset are reused by Load_Eval, List_Computers and Update_DB, so
    ''' each of those must leave them closed before another stage reopens them.
    ''' </summary>
    Dim ObjConn As New ADODB.Connection
    Dim ObjRS As New ADODB.Recordset
    ''' <summary>
    ''' Names from the first field of each MACHINES row, filled by List_Computers and cleared only
    ''' in Load_Defaults.
    ''' </summary>
    Dim cExisting As New Collection
    ''' <summary>
    ''' cPC, cPath, cGroup and cAddDate are parallel: item n of each comes from the same Load.cfg
    ''' line, so any removal must happen at the same index in all four, as Load_ListViews does.
    ''' </summary>
    Dim cPC As New Collection
    Dim cPath As New Collection
    Dim cGroup As New Collection
    Dim cAddDate As New Collection
    ''' <summary>
    ''' Names copied from ListView2 by Update_DB, the machines the user chose to add.
    ''' </summary>
    Dim cToAdd As New Collection
    Dim TODAYSDATE As New Date
    Dim bFileExists As Boolean
    Dim bProcessList As Boolean
    Dim bDBLoad As Boolean
    ''' <summary>
    ''' Counters shown on page 3 keep iTotal = iExists + iSelected and iRemaining = iEval - iTotal;
    ''' with iEval 10, 3 existing and 4 selected, total is 7 and remaining 3.
    ''' </summary>
    Dim iSelected As Integer
    Dim iExists As Integer
    Dim iTotal As Integer
    Dim iEval As Integer
    Dim iRemaining As Integer

#Region "Form Load"

    ''' <summary>
    ''' Load_Defaults must run first because it builds DataSource and strRequest2, which Load_Eval
    ''' uses to open the database.
    ''' </summary>
    Private Sub AdPCWiz_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Load_Defaults()
        Load_Eval()
    End Sub

#End Region

#Region "Load Defaults"

    ''' <summary>
    ''' Resets the paths, the counters and their labels to 0 and the initial button visibility; the
    ''' labels stay at 0 until Load_ListViews computes real values on page 3.
    ''' </summary>
    Private Sub Load_Defaults()
        sWorkingDirectory = Application.StartupPath
        LoadFile = sWorkingDirectory & "\Load.cfg"
        LoadFileBackup = sWorkingDirectory & "\Load.bak"
        GroupFile = sWorkingDirectory & "\Grps.cfg"
        RawFile = sWorkingDirectory & "\Mach.cfg"
        TempFile = sWorkingDirectory & "\MTemp.tmp"
        FlagFile = sWorkingDirectory & "\complete.flg"
        DBLocation = sWorkingDirectory & "\pmdb.mdb"
        DataSource = "Data Source=" & DBLocation
        strRequest1 = "SELECT * FROM PMDB.[MACHINES]"
        strRequest2 = "SELECT * FROM PMDB.[system]"
        ToolStripStatusLabel1.Text = "Welcome to the Add PC Wizard-Evaluation Version - Page 1"
        iSelected = 0
        iExists = 0
        iTotal = 0
        iEval = 0
        iRemaining = 0
        ' An Integer is assigned straight to Text here, which relies on Visual Basic's implicit
        ' conversion to String.
        lblSelected.Text = iSelected
        lblExists.Text = iExists
        lblTotal.Text = iTotal
        lblEval.Text = iEval
        lblRemaining.Text = iRemaining
        TODAYSDATE = Today
        cmdBack.Visible = False
        gbAddStatus.Visible = False
        cmdClose.Visible = False
        cmdRemove.Enabled = False
        bFileExists = False
        bProcessList = False
        bDBLoad = False
        ' cExisting is emptied only here, once per form load.
        cExisting.Clear()

    End Sub
#End Region

    ''' <summary>
    ''' Reads the evaluation limit into iEval from field index 3 of the system table. The loop
    ''' overwrites iEval on every row, so the last row's value is the one kept, and an empty table
    ''' leaves iEval at 0.
    ''' </summary>
    Private Sub Load_Eval()
        With ObjConn
            .ConnectionTimeout = 30
            .CommandTimeout = 30
            .Provider = "Microsoft.Jet.OLEDB.4.0"
            .ConnectionString = DataSource
        End With

        Try
            ObjConn.Open()
            ObjRS.Open(strRequest2, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        Catch ex As Exception
            ' If the database can't be opened, the wizard is cut down to the Close button only and
            ' iEval stays 0.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Database Connection Error")
            Me.Update()
            cmdNext.Visible = False
            cmdBack.Visible = False
            cmdCancel.Visible = False
            cmdClose.Visible = True
            Exit Sub
        End Try
        Try
            ' MoveFirst raises on an empty recordset; the error is swallowed so the loop below
            ' sees EOF at once.
            ObjRS.MoveFirst()
        Catch ex As Exception
        End Try
        While Not ObjRS.EOF
            iEval = ObjRS.Fields(3).Value
            Try
                ObjRS.MoveNext()
            Catch ex As Exception
            End Try
        End While

        ObjRS.Close()
        ObjConn.Close()

        ' Any limit above 30 stops the wizard with only Close left; a limit of 30 or less lets it
        ' continue.
        If iEval > 30 Then
            MsgBox("This is not a legal evaluation version of Windows Profile Manager. Evaluation Stopped!", MsgBoxStyle.Critical, "Invalid Evaluation")
            cmdNext.Visible = False
            cmdBack.Visible = False
            cmdCancel.Visible = False
            cmdClose.Visible = True
            Exit Sub
        End If

    End Sub
#Region "Cancel"

    ''' <summary>
    ''' Shows the confirmation dialog modally; only a Yes result closes the wizard, and any other
    ''' result leaves it on the current page.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        Dim dlgcancel As New CancelADPCWiz
        dlgcancel.ShowDialog()
        If dlgcancel.DialogResult = Windows.Forms.DialogResult.Yes Then
            Me.Close()
        End If


    End Sub
#End Region

#Region "Next"

    ''' <summary>
    ''' Chooses the step from the tab currently shown, so each click advances exactly one page. Next
    ''' is disabled on page 2 until a scan succeeds and on page 3 until cmdAdd puts at least one
    ''' machine in ListView2.
    ''' </summary>
    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Dim flagfile As String = sWorkingDirectory & "\complete.flg"
        Dim tempload As String = ""
        Dim bGroupsGood As Boolean = False
        If TabControl1.SelectedTab Is TabPage1 Then
            TabControl1.SelectedTab = TabPage2
            cmdBack.Visible = True
            cmdNext.Enabled = False
            ToolStripStatusLabel1.Text = "Add computers from Active Directory-Page 2"
        ElseIf TabControl1.SelectedTab Is TabPage2 Then
            ' Back and Cancel are hidden from page 3 onward, so the lists loaded below are built
            ' once per run and the user can't return to rescan.
            TabControl1.SelectedTab = TabPage3
            cmdBack.Visible = False
            cmdNext.Enabled = False
            cmdCancel.Visible = False
            ToolStripStatusLabel1.Text = "Add PC Wizard Evaluation PC Selection-Page 3"
            ' Called after switching tabs so the list views are filled on the page now visible.
            List_Computers()
        ElseIf TabControl1.SelectedTab Is TabPage3 Then
            ' The page switches before Update_DB runs, and Update_DB writes to the database once,
            ' since Back is hidden and the only action left is Finished.
            TabControl1.SelectedTab = TabPage4
            cmdBack.Visible = False
            cmdNext.Text = "&Finished"
            cmdNext.Enabled = True
            cmdCancel.Visible = False
            ToolStripStatusLabel1.Text = "Add PC Wizard Evaluation Complete-Page 4"
            Update_DB()
        ElseIf TabControl1.SelectedTab Is TabPage4 And cmdNext.Text = "&Finished" Then
            Me.Close()
        End If
    End Sub

#End Region

#Region "Back"

    ''' <summary>
    ''' Only the page 2 to page 1 step is handled: it resets the scan status display to Pending with
    ''' the NoOp.png images and hides the group box, so page 2 opens fresh next time.
    ''' </summary>
    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        If TabControl1.SelectedTab Is TabPage2 Then
            TabControl1.SelectedTab = TabPage1
            cmdBack.Visible = False
            cmdNext.Enabled = True
            gbAddStatus.Visible = False
            lblStat1B.Text = "Pending"
            lblStatComplete.Visible = False
            ' Image.FromFile throws if the image file is missing from the startup folder.
            Load_Image(pb1, sWorkingDirectory & "\NoOp.png")
            Load_Image(pbComplete, sWorkingDirectory & "\NoOp.png")
            pbComplete.Visible = False
            ToolStripStatusLabel1.Text = "Welcome to the Add PC Wizard-Evaluation Version - Page 1"
        End If
    End Sub

#End Region

    Private Sub Load_Image(ByVal pb As PictureBox, ByVal sFile As String)
        Dim oldImage As System.Drawing.Image = pb.Image
        pb.Image = System.Drawing.Image.FromFile(sFile)
        If oldImage IsNot Nothing Then oldImage.Dispose()
    End Sub

#Region "Close"

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

#End Region

#Region "AD Scan"

    ''' <summary>
    ''' Deletes the previous Load.cfg, Grps.cfg and Mach.cfg, runs Get_AD_Machines, then judges
    ''' success only by Load.cfg existing with a non-empty first line. Success enables Next; every
    ''' failure path leaves only Close available.
    ''' </summary>
    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.Click
        Dim ADScn As New WPMADScn.WPMADScn
        Dim TempCol As New Collection
        Dim TempColA As New Collection
        Dim TempColB As New Collection
        Dim TempColC As New Collection
        Dim TempColD As New Collection
        Dim flagfile As String = sWorkingDirectory & "\complete.flg"
        Dim tempload As String = ""
        Dim iCount As Integer = 0
        cmdCancel.Visible = False
        cmdBack.Visible = False
        lblStat1B.Text = "Running"
        lblStatComplete.Visible = False
        Load_Image(pb1, sWorkingDirectory & "\RunOp.png")
        Load_Image(pbComplete, sWorkingDirectory & "\NoOp.png")
        pbComplete.Visible = False
        gbAddStatus.Visible = True
        ' Update forces a repaint so the Running status shows before the scan, which runs on the
        ' UI thread and blocks painting.
        Me.Update()
        If File.Exists(LoadFile) = True Then
            File.Delete(LoadFile)
        End If
        If File.Exists(GroupFile) = True Then
            File.Delete(GroupFile)
        End If
        If File.Exists(RawFile) = True Then
            File.Delete(RawFile)
        End If
        lblStat1B.Text = "Scanning Active Directory"
        Me.Update()
        Try
            ' A scan exception is only reported; the Load.cfg check below still decides success or
            ' failure.
            ADScn.Get_AD_Machines()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly)
        End Try

        If File.Exists(LoadFile) = True Then
            Try
                ' File number 1 is the same number List_Computers opens later, so each branch here
                ' closes it.
                FileOpen(1, LoadFile, OpenMode.Input)
                tempload = LineInput(1)
                ' Only the first line is read; any non-empty line counts as a successful scan, and
                ' an empty first line counts as a failure.
                If tempload > "" Then
                    lblStat1B.Text = "Successfull"
                    Load_Image(pb1, sWorkingDirectory & "\GoodOp.png")
                    Me.Update()
                    FileClose(1)
                    lblStatComplete.Text = "Operation Completed Successfully. Click Next to Continue"
                    Load_Image(pbComplete, sWorkingDirectory & "\GoodOp.png")
                    pbComplete.Visible = True
                    lblStatComplete.Visible = True
                    ' Start is disabled after a success, so the scan can't be run again on this
                    ' page.
                    cmdStart.Enabled = False
                    cmdNext.Visible = True
                    cmdNext.Enabled = True
                    cmdBack.Visible = False
                    cmdCancel.Visible = False
                    cmdClose.Visible = False
                Else
                    lblStat1B.Text = "Failed"
                    Load_Image(pb1, sWorkingDirectory & "\BadOp.png")
                    Me.Update()
                    MsgBox("Scan of Active Directory Failed. Insure you have rights and can access Active Directory.", MsgBoxStyle.Critical, "Scan of Active Directory Failed")
                    FileClose(1)
                    lblStatComplete.Text = "Operation Failed. Click Close to Continue"
                    Load_Image(pbComplete, sWorkingDirectory & "\BadOp.png")
                    pbComplete.Visible = True
                    lblStatComplete.Visible = True
                    cmdNext.Visible = False
                    cmdBack.Visible = False
                    cmdCancel.Visible = False
                    cmdClose.Visible = True


                End If
            Catch ex As Exception
                lblStat1B.Text = "Failed"
                Load_Image(pb1, sWorkingDirectory & "\BadOp.png")
                Me.Update()
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Scan of Active Directory Failed")
                FileClose(1)
                lblStatComplete.Text = "Operation Failed. Click Close to Continue"
                Load_Image(pbComplete, sWorkingDirectory & "\BadOp.png")
                pbComplete.Visible = True
                lblStatComplete.Visible = True
                cmdNext.Visible = False
                cmdBack.Visible = False
                cmdCancel.Visible = False
                cmdClose.Visible = True
            End Try
        Else
            lblStat1B.Text = "Failed"
            Load_Image(pb1, sWorkingDirectory & "\BadOp.png")
            Me.Update()
            MsgBox("Scan of Active Directory Failed. Insure you have rights and Network Access to retrieve Active Directory Information.", MsgBoxStyle.Critical, "Scan of Active Directory Failed")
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
        End If
    End Sub

#End Region

#Region "List Lists"

    ''' <summary>
    ''' Fills cExisting with the first field of every MACHINES row, stops if the database already
    ''' holds iEval machines, then loads Load.cfg into the four parallel collections and hands over
    ''' to Load_ListViews.
    ''' </summary>
    Private Sub List_Computers()
        Dim temp As Array
        Dim noDB As Boolean = False
        Dim tempstr As String
        Dim iCount As Integer = 0
        tempstr = ""
        Try
            With ObjConn
                .ConnectionTimeout = 30
                .CommandTimeout = 30
                .Provider = "Microsoft.Jet.OLEDB.4.0"
                .ConnectionString = DataSource
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Cannot open the database")
            Close()
        End Try

        Try
            ObjConn.Open()
            ObjRS.Open(strRequest1, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Database Connection Error")
            Close()
        End Try
        ' Then go to the first record

        Try
            ' MoveFirst raises on an empty table; noDB records that so the counting pass is
            ' skipped and iCount stays 0.
            ObjRS.MoveFirst()
        Catch ex As Exception
            ' This database is empty
            noDB = True
        End Try
        If noDB = True Then
            Try
                ObjConn.Close()
            Catch

            End Try

        Else
            Try
                ObjRS.MoveFirst()
            Catch ex As Exception
            End Try
            ' The first pass only counts rows; the second pass below reads names only when the
            ' count is above zero.
            While Not ObjRS.EOF
                iCount = iCount + 1
                ObjRS.MoveNext()
            End While

        End If
        If iCount > 0 Then
            ObjRS.MoveFirst()
            While Not ObjRS.EOF
                cExisting.Add(ObjRS.Fields(0).Value.ToString)
                Try
                    ObjRS.MoveNext()
                Catch ex As Exception
                End Try
            End While
            ObjRS.Close()
            ObjConn.Close()
        End If

        ' When the stored machines already equal the limit, for example 10 rows with iEval 10,
        ' nothing more can be added and only Close is left.
        If cExisting.Count = iEval Then
            MsgBox("You cannot add anymore computers to this evaluation.", MsgBoxStyle.Information, "Evaluation PC Add")
            cmdNext.Visible = False
            cmdCancel.Visible = False
            cmdBack.Visible = False
            cmdClose.Visible = True
            Exit Sub
        End If
        Dim i As Integer
        If File.Exists(LoadFile) Then
            FileOpen(1, LoadFile, OpenMode.Input) 'load Load.cfg
            Do While Not EOF(1)
                ' Each line is upper-cased and split on semicolons into exactly four fields: name,
                ' path, group and add date. For example "pc01;p;g;d" becomes PC01, P, G, D, while
                ' a line with three or five fields stops the whole load with Close only.
                tempstr = UCase(LineInput(1))
                temp = Split(tempstr, ";")
                If temp.Length = 4 Then
                    cPC.Add(temp(0))
                    cPath.Add(temp(1))
                    cGroup.Add(temp(2))
                    cAddDate.Add(temp(3))
                Else
                    MsgBox("Load File is Invalid.", MsgBoxStyle.Critical, "Invalid AD Scan")
                    cmdClose.Visible = True
                    cmdCancel.Visible = False
                    cmdNext.Visible = False
                    cmdBack.Visible = False
                    FileClose(1)
                    Exit Sub
                End If
            Loop
            FileClose(1)

        Else
            MsgBox("Missing AD Load File. AD Scan Failed", MsgBoxStyle.Critical, "AD Scan Failed")
            cmdClose.Visible = True
            cmdCancel.Visible = False
            cmdNext.Visible = False
            cmdBack.Visible = False
            Exit Sub
        End If
        Load_ListViews()

    End Sub

#End Region

#Region "Load List View"

    ''' <summary>
    ''' Drops every machine already in the database from the scan collections, then fills ListView1
    ''' with the rest and ListView3 with the stored names, and computes the page 3 counters.
    ''' </summary>
    Private Sub Load_ListViews()
        Dim a As Integer = 0
        Dim b As Integer = 0
        Dim c As Integer = 0
        Dim LI As ListViewItem
        ListView1.Items.Clear()
        ListView2.Items.Clear()
        ListView3.Items.Clear()

        If cPC.Count > 0 Then ' If there are computers listed in the AD Scan then do this to compare them to the contents of the database.
            If cExisting.Count > 0 Then
                ' For each stored name, the first matching scan entry is removed at the same index
                ' from all four parallel collections. Exit For is needed because the inner loop's
                ' bound was fixed when the loop started, so indexing after a removal would run
                ' past the shortened collection. With cPC {A,B,C} and stored B, index 2 goes and
                ' cPC becomes {A,C}.
                For a = 1 To cExisting.Count
                    For b = 1 To cPC.Count
                        ' The comparison is exact, and Load.cfg names were upper-cased, so only
                        ' stored names in upper case match; Update_DB writes upper-case names, so
                        ' rows added by this wizard always match.
                        If cPC(b) = cExisting(a) Then
                            cPC.Remove(b)
                            cPath.Remove(b)
                            cGroup.Remove(b)
                            cAddDate.Remove(b)
                            Exit For
                        End If
                    Next
                Next
            End If
            ListView1.BeginUpdate()
            For a = 1 To cPC.Count
                LI = New ListViewItem(cPC(a).ToString)
                ListView1.Items.AddRange(New ListViewItem() {LI})
            Next
            ListView1.Sorting = Windows.Forms.SortOrder.Ascending
            ListView1.Sort()
            ListView1.EndUpdate()
        End If
        If cExisting.Count > 0 Then
            ListView3.BeginUpdate()
            For a = 1 To cExisting.Count
                LI = New ListViewItem(cExisting(a).ToString)
                ListView3.Items.AddRange(New ListViewItem() {LI})
            Next
            ListView3.Sort()
            ListView3.EndUpdate()
        End If
        ' With iEval 10, 4 stored machines and none selected yet, iTotal is 4 and iRemaining is 6.
        iExists = ListView3.Items.Count
        iTotal = iExists + iSelected
        iRemaining = iEval - iTotal
        lblExists.Text = iExists.ToString
        lblTotal.Text = iTotal.ToString
        lblEval.Text = iEval.ToString
        lblRemaining.Text = iRemaining.ToString
        ' Once the stored machines reach or pass the limit, ListView1 is emptied, Add is disabled
        ' and only Close remains.
        If iTotal >= iEval Then
            MsgBox("No more computers can be added to this evaluation version.", MsgBoxStyle.Exclamation, "Evaluation PC's")
            ListView1.Items.Clear()
            cmdAdd.Enabled = False
            cmdClose.Visible = True
            cmdCancel.Visible = False
            cmdNext.Visible = False
            cmdBack.Visible = False
            Exit Sub
        End If

    End Sub

#End Region

#Region "Add Remove"

    ''' <summary>
    ''' Moves the selected names from ListView1 to ListView2, allowed only when the selection count
    ''' plus iTotal stays within iEval. With iEval 10 and iTotal 7, selecting 4 gives 11 and is
    ''' refused; selecting 3 is accepted, remaining becomes 0 and Add is disabled.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim cList As New Collection
        Dim LI As ListViewItem
        Dim cTemp As New Collection
        Dim i As Integer = 0
        Dim lvSI As ListView.SelectedListViewItemCollection
        cTemp.Clear()

        ' These button states are set from the list counts before the move; the block at the end
        ' sets them again from the new counts.
        If ListView1.Items.Count > 0 Then
            cmdAdd.Enabled = True
        Else
            cmdAdd.Enabled = False
        End If

        If ListView2.Items.Count > 0 Then
            cmdRemove.Enabled = True
        Else
            cmdRemove.Enabled = False
        End If

        If ListView1.SelectedItems.Count > 0 Then
            lvSI = ListView1.SelectedItems
        Else
            MsgBox("You must select an item from the list before clicking the Add button.", MsgBoxStyle.Information, "Add Eval PC's")
            Exit Sub
        End If

        ' This first check compares the selection against the limit alone; the check below also
        ' counts the stored and already selected machines.
        If lvSI.Count > iEval Then
            MsgBox("Too many computers selected and will exceed the allowable amount for this evaluation.", MsgBoxStyle.Exclamation, "Eval PC's Exceeded")
            Exit Sub
        End If


        If lvSI.Count > 0 Then

            For Each lvRow As ListViewItem In lvSI
                Dim iCount As Integer = lvRow.Index
                ' Names are copied first so ListView2 is filled before any item leaves ListView1.
                cTemp.Add(ListView1.Items.Item(iCount).Text)
            Next
            If cTemp.Count > 0 Then
                If cTemp.Count + iTotal > iEval Then
                    MsgBox("The number of PC's Selected will exceed the number of PC's allowed for this evaluation.", MsgBoxStyle.Exclamation, "Evaluation PC Number Exceeded")
                    Exit Sub
                End If
                For i = 1 To cTemp.Count
                    LI = New ListViewItem(cTemp(i).ToString)
                    ListView2.Items.AddRange(New ListViewItem() {LI})
                Next
                For Each lvRow As ListViewItem In lvSI
                    Dim iCount As Integer = lvRow.Index
                    ListView1.Items(iCount).Remove()
                Next

            End If
        End If

        ' Counters are recomputed from ListView2's count rather than incremented, so they always
        ' match the list shown.
        If ListView2.Items.Count > 0 Then
            cmdRemove.Enabled = True
            cmdNext.Enabled = True
            iSelected = ListView2.Items.Count
            iTotal = iExists + iSelected
            lblTotal.Text = iTotal.ToString
            lblSelected.Text = iSelected.ToString
            iRemaining = iEval - iTotal
            lblRemaining.Text = iRemaining.ToString

            If iRemaining = 0 Then
                cmdAdd.Enabled = False
            End If
            If iRemaining > 0 Then
                cmdAdd.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves the selected names from ListView2 back to ListView1 and recomputes the counters from
    ''' ListView2's count. Next and Remove stay enabled only while ListView2 still has entries, and
    ''' Add is enabled again whenever a slot is free.
    ''' </summary>
    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click

        Dim cList As New Collection
        Dim LI As ListViewItem
        Dim cTemp As New Collection
        Dim i As Integer = 0
        Dim lvSI As ListView.SelectedListViewItemCollection
        cTemp.Clear()

        If ListView2.SelectedItems.Count > 0 Then
            lvSI = ListView2.SelectedItems
        Else
            MsgBox("You must select an item from the list before clicking the Remove button.", MsgBoxStyle.Information, "Remove Selectred Eval PC's")
            Exit Sub
        End If

        If lvSI.Count > 0 Then

            For Each lvRow As ListViewItem In lvSI
                Dim iCount As Integer = lvRow.Index
                cTemp.Add(ListView2.Items.Item(iCount).Text)
                ListView2.Items(iCount).Remove()
            Next

            ' Returned names are added as new items, so they can be selected and added again.
            For i = 1 To cTemp.Count
                LI = New ListViewItem(cTemp(i).ToString)
                ListView1.Items.AddRange(New ListViewItem() {LI})
            Next

            iSelected = ListView2.Items.Count
            iTotal = iExists + iSelected
            lblTotal.Text = iTotal.ToString
            lblSelected.Text = iSelected.ToString
            iRemaining = iEval - iTotal
            lblRemaining.Text = iRemaining.ToString
            If iRemaining = 0 Then
                cmdAdd.Enabled = False
            End If

        End If

        If ListView2.Items.Count > 0 Then
            cmdRemove.Enabled = True
            cmdNext.Enabled = True
            iSelected = ListView2.Items.Count
            iTotal = iExists + iSelected
            lblTotal.Text = iTotal.ToString
            lblSelected.Text = iSelected.ToString
            iRemaining = iEval - iTotal
            lblRemaining.Text = iRemaining.ToString

            If iRemaining = 0 Then
                cmdAdd.Enabled = False
            End If
            If iRemaining > 0 Then
                cmdAdd.Enabled = True
            End If
        End If

        ' Emptying ListView2 disables Next, so page 4 and the database write can't be reached with
        ' nothing chosen.
        If ListView2.Items.Count = 0 Then
            cmdRemove.Enabled = False
            cmdNext.Enabled = False
            iSelected = ListView2.Items.Count
            iTotal = iExists + iSelected
            lblTotal.Text = iTotal.ToString
            lblSelected.Text = iSelected.ToString
            iRemaining = iEval - iTotal
            lblRemaining.Text = iRemaining.ToString
            If iRemaining > 0 Then
                cmdAdd.Enabled = True
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Copies the chosen names from ListView2, and for each one adds a MACHINES row built from its
    ''' first matching entry in the parallel scan collections, collecting each group name in cAdd.
    ''' It then appends one GROUPS row per collected group on the same connection and closes
    ''' everything.
    ''' </summary>
    Private Sub Update_DB()
        Dim cAdd As New Collection
        Dim tempstr As String = "SELECT * FROM PMDB.[GROUPS]"
        Dim bTest As Boolean = False
        Dim numSelected As Integer = 0
        Dim iSelectCount As Integer = 0
        Dim i As Integer = 0
        Dim j As Integer = 0
        cToAdd.Clear()
        cAdd.Clear()
        iSelectCount = ListView2.Items.Count
        ' We need to collect the data that is currently in the scanned page and add it to a collection.
        ' Then we compare the rest of the computers within the existing list of computers in the database.
        ' If the system being added from AD to the database is not in the database it is OK to add it 
        ' to the database.
        If iSelectCount > 0 Then
            For i = 1 To iSelectCount
                ' ListView items are zero-based while Collection items are one-based, hence i - 1.
                cToAdd.Add(ListView2.Items.Item(i - 1).Text)
            Next
        End If

        ' Then add anything within that collection to the database using the ADO Recordset.
        If cToAdd.Count > 0 Then

            Try
                With ObjConn
                    .ConnectionTimeout = 30
                    .CommandTimeout = 30
                    .Provider = "Microsoft.Jet.OLEDB.4.0"
                    .ConnectionString = DataSource
                End With
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Cannot open the database")
                Close()
            End Try

            Try
                ObjConn.Open()
                ObjRS.Open(strRequest1, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Database Connection Error")
                If ObjRS.State = ObjectStateEnum.adStateOpen Then ObjRS.Close()
                If ObjConn.State = ObjectStateEnum.adStateOpen Then ObjConn.Close()
                Close()
                Exit Sub
            End Try

            If File.Exists(GroupFile) Then
                File.Delete(GroupFile)
            End If
            For i = 1 To cToAdd.Count
                For j = 1 To cPC.Count
                    ' Names in ListView2 came from cPC, so each normally finds its entry; Exit For
                    ' keeps it to one row per chosen name.
                    If cToAdd.Item(i) = cPC.Item(j) Then
                        ObjRS.AddNew()
                        ObjRS.Fields(0).Value = UCase(cPC.Item(j))
                        ObjRS.Fields(1).Value = UCase(cPath.Item(j))
                        ObjRS.Fields(2).Value = UCase(cGroup.Item(j)) 'Do a collection that will have a list for move
                        ' Only fields 0, 1, 2, 9 and 10 are assigned: the upper-cased name, path
                        ' and group, the value 1, and the add date text taken from Load.cfg.
                        ObjRS.Fields(9).Value = 1
                        ObjRS.Fields(10).Value = cAddDate.Item(j)
                        Try
                            ' A failed Update is reported and cancelled, and its group name is
                            ' not put in cAdd.
                            ObjRS.Update()
                            cAdd.Add(UCase(cGroup.Item(j)))
                        Catch ex As Exception
                            ObjRS.CancelUpdate()
                            MsgBox(ex.Message, MsgBoxStyle.Critical, "Database Update Error")
                        End Try

                        Exit For
                    End If
                Next
            Next

            ' The MACHINES recordset must be closed before the same object is reopened on the
            ' GROUPS query.
            ObjRS.Close()

            Try
                ObjRS.Open(tempstr, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Database Connection Error")
                If ObjRS.State = ObjectStateEnum.adStateOpen Then ObjRS.Close()
                If ObjConn.State = ObjectStateEnum.adStateOpen Then ObjConn.Close()
                Close()
                Exit Sub
            End Try
            ' One GROUPS row is attempted per added machine, so a group shared by two machines is
            ' sent twice; duplicates aren't filtered here and any rejected Update is ignored.
            For i = 1 To cAdd.Count
                Try
                    ObjRS.AddNew()
                Catch ex As Exception

                End Try
                ObjRS.Fields(0).Value = UCase(cAdd.Item(i))
                Try
                    ObjRS.Update()
                Catch ex As Exception

                End Try
            Next
            ' Errors while closing are ignored, so the wizard still reaches the completion page.
            Try

                ObjRS.Close()
            Catch ex As Exception

            End Try
            Try

                ObjConn.Close()
            Catch ex As Exception

            End Try
        End If


    End Sub

End Class
