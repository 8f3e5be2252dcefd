Partial Public Class DeleteUserDialog

    ''' <summary>
    ''' The caller takes OK as confirmation, and the checkbox handlers below have already stored the
    ''' delete choices on frmMain.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel does not restore the frmMain flags that the checkboxes may have set.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' This copies the box state to frmMain only when the box is toggled, so an untouched box
    ''' leaves the flag at its earlier value.
    ''' </summary>
    Private Sub cbDeleteAD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDeleteAD.CheckedChanged
        If cbDeleteAD.Checked = True Then
            frmMain.bDeleteAD = True
        ElseIf cbDeleteAD.Checked = False Then
            frmMain.bDeleteAD = False
        End If
    End Sub

    ''' <summary>
    ''' This follows the same pattern as cbDeleteAD, for bDeleteProfiles.
    ''' </summary>
    Private Sub cbDeleteProfiles_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDeleteProfiles.CheckedChanged
        If cbDeleteProfiles.Checked = True Then
            frmMain.bDeleteProfiles = True
        ElseIf cbDeleteProfiles.Checked = False Then
            frmMain.bDeleteProfiles = False
        End If
    End Sub
End Class
