''' <summary>
''' JW_CAD output settings. It starts from the layer group, layer, line colour and text type that
''' TextIn read from jwc_temp.txt, and sets the changed values that TextOprtn and TextOut use.
''' </summary>
Public Class Form3
    Private Sub Form3_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The read values stand until OK, so closing the window keeps them.
        Hairetsu.sCngLayerG = Hairetsu.sLayerG
        Hairetsu.sCngLayerY = Hairetsu.sLayerY
        Hairetsu.iCngLnType = Hairetsu.iLnType
        Hairetsu.iCngTxtType = Hairetsu.iTxtType
        '初期値表示
        TextBox1.Text = Hairetsu.sLayerG
        TextBox2.Text = Hairetsu.sLayerY
        TextBox3.Text = Hairetsu.iLnType
        TextBox4.Text = Hairetsu.iTxtType
        CheckBox1.Checked = Hairetsu.bLnTypeEach
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim i As Integer
        ' A layer group or layer is one character, 0 to 9 or A to F as JW_CAD names them.
        If TextBox1.Text.Length <> 1 Or InStr("0123456789ABCDEFabcdef", TextBox1.Text) = 0 Then
            MessageBox.Show("レイヤグループは現在の設定とします。", "注意")
            Hairetsu.sCngLayerG = Hairetsu.sLayerG
        Else
            Hairetsu.sCngLayerG = TextBox1.Text
        End If
        If TextBox2.Text.Length <> 1 Or InStr("0123456789ABCDEFabcdef", TextBox2.Text) = 0 Then
            MessageBox.Show("レイヤは現在の設定とします。", "注意")
            Hairetsu.sCngLayerY = Hairetsu.sLayerY
        Else
            Hairetsu.sCngLayerY = TextBox2.Text
        End If
        ' The same line colour numbers as Form7.
        i = Val(TextBox3.Text)
        If i < 1 Or i > 356 Or (i > 9 And i < 100) Then
            MessageBox.Show("線(色)番号は現在の設定とします。", "注意")
            Hairetsu.iCngLnType = Hairetsu.iLnType
        Else
            Hairetsu.iCngLnType = i
        End If
        ' TextOprtn takes text type n from the n-th of the ten hcw/hch sizes.
        i = Val(TextBox4.Text)
        If i < 1 Or i > 10 Then
            MessageBox.Show("文字種は現在の設定とします。", "注意")
            Hairetsu.iCngTxtType = Hairetsu.iTxtType
        Else
            Hairetsu.iCngTxtType = i
        End If
        ' Form1 shows Form7 for the time-shadow diagram when this is checked.
        Hairetsu.bLnTypeEach = CheckBox1.Checked
        Me.Close()
    End Sub
End Class
