''' <summary>
''' Drives the modal dialogs a job shows: while the test thread waits in ShowDialog (or MsgBox),
''' a timer on the same thread finds the open form and answers it.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Private ReadOnly Ticker As New Timer With {.Interval = 50}
    Private ReadOnly Answers As New List(Of KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form)))
    ''' <summary>The text of each message box answered, in order.</summary>
    Public ReadOnly Messages As New List(Of String)

    Public Sub New()
        AddHandler Ticker.Tick, AddressOf Tick
        Ticker.Start()
    End Sub

    ''' <summary>Answers each form of type T that is shown, with action.</summary>
    Public Function [On](Of T As Form)(action As Action(Of T)) As Dialogs
        Answers.Add(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(Function(f) TypeOf f Is T, Sub(f) action(DirectCast(f, T))))
        Return Me
    End Function

    ''' <summary>Answers every message box with the button whose text is given (OK, Yes, No).</summary>
    Public Function OnMessage(button As String) As Dialogs
        Answers.Add(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(
            Function(f) f.GetType().Name = "MessageBoxForm",
            Sub(f)
                Messages.Add(f.Text & ": " & String.Join(" ", AllControls(f).OfType(Of Label).Select(Function(l) l.Text)) & f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(f))
                Dim b = AllControls(f).OfType(Of Button).FirstOrDefault(Function(x) x.Text.Replace("&", "") = button)
                If b IsNot Nothing Then b.PerformClick() Else f.Close()
            End Sub))
        Return Me
    End Function

    Private Busy As Boolean

    Private Sub Tick(sender As Object, e As EventArgs)
        If Busy Then Return
        Busy = True
        Try
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                If Not f.Visible OrElse Not f.Modal Then Continue For
                For Each a In Answers
                    If a.Key.Invoke(f) Then
                        a.Value.Invoke(f)
                        Exit For
                    End If
                Next
            Next
        Finally
            Busy = False
        End Try
    End Sub

    Public Shared Function AllControls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Ticker.Stop()
        Ticker.Dispose()
    End Sub

End Class
