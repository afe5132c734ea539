''' <summary>
''' Shape check: Form1.Button8 draws the sheared preview into PictureBox1 before showing it.
''' BtnFlg 1 = back to the input (also when the window is closed), 2 = go on.
''' </summary>
Public Class Form4
    Public Property BtnFlg As Integer = 1

    Private Sub Form4_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BtnFlg = 1
    End Sub

    '戻る
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        BtnFlg = 1
        Me.Close()
    End Sub

    '次へ
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        BtnFlg = 2
        Me.Close()
    End Sub
End Class
