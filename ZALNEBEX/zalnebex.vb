Imports System.windows.Forms
Imports ADODB
Public Class ZALNEBEX
Public Sub PC_Sync()
    Dim Fname As New PCSync
    ' ShowDialog blocks the caller until the user closes the window.
    Fname.ShowDialog()
    Fname.Dispose()
End Sub

End Class
