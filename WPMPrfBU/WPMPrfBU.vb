Imports System.Windows.Forms
''' <summary>
''' Opens a new ProfBU form modally, blocking the caller until it closes.
''' </summary>
Public Class WPMPrfBU

    Public Sub Backup_Profile()
        Dim myFrm As New ProfBU
        myFrm.ShowDialog()
        myFrm.Dispose()
    End Sub

End Class
