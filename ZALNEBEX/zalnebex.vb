Imports System.windows.Forms
Imports ADODB
Public Class ZALNEBEX
Public Sub PC_Sync()
    Dim myFrm As New PCSync
    ' ShowDialog blocks the caller until the user closes the window.
    myFrm.ShowDialog()
    myFrm.Dispose()
End Sub

End Class
