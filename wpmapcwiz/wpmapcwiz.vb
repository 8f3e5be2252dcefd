''' <summary>
''' Opens the licensed Add Computers wizard modally.
''' </summary>
Public Class wpmapcwiz

    Public Sub Add_PC_Wizard()
        Dim myFrm As New AdPCWiz
        myFrm.ShowDialog()
    End Sub

End Class
