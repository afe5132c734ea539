''' <summary>
''' Shown by Form1_Load when the trial period is over. JdgFlg 1 = quit, 2 = go on to the key entry
''' (Form13); closing the window leaves 0, which Form1 treats as quit.
''' </summary>
Public Class Form12
    Public Property JdgFlg As Integer = 0

    Private Sub Form12_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        JdgFlg = 0
    End Sub

    '終了
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        JdgFlg = 1
        Me.Close()
    End Sub

    'ライセンス登録
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        JdgFlg = 2
        Me.Close()
    End Sub
End Class
