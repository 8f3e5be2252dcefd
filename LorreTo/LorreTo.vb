''' <summary>
''' Shows the profile scan form modally and returns when it closes.
''' </summary>
Public Class LorreTo

    Public Sub Scan_Profiles()
        Dim x As ProScnFrm
        x = New ProScnFrm
        x.ShowDialog()
    End Sub

End Class
