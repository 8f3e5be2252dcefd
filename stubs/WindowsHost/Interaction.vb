' Stand-in for Microsoft.VisualBasic.Interaction.Shell and .GetObject, with their signatures, in the
' global namespace so that a part's Shell(...) and GetObject(...) bind here before the
' Microsoft.VisualBasic import.
'
' Shell runs a Windows command line on the stand-ins. The program is the first word (or the quoted
' text at the start); the arguments are split as Windows programs split them (quotes, backslashes
' before a quote). Paths are mapped as Mono maps them (HostPaths.MapPath): an argument that is a
' path, or a path after a switch such as /LOG: or -o, becomes the Linux path (\\N\C$\x gives
' /N/C$/x, C:\x gives /x, StartupPath & "\x" gives StartupPath/x), spelt as on disk where it exists.
' So reg's remote key \\N\HKLM\X arrives as /N/HKLM/X and LinkD's target C:\Users\bob\x as
' /Users/bob/x. Other arguments (HKCU\Software\..., n:everyone;m:deny) pass unchanged. The program
' is the mapped file if it exists, else a file of that name, with or without its extension and
' whatever its letter case (\cmd.exe finds cmd, Reg.exe finds reg.sh), in the program's folder,
' then Application.StartupPath, then PATH. As Interaction.Shell: a missing program raises
' FileNotFoundException "File not found."; with Wait it returns 0 once the program has ended within
' Timeout (-1: no limit), otherwise the process id.
'
' GetObject("WinNT://<domain>") gives the domain container whose Delete("Computer" | "User", name)
' removes that account from the directory stand-in (LDAP on USERDNSDOMAIN, base DN DC=x,DC=y from it),
' found by sAMAccountName (a computer's is name$) or a computer's cn. Errors carry the texts ADSI
' gives (see WinNTDomain). Any other path goes on to Interaction.GetObject.

Imports System.IO
Imports System.Runtime.InteropServices
Imports System.DirectoryServices
Imports System.Text
Imports System.Text.RegularExpressions

Public Module HostInteraction

    Public Function Shell(ByVal PathName As String, Optional ByVal Style As AppWinStyle = AppWinStyle.MinimizedFocus, Optional ByVal Wait As Boolean = False, Optional ByVal Timeout As Integer = -1) As Integer
        Dim args As List(Of String) = SplitCommandLine(PathName)
        Dim program As String = FindProgram(args(0))
        If program Is Nothing Then Throw New FileNotFoundException("File not found.", args(0))
        ' Mono splits ProcessStartInfo.Arguments as a Unix shell does: each argument goes in single quotes.
        Dim line As New StringBuilder
        For i As Integer = 1 To args.Count - 1
            line.Append(" '").Append(MapArgument(args(i)).Replace("'", "'\''")).Append("'")
        Next
        Dim info As New ProcessStartInfo(program, line.ToString().TrimStart())
        info.UseShellExecute = False
        Using started As Process = Process.Start(info)
            If Not Wait Then Return started.Id
            If started.WaitForExit(Timeout) Then Return 0
            Return started.Id
        End Using
    End Function

    ''' <summary>
    ''' The program, then each argument, as a Windows program reads its command line.
    ''' </summary>
    Private Function SplitCommandLine(ByVal commandLine As String) As List(Of String)
        Dim args As New List(Of String)
        Dim rest As String = commandLine.TrimStart()
        Dim programEnd As Integer
        If rest.StartsWith("""") Then
            programEnd = rest.IndexOf(""""c, 1)
            If programEnd < 0 Then programEnd = rest.Length
            args.Add(rest.Substring(1, programEnd - 1))
            programEnd += 1
        Else
            programEnd = rest.IndexOfAny(New Char() {" "c, ControlChars.Tab})
            If programEnd < 0 Then programEnd = rest.Length
            args.Add(rest.Substring(0, programEnd))
        End If
        Dim current As New StringBuilder
        Dim inArgument As Boolean = False
        Dim quoted As Boolean = False
        Dim i As Integer = programEnd
        While i < rest.Length
            Dim c As Char = rest(i)
            If c = "\"c Then
                Dim count As Integer = 0
                While i < rest.Length AndAlso rest(i) = "\"c
                    count += 1
                    i += 1
                End While
                If i < rest.Length AndAlso rest(i) = """"c Then
                    current.Append("\"c, count \ 2)
                    If count Mod 2 = 1 Then
                        current.Append(""""c)
                        i += 1
                    End If
                Else
                    current.Append("\"c, count)
                End If
                inArgument = True
                Continue While
            End If
            If c = """"c Then
                quoted = Not quoted
                inArgument = True
            ElseIf (c = " "c OrElse c = ControlChars.Tab) AndAlso Not quoted Then
                If inArgument Then args.Add(current.ToString())
                current.Clear()
                inArgument = False
            Else
                current.Append(c)
                inArgument = True
            End If
            i += 1
        End While
        If inArgument Then args.Add(current.ToString())
        Return args
    End Function

    Private Function MapArgument(ByVal arg As String) As String
        Dim switchPath As Match = Regex.Match(arg, "^([-/][A-Za-z]+:?)?(\\\\.*|[A-Za-z]:\\.*)$")
        If switchPath.Success Then Return switchPath.Groups(1).Value & HostPaths.MapPath(switchPath.Groups(2).Value)
        If (arg.StartsWith("/") OrElse arg.StartsWith("\")) AndAlso arg.Contains("\") Then Return HostPaths.MapPath(arg)
        Return arg
    End Function

    Private Function FindProgram(ByVal name As String) As String
        Dim folder As String = Nothing
        If name.Contains("\") OrElse name.Contains("/") Then
            Dim mapped As String = HostPaths.MapPath(name)
            If File.Exists(mapped) Then Return mapped
            folder = Path.GetDirectoryName(mapped)
            name = Path.GetFileName(mapped)
        End If
        Dim folders As New List(Of String) From {folder, Application.StartupPath}
        folders.AddRange(Environment.GetEnvironmentVariable("PATH").Split(":"c))
        For Each candidate As String In folders
            If String.IsNullOrEmpty(candidate) OrElse Not Directory.Exists(candidate) Then Continue For
            Dim files As String() = Directory.GetFiles(candidate)
            Dim found As String = HostPaths.FindName(files, name)
            If found Is Nothing Then found = files.FirstOrDefault(Function(f) String.Equals(Path.GetFileNameWithoutExtension(f), Path.GetFileNameWithoutExtension(name), StringComparison.OrdinalIgnoreCase))
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    Public Function GetObject(Optional ByVal PathName As String = Nothing, Optional ByVal [Class] As String = Nothing) As Object
        If PathName IsNot Nothing AndAlso PathName.StartsWith("WinNT://", StringComparison.OrdinalIgnoreCase) Then
            Return New WinNTDomain(PathName.Substring(8))
        End If
        Return Microsoft.VisualBasic.Interaction.GetObject(PathName, [Class])
    End Function

End Module

''' <summary>
''' The WinNT provider's domain container, bound to the domain this host belongs to (USERDOMAIN, or
''' its DNS name USERDNSDOMAIN). Errors, as COMException with ADSI's texts:
''' another domain: "An unknown directory object was requested" (on binding, in GetObject);
''' an empty name: "An invalid directory pathname was passed";
''' the directory not answering: "The network path was not found. (Exception from HRESULT: 0x80070035)";
''' no such account: "The Computer name could not be found. (Exception from HRESULT: 0x800708AD)" or
''' "The user name could not be found. (Exception from HRESULT: 0x800708AD)";
''' the delete refused: "Unspecified error".
''' </summary>
Public Class WinNTDomain

    Private ReadOnly dnsDomain As String

    Friend Sub New(ByVal domain As String)
        dnsDomain = Environment.GetEnvironmentVariable("USERDNSDOMAIN")
        If dnsDomain = "" OrElse Not (String.Equals(domain, Environment.GetEnvironmentVariable("USERDOMAIN"), StringComparison.OrdinalIgnoreCase) _
                OrElse String.Equals(domain, dnsDomain, StringComparison.OrdinalIgnoreCase)) Then
            Throw New COMException("An unknown directory object was requested", &H80005004)
        End If
    End Sub

    Public Sub Delete(ByVal className As String, ByVal name As String)
        If String.IsNullOrEmpty(name) Then Throw New COMException("An invalid directory pathname was passed", &H80005000)
        Dim computer As Boolean = String.Equals(className, "Computer", StringComparison.OrdinalIgnoreCase)
        Dim filter As String = If(computer,
            "(&(objectCategory=Computer)(|(sAMAccountName=" & name & "$)(cn=" & name & ")))",
            "(&(objectCategory=Person)(sAMAccountName=" & name & "))")
        Using root As New DirectoryEntry("LDAP://" & dnsDomain & "/DC=" & dnsDomain.Replace(".", ",DC="))
            Using searcher As New DirectorySearcher(root, filter)
                Dim found As SearchResult
                Try
                    found = searcher.FindOne()
                Catch ex As Exception
                    Throw New COMException("The network path was not found. (Exception from HRESULT: 0x80070035)", &H80070035)
                End Try
                If found Is Nothing Then
                    Throw New COMException(If(computer, "The Computer", "The user") & " name could not be found. (Exception from HRESULT: 0x800708AD)", &H800708AD)
                End If
                ' Mono: the account's entry uses the searcher's connection, which closes with the searcher.
                Try
                    found.GetDirectoryEntry().DeleteTree()
                Catch ex As Exception
                    Throw New COMException("Unspecified error", &H80004005)
                End Try
            End Using
        End Using
    End Sub

End Class
