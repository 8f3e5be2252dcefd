''' <summary>
''' Opens the evaluation Add Computers wizard modally.
''' </summary>
Public Class WPMEPC

    Public Sub Add_Eval_PC_Wizard()
        Dim myFrm As New AddEvalPCWiz
        myFrm.ShowDialog()
    End Sub

End Class
