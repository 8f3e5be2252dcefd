''' <summary>
''' Opens the profile delete form modally on the profiles listed in DelProf.tmp: DltAll for the
''' profiles of deleted users, DltProfile for the profiles selected in a list.
''' </summary>
Public Class WPMPrDlt

    Public Sub Delete_Profile(ByVal bDeleteAll As Boolean)
        If bDeleteAll Then
            Dim myFrm As New DltAll
            myFrm.ShowDialog()
        Else
            Dim myFrm As New DltProfile
            myFrm.ShowDialog()
        End If
    End Sub

End Class
