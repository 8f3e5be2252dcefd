' Stand-in for System.Management (WMI), built in place of Mono's assembly, whose searchers throw
' NotImplementedException. The parts must not reference the framework's System.Management. Only the
' members 003 SELLAVO's ScanPCInfo calls, answering its two queries from stand-in PC N's registry
' (see RegistryKey.vb):
'   SELECT * FROM Win32_OperatingSystem  ServicePackMajorVersion (UInt16): the number in
'       HKLM\SOFTWARE\Microsoft\Windows NT\CurrentVersion\CSDVersion ("Service Pack 2" gives 2),
'       0 when there is none.
'   SELECT * FROM Win32_BIOS  SerialNumber: HKLM\HARDWARE\DESCRIPTION\System\BIOS\SystemSerialNumber,
'       Nothing when that value is missing.
' The scope names the PC ("\\N\root\CIMV2" or "//N\root\CIMV2"). Get connects, as WMI does: a PC that
' is not there raises COMException "The RPC server is unavailable. (Exception from HRESULT:
' 0x800706BA)"; a class other than these two raises ManagementException "Invalid class ".

Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports Microsoft.Win32

Namespace System.Management

    Public Class ManagementException
        Inherits SystemException

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class ManagementScope
        Friend ReadOnly Machine As String

        Public Sub New(ByVal path As String)
            Machine = path.TrimStart("\"c, "/"c).Split("\"c, "/"c)(0)
        End Sub
    End Class

    Public Class ObjectQuery
        Friend ReadOnly QueryString As String

        Public Sub New(ByVal queryString As String)
            Me.QueryString = queryString
        End Sub
    End Class

    Public Class ManagementObject
        Private ReadOnly properties As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(ByVal name As String, ByVal value As Object)
            properties(name) = value
        End Sub

        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                If Not properties.ContainsKey(propertyName) Then Throw New ManagementException("Not found ")
                Return properties(propertyName)
            End Get
        End Property
    End Class

    Public Class ManagementObjectCollection
        Implements IEnumerable

        Private ReadOnly objects As New List(Of ManagementObject)

        Friend Sub New(ByVal instance As ManagementObject)
            objects.Add(instance)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return objects.GetEnumerator()
        End Function
    End Class

    Public Class ManagementObjectSearcher
        Private ReadOnly scope As ManagementScope
        Private ReadOnly query As ObjectQuery

        Public Sub New(ByVal scope As String, ByVal queryString As String)
            Me.New(New ManagementScope(scope), New ObjectQuery(queryString))
        End Sub

        Public Sub New(ByVal scope As ManagementScope, ByVal query As ObjectQuery)
            Me.scope = scope
            Me.query = query
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            Dim machine As Global.RegistryKey
            Try
                machine = Global.RegistryKey.OpenRemoteBaseKey(RegistryHive.LocalMachine, scope.Machine)
            Catch ex As IO.IOException
                Throw New COMException("The RPC server is unavailable. (Exception from HRESULT: 0x800706BA)", &H800706BA)
            End Try
            Select Case Regex.Match(query.QueryString, "FROM\s+(\w+)", RegexOptions.IgnoreCase).Groups(1).Value.ToUpperInvariant()
                Case "WIN32_OPERATINGSYSTEM"
                    Dim servicePack As Match = Regex.Match(Convert.ToString(ReadValue(machine, "SOFTWARE\Microsoft\Windows NT\CurrentVersion", "CSDVersion")), "\d+")
                    Return New ManagementObjectCollection(New ManagementObject("ServicePackMajorVersion", CUShort(If(servicePack.Success, servicePack.Value, "0"))))
                Case "WIN32_BIOS"
                    Return New ManagementObjectCollection(New ManagementObject("SerialNumber", ReadValue(machine, "HARDWARE\DESCRIPTION\System\BIOS", "SystemSerialNumber")))
                Case Else
                    Throw New ManagementException("Invalid class ")
            End Select
        End Function

        Private Shared Function ReadValue(ByVal machine As Global.RegistryKey, ByVal keyName As String, ByVal valueName As String) As Object
            Dim key As Global.RegistryKey = machine.OpenSubKey(keyName)
            If key Is Nothing Then Return Nothing
            Return key.GetValue(valueName)
        End Function
    End Class

End Namespace
