''' <summary>
''' Equal-time settings: DrawMode 1/2/3, which Form1.Button8 turns into 5/2/1-minute steps and a
''' 500/200/100 mm grid, and the contour hours siTouJikan, kept as two lines in the sFilePathD4
''' file. The mode shown is set at once, so closing the window keeps it.
''' </summary>
Public Class Form8
    Public Property ACADflg As Boolean = False

    Private Sub Form8_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If ACADflg Then
            Label4.Text = "作図先：AutoCAD"
        Else
            Label4.Text = "作図先：JW_CAD"
        End If
        '前回の設定を取得
        Hairetsu.sArrayD4 = IO.File.ReadAllLines(Hairetsu.sFilePathD4, System.Text.Encoding.Default)
        ReDim Preserve Hairetsu.sArrayD4(1)
        If Hairetsu.sArrayD4(1) = "" Then Hairetsu.sArrayD4(1) = String.Join(",", Hairetsu.siTouJikan)
        ' A mode other than 2 or 3, such as the 0 that DrawMode starts with, gives the coarsest.
        Select Case Hairetsu.sArrayD4(0)
            Case "2"
                RadioButton2.Checked = True
                Hairetsu.DrawMode = 2
            Case "3"
                RadioButton3.Checked = True
                Hairetsu.DrawMode = 3
            Case Else
                RadioButton1.Checked = True
                Hairetsu.DrawMode = 1
        End Select
        TextBox1.Text = Hairetsu.sArrayD4(1)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If RadioButton3.Checked Then
            Hairetsu.DrawMode = 3
        ElseIf RadioButton2.Checked Then
            Hairetsu.DrawMode = 2
        Else
            Hairetsu.DrawMode = 1
        End If

        ' Each contour hour must lie inside the span chosen in the time form (Form6).
        Dim sJikan() As String = TextBox1.Text.Split(New Char() {","c, "、"c, " "c}, StringSplitOptions.RemoveEmptyEntries)
        Dim siJikan(UBound(sJikan)) As Single
        Dim iErr As Integer = 0
        Dim i As Integer
        If sJikan.Length = 0 Then iErr = 1
        For i = 0 To UBound(sJikan)
            If Not IsNumeric(sJikan(i)) OrElse Val(sJikan(i)) <= 0 Or Val(sJikan(i)) >= Hairetsu.iEndTm - Hairetsu.iStrtTm Then
                iErr = 1
            Else
                siJikan(i) = Val(sJikan(i))
            End If
        Next
        If iErr = 1 Then
            MessageBox.Show("等時間線は現在の設定（" & String.Join(",", Hairetsu.siTouJikan) & "時間）とします。", "注意")
        Else
            Hairetsu.siTouJikan = siJikan
        End If

        Hairetsu.sArrayD4 = {Hairetsu.DrawMode, String.Join(",", Hairetsu.siTouJikan)}
        IO.File.WriteAllLines(Hairetsu.sFilePathD4, Hairetsu.sArrayD4, System.Text.Encoding.Default)
        Me.Close()
    End Sub
End Class
