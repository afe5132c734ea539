''' <summary>
''' Asks how true north is given for the shadow tables: Sinboku 1 picks two points in AutoCAD, 2
''' takes the line saved by the last pick. GetSinboku resets Sinboku to 0 before showing this
''' form, so closing it another way stops the command.
''' </summary>
Public Class Form4
    'AutoCADで指定
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Sinboku = 1
        Me.Close()
    End Sub

    '前回の真北
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Sinboku = 2
        Me.Close()
    End Sub

    '中止
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
End Class
