''' <summary>
''' Edits nine per-hour line (colour) numbers, for the hours 8 through 16 named in the warnings,
''' kept as lines of the text file at Hairetsu.sFilePathD5. On load the file's lines go into the
''' shared Hairetsu.sArrayD5 and fill TextBox1 to TextBox9 in order. Button1 validates each box into
''' Hairetsu.iLnTypeEach, then rewrites the file from that array and closes the form. Button2 only
''' refills the boxes with preset numbers, so Button1 must still be clicked to save them.
''' </summary>
Public Class Form7
    Private Sub Form7_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '塗りつぶし色データファイル名を取得
        Hairetsu.sArrayD5 = IO.File.ReadAllLines(Hairetsu.sFilePathD5, System.Text.Encoding.Default)
        ' Forces exactly nine slots: a shorter file leaves the missing slots as Nothing and their
        ' boxes show empty, while a longer file drops the extra lines, which the next save
        ' overwrites.
        ReDim Preserve Hairetsu.sArrayD5(8)
        '初期値表示
        TextBox1.Text = Hairetsu.sArrayD5(0)
        TextBox2.Text = Hairetsu.sArrayD5(1)
        TextBox3.Text = Hairetsu.sArrayD5(2)
        TextBox4.Text = Hairetsu.sArrayD5(3)
        TextBox5.Text = Hairetsu.sArrayD5(4)
        TextBox6.Text = Hairetsu.sArrayD5(5)
        TextBox7.Text = Hairetsu.sArrayD5(6)
        TextBox8.Text = Hairetsu.sArrayD5(7)
        TextBox9.Text = Hairetsu.sArrayD5(8)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim i As Integer
        ' Val reads leading digits and yields 0 for text with none, so empty or non-numeric boxes
        ' fail the range check; "12abc" gives 12.
        i = Val(TextBox1.Text)
        ' Only 1 to 9 and 100 to 356 are accepted: "7" and "105" pass, while "50" and "0" fall
        ' back.
        If i < 1 Or i > 356 Or (i > 9 And i < 100) Then
            MessageBox.Show("8時の線(色)番号は現在の設定とします。", "注意")
            ' A rejected box takes the current Hairetsu.iLnType value instead, after the warning.
            Hairetsu.iLnTypeEach(0) = Hairetsu.iLnType
        Else
            Hairetsu.iLnTypeEach(0) = i
        End If
        i = Val(TextBox2.Text)
        If i < 1 Or i > 356 Or (i > 9 And i < 100) Then
            MessageBox.Show("9時の線(色)番号は現在の設定とします。", "注意")
            Hairetsu.iLnTypeEach(1) = Hairetsu.iLnType
        Else
            Hairetsu.iLnTypeEach(1) = i
        End If
        i = Val(TextBox3.Text)
        If i < 1 Or i > 356 Or (i > 9 And i < 100) Then
            MessageBox.Show("10時の線(色)番号は現在の設定とします。", "注意")
            Hairetsu.iLnTypeEach(2) = Hairetsu.iLnType
        Else
            Hairetsu.iLnTypeEach(2) = i
        End If
        i = Val(TextBox4.Text)
        If i < 1 Or i > 356 Or (i > 9 And i < 100) Then
            MessageBox.Show("11時の線(色)番号は現在の設定とします。", "注意")
            Hairetsu.iLnTypeEach(3) = Hairetsu.iLnType
        Else
            Hairetsu.iLnTypeEach(3) = i
        End If
        i = Val(TextBox5.Text)
        If i < 1 Or i > 356 Or (i > 9 And i < 100) Then
            MessageBox.Show("12時の線(色)番号は現在の設定とします。", "注意")
            Hairetsu.iLnTypeEach(4) = Hairetsu.iLnType
        Else
            Hairetsu.iLnTypeEach(4) = i
        End If
        i = Val(TextBox6.Text)
        If i < 1 Or i > 356 Or (i > 9 And i < 100) Then
            MessageBox.Show("13時の線(色)番号は現在の設定とします。", "注意")
            Hairetsu.iLnTypeEach(5) = Hairetsu.iLnType
        Else
            Hairetsu.iLnTypeEach(5) = i
        End If
        i = Val(TextBox7.Text)
        If i < 1 Or i > 356 Or (i > 9 And i < 100) Then
            MessageBox.Show("14時の線(色)番号は現在の設定とします。", "注意")
            Hairetsu.iLnTypeEach(6) = Hairetsu.iLnType
        Else
            Hairetsu.iLnTypeEach(6) = i
        End If
        i = Val(TextBox8.Text)
        If i < 1 Or i > 356 Or (i > 9 And i < 100) Then
            MessageBox.Show("15時の線(色)番号は現在の設定とします。", "注意")
            Hairetsu.iLnTypeEach(7) = Hairetsu.iLnType
        Else
            Hairetsu.iLnTypeEach(7) = i
        End If
        i = Val(TextBox9.Text)
        If i < 1 Or i > 356 Or (i > 9 And i < 100) Then
            MessageBox.Show("16時の線(色)番号は現在の設定とします。", "注意")
            Hairetsu.iLnTypeEach(8) = Hairetsu.iLnType
        Else
            Hairetsu.iLnTypeEach(8) = i
        End If

        ' ReDim without Preserve discards the loaded strings, so the file is always rewritten as
        ' exactly nine lines taken from iLnTypeEach.
        ReDim Hairetsu.sArrayD5(8)
        Dim j As Integer
        For j = 0 To 8
            Hairetsu.sArrayD5(j) = Hairetsu.iLnTypeEach(j)
        Next
        ' If the write throws, the exception skips Close, so the form stays open.
        IO.File.WriteAllLines(Hairetsu.sFilePathD5, Hairetsu.sArrayD5, System.Text.Encoding.Default)
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        TextBox1.Text = 106
        TextBox2.Text = 109
        TextBox3.Text = 110
        TextBox4.Text = 111
        TextBox5.Text = 112
        TextBox6.Text = 103
        TextBox7.Text = 107
        TextBox8.Text = 113
        TextBox9.Text = 114
    End Sub
End Class
