' Stand-in for the Windows hosts the parts reach (see DESIGN.md).
' What the stand-ins in this library share: where a stand-in PC lives and how a Windows path maps to
' a Linux one. A stand-in PC named N is the folder /N (a link): /N/C$ is its disk, /N/REGISTRY its
' registry. Windows matches names without regard to case, and so do these helpers.

Imports System.IO

Friend Module HostPaths

    ''' <summary>
    ''' The entry of entries whose file name is name: the one with the same letter case if there
    ''' is one, else the first that differs only in case, else Nothing.
    ''' </summary>
    Friend Function FindName(ByVal entries As String(), ByVal name As String) As String
        Dim found As String = Nothing
        For Each entry As String In entries
            Dim entryName As String = Path.GetFileName(entry)
            If entryName = name Then Return entry
            If found Is Nothing AndAlso String.Equals(entryName, name, StringComparison.OrdinalIgnoreCase) Then found = entry
        Next
        Return found
    End Function

    ''' <summary>
    ''' An absolute Linux path with each part that exists spelt as it is on disk, so that programs
    ''' that are not Mono (the stand-in scripts) find it too. From the first part that does not
    ''' exist on, the path stays as given.
    ''' </summary>
    Friend Function ResolveCase(ByVal linuxPath As String) As String
        Dim parts As String() = linuxPath.Split("/"c)
        Dim done As String = ""
        For i As Integer = 1 To parts.Length - 1
            Dim folder As String = If(done = "", "/", done)
            Dim found As String = FindName(Directory.GetFileSystemEntries(folder), parts(i))
            If found Is Nothing OrElse (i < parts.Length - 1 AndAlso Not Directory.Exists(found)) Then
                Return done & "/" & String.Join("/", parts, i, parts.Length - i)
            End If
            done = found
        Next
        Return If(done = "", "/", done)
    End Function

    ''' <summary>
    ''' Maps a Windows path to the Linux one, as Mono maps it for its own file calls:
    ''' \\N\C$\x gives /N/C$/x (the stand-in PC N), C:\x gives /x (a drive letter is dropped, as
    ''' MONO_IOMAP drops it), and a Linux path with backslashes after it
    ''' (Application.StartupPath &amp; "\x") gives the path with slashes.
    ''' </summary>
    Friend Function MapPath(ByVal windowsPath As String) As String
        Dim p As String = windowsPath
        If p.StartsWith("\\") Then
            p = p.Substring(1)
        ElseIf p.Length > 2 AndAlso Char.IsLetter(p(0)) AndAlso p(1) = ":"c AndAlso p(2) = "\"c Then
            p = p.Substring(2)
        End If
        Return ResolveCase(p.Replace("\"c, "/"c))
    End Function

End Module
