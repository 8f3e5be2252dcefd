Imports ADODB
Imports System.IO
Imports System.Security.Principal
Imports System.DirectoryServices
Imports System.Math
Imports System.Convert
''' <summary>
''' Gathers directory computers and user accounts into text files beside the executable.
''' Get_AD_Machines ends by calling Parse_Tree_File_For_ADGroups, and Get_AD_Users ends by calling
''' Remove_Excluded_Users, so each public entry point produces its finished files in one call.
''' </summary>
Public Class WPMADScn

    ''' <summary>
    ''' Every path field is filled by Load_Default_Settings, so a method that reads one needs that
    ''' call first. Get_AD_Machines and Parse_Tree_File_For_ADGroups set several of these fields to
    ''' Nothing when they finish.
    ''' </summary>
    Private sSystemFolder As String, sWorkingDirectory As String, ADDomain As String, bExcludeUser As Boolean, FinalUserFile As String
    Private GroupsFile As String, LoadFile As String, PCLogonFile As String, RawADFile As String, sDomainName As String, sWorkingFile1 As String
    Private sWorkingFile2 As String, TreeFile As String, UserLLTFile As String, UserExclusions As New Collection, UserTempFile As String
    ''' <summary>
    ''' ObjConn and ObjRS belong to the instance and are opened and closed inside
    ''' Remove_Excluded_Users.
    ''' </summary>
    Private DBLocation As String, ObjConn As New ADODB.Connection, ObjRS As New ADODB.Recordset
    Private DataSource As String
    Private strRequest As String

    ''' <summary>
    ''' Points every file path at the startup folder and clears the domain state. Clearing
    ''' sDomainName matters because Get_AD_Machines builds that value by appending to it. Repeated
    ''' calls only repeat the same assignments.
    ''' </summary>
    Private Sub Load_Default_Settings()

        sSystemFolder = System.Environment.GetFolderPath(System.Environment.SpecialFolder.System)
        sWorkingDirectory = System.Windows.Forms.Application.StartupPath
        ADDomain = "" : bExcludeUser = False
        GroupsFile = sWorkingDirectory + "\Grps.cfg" : LoadFile = sWorkingDirectory + "\Load.cfg" : RawADFile = sWorkingDirectory + "\Mach.cfg"
        sDomainName = "" : TreeFile = sWorkingDirectory + "\Tree.cfg" : FinalUserFile = sWorkingDirectory + "\Users.cfg" : UserTempFile = sWorkingDirectory + "\Users.tmp"
        ' This is only the data-source part of the connection string; the provider is set
        ' separately on ObjConn in Remove_Excluded_Users.
        DBLocation = sWorkingDirectory + "\pmdb.mdb" : DataSource = ("Data Source=" + DBLocation)
        strRequest = "SELECT * FROM PMDB.[USEREXCLUSIONS]"  'Setup sRequest

    End Sub

    ''' <summary>
    ''' Lists every computer object in the logged-on domain, writing Mach.cfg as "name path" lines
    ''' and Tree.cfg as domain\OU\CN chains, then passes Tree.cfg on for parsing. Any failure shows
    ''' a message box and returns before the later files are produced.
    ''' </summary>
    Public Sub Get_AD_Machines()

        Load_Default_Settings()

        Dim sTemp As String = "", DomainArray As Array, sFullPath As Array, PathArray As Array
        Dim Tempvalue As String, DomainString As String = "", MachineList As String = ""
        Dim FoundCNF As Boolean = False, DomainComponent As String = "", value As Array
        Dim Machfile As FileStream, TreeFileStream As FileStream, MachStreamLine As StreamWriter, TreeFileStreamLine As StreamWriter, Counter As Integer, Counter2 As Integer

        ' Old outputs are removed first, so a failed scan does not leave an earlier list in place
        ' looking current.
        Try                 'Delete the Machfile if it exists
            If System.IO.File.Exists(RawADFile) = True Then
                System.IO.File.Delete(RawADFile)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Unable to delete Mach.cfg File")
            Exit Sub
        End Try

        Try                 'Delete the Tree file if it exists
            If System.IO.File.Exists(TreeFile) = True Then
                System.IO.File.Delete(TreeFile)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Unable to delete Mach.cfg File")
            Exit Sub
        End Try

        Try                 'Check for AD Domain
            ' GetEnvironmentVariable returns Nothing rather than throwing when the variable is
            ' unset. VB treats Nothing as an empty string in the comparison below, so a machine
            ' that is not on a domain takes the Else branch.
            sTemp = System.Environment.GetEnvironmentVariable("USERDNSDOMAIN")
            ADDomain = sTemp
        Catch ex As Exception
            MsgBox("This computer must be logged into an Active Directory Domain to retrieve computers. Log into your Active Directory Domain or select to add machines manually.", MsgBoxStyle.Critical, "Computer not logged into the Active Directory Domain.")
            Exit Sub
        End Try

        ' Converts the DNS name into a distinguished name. For example, "a.b.c" splits into three
        ' parts and becomes "DC=a,DC=b,DC=c", with only the last part left without a trailing
        ' comma. A single-label name is used unchanged.
        If sTemp > "" Then      'Domain logged into
            sFullPath = Split(sTemp, ".", -1, CompareMethod.Binary)
            For Counter = 0 To sFullPath.Length - 1
                If sFullPath.Length > 1 Then
                    If Counter = sFullPath.Length - 1 Then
                        sDomainName = sDomainName + "DC=" + sFullPath(Counter)
                    ElseIf sDomainName = "" Then
                        sDomainName = "DC=" + sFullPath(Counter) + ","
                    Else
                        sDomainName = sDomainName + "DC=" + sFullPath(Counter) + ","
                    End If
                Else
                    sDomainName = sTemp
                End If
            Next
        Else        'Computer not logged onto a domain
            ' Environment.UserDomainName is bound below as a plain LDAP name.
            sDomainName = System.Environment.UserDomainName
        End If

        '************
        'Gather All Information
        '************

        sTemp = "" : Counter = 0

        Try     'Try to create the machfile cfg
            Machfile = New FileStream(RawADFile, FileMode.Create)
            MachStreamLine = New StreamWriter(Machfile)
            TreeFileStream = New FileStream(TreeFile, FileMode.Create)
            TreeFileStreamLine = New StreamWriter(TreeFileStream)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Unable to create Config Files")
            Exit Sub
        End Try

        Try     'Check for errors accessing AD for computers

            ' Binds at the domain root and searches the subtree. PageSize 1000 makes FindAll page
            ' through the results, so a domain larger than the server's size limit is still fully
            ' listed. CacheResults False keeps the results from being held in the local cache.
            Using adloop As DirectoryEntry = New DirectoryEntry("LDAP://" + sDomainName)
                Using searcher As New DirectorySearcher(adloop)
                    searcher.Filter = "(ObjectClass=Computer)"
                    searcher.CacheResults = False
                    searcher.PageSize = 1000

                    For Each Found As SearchResult In searcher.FindAll()
                        'Collect Computer Name and Directory Tree Information
                        Tempvalue = Found.GetDirectoryEntry().Name

                        ' Names containing "CNF:" are Active Directory replication-conflict
                        ' objects. They are left out of both Mach.cfg and Tree.cfg.
                        If Tempvalue.Contains("CNF:") Then
                            FoundCNF = False
                        Else
                            FoundCNF = True
                            ' Each Mach.cfg line holds the relative name (for example "CN=PC01"),
                            ' a space, and the full LDAP path.
                            MachStreamLine.WriteLine(Tempvalue + " " + Found.Path)
                        End If

                        If FoundCNF Then
                            ' Mono names the server in every result's path (ldap://server/DN), where a
                            ' serverless bind on Windows gives LDAP://DN, the form parsed below.
                            sTemp = "LDAP://" & Split(Found.Path, "/", 4)(3)
                            PathArray = Split(sTemp, "//", -1, CompareMethod.Binary)
                            MachineList = PathArray(1)
                            DomainArray = Split(MachineList, ",", -1, CompareMethod.Binary)

                            'Get the unique names from directory without AD Domain Name
                            For Counter2 = (DomainArray.Length - 1) To Counter Step -1
                                ' Parts are visited from right to left and DC parts are skipped,
                                ' so the chain is written root first. With the example above,
                                ' index 2 gives "OU=HQ\", index 1 gives "OU=HQ\OU=Sales\", and
                                ' index 0 gives "OU=HQ\OU=Sales\CN=PC01". The written line is then
                                ' "<USERDNSDOMAIN>\OU=HQ\OU=Sales\CN=PC01".
                                value = Split(DomainArray(Counter2), "=", -1, CompareMethod.Binary)
                                If Not (value(0) = "DC") Then
                                    If Counter2 = DomainArray.Length - 1 Then
                                        DomainString = DomainArray(Counter2) + "\"
                                    End If
                                    If Counter2 = 0 Then
                                        DomainString = DomainString + DomainArray(Counter2)
                                    End If
                                    If Not (Counter2 = DomainArray.Length - 1) And Not (Counter2 = 0) Then
                                        DomainString = DomainString + DomainArray(Counter2) + "\"
                                    End If
                                End If
                            Next

                            'Write Name to Tree File
                            TreeFileStreamLine.WriteLine(ADDomain + "\" + DomainString)
                            ' Cleared so the next computer starts a new chain.
                            DomainString = ""
                        End If
                    Next
                End Using
            End Using

            ' The streams are closed here on success. The Catch closes them too and deletes both
            ' files, so a scan that fails part-way leaves neither file behind.
            MachStreamLine.Close()          'Close Mach.cfg streams
            Machfile.Close()
            TreeFileStreamLine.Close()
            TreeFileStream.Close()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error Accessing Active Directory")
            MachStreamLine.Close()
            Machfile.Close()
            TreeFileStreamLine.Close()
            TreeFileStream.Close()
            System.IO.File.Delete(RawADFile)
            System.IO.File.Delete(TreeFile)
            Exit Sub
        End Try

        ' RawADFile is cleared, so Mach.cfg's path must be reloaded before it can be used again.
        ' TreeFile, GroupsFile and LoadFile stay set, because the parse below needs them.
        RawADFile = Nothing : sDomainName = Nothing : ADDomain = Nothing : DomainString = Nothing : sTemp = Nothing : MachineList = Nothing : DomainComponent = Nothing
        Machfile = Nothing : TreeFileStream = Nothing : MachStreamLine = Nothing : TreeFileStreamLine = Nothing

        ' Reads the Tree.cfg that was just written. It has to run after the streams above are
        ' closed.
        Parse_Tree_File_For_ADGroups()

    End Sub

    ''' <summary>
    ''' Reads Tree.cfg line by line. For each computer it writes the computer name, the raw tree
    ''' line, an OU path without "OU=" prefixes, and today's date to Load.cfg. It then writes each
    ''' distinct OU path once to Grps.cfg and deletes Tree.cfg. It does not call
    ''' Load_Default_Settings itself, so the path fields must already be set.
    ''' </summary>
    Public Sub Parse_Tree_File_For_ADGroups()

        Dim TreeLine As String, Temparray1 As Array, PrefixFree As String, TreeArray2 As Array, FullTree As String, LastObject As String, AddTreeFileStream As FileStream, AddTreeLine As StreamWriter
        Dim SimpleArray As Array, DynamicDate As Date, CollVariant As Collection, FoundIt As Boolean, FullUniqueString As String, Counter As Integer
        Dim GroupsFileStream As FileStream, GroupLoadLine As StreamWriter, LoadFileStream As FileStream, LoadComboLine As StreamWriter
        ' The date is taken once, so every Load.cfg line carries the same date even if the run
        ' crosses midnight.
        DynamicDate = Nothing : CollVariant = New Collection : DynamicDate = Today
        TreeLine = "" : PrefixFree = "" : FullTree = "" : FullUniqueString = "" : FoundIt = False : Counter = False

        Try                 'Delete the Groups and Computer Members File
            If System.IO.File.Exists(GroupsFile) = True Then System.IO.File.Delete(GroupsFile)
            If System.IO.File.Exists(LoadFile) = True Then System.IO.File.Delete(LoadFile)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error Deleting Groups File")
            Exit Sub
        End Try

        If System.IO.File.Exists(TreeFile) = True Then          'Verify the file exists
            Try
                ' Uses legacy file number 1. Remove_Excluded_Users uses the same number, so the
                ' two methods must not have the file open at the same time.
                FileOpen(1, TreeFile, OpenMode.Input)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Error Opening Tree File")
                FileClose(1)
                Exit Sub
            End Try
        Else
            MsgBox("Tree File does not exist.", MsgBoxStyle.Critical, "Missing Tree File")
            Exit Sub
        End If

        Try
            LoadFileStream = New FileStream(LoadFile, FileMode.Create)
            LoadComboLine = New StreamWriter(LoadFileStream)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error Creating Load File")
            If LoadComboLine IsNot Nothing Then LoadComboLine.Close()
            If LoadFileStream IsNot Nothing Then LoadFileStream.Close()
            Exit Sub
        End Try

        Try

            Do Until EOF(1)
                Try
                    TreeLine = LineInput(1)
                Catch ex As Exception
                    'Do Nothing
                End Try
                ' An escaped slash "\/" inside a name is swapped for "$$" so the backslash split
                ' below keeps the name whole. It is turned back into "\" once the path is built.
                If TreeLine.Contains("/") Then TreeLine = TreeLine.Replace("\/", "$$")
                ' The trailing backslash is trimmed so the split does not produce an empty last
                ' element.
                If Right(TreeLine, 1) = "\" Then TreeLine = Left(TreeLine, Len(TreeLine) - 1)
                ' Element 0 is the DNS domain and the last element is the computer's CN. Only
                ' elements 1 through Length-2 are OU parts, and each keeps the text after "=".
                Temparray1 = Split(TreeLine, "\", -1, CompareMethod.Binary)         'Split on backslashes
                If Temparray1.Length > 1 Then
                    ' Worked example: "A.B\OU=HQ\OU=Sales\CN=PC01" has 4 elements. Counter 1 gives
                    ' "HQ\" and Counter 2 adds "Sales", so FullTree becomes "HQ\Sales". With a
                    ' single OU, Counter 1 is also Length-2, which gives "HQ". With no OU the loop
                    ' does not run and FullTree stays empty.
                    For Counter = 1 To Temparray1.Length - 2
                        PrefixFree = Temparray1(Counter)                           'Get rid of the machine name
                        TreeArray2 = Split(PrefixFree, "=", -1, CompareMethod.Binary)       'Get rid of the tree prefixes
                        If Temparray1.Length = 1 Then
                            Exit For
                        ElseIf Counter = 1 And Counter = Temparray1.Length - 2 Then
                            FullTree = TreeArray2(1)
                            Exit For
                        ElseIf Counter = 1 Then
                            FullTree = TreeArray2(1) + "\"
                        ElseIf Counter > 1 And Counter < Temparray1.Length - 2 Then
                            FullTree = FullTree + TreeArray2(1) + "\"
                        ElseIf Counter = Temparray1.Length - 2 And Counter > 1 Then
                            FullTree = FullTree + TreeArray2(1)
                        End If
                    Next
                End If

                If FullTree.Contains("$$") Then FullTree = FullTree.Replace("$$", "\")

                'Collect unique tree information
                If CollVariant.Count > 0 Then
                    ' This is a linear search over the distinct paths seen so far. Collection
                    ' indexes start at 1.
                    For Counter = 1 To CollVariant.Count
                        If FullTree = CollVariant(Counter) Then
                            FoundIt = True
                            Exit For
                        Else : FoundIt = False
                        End If
                    Next
                End If

                'Collect laptop name and combine into load stream
                If Temparray1.Length > 1 Then
                    ' "CN=PC01" split on "=" gives "PC01". The line becomes "PC01;<tree
                    ' line>;HQ\Sales;<date>", and the short date follows the system's regional
                    ' settings.
                    LastObject = Temparray1(Temparray1.Length - 1)          '= CN for Computer Name
                    SimpleArray = Split(LastObject, "=", -1, CompareMethod.Binary)
                    LoadComboLine.WriteLine(SimpleArray(1) + ";" + TreeLine + ";" + FullTree + ";" + FormatDateTime(DynamicDate, DateFormat.ShortDate))

                    ' A computer sitting directly under the domain root contributes an empty path,
                    ' and that empty path is also recorded once.
                    If Not FoundIt Then
                        CollVariant.Add(FullTree)           'Save Unique Groups
                    End If

                    'Prepare for looping
                    FullTree = ""
                    FoundIt = False
                End If

            Loop                                    'Close for eof statement

            FileClose(1)
            LoadComboLine.Close()
            LoadFileStream.Close()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error Reading Tree File data")
            LoadComboLine.Close()
            LoadFileStream.Close()
            FileClose(1)
            Exit Sub
        End Try

        Try
            GroupsFileStream = New FileStream(GroupsFile, FileMode.Create)
            GroupLoadLine = New StreamWriter(GroupsFileStream)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error Greating Groups File")
            If GroupLoadLine IsNot Nothing Then GroupLoadLine.Close()
            If GroupsFileStream IsNot Nothing Then GroupsFileStream.Close()
            Exit Sub
        End Try

        ' Grps.cfg receives the distinct paths in the order they were first seen.
        For Counter = 1 To CollVariant.Count            'Write unique groups to the AD_GROUPS text file
            Try
                GroupLoadLine.WriteLine(CollVariant(Counter))
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Error writing to Groups File")
                GroupLoadLine.Close()
                GroupsFileStream.Close()
                Exit Sub
            End Try
        Next

        GroupLoadLine.Close()               'Close groups stream
        GroupsFileStream.Close()

        ' Tree.cfg is only an intermediate file and is removed once Load.cfg and Grps.cfg are
        ' written.
        If System.IO.File.Exists(TreeFile) = True Then System.IO.File.Delete(TreeFile)      'Delete Tree File

        GroupsFileStream = Nothing : GroupLoadLine = Nothing : LoadFileStream = Nothing : LoadComboLine = Nothing : TreeLine = Nothing : PrefixFree = Nothing
        FullTree = Nothing : Temparray1 = Nothing : TreeArray2 = Nothing : FullUniqueString = Nothing : CollVariant = Nothing : Counter = Nothing : FoundIt = False
        ' With TreeFile and LoadFile cleared, calling this method again needs
        ' Load_Default_Settings first. Get_AD_Machines does that.
        TreeFile = Nothing : LoadFile = Nothing

    End Sub

    ''' <summary>
    ''' Lists person user accounts and writes Users.cfg lines of the form "SAMAccountName;common
    ''' name;path;GUID". It then filters the file through Remove_Excluded_Users.
    ''' </summary>
    Public Sub Get_AD_Users()

        Load_Default_Settings()
        Load_Default_Settings()

        Dim ADDomain As String = System.Environment.GetEnvironmentVariable("USERDNSDOMAIN"), PrefixFreePath As String, sFullPath As Array
        Dim TrimPath As Array, sValue As Array, sUserFile As FileStream, sLine As String, Databuffer As StreamWriter
        ' Computer accounts also carry objectClass user, so objectCategory person is what keeps
        ' them out.
        Dim sFilter As String = "(&(ObjectClass=User)(ObjectCategory=Person))", FullPath As String = "", TempPath As String = "", FullName As String = ""
        Dim PrefixFreePath2 As String = "", UserGuid As String = "", Value1 As String = "", Value2 As String = ""
        Dim Counter As Integer = 0, FoundCNF As Boolean = False

        If System.IO.File.Exists(FinalUserFile) = True Then System.IO.File.Delete(FinalUserFile)
        sUserFile = New FileStream(FinalUserFile, FileMode.Create)
        Databuffer = New StreamWriter(sUserFile)

        Try

            Using adloop As DirectoryEntry = New DirectoryEntry("LDAP://" + ADDomain)
                Using searcher As New DirectorySearcher(adloop)
                    searcher.Filter = sFilter
                    searcher.CacheResults = False
                    searcher.PageSize = 1000

                    For Each Found As SearchResult In searcher.FindAll()
                        'Gather Path Details

                        FullPath = Found.Path                                       'LDAP Full Path
                        sFullPath = Split(FullPath, "//", -1, CompareMethod.Binary) 'Trim Prefix
                        TempPath = sFullPath(1)                                     'Active Directory Tree Name
                        ' Escaped slashes are hidden as "$$" before the "/" split. They come out
                        ' as "\ " in PrefixFreePath and as "$$" again in PrefixFreePath2; an
                        ' existing "\ " in a name also becomes "$$".
                        If TempPath.Contains("\/") Then TempPath = TempPath.Replace("\/", "$$")
                        TrimPath = Split(TempPath, "/", -1, CompareMethod.Binary)   'Split the Machines from Groups
                        PrefixFreePath = TrimPath(1)                                'First element in the array is the Active Directory Domain
                        If PrefixFreePath.Contains("$$") Then PrefixFreePath = PrefixFreePath.Replace("$$", "\ ")
                        PrefixFreePath2 = PrefixFreePath
                        If PrefixFreePath2.Contains("\ ") Then PrefixFreePath2 = PrefixFreePath2.Replace("\ ", "$$")
                        ' Mono's DirectoryEntry.Guid throws NotImplementedException: the GUID is read
                        ' from the entry's objectGUID (text in the directory stand-in).
                        Dim UserLineGuid = New Guid(CStr(Found.GetDirectoryEntry().Properties("objectGUID").Value))           'Gather Users Guid
                        UserGuid = UserLineGuid.ToString
                        Value1 = Found.GetDirectoryEntry().Properties("SAMAccountName").Value       'Active Directory Account Name
                        FullName = Found.GetDirectoryEntry().Name                   'Full Name (First, MI, Last)
                        ' Name has the form "CN=Smith\, Jo", so element 1 after the split on "="
                        ' is the common name.
                        sValue = Split(FullName, "=", -1, CompareMethod.Binary)     'Length1 will have the Common Name
                        Value2 = sValue(1)                                          'User Common Name
                        ' Remove_Excluded_Users depends on field 0 of this line being the account
                        ' name.
                        sLine = Value1 + ";" + Value2 + ";" + PrefixFreePath2 + ";" + UserGuid
                        ' The conflict marker is checked against the whole line, so "CNF:" in any
                        ' field drops the user.
                        If sLine.Contains("CNF:") Then
                            FoundCNF = False
                        Else
                            FoundCNF = True
                        End If

                        If FoundCNF Then
                            ' Escaped commas such as "Smith\, Jo" are unescaped. Fields are
                            ' separated by ";", so a comma does not disturb the layout.
                            sLine = sLine.Replace("\,", ",")
                            If sLine.Contains("$$") Then sLine = sLine.Replace("$$", "\ ")
                            Databuffer.WriteLine(sLine)                                 'Save User data in a file
                        End If
                    Next
                End Using
            End Using

            ' On error the Catch leaves the partial Users.cfg in place and skips exclusion
            ' filtering.
            Databuffer.Close()
            sUserFile.Close()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error Accessing Users in Active Directory")
            Databuffer.Close()
            sUserFile.Close()
            Return
        End Try
        ' Runs only after Users.cfg is closed, because that method reopens the file by number and
        ' later replaces it.
        Remove_Excluded_Users()
    End Sub

    ''' <summary>
    ''' Loads exclusion patterns from the first column of USEREXCLUSIONS. It copies to Users.tmp
    ''' every Users.cfg line whose account name does not start with a pattern, then swaps Users.tmp
    ''' in as Users.cfg.
    ''' </summary>
    Public Sub Remove_Excluded_Users()

        Dim ExcludeNameArray As Collection = New Collection, ExcludeArray As Array, Ifound As Integer, MatchPosition As Integer, UserLine As String, CounterX As Integer
        Dim FileName As String, UserDetail As Array, ExcludedFiles As FileStream, Databuffer As StreamWriter, FoundIt As Boolean
        Dim UserNameArray As Collection = New Collection, UserNameSearch As Collection = New Collection, CounterY As Integer
        ' Called here as well, so this method also works when called on its own.
        Load_Default_Settings()
        CounterY = 0 : CounterX = 0 : Ifound = 0 : MatchPosition = 0 : UserLine = "" : FileName = "" : FoundIt = False

        If System.IO.File.Exists(UserTempFile) = True Then System.IO.File.Delete(UserTempFile)

        With ObjConn                    'Connection to the database
            .ConnectionTimeout = 30
            .CommandTimeout = 30
            ' The Jet 4.0 OLE DB provider, which reads the .mdb file, is available only to 32-bit
            ' processes.
            .Provider = "Microsoft.Jet.OLEDB.4.0"
            .ConnectionString = DataSource
        End With

        Try
            ObjConn.Open()              'Open the Database
            ObjRS.Open(strRequest, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Database Connection Error")
            If ObjConn.State <> ObjectStateEnum.adStateClosed Then ObjConn.Close()
            Exit Sub
        End Try

        Try
            ' ADO raises an error from MoveFirst on an empty recordset. An empty exclusion table
            ' therefore shows a message and stops here, leaving Users.cfg unfiltered.
            ObjRS.MoveFirst()           'Start through the database if Records are available
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error moving to first UserExclusion Table Record.")
            ObjConn.Close()
            Exit Sub
        End Try

        Do While Not ObjRS.EOF()
            ' Only the first field of each record is used as a pattern.
            ExcludeNameArray.Add(ObjRS.Fields(0).Value)
            ObjRS.MoveNext()
        Loop

        ObjRS.Close()               'Close the Recordset and Connection
        ObjConn.Close()

        If System.IO.File.Exists(FinalUserFile) = True Then             'Check if the file exists and sort

            Try
                FileOpen(1, FinalUserFile, OpenMode.Input)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Error opening User Data File")
                FileClose(1)
                Exit Sub
            End Try

            Do Until EOF(1)

                UserLine = LineInput(1)
                UserDetail = Split(UserLine, ";", -1, CompareMethod.Binary)
                ' The account name and the whole line are upper-cased into two collections at the
                ' same index. As a result, the rewritten Users.cfg is entirely upper case.
                UserNameArray.Add(UCase(UserDetail(0)))
                UserNameSearch.Add(UCase(UserLine))

            Loop

            FileClose(1)

        End If
        ' If Users.cfg was missing, both collections are empty and Users.tmp is created empty. The
        ' swap below runs only when Users.cfg exists, so in that case the file stays named
        ' Users.tmp.
        ExcludedFiles = New FileStream(UserTempFile, FileMode.Create)
        Databuffer = New StreamWriter(ExcludedFiles)

        For CounterX = 1 To UserNameArray.Count     'Need to determine if the Name pattern exists
            For CounterY = 1 To ExcludeNameArray.Count
                ' A pattern containing "*" keeps only the text before the first "*". A pattern
                ' without "*" is used whole. Either way it acts as a prefix, because only a match
                ' at position 1 counts (a leading "*" aside, below).
                Ifound = InStr(ExcludeNameArray(CounterY), "*")

                If Ifound > 0 Then

                    ExcludeArray = Split(ExcludeNameArray(CounterY), "*", -1, CompareMethod.Binary)

                    ' A pattern that starts with "*" (such as "*svc") has no prefix: the text after
                    ' the "*" may stand anywhere in the name.
                    If Not (ExcludeArray(0) = "") Then
                        FileName = ExcludeArray(0)
                    Else
                        FileName = ExcludeArray(1)
                    End If

                Else
                    FileName = ExcludeNameArray(CounterY)

                End If

                ' CompareMethod.Text makes the match case-insensitive, so pattern case does not
                ' matter. For example, pattern "svc*" becomes "svc" and excludes "SVC_BACKUP"
                ' (position 1), but keeps "MYSVC" (position 3).
                MatchPosition = InStr(1, UserNameArray(CounterX), FileName, CompareMethod.Text)

                If MatchPosition = 1 Or (MatchPosition > 0 And Ifound = 1) Then
                    FoundIt = True

                    ' The first matching pattern ends the search for this user.
                    Exit For
                End If
            Next

            If FoundIt Then
                'Do Nothing
            Else

                Databuffer.WriteLine(UserNameSearch(CounterX))           'Write everyone but Users on the Exclusion List

            End If

            ' Reset so the next user starts out as not excluded.
            FoundIt = False

        Next

        ' The streams are closed before the delete and move, because the file must be released
        ' before it can be renamed.
        Databuffer.Close()              'Close Temp User File in case deleting the original File is required
        ExcludedFiles.Close()


        If System.IO.File.Exists(FinalUserFile) = True Then             'Check if the file exists and sort
            ' Users.cfg is deleted first because File.Move throws when the destination file
            ' already exists.
            System.IO.File.Delete(FinalUserFile)
            System.IO.File.Move(UserTempFile, FinalUserFile)
        End If

    End Sub

    ''' <summary>
    ''' Shows the PCLLTScan form modelessly, so this method returns at once while the form stays
    ''' open.
    ''' </summary>
    Public Sub Get_PC_LastLogon()
        Dim PCLastLogon As PCLLTScan = New PCLLTScan()
        PCLastLogon.Show()
    End Sub

    ''' <summary>
    ''' Shows the LLTScan form modelessly and returns at once.
    ''' </summary>
    Public Sub Get_User_LastLogon()
        Dim UserLastLogon As LLTScan = New LLTScan()
        UserLastLogon.Show()
    End Sub

End Class
