Imports System
Imports System.IO
Imports System.Threading
Imports ADODB
Imports Microsoft.VisualBasic
Imports System.Environment

''' <summary>
''' Code-behind for the last-logon wizard. Load fixes the file paths and step icons. The Start
''' button writes a VBScript, and a worker thread hands Launch_Scan to the UI thread, which runs it
''' through WScript. When the script exits, Launch_Scan calls UpdateStatus through oCallBack, which
''' parses the script's output and writes each user's date into the database. oCallBack.Invoke is
''' an ordinary delegate call, so UpdateStatus, Parse_UserLLT_File and Update_Database all run on
''' the UI thread too.
''' </summary>
Public Class LLTScan

    ''' <summary>
    ''' Set in Load to the application startup folder. The script, its output, the temp file, the
    ''' database and the NoOp, RunOp, GoodOp and BadOp icons are all read from here.
    ''' </summary>
    Private sWorkingDirectory As String
    Private sSystemFolder As String
    ''' <summary>
    ''' cmdStart_Click writes the generated script here. It is deleted at the start of
    ''' Parse_UserLLT_File, or by the abort and Close paths.
    ''' </summary>
    Private UserScriptFile As String
    ''' <summary>
    ''' The script writes this file by its full path in the startup folder, where this form reads it.
    ''' </summary>
    Private UserLLTFile As String
    ''' <summary>
    ''' Scratch copy that each rewrite of UserLLT.cfg reads from. Each pass moves the current
    ''' UserLLT.cfg here, then writes a fresh UserLLT.cfg.
    ''' </summary>
    Private UserTempFile As String

    ''' <summary>
    ''' Created in cmdStart_Click just before the worker thread starts, because Launch_Scan invokes
    ''' it as soon as WScript exits.
    ''' </summary>
    Private oCallBack As UpdateStatusDelegate

    ''' <summary>
    ''' Full path of the Jet database file. Load builds it, and DataSource is derived from it.
    ''' </summary>
    Private DBLocation As String


    ''' <summary>
    ''' Shared by Update_Database, which sets the provider and connection string before opening the
    ''' connection. The recordset opens on this connection.
    ''' </summary>
    Dim ObjConn As Connection = New ADODB.Connection
    Dim ObjRS As Recordset = New ADODB.Recordset
    ''' <summary>
    ''' OLE DB connection-string fragment "Data Source=&lt;path&gt;". The provider is added
    ''' separately in Update_Database.
    ''' </summary>
    Dim DataSource As String
    ''' <summary>
    ''' The SELECT that Update_Database picks from its table name. A name other than USERS or
    ''' MACHINES leaves the previous value, or Nothing.
    ''' </summary>
    Private strRequest As String

    ''' <summary>
    ''' True once a failure or abort has turned cmdStart into a Close button. The next click on
    ''' cmdStart deletes the script and closes the form instead of starting another scan.
    ''' </summary>
    Private bBadOp As Boolean
    ''' <summary>
    ''' Set by Parse_UserLLT_File when the script's output can't be moved or opened. UpdateStatus
    ''' then shows the abort state instead of updating the database.
    ''' </summary>
    Private bStopFlag As Boolean

    Private bDone As Boolean


    ''' <summary>
    ''' Runs before any button can be clicked. It resets both flags, builds every path from the
    ''' startup folder and puts all step icons into the idle state.
    ''' </summary>
    Private Sub LLTScan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Launch_Scan hands itself from the worker thread to this one, which alone updates labels
        ' and images; this check no longer comes into play.
        Control.CheckForIllegalCrossThreadCalls = False

        bBadOp = False
        bStopFlag = False

        sSystemFolder = GetFolderPath(SpecialFolder.System)
        sWorkingDirectory = Application.StartupPath
        UserScriptFile = sWorkingDirectory & "\Users.vbs"
        UserTempFile = sWorkingDirectory & "\UTemp.tmp"
        UserLLTFile = sWorkingDirectory & "\UserLLT.cfg"

        ' Each step icon starts as NoOp.png. Image.FromFile throws if an icon file is missing from
        ' the startup folder, and the same holds for every later icon swap.
        pb1.Image = Image.FromFile(sWorkingDirectory & "\NoOp.png")
        pb2.Image = Image.FromFile(sWorkingDirectory & "\NoOp.png")
        pb3.Image = Image.FromFile(sWorkingDirectory & "\NoOp.png")
        pbComplete.Image = Image.FromFile(sWorkingDirectory & "\NoOp.png")

        ' The completion row stays hidden until the run ends, in either success or failure.
        pbComplete.Visible = False
        lblStat2B.Text = "Pending"
        lblStat3B.Text = "Pending"
        lblStatComplete.Visible = False

        ' The progress panel appears only while Update_Database walks the table rows.
        panelAddDB.Visible = False

        TabPage2.Visible = False

        cmdCancel.Visible = True

        DBLocation = sWorkingDirectory & "\pmdb.mdb"

        DataSource = "Data Source=" & DBLocation

        bDone = False
    End Sub


    ''' <summary>
    ''' Handles two roles. After a failure (bBadOp) it closes the form. Otherwise it writes the scan
    ''' script, updates the status page and starts Launch_Scan on a new thread.
    ''' </summary>
    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.Click
        ' Create and start a separate thread in which
        ' the time-consuming process is executed.
        Dim oThread As New Thread(AddressOf Me.Launch_Scan)

        ' The failure paths rename this button "&Close". This branch is what makes that click
        ' close the form.
        If bBadOp Then
            If File.Exists(UserScriptFile) Then
                File.Delete(UserScriptFile)
            End If
            Me.Close()
            Exit Sub
        End If


        ' Disable option selection and display results page.
        TabPage1.Visible = False
        ' Both buttons are hidden, so the scan can't be started twice or cancelled while the
        ' script runs.
        TabPage2.Visible = True
        cmdStart.Visible = False
        cmdCancel.Visible = False
        TabControl1.SelectedTab = TabPage2

        pb1.Image = Image.FromFile(sWorkingDirectory & "\RunOp.png")
        lblStat1B.Text = "Gathering Information"
        ' The handler holds the UI thread, so Update() is needed to repaint each status text
        ' before the next step begins.
        Me.Update()
        lblStat1B.Text = "Preparing Command"
        Me.Update()

        ' write the monitoring scriptfile
        If File.Exists(UserScriptFile) Then File.Delete(UserScriptFile)
        ' An old output file is removed first. If the script quits before writing anything, the
        ' later move in Parse_UserLLT_File finds no file, the open of UTemp.tmp fails, and the
        ' failure is reported instead of stale data being loaded.
        If File.Exists(UserLLTFile) Then File.Delete(UserLLTFile)

        lblStat1B.Text = "Writing Process File"
        Me.Update()


        'Write the script DataStream 
        Dim fs As New FileStream(UserScriptFile, FileMode.Create)

        Dim SwFile As New StreamWriter(fs)

        ' The generated script reads the time-zone bias, finds every domain controller, asks each
        ' one for every user's lastLogon, keeps the latest value per distinguished name, and
        ' writes one "DN;date" line per user.
        SwFile.WriteLine("Option Explicit")
        SwFile.WriteLine("")
        SwFile.WriteLine("Dim objRootDSE, strConfig, adoConnection, adoCommand, strQuery")
        SwFile.WriteLine("Dim adoRecordset, objDC")
        SwFile.WriteLine("Dim strDNSDomain, objShell, lngBiasKey, lngBias, k, arrstrDCs()")
        SwFile.WriteLine("Dim strDN, dtmDate, objDate, lngDate, objList, strUser, fso_obj, working_file")
        SwFile.WriteLine("Dim strBase, strFilter, strAttributes, lngHigh, lngLow")
        SwFile.WriteLine("")
        SwFile.WriteLine("' Use a dictionary object to track latest lastLogon for each user.")
        SwFile.WriteLine("Set fso_obj = CreateObject(""Scripting.FileSystemObject"")")
        ' The dictionary uses text comparison, so distinguished names that differ only in case
        ' count as one user.
        SwFile.WriteLine("Set objList = CreateObject(""Scripting.Dictionary"")")
        SwFile.WriteLine("objList.CompareMode = vbTextCompare")
        SwFile.WriteLine("")
        SwFile.WriteLine("' Obtain local Time Zone bias from machine registry.")
        SwFile.WriteLine("Set objShell = CreateObject(""Wscript.Shell"")")
        ' ActiveTimeBias is in minutes. A DWORD value arrives as a Long; a binary value arrives as
        ' a byte array and is summed little-endian. For example, bytes 44,1,0,0 give 44 + 1*256 =
        ' 300 minutes.
        SwFile.WriteLine("lngBiasKey = objShell.RegRead(""HKLM\System\CurrentControlSet\Control\"" & ""TimeZoneInformation\ActiveTimeBias"")")
        SwFile.WriteLine("If (UCase(TypeName(lngBiasKey)) = ""LONG"") Then")
        SwFile.WriteLine("    lngBias = lngBiasKey")
        SwFile.WriteLine("ElseIf (UCase(TypeName(lngBiasKey)) = ""VARIANT()"") Then")
        SwFile.WriteLine("    lngBias = 0")
        SwFile.WriteLine("    For k = 0 To UBound(lngBiasKey)")
        SwFile.WriteLine("        lngBias = lngBias + (lngBiasKey(k) * 256^k)")
        SwFile.WriteLine("    Next")
        SwFile.WriteLine("End If")
        SwFile.WriteLine("")
        SwFile.WriteLine("' Determine configuration context and DNS domain from RootDSE object.")
        ' If the RootDSE bind fails, the script quits without writing output. The form then
        ' reports the missing file as an error while parsing.
        SwFile.WriteLine("On Error Resume Next")
        SwFile.WriteLine("")
        SwFile.WriteLine("Set objRootDSE = GetObject(""LDAP://RootDSE"")")
        SwFile.WriteLine("")
        SwFile.WriteLine("If Err.Number <> 0 Then")
        SwFile.WriteLine("     Err.Clear")
        SwFile.WriteLine("     On Error GoTo 0")
        SwFile.WriteLine("     Wscript.Quit")
        SwFile.WriteLine("End If")
        SwFile.WriteLine("")
        SwFile.WriteLine("strConfig = objRootDSE.Get(""configurationNamingContext"")")
        SwFile.WriteLine("strDNSDomain = objRootDSE.Get(""defaultNamingContext"")")
        SwFile.WriteLine("")
        SwFile.WriteLine("' Use ADO to search Active Directory for ObjectClass nTDSDSA.")
        SwFile.WriteLine("' This will identify all Domain Controllers.")
        SwFile.WriteLine("Set adoCommand = CreateObject(""ADODB.Command"")")
        SwFile.WriteLine("Set adoConnection = CreateObject(""ADODB.Connection"")")
        SwFile.WriteLine("adoConnection.Provider = ""ADsDSOObject""")
        SwFile.WriteLine("adoConnection.Open ""Active Directory Provider""")
        SwFile.WriteLine("adoCommand.ActiveConnection = adoConnection")
        SwFile.WriteLine("")
        ' Searches the configuration partition for nTDSDSA objects. The parent of each one is a
        ' server object, and that object's DNSHostName is a domain controller name.
        SwFile.WriteLine("strBase = ""<LDAP://"" & strConfig & "">""")
        SwFile.WriteLine("strFilter = ""(objectClass=nTDSDSA)""")
        SwFile.WriteLine("strAttributes = ""AdsPath""")
        SwFile.WriteLine("strQuery = strBase & "";"" & strFilter & "";"" & strAttributes & "";subtree""")
        SwFile.WriteLine("")
        SwFile.WriteLine("adoCommand.CommandText = strQuery")
        ' A page size makes the provider request results in pages, so large result sets are
        ' returned in full rather than stopping at the server's size limit.
        SwFile.WriteLine("adoCommand.Properties(""Page Size"") = 100")
        SwFile.WriteLine("adoCommand.Properties(""Timeout"") = 60")
        SwFile.WriteLine("adoCommand.Properties(""Cache Results"") = False")
        SwFile.WriteLine("")
        SwFile.WriteLine("Set adoRecordset = adoCommand.Execute")
        SwFile.WriteLine("")
        SwFile.WriteLine("' Enumerate parent objects of class nTDSDSA. Save Domain Controller")
        SwFile.WriteLine("' AdsPaths in dynamic array arrstrDCs.")
        SwFile.WriteLine("k = 0")
        SwFile.WriteLine("Do Until adoRecordset.EOF")
        SwFile.WriteLine("    Set objDC = GetObject(GetObject(adoRecordset.Fields(""AdsPath"").Value).Parent)")
        SwFile.WriteLine("    ReDim Preserve arrstrDCs(k)")
        SwFile.WriteLine("    arrstrDCs(k) = objDC.DNSHostName")
        SwFile.WriteLine("    k = k + 1")
        SwFile.WriteLine("    adoRecordset.MoveNext")
        SwFile.WriteLine("Loop")
        SwFile.WriteLine("adoRecordset.Close")
        SwFile.WriteLine("")
        SwFile.WriteLine("' Retrieve lastLogon attribute for each user on each Domain Controller.")
        SwFile.WriteLine("For k = 0 To Ubound(arrstrDCs)")
        SwFile.WriteLine("    On Error Resume Next")
        ' The search base names one controller. lastLogon is not replicated between domain
        ' controllers, so each controller must be asked separately.
        SwFile.WriteLine("    strBase = ""<LDAP://"" & arrstrDCs(k) & ""/"" & strDNSDomain & "">""")
        SwFile.WriteLine("    strFilter = ""(&(objectCategory=person)(objectClass=user))""")
        SwFile.WriteLine("    strAttributes = ""distinguishedName,lastLogon""")
        SwFile.WriteLine("    strQuery = strBase & "";"" & strFilter & "";"" & strAttributes & "";subtree""")
        SwFile.WriteLine("    adoCommand.CommandText = strQuery")
        SwFile.WriteLine("    On Error Resume Next")
        SwFile.WriteLine("    Set adoRecordset = adoCommand.Execute")
        ' A controller whose query fails is skipped, and the loop moves on to the next one.
        SwFile.WriteLine("    If (Err.Number <> 0) Then")
        SwFile.WriteLine("        On Error GoTo 0")
        SwFile.WriteLine("    Else")
        SwFile.WriteLine("        On Error GoTo 0")
        SwFile.WriteLine("        Do Until adoRecordset.EOF")
        SwFile.WriteLine("            strDN = adoRecordset.Fields(""distinguishedName"").Value")
        SwFile.WriteLine("            lngDate = adoRecordset.Fields(""lastLogon"")")
        SwFile.WriteLine("            On Error Resume Next")
        ' lastLogon comes back as a large-integer object. When the attribute is absent, the Set
        ' fails and the date falls back to 1/1/1601.
        SwFile.WriteLine("            Set objDate = lngDate")
        SwFile.WriteLine("            If (Err.Number <> 0) Then")
        SwFile.WriteLine("                On Error GoTo 0")
        SwFile.WriteLine("                dtmDate = #1/1/1601#")
        SwFile.WriteLine("            Else")
        SwFile.WriteLine("                On Error GoTo 0")
        SwFile.WriteLine("                lngHigh = objDate.HighPart")
        SwFile.WriteLine("                lngLow = objDate.LowPart")
        ' LowPart is a signed 32-bit value. When it reads negative, adding one to HighPart offsets
        ' the sign when the two parts are recombined.
        SwFile.WriteLine("                If (lngLow < 0) Then")
        SwFile.WriteLine("                    lngHigh = lngHigh + 1")
        SwFile.WriteLine("                End If")
        SwFile.WriteLine("                If (lngHigh = 0) And (lngLow = 0 ) Then")
        SwFile.WriteLine("                    dtmDate = #1/1/1601#")
        SwFile.WriteLine("                Else")
        ' The value counts 100-nanosecond intervals since 1601. Dividing by 600000000 gives
        ' minutes, subtracting the bias shifts UTC to local time, and dividing by 1440 gives days.
        ' For example, 864000000000 intervals with zero bias is exactly one day after the 1601
        ' base.
        SwFile.WriteLine("                    dtmDate = #1/1/1601# + (((lngHigh * (2 ^ 32)) + lngLow)/600000000 - lngBias)/1440")
        SwFile.WriteLine("                End If")
        SwFile.WriteLine("            End If")
        ' Keeps the newest date seen on any controller. If one controller reports an earlier logon
        ' and another a later one, the later date stays.
        SwFile.WriteLine("            If (objList.Exists(strDN) = True) Then")
        SwFile.WriteLine("                If (dtmDate > objList(strDN)) Then")
        SwFile.WriteLine("                    objList.Item(strDN) = dtmDate")
        SwFile.WriteLine("                End If")
        SwFile.WriteLine("            Else")
        SwFile.WriteLine("                objList.Add strDN, dtmDate")
        SwFile.WriteLine("            End If")
        SwFile.WriteLine("            On Error Resume Next")
        ' If MoveNext fails, the whole script quits before the output file is written.
        SwFile.WriteLine("            adoRecordset.MoveNext")
        SwFile.WriteLine("            If Err.Number <> 0 Then")
        SwFile.WriteLine("                  Err.Clear")
        SwFile.WriteLine("                  On Error GoTo 0")
        SwFile.WriteLine("                  Wscript.Quit")
        SwFile.WriteLine("            End If")


        SwFile.WriteLine("        Loop")
        SwFile.WriteLine("        adoRecordset.Close")
        SwFile.WriteLine("    End If")
        SwFile.WriteLine("")

        SwFile.WriteLine("    If Err.Number <> 0 Then")
        SwFile.WriteLine("         Err.Clear")
        SwFile.WriteLine("         On Error GoTo 0")
        SwFile.WriteLine("         Wscript.Quit")
        SwFile.WriteLine("    End If")

        SwFile.WriteLine("Next")
        SwFile.WriteLine("")
        SwFile.WriteLine("' Output latest lastLogon date for each user.")
        SwFile.WriteLine("")
        SwFile.WriteLine("On Error Resume Next")
        SwFile.WriteLine("")
        ' Mode 2 opens the file for writing, and the create flag makes the file if it doesn't
        ' exist. The full path keeps it in the startup folder, whatever WScript's current directory.
        SwFile.WriteLine("Set working_file = fso_obj.OpenTextFile (""" & _
                                                            UserLLTFile & """, 2, ""True"")")
        SwFile.WriteLine("")
        SwFile.WriteLine("If Err.Number <> 0 Then")
        SwFile.WriteLine("     Err.Clear")
        SwFile.WriteLine("     On Error GoTo 0")
        SwFile.WriteLine("     working_file.Close")
        SwFile.WriteLine("     Wscript.Quit")
        SwFile.WriteLine("End If")

        SwFile.WriteLine("")
        SwFile.WriteLine("For Each strUser In objList.Keys")
        SwFile.WriteLine("On Error Resume Next")
        SwFile.WriteLine("")
        ' Each distinguished name contains commas, and any comma inside a name appears escaped as
        ' "\,". Parse_UserLLT_File relies on that escaping.
        SwFile.WriteLine("    working_file.writeline(strUser & "";"" & objList.Item(strUser))")
        SwFile.WriteLine("If Err.Number <> 0 Then")
        SwFile.WriteLine("     Err.Clear")
        SwFile.WriteLine("     On Error GoTo 0")
        SwFile.WriteLine("     working_file.Close")
        SwFile.WriteLine("     Wscript.Quit")
        SwFile.WriteLine("End If")
        SwFile.WriteLine("")
        SwFile.WriteLine("Next")
        SwFile.WriteLine("")
        SwFile.WriteLine("Working_file.Close")
        SwFile.WriteLine("")
        SwFile.WriteLine("' Clean up.")
        SwFile.WriteLine("adoConnection.Close")
        SwFile.WriteLine("Set objRootDSE = Nothing")
        SwFile.WriteLine("Set adoConnection = Nothing")
        SwFile.WriteLine("Set adoCommand = Nothing")
        SwFile.WriteLine("Set adoRecordset = Nothing")
        SwFile.WriteLine("Set objDC = Nothing")
        SwFile.WriteLine("Set objDate = Nothing")
        SwFile.WriteLine("Set objList = Nothing")
        SwFile.WriteLine("Set objShell = Nothing")

        ' Both the writer and the stream are closed before the thread starts, so WScript reads a
        ' complete file.
        SwFile.Close()
        fs.Close()

        lblStat1B.Text = "Intialization Complete"
        pb1.Image = Image.FromFile(sWorkingDirectory & "\GoodOp.png")
        Me.Update()
        pb2.Image = Image.FromFile(sWorkingDirectory & "\RunOp.png")
        lblStat2B.Text = "Launching Command"
        Me.Update()

        lblStat2B.Text = "Processing"
        Me.Update()

        ' Must exist before the thread starts, because Launch_Scan calls it without checking for
        ' Nothing.
        oCallBack = New UpdateStatusDelegate(AddressOf Me.UpdateStatus)
        If Not bBadOp Then oThread.Start()
    End Sub

    'This routine is tagged to the UpdateStatus Call Back Delegate. When the process is done, the call back is executed, this knows that it can update the parsing results.
    Sub UpdateStatus()
        lblStat2B.Text = "Processing Complete"
        pb2.Image = Image.FromFile(sWorkingDirectory & "\GoodOp.png")
        Me.Update()
        lblStat3A.Text = "Evaluating Data"
        lblStat3B.Text = "Parsing"
        pb3.Image = Image.FromFile(sWorkingDirectory & "\RunOp.png")
        Me.Update()

        ' Parsing may set bStopFlag, which decides the branch below.
        Parse_UserLLT_File()

        If Not bStopFlag Then
            lblStat3B.Text = "Parsing Complete"
            Me.Update()

            Update_Database("USERS")
        ElseIf bStopFlag Then
            lblStat3B.Text = "Operation Aborted"
            pb3.Image = Image.FromFile(sWorkingDirectory & "\BadOp.png")
            lblStatComplete.Text = "Operation Failed. Click Close to Continue"
            pbComplete.Image = Image.FromFile(sWorkingDirectory & "\BadOp.png")
            pbComplete.Visible = True
            lblStatComplete.Visible = True
            cmdStart.Text = "&Close"
            cmdStart.Visible = True
            Me.Update()
            If File.Exists(UserScriptFile) Then File.Delete(UserScriptFile)
            ' The next click on cmdStart will close the form instead of starting a new scan.
            bBadOp = True
            Exit Sub
        End If
    End Sub

    'This routine launches the LLT File Gathering Script.
    Private Sub Launch_Scan()
        ' Started on oThread, the job hands itself to the form's thread, the only one that may change the form.
        If InvokeRequired Then Invoke(New MethodInvoker(AddressOf Launch_Scan)) : Return
        ' The locals shadow the fields of the same names. The command line itself is built from
        ' the field UserScriptFile.
        Dim sArgs As String
        Dim sSystemFolder As String
        Dim sWorkingDirectory As String
        Dim lltScript As String

        sSystemFolder = GetFolderPath(SpecialFolder.System)
        ' The script path is quoted in the command line, so a startup folder with spaces still
        ' passes as one argument.
        sWorkingDirectory = Application.StartupPath
        lltScript = sWorkingDirectory & "\Users.vbs"


        ' Launch the data gathering binary
        sArgs = sSystemFolder & "\WScript.exe" & " """ & UserScriptFile & """"
        'wait while the program runs.
        Shell(sArgs, AppWinStyle.Hide, True)


        'call the callback routine for the UI thread.
        oCallBack.Invoke()
    End Sub

    
    'This process reads in the content of the file created by the most recent run and rewrites
    'it as one "name;date" line per user.
    Private Sub Parse_UserLLT_File()

        ' Works in two passes over the script output, each moving UserLLT.cfg to UTemp.tmp and
        ' writing a new UserLLT.cfg. For example, "CN=Lab\, Kiosk,OU=Staff;D T" becomes "CN=Lab#
        ' Kiosk,OU=Staff;D T" after pass one, then "Lab, Kiosk;D" after pass two.
        Dim sworkfile As String = ""
        Dim bKeeper As Boolean = False
        Dim cClip As Char = "'"
        Dim cSep As Char = ","


        Try
            If File.Exists(UserScriptFile) Then File.Delete(UserScriptFile)
            If File.Exists(UserTempFile) Then File.Delete(UserTempFile)

            ' Moving the raw output aside lets the first pass write its filtered copy back under
            ' the original name.
            If File.Exists(UserLLTFile) Then File.Move(UserLLTFile, UserTempFile)
        Catch ex As Exception
            lblStat2B.Text = "Error getting User Data"
            pb2.Image = Image.FromFile(sWorkingDirectory & "\BadOp.png")
            Me.Update()
            ' Tells UpdateStatus to stop before the database step.
            bStopFlag = True
            MsgBox("There was an error retrieving last logon information. You may not" _
                    & " have rights to the entire AD Tree or to certain Domain Controllers." _
                    & " You must be a Domain Administrator, or at least have Administrator" _
                    & " Rights to the entire AD Tree. The Domain Controllers could also not" _
                    & " be available.", _
                    MsgBoxStyle.Critical, "User Last Logon Error")
            Exit Sub
        End Try

        Try
            ' File number 2 is opened with Visual Basic file I/O. It must be closed with FileClose
            ' before the file can be moved again.
            FileOpen(2, UserTempFile, OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)     'open the File for input
        Catch ex As Exception
            lblStat2B.Text = "Error getting User Data"
            pb2.Image = Image.FromFile(sWorkingDirectory & "\BadOp.png")
            Me.Update()
            bStopFlag = True
            MsgBox("There was an error retrieving last logon information. You may not" _
                    & " have rights to the entire AD Tree or to certain Domain Controllers." _
                    & " You must be a Domain Administrator, or at least have Administrator" _
                    & " Rights to the entire AD Tree. The Domain Controllers could also not" _
                    & " be available.", _
                    MsgBoxStyle.Critical, "User Last Logon Error")

            Exit Sub
        End Try


        Dim fs1 As FileStream
        Dim sw1 As StreamWriter

        Try
            fs1 = New FileStream(UserLLTFile, FileMode.Create)
            sw1 = New StreamWriter(fs1)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error Rereating User1 File")
            If sw1 IsNot Nothing Then sw1.Close()
            If fs1 IsNot Nothing Then fs1.Close()
            FileClose(2)
            bStopFlag = True
            Exit Sub
        End Try

        Dim sRecord As String
        Try
            Do While Not EOF(2)
                bKeeper = True
                sRecord = LineInput(2)
                ' Lines containing "CNF:" are dropped, so such entries never reach the database.
                If sRecord.Contains("CNF:") Then
                    bKeeper = False
                End If
                sworkfile = ""
                ' Escaped commas become "#". Without this, the comma split in the second pass
                ' would cut the name short.
                If sRecord.Contains("\,") Then
                    sRecord = sRecord.Replace("\,", "#")
                End If
                If bKeeper Then sw1.WriteLine(sRecord)
            Loop
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error Reading User LLT Temp File")
            FileClose(2)
            sw1.Close()
            fs1.Close()
            bStopFlag = True
            Exit Sub
        End Try

        ' The input and output are closed here so the delete and move below can succeed.
        FileClose(2)
        sw1.Close()
        fs1.Close()

        sworkfile = ""
        If File.Exists(UserTempFile) Then File.Delete(UserTempFile)
        If File.Exists(UserTempFile) Then File.Delete(UserTempFile)

        ' The filtered output becomes the input of the second pass.
        If File.Exists(UserLLTFile) Then File.Move(UserLLTFile, UserTempFile)

        Try
            FileOpen(4, UserTempFile, OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)     'open the File for input
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error Reading Final User LLT Temp File")
            FileClose(4)
            bStopFlag = True
            Exit Sub
        End Try

        Dim fs2 As FileStream
        Dim sw2 As StreamWriter

        Try
            fs2 = New FileStream(UserLLTFile, FileMode.Create)
            sw2 = New StreamWriter(fs2)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error Recreating Final User LLT File")
            If sw2 IsNot Nothing Then sw2.Close()
            If fs2 IsNot Nothing Then fs2.Close()
            FileClose(4)
            bStopFlag = True
            Exit Sub

        End Try


        Dim sHold1 As String
        Dim sHold2 As String
        Dim sHoldDA As String
        Dim sHoldDN As String
        Dim sHold As String
        Dim sHoldDate As String


        Dim aCN As Array
        Dim aComma As Array
        Dim aHash As Array
        Dim aQuotel As Array
        Dim aSpace As Array

        Try
            Do While Not EOF(4)
                sHold1 = LineInput(4)
                ' Element 1 is the text after the first "CN=". A line without "CN=" throws here,
                ' and the catch below ends the run as failed.
                aCN = Split(sHold1, "CN=")
                sHoldDN = aCN(1)
                aComma = Split(sHoldDN, ",")
                ' Everything up to the first unescaped comma is the user's common name.
                sHold = aComma(0)
                If sHold.Contains("#") Then
                    sHoldDA = sHold
                    aHash = Split(sHoldDA, "#")
                    ' Puts the comma back by joining the first two "#" pieces, for example "Lab#
                    ' Kiosk" becomes "Lab, Kiosk".
                    sHold = aHash(0) + "," + aHash(1)
                End If

                sHold2 = sHold1
                aQuotel = Split(sHold2, ";")
                ' The date is taken from after the last ";", so semicolons earlier in the line
                ' don't matter.
                sHoldDate = aQuotel(aQuotel.Length - 1)
                ' Only the part before the first space is kept, so the time of day is dropped.
                aSpace = Split(sHoldDate, " ")
                sw2.WriteLine(sHold + ";" + aSpace(0))
            Loop

            FileClose(4)
            sw2.Close()
            fs2.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error Reading from Final User LLT Temp File")
            FileClose(4)
            sw2.Close()
            fs2.Close()
            bStopFlag = True
            Exit Sub
        End Try

        ' Only the final UserLLT.cfg remains, for Update_Database to read.
        If File.Exists(UserTempFile) Then File.Delete(UserTempFile)

        fs1 = Nothing
        sw1 = Nothing
        fs2 = Nothing
        sw2 = Nothing
        sRecord = Nothing
        sHold2 = Nothing
        sHoldDate = Nothing
        aQuotel = Nothing
        aSpace = Nothing
        sworkfile = Nothing
        Dim iLoop As Integer = 0

    End Sub

    ''' <summary>
    ''' Loads "name;date" pairs into two parallel 1-based Collections. It then walks every table
    ''' row, writes the date into Fields(3) of the row whose Fields(1) equals a loaded name, and
    ''' drops matched pairs from both Collections.
    ''' </summary>
    Private Sub Update_Database(ByVal TableName As String)
        Dim uKeys As New Collection
        Dim uOps As New Collection
        Dim sWorkArray As Array
        Dim strLine As String

        Select Case TableName
            Case "USERS"
                strRequest = "SELECT * FROM PMDB.[USERS]"

            Case "MACHINES"
                strRequest = "SELECT * FROM PMDB.[MACHINES]"
        End Select

        lblStat3A.Text = "Database Processing"
        lblStat3B.Text = "Loading Data"
        Me.Update()

        'Open the Updated Temp File and get the main record in memory marking the Users Name and Last Logon time.
        'The user name works as the 'key' within the data call.
        Try
            FileOpen(1, UserLLTFile, OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)     'open the File for input
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Failed to open User LLT File")
            lblStat3B.Text = "Failed to open Data File"
            pb3.Image = Image.FromFile(sWorkingDirectory & "\BadOp.png")
            lblStatComplete.Text = "Operation Failed. Click Close to Continue"
            pbComplete.Image = Image.FromFile(sWorkingDirectory & "\BadOp.png")
            pbComplete.Visible = True
            lblStatComplete.Visible = True
            FileClose(1)
            cmdStart.Text = "&Close"
            cmdStart.Visible = True
            Me.Update()
            bBadOp = True
            Exit Sub
        End Try

        'Read through the file for input and create two analogus Collections: 
        ' Key Collection: The first is the user name value from the Users record.
        ' Info: The last logon date/time.
        ' the two collections will be used to update the database.
        While EOF(1) = False
            strLine = LineInput(1)
            sWorkArray = Split(strLine, ";")
            ' Lines without a ";" are skipped, which also covers blank lines.
            If sWorkArray.Length > 1 Then
                ' Names are upper-cased, so a row matches only when its Fields(1) value equals the
                ' upper-case name.
                uKeys.Add(UCase(sWorkArray(0)))
                uOps.Add(sWorkArray(1))
            End If
        End While

        FileClose(1)


        lblStat3B.Text = "Opening Database"
        Me.Update()

        'Set up the connnection.
        With ObjConn
            ' Both timeouts are in seconds.
            .ConnectionTimeout = 30
            .CommandTimeout = 30
            .Provider = "Microsoft.Jet.OLEDB.4.0"
            .ConnectionString = DataSource
        End With

        lblStat3B.Text = "Opening Connection"
        Me.Update()

        'Try to open the connection and the recordset with the verification table as the data source.
        'If the connection is not successful, bump out of here.
        Try
            ObjConn.Open()
            ' A dynamic, pessimistically locked recordset allows each row to be changed in place
            ' with Update.
            ObjRS.Open(strRequest, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Database Connection Error")
            lblStat3B.Text = "Failed to open Database Connection"
            pb3.Image = Image.FromFile(sWorkingDirectory & "\BadOp.png")
            lblStatComplete.Text = "Operation Failed. Click Close to Continue"
            pbComplete.Image = Image.FromFile(sWorkingDirectory & "\BadOp.png")
            pbComplete.Visible = True
            lblStatComplete.Visible = True
            cmdStart.Text = "&Close"
            cmdStart.Visible = True
            Me.Update()
            If ObjConn.State <> ObjectStateEnum.adStateClosed Then ObjConn.Close()
            bBadOp = True
            Exit Sub
        End Try

        panelAddDB.Visible = True
        lblStat3B.Visible = False
        Me.Update()

        ' The bar's maximum is the number of names, but it steps once per table row. ProgressBar
        ' stops at its Maximum, so extra rows don't overflow it.
        pbar1.Maximum = uKeys.Count
        pbar1.Step = 1
        Dim i As Integer

        ' With no names loaded, the row loop and the completion icons are skipped, but the success
        ' message below still appears and the form closes.
        If uKeys.Count > 0 Then
            'Begin reading a record
            Try
                ' A failure to move to the first row is reported the same way as a failed
                ' connection.
                ObjRS.MoveFirst()

            Catch ex As Exception

                MsgBox(ex.Message, MsgBoxStyle.Critical, "Database Error")
                lblStat3B.Text = "Failed to open Database Connection"
                pb3.Image = Image.FromFile(sWorkingDirectory & "\BadOp.png")
                lblStatComplete.Text = "Operation Failed. Click Close to Continue"
                pbComplete.Image = Image.FromFile(sWorkingDirectory & "\BadOp.png")
                pbComplete.Visible = True
                lblStatComplete.Visible = True
                cmdStart.Text = "&Close"
                cmdStart.Visible = True
                Me.Update()
                panelAddDB.Visible = False
                Me.Update()
                ObjConn.Close()
                bBadOp = True
                Exit Sub
            End Try


            While Not ObjRS.EOF
                lblPCAdd.Text = "Updating-" + ObjRS.Fields(1).Value
                Me.Update()
                For i = 1 To uKeys.Count
                    ' Linear search through the remaining names. The first entry equal to this
                    ' row's Fields(1) wins, so each entry updates at most one row.
                    If uKeys(i) = ObjRS.Fields(1).Value Then
                        ObjRS.Fields(3).Value = uOps.Item(i)
                        ObjRS.Update()
                        ' Removing an item shifts the later indices down. The Exit For stops the
                        ' loop before it reaches an index that no longer points at the same pair.
                        uKeys.Remove(i)
                        uOps.Remove(i)
                        Exit For
                    End If
                Next
                pbar1.PerformStep()
                Me.Update()
                ObjRS.MoveNext()
            End While

            ObjConn.Close()

            pbComplete.Visible = True
            lblStatComplete.Visible = True
            lblStatComplete.Text = "Operation Complete"
            pbComplete.Image = Image.FromFile(sWorkingDirectory & "\GoodOp.png")
            Me.Update()

            panelAddDB.Visible = False
            lblStat3B.Visible = True
            lblStat3B.Text = "Database Load Completed"
            pb3.Image = Image.FromFile(sWorkingDirectory & "\GoodOp.png")
            Me.Update()
        End If

        ' The output file is deleted, so the next scan starts without stale data.
        If System.IO.File.Exists(UserLLTFile) Then System.IO.File.Delete(UserLLTFile)

        MsgBox("The Operation Completed Successfully!", MsgBoxStyle.Information, "Last Logon Scan Complete")

        Me.Close()
    End Sub


    ''' <summary>
    ''' Only reachable from the welcome page, because cmdStart_Click hides this button when the scan
    ''' starts.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    'Delegate sub to handle the process update after the processing is complete.
    Public Delegate Sub UpdateStatusDelegate()

End Class
