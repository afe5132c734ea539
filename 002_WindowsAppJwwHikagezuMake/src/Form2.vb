''' <summary>
''' Chooses the diagram that Form1.Button8 makes: Button1 the time-shadow diagram (bJikanHikage),
''' Button2 the equal-time diagram (bTouJikan). The window has no close box, so one is chosen.
''' </summary>
Public Class Form2

    '日影図
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Hairetsu.bJikanHikage = True
        Hairetsu.bTouJikan = False
        Me.Close()
    End Sub

    '等時間日影図
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Hairetsu.bJikanHikage = False
        Hairetsu.bTouJikan = True
        Me.Close()
    End Sub
End Class
