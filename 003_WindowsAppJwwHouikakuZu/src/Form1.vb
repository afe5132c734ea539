''' <summary>
''' Settings form for the sun tables and the azimuth diagram. On its own it is a JW_CAD external
''' program and reads jwc_temp.txt through the height-input part's TextWork; hosted (ACADflg True)
''' it takes the true-north line from DnNorth and draws into AutoCAD. OK computes the 17 rows from
''' 8:00 to 16:00 every 30 minutes and the layout into Hairetsu, then TextWork writes them.
''' </summary>
Public Class Form1
    Public NewTextWork As New TextWork

    Private _ACADflg As Boolean
    Private _RefPntX As Single
    Private _RefPntY As Single
    ''' <summary>
    ''' True north: south point first, north point second.
    ''' </summary>
    Private stNorth As Line

    Public Property ACADflg() As Boolean
        Get
            Return Me._ACADflg
        End Get
        Set(ByVal value As Boolean)
            Me._ACADflg = value
        End Set
    End Property
    Public Property RefPntX() As Single
        Get
            Return Me._RefPntX
        End Get
        Set(ByVal value As Single)
            Me._RefPntX = value
        End Set
    End Property
    Public Property RefPntY() As Single
        Get
            Return Me._RefPntY
        End Get
        Set(ByVal value As Single)
            Me._RefPntY = value
        End Set
    End Property

    ''' <summary>
    ''' Stores the true-north line from the host (south point, north point); Button1 turns the
    ''' azimuth diagram by it.
    ''' </summary>
    Public Sub DnNorth(ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double)

        stNorth.stPoint.ptX = X1
        stNorth.stPoint.ptY = Y1
        stNorth.enPoint.ptX = X2
        stNorth.enPoint.ptY = Y2

    End Sub

    ''' <summary>
    ''' Without the host (ACADflg False), reads jwc_temp.txt with the height-input part's TextWork
    ''' and keeps the file's layer, line colour and text type for the output.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load

        If ACADflg = False Then
            Dim JwwTextWork As New WindowsAppJwwHikagezuMake.TextWork
            JwwTextWork.HouikakuFlg = -1
            JwwTextWork.TextIn(1)
            '出力設定はファイルの設定のまま
            WindowsAppJwwHikagezuMake.Hairetsu.sCngLayerG = WindowsAppJwwHikagezuMake.Hairetsu.sLayerG
            WindowsAppJwwHikagezuMake.Hairetsu.sCngLayerY = WindowsAppJwwHikagezuMake.Hairetsu.sLayerY
            WindowsAppJwwHikagezuMake.Hairetsu.iCngLnType = WindowsAppJwwHikagezuMake.Hairetsu.iLnType
            WindowsAppJwwHikagezuMake.Hairetsu.iCngTxtType = WindowsAppJwwHikagezuMake.Hairetsu.iTxtType
            JwwTextWork.TextOprtn()
            JwwTextWork.Dainyu(Hairetsu.sLayerG, Hairetsu.sLayerY, Hairetsu.iScale, Hairetsu.iLnType, Hairetsu.iTxtType, Hairetsu.siTxtTypeW, Hairetsu.siTxtTypeH)
            ' TextIn reads type 10 from "cn0"; the file takes one digit, so it is written back as 0.
            If Hairetsu.iTxtType = "10" Then Hairetsu.iTxtType = "0"
            JwwTextWork.Dainyu2(RefPntX, RefPntY)
            '真北(hp行)
            DnNorth(WindowsAppJwwHikagezuMake.Hairetsu.stTrNnth.stPoint.ptX, WindowsAppJwwHikagezuMake.Hairetsu.stTrNnth.stPoint.ptY,
                    WindowsAppJwwHikagezuMake.Hairetsu.stTrNnth.enPoint.ptX, WindowsAppJwwHikagezuMake.Hairetsu.stTrNnth.enPoint.ptY)
        End If

        ' The diagram length is for JW_CAD (paper mm), the text height for AutoCAD.
        TextBox4.Enabled = Not ACADflg
        TextBox5.Enabled = ACADflg

    End Sub

    'OKボタン
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim iRw As Integer
        Dim j As Integer
        Dim dPi As Double = Math.Atan(1) * 4
        Dim dDcln As Double
        Dim Y As Double
        Dim D As Double
        Dim t As Double
        Dim H As Double
        Dim dX As Double
        Dim dTheta As Double
        Dim dLng As Double
        Dim dTxtW As Double
        Dim dTxtH As Double
        Dim dXY(1) As Double

        '入力確認
        If Not IsNumeric(TextBox1.Text) Then
            MessageBox.Show("緯度を正しく入力して下さい。", "注意")
            Exit Sub
        End If
        If Math.Abs(CDbl(TextBox1.Text)) >= 90 Then
            MessageBox.Show("緯度を正しく入力して下さい。", "注意")
            Exit Sub
        End If
        If CheckBox2.Checked And (Not IsNumeric(TextBox2.Text) Or Not IsNumeric(TextBox3.Text)) Then
            MessageBox.Show("高さと測定面高さを正しく入力して下さい。", "注意")
            Exit Sub
        End If
        If ACADflg Then
            If Not IsNumeric(TextBox5.Text) OrElse CDbl(TextBox5.Text) <= 0 Then
                MessageBox.Show("文字高さを正しく入力して下さい。", "注意")
                Exit Sub
            End If
        ElseIf CheckBox3.Checked Then
            If Not IsNumeric(TextBox4.Text) OrElse CDbl(TextBox4.Text) <= 0 Then
                MessageBox.Show("方位角倍率図の長さを正しく入力して下さい。", "注意")
                Exit Sub
            End If
        End If

        Hairetsu.siLatitud = CSng(TextBox1.Text)
        If RadioButton2.Checked Then
            Hairetsu.sPeriod = "春秋分"
            dDcln = 0
        ElseIf RadioButton3.Checked Then
            Hairetsu.sPeriod = "夏至"
            dDcln = 23.45
        Else
            Hairetsu.sPeriod = "冬至"
            dDcln = -23.45
        End If
        Hairetsu.ShdMagFlg = CheckBox1.Checked
        Hairetsu.SunShdLngFlg = CheckBox2.Checked
        Hairetsu.ShdAxnAngFlg = CheckBox3.Checked
        Hairetsu.siSunShdBsLng = Val(TextBox2.Text)
        Hairetsu.siHlPln = Val(TextBox3.Text)
        Hairetsu.siHouikakuZuLng = Val(TextBox4.Text)
        Hairetsu.sTextH = Val(TextBox5.Text)

        '太陽高度・方位角・影倍率(8:00～16:00 30分毎)
        Y = Hairetsu.MyCal.DegToRad(Hairetsu.siLatitud)
        D = Hairetsu.MyCal.DegToRad(dDcln)
        ReDim Hairetsu.dSunHght(16)
        ReDim Hairetsu.dSunAxnAngl(16)
        ReDim Hairetsu.dShdwMag(16)
        For iRw = 0 To 16
            ' Hour angle 15° an hour from noon, negative in the morning.
            t = Hairetsu.MyCal.DegToRad(15 * (8 + 0.5 * iRw - 12))
            H = Hairetsu.MyCal.GetAsin(Math.Sin(Y) * Math.Sin(D) + Math.Cos(Y) * Math.Cos(D) * Math.Cos(t))
            If H <= 0 Then
                MessageBox.Show("太陽高度が0°以下になる時刻があるため作図できません。" & vbCrLf & "緯度を確認して下さい。", "注意")
                Exit Sub
            End If
            dX = Hairetsu.MyCal.GetAsin(Math.Cos(D) * Math.Sin(t) / Math.Cos(H))
            ' When the sun is north of the east-west line, the azimuth lies beyond ±90°.
            If Math.Sin(H) * Math.Sin(Y) - Math.Sin(D) < 0 Then
                If t < 0 Then
                    dX = -dPi - dX
                Else
                    dX = dPi - dX
                End If
            End If
            Hairetsu.dSunHght(iRw) = H
            Hairetsu.dSunAxnAngl(iRw) = dX
            Hairetsu.dShdwMag(iRw) = 1 / Math.Tan(H)
        Next iRw

        '表の文字寸法(JW_CAD:用紙上mm、AutoCAD:図面単位)
        If ACADflg Then
            dTxtW = Hairetsu.sTextH
            dTxtH = Hairetsu.sTextH
            dLng = Hairetsu.sTextH * 25
        Else
            dTxtW = Hairetsu.siTxtTypeW
            dTxtH = Hairetsu.siTxtTypeH
            dLng = Hairetsu.siHouikakuZuLng / Hairetsu.iScale
        End If
        TableMake(Hairetsu.stTableMag, 6, dTxtW, dTxtH)
        TableMake(Hairetsu.stTableLng, 3, dTxtW, dTxtH)

        '方位角倍率図：影は太陽の反対方向(東,北)=(sinA,cosA)、北を真北線の向きに回転
        dTheta = Math.Atan2(stNorth.enPoint.ptY - stNorth.stPoint.ptY, stNorth.enPoint.ptX - stNorth.stPoint.ptX) - dPi / 2
        ReDim Hairetsu.stShdAxnAng(16)
        For iRw = 0 To 16
            j = 0
            For Each dVal As Double In Hairetsu.MyCal.VctRotationW(Math.Sin(Hairetsu.dSunAxnAngl(iRw)) * dLng, Math.Cos(Hairetsu.dSunAxnAngl(iRw)) * dLng, dTheta)
                dXY(j) = dVal
                j = j + 1
            Next
            Hairetsu.stShdAxnAng(iRw).stPoint.ptX = 0
            Hairetsu.stShdAxnAng(iRw).stPoint.ptY = 0
            Hairetsu.stShdAxnAng(iRw).enPoint.ptX = dXY(0)
            Hairetsu.stShdAxnAng(iRw).enPoint.ptY = dXY(1)
        Next iRw

        If ACADflg Then
            NewTextWork.ACadOut()
        Else
            NewTextWork.TextOut()
        End If
        Me.Close()
    End Sub

    'キャンセルボタン
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Lays out a table of iClm columns, 7 text widths each, with a heading row and 17 rows of two
    ''' text heights, growing down from y = 0: Rows(0 to 18) and Columns(0 to iClm) are the ruled
    ''' lines (a column line starts at the top), and each text sits half a width in from the left
    ''' and half a height above the row's lower line.
    ''' </summary>
    Private Sub TableMake(ByRef stTable As Table, ByVal iClm As Integer, ByVal dTxtW As Double, ByVal dTxtH As Double)
        Dim iRw As Integer
        Dim iCl As Integer
        Dim dClmW As Double = dTxtW * 7
        Dim dRowH As Double = dTxtH * 2

        ReDim stTable.Rows(18)
        ReDim stTable.Columns(iClm)
        ReDim stTable.TopMdsPst(iClm - 1)
        ReDim stTable.CntnsPst(16, iClm - 1)

        'Xライン罫線
        For iRw = 0 To 18
            stTable.Rows(iRw).stPoint.ptX = 0
            stTable.Rows(iRw).stPoint.ptY = -dRowH * iRw
            stTable.Rows(iRw).enPoint.ptX = dClmW * iClm
            stTable.Rows(iRw).enPoint.ptY = -dRowH * iRw
        Next iRw
        'Yライン罫線
        For iCl = 0 To iClm
            stTable.Columns(iCl).stPoint.ptX = dClmW * iCl
            stTable.Columns(iCl).stPoint.ptY = 0
            stTable.Columns(iCl).enPoint.ptX = dClmW * iCl
            stTable.Columns(iCl).enPoint.ptY = -dRowH * 18
        Next iCl
        '項目名と内容の位置
        For iCl = 0 To iClm - 1
            stTable.TopMdsPst(iCl).ptX = dClmW * iCl + dTxtW * 0.5
            stTable.TopMdsPst(iCl).ptY = -dRowH + dTxtH * 0.5
            For iRw = 0 To 16
                stTable.CntnsPst(iRw, iCl).ptX = dClmW * iCl + dTxtW * 0.5
                stTable.CntnsPst(iRw, iCl).ptY = -dRowH * (iRw + 2) + dTxtH * 0.5
            Next iRw
        Next iCl
    End Sub
End Class
