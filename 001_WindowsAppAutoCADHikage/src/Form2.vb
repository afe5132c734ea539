''' <summary>
''' Notice shown once after the licence check, before the main menu is used. OK only closes it.
''' </summary>
Public Class Form2
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
