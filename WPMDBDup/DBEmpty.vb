''' <summary>
''' Tells that the checked table holds none of the names to add; WMPDBChkDup sets both labels.
''' </summary>
Public Class DBEmpty

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
