Imports ADODB
Imports System.Security.Principal
Imports System.Management


Public Class SELLAVO

    Sub Scan_PC_Info()
        ' A new instance is created on every call.
        Dim M As New ScanPCInfo
        ' Any return value of ShowDialog is ignored.
        M.ShowDialog()
        M.Dispose()
    End Sub


End Class
