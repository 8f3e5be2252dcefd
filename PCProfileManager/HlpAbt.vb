Partial Public Class HlpAbt
    ''' <summary>
    ''' Opens the link address through the shell, which passes it to the default handler for web
    ''' addresses.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start("http://www.examplesoftware.example/usa_home.htm")
    End Sub

    ''' <summary>
    ''' Closing ends the modal ShowDialog call made by the main form's about handler.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'Close
        Me.Close()
    End Sub
End Class
