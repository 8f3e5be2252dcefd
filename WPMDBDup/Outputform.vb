''' <summary>
''' Lists what WMPDBChkDup will add (ListBox1) and what it drops as already in the database
''' (ListBox2), with a count above each.
''' </summary>
Public Class Outputform

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
