' Renders the lines in stLine onto a bitmap shown in a PictureBox and keeps the mapping between
' drawing coordinates and pixels. PositionMake fits all lines into the box by choosing a rounded
' scale SclI and offsets MvX/MvY. LineWrite and HenkanR use that mapping with Y negated, so larger
' drawing Y appears higher on screen, and Henkan reverses it. SizeChng, ViewMoveX and ViewMoveY
' change the scale or offset and also shift the marked points in PntNm, which are held as pixel
' positions, so they stay over the same drawing spot. PositionMake has to run before any drawing
' or conversion because SclI is 0 until then, and LineWrite is called again after each change to
' redraw.
Imports WindowsAppAutoCADHikage.Hairetsu

Public Class PictureBoxDraw
    ''' <summary>
    ''' Its Width and Height size the bitmap and fix the centre used by PositionMake, so it must be
    ''' set before PositionMake or LineWrite.
    ''' </summary>
    Public Property MyPictureBox As PictureBox   '******************************お絵かき場所
    ''' <summary>
    ''' Pixel offsets subtracted after scaling: screen x = X / SclI - MvX and screen y = -Y / SclI -
    ''' MvY.
    ''' </summary>
    Dim MvX As Single   '座標　Ｘの移動量
    Dim MvY As Single   '座標　Ｙの移動量
    ''' <summary>
    ''' Drawing units per pixel, so a larger value shows the drawing smaller.
    ''' </summary>
    Dim SclI As Single   '縮小率/実寸法
    ''' <summary>
    ''' Holds pixel positions rather than drawing coordinates; an entry at exactly (0,0) counts as
    ''' unset.
    ''' </summary>
    Dim PntNm As Point() = Nothing   '数値指定点の配列
    Dim VlmNm As Point() = Nothing   '数値指定分度器点の配列
    ''' <summary>
    ''' Centre of the lines' bounding box in Y-negated space, kept so SizeChng can re-centre after a
    ''' zoom.
    ''' </summary>
    Dim AvX As Single  'データよみこみ時の全ライン平均値Ｘ
    Dim AvY As Single  'データよみこみ時の全ライン平均値Ｙ
    Dim PBX As Single  'お絵かき場所の中心座標Ｘ
    Dim PBY As Single  'お絵かき場所の中心座標Ｙ
    ''' <summary>
    ''' Last mode passed to LineWrite, read back through FlgGet.
    ''' </summary>
    Dim FlgType As Integer

    '****************************サブルーチン数値指定点配列の作成
    Sub PointMake(X1 As Double, Y1 As Double, i As Integer)

        ' i = -1 leaves a single (0,0) entry, which LineWrite treats as empty. i = 0 restarts the
        ' list with one point. A larger i resizes to i + 1 entries and keeps the earlier ones, so
        ' skipped indices stay (0,0) and a smaller i drops the tail. Values are stored as given
        ' and later drawn as pixels without conversion.
        If i = -1 Then  '初期化
            ReDim PntNm(0)
        ElseIf i = 0 Then  '1項目の定義 ***
            ReDim PntNm(0)
            PntNm(0).ptX = X1  '座標の格納
            PntNm(0).ptY = Y1
        Else  '2項目以降の定義 ***
            ReDim Preserve PntNm(i)
            PntNm(i).ptX = X1  '座標の格納
            PntNm(i).ptY = Y1
        End If

    End Sub

    '****************************サブルーチン、表示位置と表示倍率の設定
    Sub PositionMake()

        PBX = CSng(MyPictureBox.Width / 2)  '中心座標
        PBY = CSng(MyPictureBox.Height / 2)
        ' Seeds of ±1e9 are replaced by the first line. If stLine has no elements, the seeds
        ' survive, the range comes out negative, and SclI falls to the 30 floor with the centre at
        ' 0.
        Dim XMx As Single = -1000000000  'ペン先位置の最大値Ｘ
        Dim XMn As Single = 1000000000  'ペン先位置の最小値Ｘ
        Dim YMx As Single = -1000000000  'ペン先位置の最大値Ｙ
        Dim YMn As Single = 1000000000  'ペン先位置の最小値Ｙ
        For i = 0 To UBound(stLine)
            Dim X1 As Double = stLine(i).stPoint.ptX  'すべてのラインの始点位置を求める
            ' Y is negated here so the bounding box matches the flipped space LineWrite draws in.
            Dim Y1 As Double = stLine(i).stPoint.ptY * (-1)
            Dim X2 As Double = stLine(i).enPoint.ptX  'すべてのラインの終点位置を求める
            Dim Y2 As Double = stLine(i).enPoint.ptY * (-1)
            Dim sX1 As Single = CSng(X1)
            Dim sY1 As Single = CSng(Y1)
            Dim sX2 As Single = CSng(X2)
            Dim sY2 As Single = CSng(Y2)

            If XMx < sX1 Then XMx = sX1  '最大値をＸそれぞれについて比較して求める
            If XMx < sX2 Then XMx = sX2
            If XMn > sX1 Then XMn = sX1  '最小値をＸそれぞれについて比較して求める
            If XMn > sX2 Then XMn = sX2
            If YMx < sY1 Then YMx = sY1  '最大値をＹそれぞれについて比較して求める
            If YMx < sY2 Then YMx = sY2
            If YMn > sY1 Then YMn = sY1  '最小値をＹそれぞれについて比較して求める
            If YMn > sY2 Then YMn = sY2
        Next

        AvX = (XMx + XMn) / 2
        AvY = (YMx + YMn) / 2

        ' Units per pixel needed to fit each axis. The larger one is kept so both axes fit, and
        ' the factor 1.2 makes the data fill about 83% of the box.
        Dim SclX As Single = (XMx - XMn) / (PBX * 2)
        Dim SclY As Single = (YMx - YMn) / (PBY * 2)
        If SclX > SclY Then
            SclI = SclX
        Else
            SclI = SclY
        End If
        SclI *= 1.2

        ' Rounds the scale up to the next step of a fixed ladder, with 30 as the smallest.
        If SclI < 30.0 Then
            SclI = 30.0
        ElseIf SclI < 40.0 Then
            SclI = 40.0
        ElseIf SclI < 50.0 Then
            SclI = 50.0
        ElseIf SclI < 75.0 Then
            SclI = 75.0
        ElseIf SclI < 100.0 Then
            SclI = 100.0
        ElseIf SclI < 150.0 Then
            SclI = 150.0
        ElseIf SclI < 200.0 Then
            SclI = 200.0
        ElseIf SclI < 300.0 Then
            SclI = 300.0
        ElseIf SclI < 400.0 Then
            SclI = 400.0
        ElseIf SclI < 500.0 Then
            SclI = 500.0
        ElseIf SclI < 600.0 Then
            SclI = 600.0
        ElseIf SclI < 700.0 Then
            SclI = 700.0
        ElseIf SclI < 800.0 Then
            SclI = 800.0
        Else
            ' Every scale of 800 or more, however large, is set to 1000.
            SclI = 1000.0
        End If

        ' Chosen so that the bounding-box centre maps to the box centre. Example: X spans 0..12000
        ' in a 400 px box and Y spans 6000 in a 300 px box, giving SclX 30 and SclY 20. Then 30 ×
        ' 1.2 = 36 rounds to 40, AvX is 6000 and MvX = 150 - 200 = -50, so X 0 lands at 50 px and
        ' X 12000 at 350 px.
        MvX = (AvX / SclI) - PBX
        MvY = (AvY / SclI) - PBY

    End Sub

    ''' <summary>
    ''' Converts a pixel position to drawing coordinates, restoring the Y sign. Results come back
    ''' through the ByRef arguments, and the function value is not set. With the example above,
    ''' pixel x 50 gives (50 - 50) × 40 = 0.
    ''' </summary>
    Function Henkan(PntPX As Double, PntPY As Double, ByRef PntNX As Double, ByRef PntNY As Double)

        PntNX = (PntPX + MvX) * SclI
        PntNY = ((PntPY + MvY) * SclI) * (-1)

    End Function

    ''' <summary>
    ''' Converts drawing coordinates to pixels with the same formula LineWrite applies inline; it is
    ''' the inverse of Henkan.
    ''' </summary>
    Function HenkanR(PntPX As Double, PntPY As Double, ByRef PntNX As Double, ByRef PntNY As Double)

        PntNX = PntPX / SclI - MvX
        PntNY = PntPY * (-1) / SclI - MvY

    End Function

    '***************************サブルーチン画面表示倍率の変更
    Public Function SizeChng(Mag As Single)

        ' Mag multiplies SclI, so a Mag above 1 shrinks the picture and one below 1 enlarges it.
        ' Offsets are recomputed from AvX/AvY, so the zoom centres on the bounding-box centre and
        ' any earlier ViewMoveX/ViewMoveY shift is discarded. The old scale and offsets are kept
        ' to remap PntNm.
        Dim SclP As Single = SclI
        Dim MvPX As Single = MvX
        Dim MvPY As Single = MvY
        SclI = SclP * Mag
        MvX = (AvX / SclI) - PBX
        MvY = (AvY / SclI) - PBY
        ' Each set point is taken back to drawing units with the old scale and offset, then to
        ' pixels with the new ones. Entries at (0,0) are left alone as unset.
        If PntNm IsNot Nothing Then
            For i = 0 To UBound(PntNm)
                If PntNm(i).ptX <> 0 Or PntNm(i).ptY <> 0 Then
                    Dim RMvX As Single = CSng((PntNm(i).ptX + MvPX) * SclP)  '表示位置の変換
                    Dim RMvY As Single = CSng((PntNm(i).ptY + MvPY) * SclP)
                    PntNm(i).ptX = (RMvX / SclI) - MvX
                    PntNm(i).ptY = (RMvY / SclI) - MvY
                End If
            Next
        End If

    End Function
    '***************************サブルーチン画面表示位置の変更(Ｘ方向)　引き数：変更量(実寸)
    Public Function ViewMoveX(Dst As Single)

        ' Dst is in drawing units. Lowering MvX by Dst / SclI moves everything right by that many
        ' pixels, for example Dst 400 at SclI 40 moves 10 px, and a negative Dst moves left. The
        ' remap below reduces to adding the same Dst / SclI, so the markers move with the lines.
        Dim MvPX As Single = MvX
        MvX = MvPX - (Dst / SclI)
        If PntNm IsNot Nothing Then
            For i = 0 To UBound(PntNm)
                If PntNm(i).ptX <> 0 Or PntNm(i).ptY <> 0 Then
                    Dim RMvX As Single = CSng((PntNm(i).ptX + MvPX) * SclI)  '表示位置の変換
                    PntNm(i).ptX = (RMvX / SclI) - MvX
                End If
            Next
        End If

    End Function
    '***************************サブルーチン画面表示位置の変更(Ｙ方向)　引き数：変更量(実寸)
    Public Function ViewMoveY(Dst As Single)

        ' Same as ViewMoveX but for Y: a positive Dst moves the picture down on screen.
        Dim MvPY As Single = MvY
        MvY = MvPY - (Dst / SclI)
        If PntNm IsNot Nothing Then
            For i = 0 To UBound(PntNm)
                If PntNm(i).ptX <> 0 Or PntNm(i).ptY <> 0 Then
                    Dim RMvY As Single = CSng((PntNm(i).ptY + MvPY) * SclI)  '表示位置の変換
                    PntNm(i).ptY = (RMvY / SclI) - MvY
                End If
            Next
        End If

    End Function

    Public Function FlgGet(ByRef TypeGet As Integer)
        TypeGet = FlgType
    End Function

    ''' <summary>
    ''' CInt rounds to the nearest integer, with halves going to even, so a fractional scale left by
    ''' SizeChng is reported rounded.
    ''' </summary>
    Public Function FlgScl(ByRef SclGet As Integer)
        SclGet = CInt(SclI)
    End Function

    '******************************出力サブルーチン
    Public Sub LineWrite(OpnFlg As Integer)

        FlgType = OpnFlg

        ' Font size for every label. In mode 3 it is also multiplied by SclI to give the size
        ' passed to MyCal.MakeArrow30B in drawing units.
        Dim Ssize As Integer = 15

        Dim sX1, sY1, sX2, sY2 As Single
        Dim X1, Y1, X2, Y2 As Double
        Dim X3, Y3, X4, Y4 As Double
        Dim dth(5) As Double
        Dim Dt As Double
        Dim i As Integer
        ' A new bitmap is drawn on each call and assigned to the box only at the end.
        Dim MyBitmap As New Bitmap(MyPictureBox.Width, MyPictureBox.Height)
        Dim g As Graphics = Graphics.FromImage(MyBitmap)  '描画する
        ' Every line in stLine is drawn in black at 1 px in every mode, and each mode's overlay is
        ' drawn on top.
        For i = 0 To UBound(stLine)
            X1 = stLine(i).stPoint.ptX
            Y1 = stLine(i).stPoint.ptY * (-1)
            X2 = stLine(i).enPoint.ptX
            Y2 = stLine(i).enPoint.ptY * (-1)
            sX1 = CSng(X1)
            sY1 = CSng(Y1)
            sX2 = CSng(X2)
            sY2 = CSng(Y2)
            sX1 = (sX1 / SclI) - MvX
            sY1 = (sY1 / SclI) - MvY
            sX2 = (sX2 / SclI) - MvX
            sY2 = (sY2 / SclI) - MvY
            Dim myPen As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Black, 1)  'ペンの色と太さを設定する
            g.DrawLine(myPen, sX1, sY1, sX2, sY2) ' 直線を描く

        Next


        Dim Mpen As System.Drawing.Pen

        ' Mode 1: numbered red markers plus the stNorth line.
        If OpnFlg = 1 Then

            If PntNm IsNot Nothing Then
                ' Only the first entry is tested for (0,0). Once it is set, every entry is drawn,
                ' including zero ones.
                If PntNm(0).ptX <> 0 Or PntNm(0).ptY <> 0 Then
                    Dim numPen As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Red, 1)  'ペンの色と太さを設定する
                    Dim fnt_snSize As Font = New Font("ＭＳ Ｐゴシック", Ssize)
                    Dim SX, SY As Single
                    Dim Rx As Single = 10
                    Dim Px As String
                    For i = 0 To UBound(PntNm)
                        SX = CSng(PntNm(i).ptX)
                        SY = CSng(PntNm(i).ptY)
                        Px = "No." & (i + 1).ToString
                        g.DrawEllipse(numPen, SX - (Rx / 2), SY - (Rx / 2), Rx, Rx)
                        ' Each label sits 7.5 px right of and 20 px above the marker centre.
                        g.DrawString(Px, fnt_snSize, Brushes.Red, SX + 7.5, SY - 20)
                    Next

                End If

            End If

            X1 = stNorth.stPoint.ptX
            Y1 = stNorth.stPoint.ptY * (-1)
            X2 = stNorth.enPoint.ptX
            Y2 = stNorth.enPoint.ptY * (-1)
            Mpen = New System.Drawing.Pen(System.Drawing.Color.Red, 3)
            ' And binds tighter than Or, so the line is skipped when either endpoint lies exactly
            ' at the origin.
            If Not (X1 = 0 And Y1 = 0 Or X2 = 0 And Y2 = 0) Then
                sX1 = CSng(X1)
                sY1 = CSng(Y1)
                sX2 = CSng(X2)
                sY2 = CSng(Y2)
                sX1 = (sX1 / SclI) - MvX
                sY1 = (sY1 / SclI) - MvY
                sX2 = (sX2 / SclI) - MvX
                sY2 = (sY2 / SclI) - MvY
                g.DrawLine(Mpen, sX1, sY1, sX2, sY2)  '表示位置の変換
            End If

        ElseIf OpnFlg = 2 Then

            ' Mode 2: the same numbered markers in green, plus the stYoutoBrdr line.
            If PntNm IsNot Nothing Then
                If PntNm(0).ptX <> 0 Or PntNm(0).ptY <> 0 Then
                    Dim numPen As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Green, 1)  'ペンの色と太さを設定する
                    Dim fnt_snSize As Font = New Font("ＭＳ Ｐゴシック", Ssize)
                    Dim SX, SY As Single
                    Dim Rx As Single = 10
                    Dim Px As String
                    For i = 0 To UBound(PntNm)
                        SX = CSng(PntNm(i).ptX)
                        SY = CSng(PntNm(i).ptY)
                        Px = "No." & (i + 1).ToString
                        g.DrawEllipse(numPen, SX - (Rx / 2), SY - (Rx / 2), Rx, Rx)
                        g.DrawString(Px, fnt_snSize, Brushes.Green, SX + 7.5, SY - 20)
                    Next

                End If

            End If

            X1 = stYoutoBrdr.stPoint.ptX
            Y1 = stYoutoBrdr.stPoint.ptY * (-1)
            X2 = stYoutoBrdr.enPoint.ptX
            Y2 = stYoutoBrdr.enPoint.ptY * (-1)
            Mpen = New System.Drawing.Pen(System.Drawing.Color.Green, 3)
            If Not (X1 = 0 And Y1 = 0 Or X2 = 0 And Y2 = 0) Then
                sX1 = CSng(X1)
                sY1 = CSng(Y1)
                sX2 = CSng(X2)
                sY2 = CSng(Y2)
                sX1 = (sX1 / SclI) - MvX
                sY1 = (sY1 / SclI) - MvY
                sX2 = (sX2 / SclI) - MvX
                sY2 = (sY2 / SclI) - MvY
                g.DrawLine(Mpen, sX1, sY1, sX2, sY2)  '表示位置の変換
            End If


        ElseIf OpnFlg = 3 Then

            ' Mode 3: the stNorth line drawn with two extra strokes and a label, without PntNm
            ' markers. The coordinates passed to MakeArrow30B are already Y-negated, and the
            ' points it returns are scaled without a further flip.
            X1 = stNorth.stPoint.ptX
            Y1 = stNorth.stPoint.ptY * (-1)
            X2 = stNorth.enPoint.ptX
            Y2 = stNorth.enPoint.ptY * (-1)

            i = 0
            ' Returned values fill dth in order. Positions 2 to 5 are used as two points, each
            ' joined to (X2, Y2); positions 0 and 1 are not read.
            For Each Dt In MyCal.MakeArrow30B(X1, Y1, X2, Y2, Ssize * SclI)
                dth(i) = Dt
                i += 1
            Next
            X3 = dth(2) : Y3 = dth(3)
            X4 = dth(4) : Y4 = dth(5)

            Mpen = New System.Drawing.Pen(System.Drawing.Color.Red, 3)
            ' The strokes are computed before this check but drawn only when both endpoints are
            ' set.
            If Not (X1 = 0 And Y1 = 0 Or X2 = 0 And Y2 = 0) Then
                sX1 = CSng(X1)
                sY1 = CSng(Y1)
                sX2 = CSng(X2)
                sY2 = CSng(Y2)
                Dim sX3 As Single = CSng(X3)
                Dim sY3 As Single = CSng(Y3)
                Dim sX4 As Single = CSng(X4)
                Dim sY4 As Single = CSng(Y4)
                Dim fnt_snSize As Font = New Font("ＭＳ Ｐゴシック", Ssize)
                sX1 = (sX1 / SclI) - MvX
                sY1 = (sY1 / SclI) - MvY
                sX2 = (sX2 / SclI) - MvX
                sY2 = (sY2 / SclI) - MvY
                sX3 = (sX3 / SclI) - MvX
                sY3 = (sY3 / SclI) - MvY
                sX4 = (sX4 / SclI) - MvX
                sY4 = (sY4 / SclI) - MvY
                g.DrawLine(Mpen, sX1, sY1, sX2, sY2)  '表示位置の変換
                g.DrawLine(Mpen, sX2, sY2, sX3, sY3)  '表示位置の変換
                g.DrawLine(Mpen, sX2, sY2, sX4, sY4)  '表示位置の変換
                Dim Px As String = " 真北線"
                ' The label is placed at the midpoint of the main stroke.
                g.DrawString(Px, fnt_snSize, Brushes.Red, (sX1 + sX2) / 2, (sY1 + sY2) / 2)
            End If

        ElseIf OpnFlg = 4 Then

            ' Mode 4: only the first PntNm entry is labelled 始点, with no circle, and the
            ' stYoutoBrdr line is drawn with its label.
            If PntNm IsNot Nothing Then
                If PntNm(0).ptX <> 0 Or PntNm(0).ptY <> 0 Then
                    Dim numPen As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Green, 1)  'ペンの色と太さを設定する
                    Dim fnt_snSize As Font = New Font("ＭＳ Ｐゴシック", Ssize)
                    Dim SX, SY As Single
                    Dim Px As String
                    For i = 0 To UBound(PntNm)
                        SX = CSng(PntNm(i).ptX)
                        SY = CSng(PntNm(i).ptY)
                        If i = 0 Then
                            Px = "始点"
                            g.DrawString(Px, fnt_snSize, Brushes.Green, SX + 7.5, SY - 20)
                        End If
                    Next

                End If

            End If

            X1 = stYoutoBrdr.stPoint.ptX
            Y1 = stYoutoBrdr.stPoint.ptY * (-1)
            X2 = stYoutoBrdr.enPoint.ptX
            Y2 = stYoutoBrdr.enPoint.ptY * (-1)
            Mpen = New System.Drawing.Pen(System.Drawing.Color.Green, 3)
            If Not (X1 = 0 And Y1 = 0 Or X2 = 0 And Y2 = 0) Then
                sX1 = CSng(X1)
                sY1 = CSng(Y1)
                sX2 = CSng(X2)
                sY2 = CSng(Y2)
                Dim fnt_snSize As Font = New Font("ＭＳ Ｐゴシック", Ssize)
                sX1 = (sX1 / SclI) - MvX
                sY1 = (sY1 / SclI) - MvY
                sX2 = (sX2 / SclI) - MvX
                sY2 = (sY2 / SclI) - MvY
                g.DrawLine(Mpen, sX1, sY1, sX2, sY2)  '表示位置の変換
                Dim Px As String = " 用途境界線"
                g.DrawString(Px, fnt_snSize, Brushes.Green, (sX1 + sX2) / 2, (sY1 + sY2) / 2)
            End If

        ElseIf OpnFlg = 5 Then

            ' Mode 5: red circles only, with no labels and no extra line.
            If PntNm IsNot Nothing Then
                If PntNm(0).ptX <> 0 Or PntNm(0).ptY <> 0 Then
                    Dim Mrpen As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Red, 1)  'ペンの色と太さを設定する
                    Dim fnt_snSize As Font = New Font("ＭＳ Ｐゴシック", Ssize)
                    Dim SX, SY As Single
                    Dim Rx As Single = 10
                    For i = 0 To UBound(PntNm)
                        SX = CSng(PntNm(i).ptX)
                        SY = CSng(PntNm(i).ptY)
                        g.DrawEllipse(Mrpen, SX - (Rx / 2), SY - (Rx / 2), Rx, Rx)
                    Next

                End If

            End If


        ElseIf OpnFlg = 6 Then

            ' Mode 6: blue numbered markers and nothing else.
            If PntNm IsNot Nothing Then
                If PntNm(0).ptX <> 0 Or PntNm(0).ptY <> 0 Then
                    Dim numPen As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Blue, 1)  'ペンの色と太さを設定する
                    Dim fnt_snSize As Font = New Font("ＭＳ Ｐゴシック", Ssize)
                    Dim SX, SY As Single
                    Dim Rx As Single = 10
                    Dim Px As String
                    For i = 0 To UBound(PntNm)
                        SX = CSng(PntNm(i).ptX)
                        SY = CSng(PntNm(i).ptY)
                        Px = "No." & (i + 1).ToString
                        g.DrawEllipse(numPen, SX - (Rx / 2), SY - (Rx / 2), Rx, Rx)
                        g.DrawString(Px, fnt_snSize, Brushes.Blue, SX + 7.5, SY - 20)
                    Next

                End If

            End If

        ElseIf OpnFlg = 7 Then

            ' Mode 7: only the first entry, drawn as a blue marker labelled 配置点.
            If PntNm IsNot Nothing Then
                If PntNm(0).ptX <> 0 Or PntNm(0).ptY <> 0 Then
                    Dim numPen As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Blue, 1)  'ペンの色と太さを設定する
                    Dim fnt_snSize As Font = New Font("ＭＳ Ｐゴシック", Ssize)
                    Dim SX, SY As Single
                    Dim Rx As Single = 10
                    Dim Px As String
                    SX = CSng(PntNm(0).ptX)
                    SY = CSng(PntNm(0).ptY)
                    Px = "配置点"
                    g.DrawEllipse(numPen, SX - (Rx / 2), SY - (Rx / 2), Rx, Rx)
                    g.DrawString(Px, fnt_snSize, Brushes.Blue, SX + 7.5, SY - 20)
                End If
            End If

        ElseIf OpnFlg = 8 Then

            ' Mode 8 does not use PntNm. JdgPnt values are converted with the same flip and scale
            ' as the lines. Entries at (0,0) are skipped, but numbering follows the array index,
            ' so skipped entries leave gaps in the numbers. Any mode not handled here shows only
            ' the base lines.
            Dim numPen As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Blue, 1)  'ペンの色と太さを設定する
            Dim fnt_snSize As Font = New Font("ＭＳ Ｐゴシック", Ssize)
            If JdgPnt IsNot Nothing Then
                Dim SX, SY As Single
                Dim Rx As Single = 10
                Dim Px As String
                For i = 0 To UBound(JdgPnt)
                    X1 = JdgPnt(i).ptX
                    Y1 = JdgPnt(i).ptY * (-1)
                    If X1 <> 0 Or Y1 <> 0 Then
                        SX = CSng(X1)
                        SY = CSng(Y1)
                        SX = (SX / SclI) - MvX
                        SY = (SY / SclI) - MvY
                        Px = "指定点No." & (i + 1).ToString
                        g.DrawEllipse(numPen, SX - (Rx / 2), SY - (Rx / 2), Rx, Rx)
                        g.DrawString(Px, fnt_snSize, Brushes.Blue, SX + 7.5, SY - 20)
                    End If
                Next

            End If

        End If
        ' The Graphics object is released before the bitmap is handed over, and the previous image
        ' is disposed so that each redraw frees the bitmap it replaces.
        g.Dispose()
        If MyPictureBox.Image IsNot Nothing Then MyPictureBox.Image.Dispose()
        MyPictureBox.Image = MyBitmap

    End Sub


End Class
