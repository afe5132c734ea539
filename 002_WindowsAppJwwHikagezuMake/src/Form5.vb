''' <summary>
''' How to enter the volumes (Form1.Button3); nothing is read from it. OK only closes it.
''' </summary>
Public Class Form5
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
