Option Explicit On
Option Strict On

Imports System.Windows.Forms
Public Class ELVETRO
    Public Sub User_Sync()
        ' A fresh instance per call, so no state persists between calls.
        Dim tmUser As New UsrSync
        ' Returns only after the dialog closes.
        tmUser.ShowDialog()
        tmUser.Dispose()
    End Sub
End Class
