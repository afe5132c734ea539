''' <summary>
''' Key entry. Form1_Load compares TextBox1 with its keys and sets Label4 when it asks again.
''' JdgFlg 1 = OK, 0 = cancel (also when the window is closed).
''' </summary>
Public Class Form13
    Public Property JdgFlg As Integer = 0

    Private Sub Form13_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        JdgFlg = 0
        Me.ActiveControl = TextBox1
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        JdgFlg = 1
        Me.Close()
    End Sub

    'キャンセル
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        JdgFlg = 0
        Me.Close()
    End Sub
End Class
