Public Class WPMPng
    Sub main()
        Dim X As New PingForm
        ' The DialogResult returned by ShowDialog is ignored, so every way of closing ends main.
        X.ShowDialog()
    End Sub
End Class
