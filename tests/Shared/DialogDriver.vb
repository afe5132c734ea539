''' <summary>
''' Test helper: plays the user at the modal windows that the code under test opens (message boxes
''' and forms shown with ShowDialog), which nobody is there to close. A message box is answered with
''' Answer (or its entry in Replies) and its text kept in Messages; a form is handed to the action
''' given for its type, which fills it in and presses its button, and is cancelled if it is still
''' open then. Each form seen is
''' named in Messages as "form:" and its type name. Works while the code under test waits in a
''' modal loop on the test's thread.
''' </summary>
Public Class DialogDriver
    Implements IDisposable

    Private WithEvents Tmr As New Timer With {.Interval = 30}
    Private ReadOnly Actions As New Dictionary(Of Type, Action(Of Form))
    Private ReadOnly Handled As New HashSet(Of Form)
    Public ReadOnly Messages As New List(Of String)
    Public Property Answer As DialogResult = DialogResult.Yes
    ''' <summary>
    ''' Answers for particular message texts, in place of Answer.
    ''' </summary>
    Public ReadOnly Replies As New Dictionary(Of String, DialogResult)

    Public Sub New()
        Tmr.Start()
    End Sub

    Public Sub OnForm(Of T As Form)(ByVal Act As Action(Of T))
        Actions(GetType(T)) = Sub(f) Act(DirectCast(f, T))
    End Sub

    Private Sub Tmr_Tick(sender As Object, e As EventArgs) Handles Tmr.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Visible Or Not f.Modal Or Handled.Contains(f) Then Continue For
            Handled.Add(f)
            AddHandler f.FormClosed, AddressOf Form_Closed
            If f.GetType().Name = "MessageBoxForm" Then
                Dim Text As String = CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
                Messages.Add(Text)
                f.DialogResult = If(Replies.ContainsKey(Text), Replies(Text), Answer)
            Else
                Messages.Add("form:" & f.GetType().Name)
                ' Run later, outside this tick, so that a window the action opens is answered too.
                f.BeginInvoke(New MethodInvoker(Sub() Play(f)))
            End If
        Next
    End Sub

    Private Sub Play(ByVal f As Form)
        If Actions.ContainsKey(f.GetType()) Then Actions(f.GetType())(f)
        If f.Visible Then f.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub Form_Closed(sender As Object, e As FormClosedEventArgs)
        RemoveHandler DirectCast(sender, Form).FormClosed, AddressOf Form_Closed
        Handled.Remove(DirectCast(sender, Form))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Tmr.Stop()
        Tmr.Dispose()
    End Sub
End Class
