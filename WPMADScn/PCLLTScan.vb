Imports ADODB
Imports System.IO

''' <summary>
''' Walks the user through a three-step scan: it writes a VBScript file, runs it under WScript.exe
''' on the form's thread, reshapes the script's output, and copies each computer's last logon into the
''' MACHINES table of pmdb.mdb. cmdStart_Click writes the script and starts Launch_Scan, which waits
''' for the script to exit and then calls UpdateStatus through oCallBack. UpdateStatus calls
''' Parse_PCLLT_File and, unless bStopFlag was set, then Update_Database. PC.cfg is reused: the
''' script writes raw lines to it, Parse_PCLLT_File moves them to PC.tmp and rewrites PC.cfg in
''' short form, and Update_Database reads that short form. bBadOp turns the Start button into a
''' Close button after a failure.
''' </summary>
Public Class PCLLTScan
    Private sWorkingDirectory As String
    Private sSystemFolder As String
    Private ComputerScriptFile As String
    Private ComputerOutPutFile As String
    Private ComputerTempFile As String
    Private FinalPCFile As String
    ''' <summary>
    ''' Assigned in cmdStart_Click before the thread starts, because Launch_Scan invokes it
    ''' unconditionally once the script exits.
    ''' </summary>
    Private oCallBack As UpdateStatusDelegate
    ''' <summary>
    ''' Takes no arguments, since everything UpdateStatus needs is in the form's fields.
    ''' </summary>
    Public Delegate Sub UpdateStatusDelegate()

    'Database Variables
    Private DBLocation As String
    ''' <summary>
    ''' Created once with the form and opened only in Update_Database, so a second scan on the same
    ''' form would reuse these objects.
    ''' </summary>
    Private ObjConn As ADODB.Connection = New ADODB.Connection
    Private ObjRS As ADODB.Recordset = New ADODB.Recordset
    Private DataSource As String
    Private strRequest As String
    ''' <summary>
    ''' Set after a failed step, once the Start button reads Close; the next click on that button
    ''' then closes the form.
    ''' </summary>
    Private bBadOp As Boolean
    ''' <summary>
    ''' Set by Parse_PCLLT_File when the scan output cannot be found or opened, so that UpdateStatus
    ''' skips the database step.
    ''' </summary>
    Private bStopFlag As Boolean


    Private Sub PCLLTScan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objShell As Object
        ' UpdateStatus and the methods it calls set labels and images on the form's thread (see
        ' Launch_Scan); this setting no longer comes into play.
        CheckForIllegalCrossThreadCalls = False
        bBadOp = False
        bStopFlag = False
        sSystemFolder = System.Environment.GetFolderPath(Environment.SpecialFolder.System)
        sWorkingDirectory = Application.StartupPath
        ' Same path as FinalPCFile: the script's raw output and the parsed result both live in
        ' PC.cfg, one after the other.
        ComputerOutPutFile = sWorkingDirectory & "\PC.cfg"
        ComputerScriptFile = sWorkingDirectory & "\pc.vbs"
        ComputerTempFile = sWorkingDirectory & "\PC.tmp"
        FinalPCFile = sWorkingDirectory & "\PC.cfg"
        PB1A.Image = System.Drawing.Image.FromFile(sWorkingDirectory & "\NoOp.png")
        PB2A.Image = System.Drawing.Image.FromFile(sWorkingDirectory & "\NoOp.png")
        PB3A.Image = System.Drawing.Image.FromFile(sWorkingDirectory & "\NoOp.png")
        pbDone.Image = System.Drawing.Image.FromFile(sWorkingDirectory & "\NoOp.png")
        pbDone.Visible = False
        lbl2B.Text = "Pending"
        lbl3B.Text = "Pending"
        lblDone.Visible = False
        pnlLoad.Visible = False
        TabPage2.Visible = False
        cmdCancel.Visible = True
        ' The Access file must sit next to the executable, as must the NoOp, RunOp, GoodOp and
        ' BadOp images loaded above.
        DBLocation = sWorkingDirectory & "\pmdb.mdb"
        ' Only the data source goes here; the Jet provider is set separately in Update_Database.
        DataSource = ("Data Source=" & DBLocation)
    End Sub
    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.Click
        Dim CPFile As System.IO.FileStream
        Dim SWriter As StreamWriter
        ' Created here but started only at the end of this handler, after the script file is
        ' closed and oCallBack is set.
        Dim thr1 As Threading.Thread = New System.Threading.Thread(AddressOf Launch_Scan)
        Dim objShell As Object
        Dim sCommand As String
        Dim sInstallFolder As String
        Dim sInstallFile As String
        'If Quit or Close button is hit user is trying to exit
        If bBadOp = True Then
            ' After a failure this handler acts as Close: it removes any leftover script and
            ' closes the form.
            If File.Exists(ComputerScriptFile) Then
                File.Delete(ComputerScriptFile)
            End If
            Me.Close()
            Exit Sub
        End If
        ' Switches the wizard to the status page and hides both buttons so that no second scan can
        ' start while this one runs.
        TabPage1.Visible = False
        TabPage2.Visible = True
        cmdStart.Visible = False
        cmdCancel.Visible = False
        TabControl1.SelectedTab = TabPage2
        '----------------------------------------------
        'Step 1: Data Gathering
        '----------------------------------------------
        PB1A.Image = System.Drawing.Image.FromFile(sWorkingDirectory & "\RunOp.png")
        lbl1B.Text = "Gathering Information"
        Update()
        lbl1B.Text = "Preparing Command"
        Update()
        '----------------------------------------------
        'Delete script file if it already exists
        '----------------------------------------------
        If File.Exists(ComputerScriptFile) Then
            File.Delete(ComputerScriptFile)
        End If
        ' A stale PC.cfg is removed so that output from an earlier run cannot be read as the
        ' result of this one.
        If File.Exists(ComputerOutPutFile) Then
            File.Delete(ComputerOutPutFile)
        End If
        lbl1B.Text = "Writing Process File"
        Update()
        ' FileMode.Create truncates any existing file. The lines below form a complete VBScript
        ' program that runs on its own under WScript.
        CPFile = New System.IO.FileStream(ComputerScriptFile, IO.FileMode.Create)
        SWriter = New StreamWriter(CPFile)
        SWriter.WriteLine("Option Explicit")
        SWriter.WriteLine("")
        SWriter.WriteLine("Dim objRootDSE, strConfig, adoConnection, adoCommand, strQuery")
        SWriter.WriteLine("Dim adoRecordset, objDC")
        SWriter.WriteLine("Dim strDNSDomain, objShell, lngBiasKey, lngBias, k, arrstrDCs()")
        SWriter.WriteLine("Dim strDN, dtmDate, objDate, lngDate, objList, strUser, fso_obj, working_file")
        SWriter.WriteLine("Dim strBase, strFilter, strAttributes, lngHigh, lngLow")
        SWriter.WriteLine("")
        SWriter.WriteLine("' Use a dictionary object to track latest lastLogon for each user.")
        SWriter.WriteLine("Set fso_obj = CreateObject(""Scripting.FileSystemObject"")")
        SWriter.WriteLine("Set objList = CreateObject(""Scripting.Dictionary"")")
        ' Text comparison makes the dictionary keys case-insensitive, so a distinguished name that
        ' comes back from two controllers in different case still maps to one entry.
        SWriter.WriteLine("objList.CompareMode = vbTextCompare")
        SWriter.WriteLine("")
        SWriter.WriteLine("' Obtain local Time Zone bias from machine registry.")
        SWriter.WriteLine("Set objShell = CreateObject(""Wscript.Shell"")")
        ' ActiveTimeBias holds, in minutes, how far local time is behind UTC; the script later
        ' subtracts it to turn UTC logon times into local time.
        SWriter.WriteLine("lngBiasKey = objShell.RegRead(""HKLM\System\CurrentControlSet\Control\"" & ""TimeZoneInformation\ActiveTimeBias"")")
        SWriter.WriteLine("If (UCase(TypeName(lngBiasKey)) = ""LONG"") Then")
        SWriter.WriteLine("    lngBias = lngBiasKey")
        ' A binary value comes back as a byte array, least significant byte first. For example,
        ' bytes 44, 1, 0, 0 give 44 + 1*256 = 300 minutes.
        SWriter.WriteLine("ElseIf (UCase(TypeName(lngBiasKey)) = ""VARIANT()"") Then")
        SWriter.WriteLine("    lngBias = 0")
        SWriter.WriteLine("    For k = 0 To UBound(lngBiasKey)")
        SWriter.WriteLine("        lngBias = lngBias + (lngBiasKey(k) * 256^k)")
        SWriter.WriteLine("    Next")
        SWriter.WriteLine("End If")
        SWriter.WriteLine("")
        SWriter.WriteLine("' Determine configuration context and DNS domain from RootDSE object.")
        ' If RootDSE cannot be bound, the script quits without writing PC.cfg. Parse_PCLLT_File
        ' then finds no PC.tmp to open and reports the scan as failed.
        SWriter.WriteLine("On Error Resume Next")
        SWriter.WriteLine("")
        SWriter.WriteLine("Set objRootDSE = GetObject(""LDAP://RootDSE"")")
        SWriter.WriteLine("")
        SWriter.WriteLine("If Err.Number <> 0 Then")
        SWriter.WriteLine("     Err.Clear()")
        SWriter.WriteLine("     On Error GoTo 0")
        SWriter.WriteLine("     Wscript.Quit()")
        SWriter.WriteLine("End If")
        SWriter.WriteLine("")
        SWriter.WriteLine("strConfig = objRootDSE.Get(""configurationNamingContext"")")
        SWriter.WriteLine("strDNSDomain = objRootDSE.Get(""defaultNamingContext"")")
        SWriter.WriteLine("")
        SWriter.WriteLine("' Use ADO to search Active Directory for ObjectClass nTDSDSA.")
        SWriter.WriteLine("' This will identify all Domain Controllers.")
        SWriter.WriteLine("Set adoCommand = CreateObject(""ADODB.Command"")")
        SWriter.WriteLine("Set adoConnection = CreateObject(""ADODB.Connection"")")
        SWriter.WriteLine("adoConnection.Provider = ""ADsDSOObject""")
        SWriter.WriteLine("adoConnection.Open ""Active Directory Provider""")
        SWriter.WriteLine("adoCommand.ActiveConnection = adoConnection")
        SWriter.WriteLine("")
        ' Searches the configuration partition for nTDSDSA objects. There is one per domain
        ' controller, each stored under that controller's server object.
        SWriter.WriteLine("strBase = ""<LDAP://"" & strConfig & "">""")
        SWriter.WriteLine("strFilter = ""(objectClass=nTDSDSA)""")
        SWriter.WriteLine("strAttributes = ""AdsPath""")
        SWriter.WriteLine("strQuery = strBase & "";"" & strFilter & "";"" & strAttributes & "";subtree""")
        SWriter.WriteLine("")
        SWriter.WriteLine("adoCommand.CommandText = strQuery")
        ' A page size turns on paged results, so that domains with more objects than the server's
        ' per-query limit are still returned in full; the timeout is in seconds.
        SWriter.WriteLine("adoCommand.Properties(""Page Size"") = 100")
        SWriter.WriteLine("adoCommand.Properties(""Timeout"") = 60")
        SWriter.WriteLine("adoCommand.Properties(""Cache Results"") = False")
        SWriter.WriteLine("")
        SWriter.WriteLine("Set adoRecordset = adoCommand.Execute")
        SWriter.WriteLine("")
        SWriter.WriteLine("' Enumerate parent objects of class nTDSDSA. Save Domain Controller")
        SWriter.WriteLine("' AdsPaths in dynamic array arrstrDCs.")
        SWriter.WriteLine("k = 0")
        SWriter.WriteLine("Do Until adoRecordset.EOF")
        SWriter.WriteLine("    On Error Resume Next")
        ' The parent of an nTDSDSA object is its server object, whose DNSHostName is the
        ' controller's host name. The array grows by one slot for each controller.
        SWriter.WriteLine("    Set objDC = GetObject(GetObject(adoRecordset.Fields(""AdsPath"").Value).Parent)")
        SWriter.WriteLine("    ReDim Preserve arrstrDCs(k)")
        SWriter.WriteLine("    arrstrDCs(k) = objDC.DNSHostName")
        SWriter.WriteLine("    k = k + 1")
        SWriter.WriteLine("    adoRecordset.MoveNext")
        SWriter.WriteLine("Loop")
        SWriter.WriteLine("adoRecordset.Close")
        SWriter.WriteLine("")
        SWriter.WriteLine("' Retrieve lastLogon attribute for each computer on each Domain Controller.")
        ' lastLogon is not replicated between controllers, so every controller is queried and the
        ' newest value kept.
        SWriter.WriteLine("For k = 0 To Ubound(arrstrDCs)")
        SWriter.WriteLine("    On Error Resume Next")
        ' Binding to a specific host name makes each query read that controller's own copy of the
        ' domain partition.
        SWriter.WriteLine("    strBase = ""<LDAP://"" & arrstrDCs(k) & ""/"" & strDNSDomain & "">""")
        ' Requiring both objectCategory and objectClass limits the results to computer accounts.
        SWriter.WriteLine("    strFilter = ""(&(objectCategory=computer)(objectClass=computer))""")
        SWriter.WriteLine("    strAttributes = ""distinguishedName,lastLogon""")
        SWriter.WriteLine("    strQuery = strBase & "";"" & strFilter & "";"" & strAttributes & "";subtree""")
        SWriter.WriteLine("    adoCommand.CommandText = strQuery")
        SWriter.WriteLine("    On Error Resume Next")
        SWriter.WriteLine("    Set adoRecordset = adoCommand.Execute")
        SWriter.WriteLine("    If (Err.Number <> 0) Then")
        SWriter.WriteLine("        On Error GoTo 0")
        SWriter.WriteLine("    Else")
        SWriter.WriteLine("        On Error GoTo 0")
        SWriter.WriteLine("        Do Until adoRecordset.EOF")
        SWriter.WriteLine("            strDN = adoRecordset.Fields(""distinguishedName"").Value")
        SWriter.WriteLine("            lngDate = adoRecordset.Fields(""lastLogon"")")
        SWriter.WriteLine("            On Error Resume Next")
        ' lastLogon arrives as a large-integer object. When the attribute is empty, Set fails and
        ' the date falls back to the 1601 base, which is treated as never logged on.
        SWriter.WriteLine("            Set objDate = lngDate")
        SWriter.WriteLine("            If (Err.Number <> 0) Then")
        SWriter.WriteLine("                On Error GoTo 0")
        SWriter.WriteLine("                dtmDate = #1/1/1601#")
        SWriter.WriteLine("            Else")
        SWriter.WriteLine("                On Error GoTo 0")
        SWriter.WriteLine("                lngHigh = objDate.HighPart")
        SWriter.WriteLine("                lngLow = objDate.LowPart")
        ' LowPart is a signed 32-bit value. When it is negative, it stands 2^32 below its unsigned
        ' value, so adding 1 to HighPart restores the total. For example, low -1 with high h
        ' becomes (h+1)*2^32 - 1 = h*2^32 + 4294967295.
        SWriter.WriteLine("                If (lngLow < 0) Then")
        SWriter.WriteLine("                    lngHigh = lngHigh + 1")
        SWriter.WriteLine("                End If")
        SWriter.WriteLine("                If (lngHigh = 0) And (lngLow = 0 ) Then")
        SWriter.WriteLine("                    dtmDate = #1/1/1601#")
        SWriter.WriteLine("                Else")
        ' The value counts 100-nanosecond ticks since 1601. Dividing by 600000000 gives minutes,
        ' subtracting the bias gives local minutes, and dividing by 1440 gives days. For example,
        ' 864000000000 ticks with a bias of 300 gives 1440 minutes, then (1440-300)/1440 = 0.79
        ' days, which is 19:00 on the base day.
        SWriter.WriteLine("                    dtmDate = #1/1/1601# + (((lngHigh * (2 ^ 32)) + lngLow)/600000000 - lngBias)/1440")
        SWriter.WriteLine("                End If")
        SWriter.WriteLine("            End If")
        ' Keeps only the newest date per computer across all controllers; a later controller
        ' replaces an entry only when its date is greater.
        SWriter.WriteLine("            If (objList.Exists(strDN) = True) Then")
        SWriter.WriteLine("                If (dtmDate > objList(strDN)) Then")
        SWriter.WriteLine("                    objList.Item(strDN) = dtmDate")
        SWriter.WriteLine("                End If")
        SWriter.WriteLine("            Else")
        SWriter.WriteLine("                objList.Add strDN, dtmDate")
        SWriter.WriteLine("            End If")
        SWriter.WriteLine("            On Error Resume Next")
        SWriter.WriteLine("            adoRecordset.MoveNext")
        SWriter.WriteLine("            If Err.Number <> 0 Then")
        SWriter.WriteLine("                  Err.Clear")
        SWriter.WriteLine("                  On Error GoTo 0")
        SWriter.WriteLine("                  Wscript.Quit")
        SWriter.WriteLine("            End If")
        SWriter.WriteLine("        Loop")
        SWriter.WriteLine("        adoRecordset.Close")
        SWriter.WriteLine("    End If")
        SWriter.WriteLine("")
        SWriter.WriteLine("    If Err.Number <> 0 Then")
        SWriter.WriteLine("         Err.Clear")
        SWriter.WriteLine("         On Error GoTo 0")
        SWriter.WriteLine("         Wscript.Quit")
        SWriter.WriteLine("    End If")
        SWriter.WriteLine("Next")
        SWriter.WriteLine("")
        SWriter.WriteLine("' Output latest lastLogon date for each computer.")
        SWriter.WriteLine("")
        SWriter.WriteLine("On Error Resume Next")
        SWriter.WriteLine("")
        ' Mode 2 opens the file for writing and overwrites it. The full path keeps it at
        ' ComputerOutPutFile, whatever the script host's current directory.
        SWriter.WriteLine("Set working_file = fso_obj.OpenTextFile (""" & ComputerOutPutFile & """, 2, ""True"")")
        SWriter.WriteLine("")
        SWriter.WriteLine("If Err.Number <> 0 Then")
        SWriter.WriteLine("     Err.Clear")
        SWriter.WriteLine("     On Error GoTo 0")
        SWriter.WriteLine("     Working_file.Close")
        SWriter.WriteLine("     Wscript.Quit")
        SWriter.WriteLine("End If")
        SWriter.WriteLine("")
        SWriter.WriteLine("For Each strUser In objList.Keys")
        SWriter.WriteLine("On Error Resume Next")
        ' Each line is the full distinguished name, a semicolon, then the date as VBScript formats
        ' it; Parse_PCLLT_File depends on this layout.
        SWriter.WriteLine("    working_file.writeline(strUser & "";"" & objList.Item(strUser))")
        SWriter.WriteLine("")
        SWriter.WriteLine("If Err.Number <> 0 Then")
        SWriter.WriteLine("     Err.Clear")
        SWriter.WriteLine("     On Error GoTo 0")
        SWriter.WriteLine("     Working_file.Close")
        SWriter.WriteLine("     Wscript.Quit")
        SWriter.WriteLine("End If")
        SWriter.WriteLine("")
        SWriter.WriteLine("Next")
        SWriter.WriteLine("")
        SWriter.WriteLine("Working_file.Close")
        SWriter.WriteLine("")
        SWriter.WriteLine("' Clean up.")
        SWriter.WriteLine("adoConnection.Close")
        SWriter.WriteLine("Set objRootDSE = Nothing")
        SWriter.WriteLine("Set adoConnection = Nothing")
        SWriter.WriteLine("Set adoCommand = Nothing")
        SWriter.WriteLine("Set adoRecordset = Nothing")
        SWriter.WriteLine("Set objDC = Nothing")
        SWriter.WriteLine("Set objDate = Nothing")
        SWriter.WriteLine("Set objList = Nothing")
        SWriter.WriteLine("Set objShell = Nothing")
        ' The writer must be closed before the thread starts, so that WScript sees the whole
        ' script.
        SWriter.Close()
        CPFile.Close()
        '----------------------------------------------
        'Step 2: Processing Phase
        '----------------------------------------------
        lbl1B.Text = "Intialization Complete"
        PB1A.Image = System.Drawing.Image.FromFile(sWorkingDirectory & "\GoodOp.png")
        Update()
        PB2A.Image = System.Drawing.Image.FromFile(sWorkingDirectory & "\RunOp.png")
        lbl2B.Text = "Launching Command"
        Update()
        lbl2B.Text = "Processing"
        Update()
        ' Must be set before thr1.Start, because Launch_Scan calls it without checking for
        ' Nothing.
        oCallBack = New UpdateStatusDelegate(AddressOf Me.UpdateStatus)
        'Run the command, and wait for completion
        If bBadOp = False Then
            ' The handler returns at once; thr1 hands the remaining steps back to the form's
            ' thread.
            thr1.Start()
        End If
    End Sub

    ''' <summary>
    ''' Runs on the form's thread after WScript has exited, as Launch_Scan does, because a
    ''' delegate's Invoke runs the target on the calling thread. It chains parsing and the
    ''' database update, and decides from bStopFlag which one ends the run.
    ''' </summary>
    Sub UpdateStatus()
        Dim intProcessExitCode As Integer
        '----------------------------------------------
        'Step 3: Parse Scan file
        '----------------------------------------------
        lbl2B.Text = "Processing Complete"
        PB2A.Image = System.Drawing.Image.FromFile(sWorkingDirectory & "\GoodOp.png")
        Update()
        lbl3A.Text = "Evaluating Data"
        lbl3B.Text = "Parsing"
        PB3A.Image = System.Drawing.Image.FromFile(sWorkingDirectory & "\RunOp.png")
        Update()
        ' Sets bStopFlag when the raw output cannot be moved or opened, which is how a script that
        ' quit early is detected.
        Parse_PCLLT_File()
        If bStopFlag = False Then
            lbl3B.Text = "Parsing Complete"
            PB3A.Image = System.Drawing.Image.FromFile(sWorkingDirectory & "\GoodOp.png")
            Update()
            '----------------------------------------------
            'Step 4: Update databse with scan results
            '----------------------------------------------
            Update_Database("MACHINES")
        ElseIf bStopFlag = True Then
            ' Failure path: the run ends with a BadOp mark, and the Start button comes back as
            ' Close. bBadOp makes the next click close the form.
            lbl3B.Text = "Operation Aborted"
            PB3A.Image = System.Drawing.Image.FromFile(sWorkingDirectory & "\BadOp.png")
            lblDone.Text = "Operation Failed. Click Close to Continue"
            pbDone.Image = System.Drawing.Image.FromFile(sWorkingDirectory & "\BadOp.png")
            pbDone.Visible = True
            lblDone.Visible = True
            cmdStart.Text = "&Close"
            cmdStart.Visible = True
            If File.Exists(ComputerScriptFile) Then
                File.Delete(ComputerScriptFile)
            End If
            Update()
            bBadOp = True
            Exit Sub
        End If
    End Sub
    Private Sub Launch_Scan()
        ' Started on thr1, the job hands itself to the form's thread, the only one that may change the form.
        If InvokeRequired Then Invoke(New MethodInvoker(AddressOf Launch_Scan)) : Return
        Dim sCommand As String
        Dim sSystemFolder As String
        Dim sScript As String
        Dim sWorkingDirectory As String
        Dim sExitCode As Integer
        sSystemFolder = System.Environment.GetFolderPath(Environment.SpecialFolder.System)
        sWorkingDirectory = Application.StartupPath
        sScript = sWorkingDirectory & "\PC.vbs"
        ' The script path is quoted so that a startup folder with spaces is passed to WScript as
        ' one argument.
        sCommand = sSystemFolder & "\WScript.exe """ & ComputerScriptFile & """"
        '----------------------------------------------
        'run the command, and wait for completion
        sExitCode = Shell(sCommand, AppWinStyle.Hide, True)
        ' Reached only after Shell returns. Because Shell is called with Wait set to True, this
        ' happens once WScript has exited, whatever its exit code.
        oCallBack.Invoke()

    End Sub
    Private Sub Parse_PCLLT_File()
        Dim sTEMP As String
        Dim sCol1 As System.Array
        Dim sCol2 As System.Array
        Dim sCol3 As System.Array
        Dim sCol4 As System.Array
        Dim AppFile As System.IO.FileStream
        Dim SWriter As StreamWriter
        Dim iCnt As Integer
        Dim bApp As Boolean = True
        Dim CommentTest As System.Array
        Dim strTempLine As String
        Dim sCCol1 As String
        Dim sCCol2 As String
        Dim sCCol3 As String
        Dim sANLN As String
        Dim UName As String
        Try
            ' The script has already run, so its file is removed. PC.cfg is then moved to PC.tmp,
            ' leaving the PC.cfg name free for the parsed output written below.
            If File.Exists(ComputerScriptFile) Then
                File.Delete(ComputerScriptFile)
            End If
            If File.Exists(ComputerTempFile) Then
                File.Delete(ComputerTempFile)
            End If
            If File.Exists(ComputerOutPutFile) Then
                ' When the script produced no PC.cfg, nothing is moved, and the FileOpen below
                ' fails on the missing PC.tmp, which sends the run into the failure path.
                File.Move(ComputerOutPutFile, ComputerTempFile)
            End If
        Catch ex As Exception
            lbl2B.Text = "Error getting PC Data"
            PB2A.Image = System.Drawing.Image.FromFile(sWorkingDirectory & "\BadOp.png")
            Update()
            bStopFlag = True
            If File.Exists(ComputerScriptFile) Then
                File.Delete(ComputerScriptFile)
            End If
            MsgBox("There was an error retrieving last logon information. You may not have rights to the entire AD Tree or to certain Domain Controllers. You must be a Domain Administrator, or at least have Administrator Rights to the entire AD Tree. The Domain Controllers could also not be available.", MsgBoxStyle.Critical, "PC Last Logon Error")
            Exit Sub
        End Try
        Try
            ' File number 1 is shared with Update_Database, which reopens it. It must be closed on
            ' every exit from this method, as the later Catch blocks do.
            FileOpen(1, ComputerTempFile, OpenMode.Input)
        Catch ex As Exception
            lbl2B.Text = "Error getting PC Data"
            PB2A.Image = System.Drawing.Image.FromFile(sWorkingDirectory & "\BadOp.png")
            Update()
            bStopFlag = True
            If File.Exists(ComputerScriptFile) Then
                File.Delete(ComputerScriptFile)
            End If
            MsgBox("There was an error retrieving last logon information. You may not have rights to the entire AD Tree or to certain Domain Controllers. You must be a Domain Administrator, or at least have Administrator Rights to the entire AD Tree. The Domain Controllers could also not be available.", MsgBoxStyle.Critical, "PC Last Logon Error")
            Exit Sub
        End Try
        '------------------------------------------------
        'Open output file--------------
        '------------------------------------------------
        Try
            ' Recreates PC.cfg, now holding only short lines of the form name;date.
            AppFile = New System.IO.FileStream(FinalPCFile, IO.FileMode.Create)
            SWriter = New StreamWriter(AppFile)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error Rereating Final PC LLT File")
            If SWriter IsNot Nothing Then SWriter.Close()
            If AppFile IsNot Nothing Then AppFile.Close()
            FileClose(1)
            Exit Sub
        End Try
        '------------------------------------------------
        'Read File
        '------------------------------------------------
        Try
            Do While Not EOF(1)
                sTEMP = LineInput(1)
                bApp = True 'Intitalize to true. This will prevent erasing the last allowed application if the last line is not allowed
                Try
                    strTempLine = sTEMP
                    ' Any backslash makes the split return more than one piece, so both checks
                    ' below skip every line containing one, such as a name with an escaped comma.
                    CommentTest = Split(strTempLine, "\")
                    If CommentTest.Length > 2 Then
                        bApp = False
                        GoTo SkipToEOF
                    End If
                    If CommentTest.Length > 1 Then
                        bApp = False
                        GoTo SkipToEOF
                    End If
                    ' Objects renamed by Active Directory after a naming conflict carry CNF: in
                    ' their name and are left out.
                    If strTempLine.Contains("CNF:") Then
                        bApp = False
                        GoTo SkipToEOF
                    End If
                    bApp = True
                Catch ex As Exception
                    bApp = False
                End Try
SkipToEOF:
                If bApp = True Then
                    '-------------------------------------------------------------
                    'This does the actual formatting
                    '-------------------------------------------------------------
                    sCol1 = Split(sTEMP, ",") 'Extract Commas from parse loop
                    ' For a line such as CN=PC1,OU=Sites,DC=x;D T, the first comma piece CN=PC1
                    ' yields PC1 after the equals sign. The last piece DC=x;D T yields D T after
                    ' the semicolon, and its first word is D. The output line is PC1;D, so the
                    ' time of day is dropped.
                    sCCol1 = sCol1(0)
                    sCol2 = Split(sCCol1, "=")
                    sCCol2 = sCol1(sCol1.Length - 1)
                    sCol3 = Split(sCCol2, ";")
                    sCCol3 = sCol3(1)
                    sCol4 = Split(sCCol3, " ")
                    ' A line without an equals sign in its first part, or without a semicolon in
                    ' its last part, throws here. The outer Catch then stops the whole read.
                    SWriter.WriteLine(sCol2(1) + ";" + sCol4(0))
                End If
            Loop
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error reading from Temp PC LLT File")
            SWriter.Close()
            AppFile.Close()
            FileClose(1)
            Exit Sub
        End Try
        SWriter.Close()
        AppFile.Close()
        FileClose(1)
        ' PC.tmp is deleted only after a full read; the error paths above leave it in place.
        If File.Exists(ComputerTempFile) Then
            File.Delete(ComputerTempFile)
        End If
        '------------------------------------------------
        'Kill pointers
        '------------------------------------------------
        AppFile = Nothing
        SWriter = Nothing
        sTEMP = Nothing
        sCCol1 = Nothing
        sCCol2 = Nothing
        sCCol3 = Nothing
        strTempLine = Nothing
        sCol1 = Nothing
        sCol2 = Nothing
        sCol3 = Nothing
        sCol4 = Nothing
        CommentTest = Nothing
    End Sub
    ''' <summary>
    ''' Reads the name;date lines from PC.cfg, then walks every row of the chosen table. When the
    ''' first field equals a scanned name, it writes the date to the fourth field. Names not found
    ''' in the table are ignored, and rows with no scanned name keep their old value.
    ''' </summary>
    Private Sub Update_Database(ByVal TableName As String)

        'Fill vStrings() from ...\pc.cfg
        Dim sSplitCSV() As String
        Dim sLine As String
        Dim sSQLLine As String
        Dim vStrings As Collection = New Collection
        Dim vCount As Collection = New Collection
        Dim oArray As Array
        Dim i As Integer
        Dim iCntRecs As Integer
        '''''''''''''''''''''''''''''''
        'Initialize Variables
        '''''''''''''''''''''''''''''''
        Select Case TableName
            ' Any other table name leaves strRequest as it was.
            Case "USERS"
                strRequest = "SELECT * FROM PMDB.[USERS]"
            Case "MACHINES"
                strRequest = "SELECT * FROM PMDB.[MACHINES]"
        End Select
        lbl3A.Text = "Database Processing"
        lbl3B.Text = "Loading Data"
        Update()
        '''''''''''''''''''''''''''''''''''''''''
        'Open File
        '''''''''''''''''''''''''''''''''''''''''
        Try
            FileOpen(1, FinalPCFile, OpenMode.Input)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Failed to open PC LLT File")
            lbl3B.Text = "Failed to open Data File"
            PB3A.Image = System.Drawing.Image.FromFile(sWorkingDirectory & "\BadOp.png")
            lblDone.Text = "Operation Failed. Click Close to Continue"
            pbDone.Image = System.Drawing.Image.FromFile(sWorkingDirectory & "\BadOp.png")
            pbDone.Visible = True
            lblDone.Visible = True
            FileClose(1)
            cmdStart.Text = "&Close"
            cmdStart.Visible = True
            Update()
            bBadOp = True
            Exit Sub
        End Try
        ' Names are upper-cased as they are loaded, and are later compared with the table's first
        ' field as stored. Lines without a semicolon are skipped.
        Do While Not EOF(1)
            sLine = LineInput(1)
            oArray = Split(sLine, ";")
            If oArray.Length > 1 Then
                vStrings.Add(UCase(oArray(i)))
                vCount.Add(oArray(1))
            End If
        Loop
        FileClose(1)
        lbl3B.Text = "Opening Database"
        Update()
        With ObjConn
            .ConnectionTimeout = 30
            .CommandTimeout = 30
            ' The Jet 4.0 provider opens the Access .mdb file named in DataSource.
            .Provider = "Microsoft.Jet.OLEDB.4.0"
            .ConnectionString = DataSource
        End With
        lbl3B.Text = "Opening Connection"
        Update()
        '''''''''''''''''''''''''''''''''
        'Open connection here
        '''''''''''''''''''''''''''''''''
        Try
            ObjConn.Open()
            ' A dynamic cursor with pessimistic locking lets each row be edited in place and saved
            ' with Update.
            ObjRS.Open(strRequest, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic) 'CoursorType 2 locktype 2
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Database Connection Error")
            lbl3B.Text = "Failed to open Database Connection"
            PB3A.Image = System.Drawing.Image.FromFile(sWorkingDirectory & "\BadOp.png")
            lblDone.Text = "Operation Failed. Click Close to Continue"
            pbDone.Image = System.Drawing.Image.FromFile(sWorkingDirectory & "\BadOp.png")
            pbDone.Visible = True
            lblDone.Visible = True
            cmdStart.Text = "&Close"
            cmdStart.Visible = True
            Update()
            If ObjConn.State <> ObjectStateEnum.adStateClosed Then ObjConn.Close()
            bBadOp = True
            Exit Sub
        End Try
        pnlLoad.Visible = True
        lbl3B.Visible = False
        Update()
        pbar2.Maximum = vStrings.Count
        pbar2.Step = 1
        ' With no scanned names, no rows are touched, and the success message below still shows.
        If vStrings.Count > 0 Then
            Try
                ObjRS.MoveFirst()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Database Error")
                lbl3B.Text = "Failed to open Database Connection"
                PB3A.Image = System.Drawing.Image.FromFile(sWorkingDirectory & "\BadOp.png")
                lblDone.Text = "Operation Failed. Click Close to Continue"
                pbDone.Image = System.Drawing.Image.FromFile(sWorkingDirectory & "\BadOp.png")
                pbDone.Visible = True
                lblDone.Visible = True
                cmdStart.Text = "&Close"
                cmdStart.Visible = True
                Update()
                pnlLoad.Visible = False
                Update()
                ObjConn.Close()
                bBadOp = True
                Exit Sub
            End Try
            Do While Not ObjRS.EOF
                lblPC.Text = "Updating-" + ObjRS.Fields.Item(0).Value
                Update()
                ' Collection indexes start at 1, and vStrings and vCount are filled and emptied
                ' together, so the same index gives a name and its date.
                For iCntRecs = 1 To vStrings.Count
                    If vStrings(iCntRecs) = ObjRS.Fields.Item(0).Value Then
                        ObjRS.Fields.Item(3).Value = vCount(iCntRecs)
                        ObjRS.Update()
                        ' Removing a matched pair shrinks the list that later rows must search.
                        ' Exit For right after the removal keeps the loop from running on past the
                        ' shifted indexes.
                        vStrings.Remove(iCntRecs)
                        vCount.Remove(iCntRecs)
                        Exit For
                    End If
                Next
                pbar2.PerformStep()
                Update()
                ObjRS.MoveNext()
            Loop
            ObjConn.Close()
            pbDone.Visible = True
            lblDone.Visible = True
            lblDone.Text = "Operation Complete"
            pbDone.Image = System.Drawing.Image.FromFile(sWorkingDirectory & "\GoodOp.png")
            Update()
            pnlLoad.Visible = False
            lbl3B.Visible = True
            lbl3B.Text = "Database Load Completed"
            PB3A.Image = System.Drawing.Image.FromFile(sWorkingDirectory & "\GoodOp.png")
            Update()
        End If
        '''''''''''''''''''''''''''''''''
        'Display a dialog indicating the process was successfull
        '''''''''''''''''''''''''''''''''
        MsgBox("The Operation Completed Successfully!", MsgBoxStyle.Information, "Last Logon Scan Complete")
        ' Closes the wizard after the success message, so the final status view is seen only until
        ' the user dismisses the message.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Visible only before a scan starts; cmdStart_Click hides it for the rest of the run.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
End Class
