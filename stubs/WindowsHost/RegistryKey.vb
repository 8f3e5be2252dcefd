' Stand-in for Microsoft.Win32.RegistryKey on a remote PC (Mono's OpenRemoteBaseKey throws
' NotImplementedException): OpenRemoteBaseKey and the members the parts call on its keys
' (OpenSubKey, GetValue, GetSubKeyNames, DeleteSubKeyTree, Close). It is in the global namespace, so
' a part's unqualified `RegistryKey` binds here before its `Imports Microsoft.Win32`; a name written
' `Microsoft.Win32.RegistryKey` still means the framework's class.
'
' The registry of stand-in PC N is the folder /N/REGISTRY, one folder per hive named as Windows names
' it (HKEY_LOCAL_MACHINE, HKEY_USERS, ...). A key is a folder; a value is a file holding the value's
' text, which GetValue returns as a String (line ends at its end dropped). A key's default value is
' the file "@". A REG_EXPAND_SZ value is written already expanded (C:\Users\bob, not
' %SystemDrive%\Users\bob), because GetValue would expand it with this machine's variables.
' Names are matched without regard to case. A PC whose folder /N does not exist raises the
' IOException .NET raises for a PC that does not answer: "The network path was not found."

Imports System.IO
Imports Microsoft.Win32

Public NotInheritable Class RegistryKey

    Private ReadOnly folder As String

    Private Sub New(ByVal folder As String)
        Me.folder = folder
    End Sub

    Public Shared Function OpenRemoteBaseKey(ByVal hKey As RegistryHive, ByVal machineName As String) As RegistryKey
        Dim pc As String = HostPaths.FindName(Directory.GetDirectories("/"), machineName)
        If pc Is Nothing Then Throw New IOException("The network path was not found.")
        Dim hive As String
        Select Case hKey
            Case RegistryHive.ClassesRoot : hive = "HKEY_CLASSES_ROOT"
            Case RegistryHive.CurrentUser : hive = "HKEY_CURRENT_USER"
            Case RegistryHive.Users : hive = "HKEY_USERS"
            Case RegistryHive.CurrentConfig : hive = "HKEY_CURRENT_CONFIG"
            Case Else : hive = "HKEY_LOCAL_MACHINE"
        End Select
        Dim registry As String = Path.Combine(pc, "REGISTRY")
        Return New RegistryKey(If(FindKey(registry, hive), Path.Combine(registry, hive)))
    End Function

    ''' <summary>
    ''' The folder of the key name ("A\B\C") under folder start, or Nothing when a part is missing.
    ''' </summary>
    Private Shared Function FindKey(ByVal start As String, ByVal name As String) As String
        Dim current As String = start
        For Each part As String In name.Split(New Char() {"\"c}, StringSplitOptions.RemoveEmptyEntries)
            If Not Directory.Exists(current) Then Return Nothing
            current = HostPaths.FindName(Directory.GetDirectories(current), part)
            If current Is Nothing Then Return Nothing
        Next
        Return current
    End Function

    Public Function OpenSubKey(ByVal name As String) As RegistryKey
        Dim subFolder As String = FindKey(folder, name)
        If subFolder Is Nothing Then Return Nothing
        Return New RegistryKey(subFolder)
    End Function

    Public Function GetValue(ByVal name As String) As Object
        If Not Directory.Exists(folder) Then Return Nothing
        Dim valueFile As String = HostPaths.FindName(Directory.GetFiles(folder), If(String.IsNullOrEmpty(name), "@", name))
        If valueFile Is Nothing Then Return Nothing
        Return File.ReadAllText(valueFile).TrimEnd(ChrW(13), ChrW(10))
    End Function

    ''' <summary>
    ''' The names of the subkeys in name order, as the registry lists them.
    ''' </summary>
    Public Function GetSubKeyNames() As String()
        If Not Directory.Exists(folder) Then Return New String() {}
        Dim names As String() = Directory.GetDirectories(folder).Select(Function(d) Path.GetFileName(d)).ToArray()
        Array.Sort(names, StringComparer.OrdinalIgnoreCase)
        Return names
    End Function

    Public Sub DeleteSubKeyTree(ByVal subkey As String)
        Dim subFolder As String = FindKey(folder, subkey)
        If subFolder Is Nothing Then Throw New ArgumentException("Cannot delete a subkey tree because the subkey does not exist.")
        Directory.Delete(subFolder, True)
    End Sub

    Public Sub Close()
    End Sub

End Class
