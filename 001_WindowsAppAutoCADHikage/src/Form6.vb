''' <summary>
''' Key entry. Form1 compares TextBox1 after the dialog closes and writes its message into Label4
''' before showing it again. JdgFlg 1 is OK, 0 is cancel; closing it another way counts as cancel.
''' </summary>
Public Class Form6
    Public Property JdgFlg As Integer = 0

    Private Sub Form6_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        JdgFlg = 0
    End Sub

    'OK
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
