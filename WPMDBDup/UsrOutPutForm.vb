''' <summary>
''' The same lists as Outputform, for the users that WMPDBChkDup checks.
''' </summary>
Public Class UsrOutPutForm
    Inherits Outputform

    Public Sub New()
        Me.Text = "Users to Add"
    End Sub

End Class
