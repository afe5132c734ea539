''' <summary>
''' Asks where the building outline comes from. BtnFlg 1 reads it from AutoCAD, 2 cancels and 3
''' loads the data saved by the last read (DATA7.ini).
''' </summary>
Public Class Form3
    Public Property BtnFlg As Integer = 2

    ''' <summary>
    ''' The form is reused by Form1, so closing it without a button counts as cancel.
    ''' </summary>
    Private Sub Form3_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BtnFlg = 2
    End Sub

    'AutoCADから読込
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        BtnFlg = 1
        Me.Close()
    End Sub

    'キャンセル
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        BtnFlg = 2
        Me.Close()
    End Sub

    '前回データ
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        BtnFlg = 3
        Me.Close()
    End Sub
End Class
