''' <summary>
''' Opens the licence wizard modally, so the licence file is written before the caller reads it.
''' </summary>
Public Class WPMLDLib

    Public Sub WPM_Lock_Down()
        Dim myFrm As New InitialLicenseForm
        myFrm.ShowDialog()
    End Sub

End Class
