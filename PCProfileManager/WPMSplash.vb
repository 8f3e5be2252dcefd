''' <summary>
''' All of this splash form's layout and settings come from InitializeComponent.
''' </summary>
Public NotInheritable Class WPMSplash

End Class
