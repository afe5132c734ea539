''' <summary>
''' Shown when the trial period is over: JdgFlg 1 quits, 2 goes on to the key entry. Closing it
''' another way leaves 0, which Form1 also treats as quit.
''' </summary>
Public Class Form5
    Public Property JdgFlg As Integer = 0

    Private Sub Form5_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        JdgFlg = 0
    End Sub

    '終了
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        JdgFlg = 1
        Me.Close()
    End Sub

    '登録
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        JdgFlg = 2
        Me.Close()
    End Sub
End Class
