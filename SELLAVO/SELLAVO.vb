Imports ADODB
Imports System.Security.Principal
Imports System.Management


Public Class SELLAVO

    Sub Scan_PC_Info()
        ' A new instance is created on every call.
        Dim myFrm As New ScanPCInfo
        ' Any return value of ShowDialog is ignored.
        myFrm.ShowDialog()
        myFrm.Dispose()
    End Sub


End Class
