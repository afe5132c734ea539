''' <summary>
''' Time settings for the diagrams: latitude, measuring plane, period and start/end hour (true
''' solar time), kept as five lines in the sFilePathD3 file (Form10, the same for the point-time
''' calculation, keeps them in sFilePathD6). Canselflg stays True unless OK ends the dialog, so
''' closing the window cancels as the Cancel button does.
''' </summary>
Public Class Form6
    Public Property ACADflg As Boolean = False
    Public Property Canselflg As Boolean = False

    Protected Overridable ReadOnly Property sFilePathSet As String
        Get
            Return Hairetsu.sFilePathD3
        End Get
    End Property

    Private Sub Form6_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Canselflg = True
        If ACADflg Then
            Label7.Text = "作図先：AutoCAD"
        Else
            Label7.Text = "作図先：JW_CAD"
        End If
        '前回の設定を取得
        Dim sArray() As String = IO.File.ReadAllLines(sFilePathSet, System.Text.Encoding.Default)
        ' Forces exactly five slots; a slot that the file leaves empty shows the current setting.
        ReDim Preserve sArray(4)
        If sArray(0) = "" Then sArray(0) = Hairetsu.siLatitud
        If sArray(1) = "" Then sArray(1) = Hairetsu.siHlPln
        If sArray(2) = "" Then sArray(2) = Hairetsu.sPeriod
        If sArray(3) = "" Then sArray(3) = Hairetsu.iStrtTm
        If sArray(4) = "" Then sArray(4) = Hairetsu.iEndTm
        '初期値表示
        TextBox1.Text = sArray(0)
        TextBox2.Text = sArray(1)
        ' A value that is not in a list leaves that list unselected.
        ComboBox1.SelectedIndex = ComboBox1.Items.IndexOf(sArray(2))
        ComboBox2.SelectedIndex = ComboBox2.Items.IndexOf(sArray(3))
        ComboBox3.SelectedIndex = ComboBox3.Items.IndexOf(sArray(4))
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim d As Double
        ' Val reads only the leading number, so the text must be numeric as a whole (an empty box
        ' is not). A value that is not taken keeps the current setting.
        d = Val(TextBox1.Text)
        If Not IsNumeric(TextBox1.Text) Or d < 20 Or d > 46 Then
            MessageBox.Show("緯度は現在の設定（" & Hairetsu.siLatitud & "°）とします。", "注意")
        Else
            Hairetsu.siLatitud = d
        End If
        d = Val(TextBox2.Text)
        If Not IsNumeric(TextBox2.Text) Or d < 0 Then
            MessageBox.Show("測定面の高さは現在の設定（" & Hairetsu.siHlPln & "m）とします。", "注意")
        Else
            Hairetsu.siHlPln = d
        End If
        If ComboBox1.SelectedIndex = -1 Then
            MessageBox.Show("時期は現在の設定（" & Hairetsu.sPeriod & "）とします。", "注意")
        Else
            Hairetsu.sPeriod = ComboBox1.Text
        End If
        If ComboBox2.SelectedIndex = -1 Or ComboBox3.SelectedIndex = -1 OrElse Val(ComboBox2.Text) >= Val(ComboBox3.Text) Then
            MessageBox.Show("時刻は現在の設定（" & Hairetsu.iStrtTm & "時～" & Hairetsu.iEndTm & "時）とします。", "注意")
        Else
            Hairetsu.iStrtTm = Val(ComboBox2.Text)
            Hairetsu.iEndTm = Val(ComboBox3.Text)
        End If

        ' The settings in force are saved, so the next Load shows them.
        Dim sArray() As String = {Hairetsu.siLatitud, Hairetsu.siHlPln, Hairetsu.sPeriod, Hairetsu.iStrtTm, Hairetsu.iEndTm}
        IO.File.WriteAllLines(sFilePathSet, sArray, System.Text.Encoding.Default)
        Canselflg = False
        Me.Close()
    End Sub

    'キャンセル
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If MessageBox.Show("作業を中止します。宜しいですか?", "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) _
                  = Windows.Forms.DialogResult.Yes Then
            Canselflg = True
            Me.Close()
        End If
    End Sub
End Class
