Imports WPMReg
Imports WPMReg_Connect
Imports Microsoft.Win32

Public Class WPMPrfRs
    Public Sub Profile_Restore()
        Dim form_show As New ProfRes
        ' Runs modally, so this call returns only after the dialog closes.
        form_show.ShowDialog()
    End Sub
End Class
