''' <summary>
''' Asks whether to leave the Add Computers wizard; Yes closes the wizard that showed it.
''' Both wizards (AddEvalPCWiz and AdPCWiz) read its DialogResult.
''' </summary>
Public Class CancelADPCWiz

End Class
