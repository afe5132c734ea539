''' <summary>
''' A notice; nothing is read from it. OK only closes it.
''' </summary>
Public Class Form11
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
