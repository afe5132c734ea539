''' <summary>
''' Fits line drawings into a WinForms PictureBox and renders them into a new bitmap, using a shared
''' scale SclI (drawing units per pixel) and offsets MvX/MvY. A drawing point maps to pixels as
''' x/SclI - MvX and -y/SclI - MvY. PositionMake or PositionMake2 must run first to set the scale
''' and offsets from the data, and LineWrite or LineWrite2 then draws either the plan lines,
''' annotations and closed figures, or a raised elevation view of stCnfrmPnt built from dHght.
''' SizeChng, ViewMoveX and ViewMoveY change the scale or offsets and carry the stored pick points
''' PntNm along, because those are kept in pixel coordinates. A point at exactly (0,0) is treated as
''' unset and skipped in most loops.
''' </summary>
Public Class PictureBoxDraw
    ''' <summary>
    ''' Must be set before any fit or draw method; its Width and Height give both the bitmap size
    ''' and the center used for fitting.
    ''' </summary>
    Public Property MyPictureBox As PictureBox

    '全体制御に関する情報
    Public Property OpnFlg As Integer = 0 ' 0:JWWファイル 1:ACADファイル

    'ピクチャーボックス操作の為の情報
    Dim MvX, MvY, SclI As Single       '表示位置
    ''' <summary>
    ''' Holds points already in picture-box pixel coordinates, not drawing units: LineWrite draws
    ''' them untransformed and the zoom and pan methods re-project them. Element 0 at (0,0) means no
    ''' points.
    ''' </summary>
    Dim PntNm() As Hairetsu.Point              '任意点の座標値
    Dim VlmNm() As Hairetsu.Point              '体積計算エリア

    ''' <summary>
    ''' i = -1 clears the list to one empty (0,0) entry, i = 0 restarts it with this point, and a
    ''' larger i grows the array to i+1 elements keeping earlier ones; skipping indexes leaves (0,0)
    ''' gaps.
    ''' </summary>
    Public Sub PointMake(X1 As Double, Y1 As Double, i As Integer)
        '任意描画点を作成
        If i = -1 Then
            ReDim PntNm(0)
        ElseIf i = 0 Then
            ReDim PntNm(0)
            PntNm(0).ptX = X1
            PntNm(0).ptY = Y1
        Else
            ReDim Preserve PntNm(i)
            PntNm(i).ptX = X1
            PntNm(i).ptY = Y1
        End If
    End Sub

    ''' <summary>
    ''' Center of the drawing's bounding box in Y-negated drawing units, set only by PositionMake
    ''' and reused by SizeChng to recenter.
    ''' </summary>
    Dim AvX, AvY As Single
    ''' <summary>
    ''' Half the picture box size, set only by PositionMake; PositionMake2 declares locals of the
    ''' same names, so it leaves these fields unchanged.
    ''' </summary>
    Dim PBX, PBY As Single  'ピクチャーボックス中心座標系
    Dim FlgType As Integer
    ''' <summary>
    ''' Scans both ends of every stLine with Y negated, because picture-box Y grows downward. It
    ''' takes the bounding box and picks the larger per-axis units-per-pixel ratio, so both axes
    ''' fit. It then sets the offsets so the box center lands on the picture center.
    ''' </summary>
    Public Sub PositionMake()
        'ピクチャーボックスに合わせた図面の位置を作成
        '      444*777(原寸概算JW_CAD)
        '----------------------
        '        PictureBoxの中心が原点
        '----------------------
        '      (-8.453769472932725E-11,-777)
        '----------------------
        '原寸座標系 (-222,-4.1688652323499976E-11)
        'ピクチャーボックス座標系  0,0   'ピクチャーボックス0度時
        'X, Y座標の取得
        PBX = MyPictureBox.Width / 2
        PBY = MyPictureBox.Height / 2
        Dim XMx As Single = -1000000000
        Dim XMn As Single = 1000000000
        Dim YMx As Single = -1000000000
        Dim YMn As Single = 1000000000

        Dim i As Integer
        Dim ResX1 As Double
        Dim ResY1 As Double
        Dim ResX2 As Double
        Dim ResY2 As Double
        Dim JdgX1 As Single
        Dim JdgY1 As Single
        Dim JdgX2 As Single
        Dim JdgY2 As Single

        ' If stLine has no elements the loop is skipped, and the ±1e9 sentinels give a center of
        ' 0,0, a negative extent and so the minimum scale of 30.
        For i = 0 To UBound(stLine)

            ResX1 = stLine(i).stPoint.ptX
            ResY1 = stLine(i).stPoint.ptY * -1
            ResX2 = stLine(i).enPoint.ptX
            ResY2 = stLine(i).enPoint.ptY * -1

            JdgX1 = ResX1
            JdgY1 = ResY1
            JdgX2 = ResX2
            JdgY2 = ResY2

            'X座標の最大，最小を算出
            If XMx < JdgX1 Then XMx = JdgX1
            If XMx < JdgX2 Then XMx = JdgX2
            If XMn > JdgX1 Then XMn = JdgX1
            If XMn > JdgX2 Then XMn = JdgX2
            'Y座標の最大，最小を算出
            If YMx < JdgY1 Then YMx = JdgY1
            If YMx < JdgY2 Then YMx = JdgY2
            If YMn > JdgY1 Then YMn = JdgY1
            If YMn > JdgY2 Then YMn = JdgY2

        Next

        'インク座標系の中心点を求める
        AvX = (XMx + XMn) / 2     '中心X
        AvY = (YMx + YMn) / 2     '中心Y
        'ピクチャーボックスに適正な縮尺を求める

        Dim XAllLength As Single  'X最大長
        Dim YAllLength As Single  'Y最大長
        ' Extent divided by the full box size is the units per pixel that axis needs to just fill
        ' the box.
        XAllLength = (XMx - XMn) / (PBX * 2) '最大縮尺X
        YAllLength = (YMx - YMn) / (PBY * 2) '最大縮尺Y
        If XAllLength > YAllLength Then
            SclI = XAllLength 'スケール設定
        Else
            SclI = YAllLength     'スケール設定
        End If
        ' Adds a 20% margin, then snaps up the ladder. For example, 30000 units over a 600-pixel
        ' width and 20000 over 400 pixels both give 50; times 1.2 that is 60, which falls in the
        ' below-75 branch, so SclI is 75. Anything 800 or more becomes 1000.
        SclI = SclI * 1.2         '余裕を設定
        '程よい感じのスケールの設定
        If SclI < 30 Then
            SclI = 30
        ElseIf SclI < 40 Then
            SclI = 40
        ElseIf SclI < 50 Then
            SclI = 50
        ElseIf SclI < 75 Then
            SclI = 75
        ElseIf SclI < 100 Then
            SclI = 100
        ElseIf SclI < 150 Then
            SclI = 150
        ElseIf SclI < 200 Then
            SclI = 200
        ElseIf SclI < 300 Then
            SclI = 300
        ElseIf SclI < 400 Then
            SclI = 400
        ElseIf SclI < 500 Then
            SclI = 500
        ElseIf SclI < 600 Then
            SclI = 600
        ElseIf SclI < 700 Then
            SclI = 700
        ElseIf SclI < 800 Then
            SclI = 800
        Else
            SclI = 1000
        End If
        'ピクチャーボックスに適正な平行移動量を求める
        MvX = AvX / SclI - PBX   'インクX座標系をPiC座標系へ変換
        ' These offsets make screen x = (x - AvX)/SclI + PBX. With AvX 15000, SclI 75 and PBX 300,
        ' MvX is -100, and a point at x 15000 lands at pixel 300, the center.
        MvY = AvY / SclI - PBY   'インクY座標系をPiC座標系へ変換
    End Sub

    ''' <summary>
    ''' Inverse of the drawing-to-pixel mapping: takes picture-box pixels and returns drawing
    ''' coordinates through the ByRef arguments, undoing the offset, scale and Y negation. The
    ''' function itself returns nothing useful.
    ''' </summary>
    Public Function Henkan(PntPX As Double, PntPY As Double, ByRef PntNX As Double, ByRef PntNY As Double)
        'Jw_CADの任意点をPiCへの座標変換
        PntNX = (PntPX + MvX) * SclI         '座標値を変換X
        PntNY = (PntPY + MvY) * SclI * -1     '座標値を変換Y
    End Function

    ''' <summary>
    ''' Drawing units to pixels, using the same formula LineWrite applies to every vertex, Y
    ''' negation included; the results come back through the ByRef arguments.
    ''' </summary>
    Public Function HenkanR(PntPX As Double, PntPY As Double, ByRef PntNX As Double, ByRef PntNY As Double)
        'Jw_CADの任意点をPiCへの座標変換
        PntNX = (PntPX / SclI) - MvX       '座標値を変換X
        PntNY = ((PntPY * -1) / SclI) - MvY    '座標値を変換Y
    End Function

    ''' <summary>
    ''' Returns the current units-per-pixel scale through the ByRef argument; storing it into an
    ''' Integer rounds any fractional scale left by SizeChng.
    ''' </summary>
    Public Function FlgScl(ByRef SclGet As Integer)
        SclGet = SclI
    End Function

    ''' <summary>
    ''' Mag multiplies units per pixel, so Mag above 1 shrinks the drawing on screen and below 1
    ''' enlarges it; SclI 100 with Mag 1.25 becomes 125. The offsets are rebuilt from AvX/AvY and
    ''' PBX/PBY, which recenters on the bounding-box center and drops any earlier
    ''' ViewMoveX/ViewMoveY pan.
    ''' </summary>
    Public Function SizeChng(Mag As Single)
        'スケールを変更することでPiC上の表示を見た目ズームイン、ズームアウト機能を作成
        Dim ResX1 As Single
        Dim ResY1 As Single
        ' The old scale and offsets are kept because each pick point must be converted back with
        ' the values it was computed under before being projected with the new ones.
        Dim InSclI = SclI  'スケールの設定
        Dim InMvX1 = MvX 'X平行移動量の設定
        Dim InMvY1 = MvY 'Y平行移動量の設定
        SclI = InSclI * Mag           '新しいスケール設定（20.25/100）
        '設定スケールに適した状態にピクチャーボックスの表示移動を再設定
        MvX = AvX / SclI - PBX
        MvY = AvY / SclI - PBY
        Dim i As Integer
        '任意点・見え掛かり線の算出
        If PntNm IsNot Nothing Then
            For i = 0 To UBound(PntNm)
                ' Unset (0,0) entries are left at (0,0) so they stay recognisable as empty.
                If Not (PntNm(i).ptX = 0 And PntNm(i).ptY = 0) Then
                    ' Converts pixels back to Y-negated drawing units with the old scale and
                    ' offsets; the next two lines project forward with the new ones.
                    ResX1 = (PntNm(i).ptX + InMvX1) * InSclI
                    ResY1 = (PntNm(i).ptY + InMvY1) * InSclI
                    PntNm(i).ptX = ResX1 / SclI - MvX
                    PntNm(i).ptY = ResY1 / SclI - MvY
                End If
            Next
        End If

    End Function

    ''' <summary>
    ''' Dst is in drawing units and is divided by the scale, so the view shifts by Dst/SclI pixels,
    ''' and a positive Dst moves the drawing right. For example, Dst 500 at SclI 100 lowers MvX by
    ''' 5, so every vertex and pick point moves 5 pixels right.
    ''' </summary>
    Public Function ViewMoveX(Dst As Single)
        '図面の移動
        Dim ResX1 As Single
        '図面の移動
        Dim InMvX1 = MvX 'X平行移動量の設定X座標
        MvX = InMvX1 - (Dst / SclI)   'X平行移動量の設定

        Dim i As Integer
        '任意点・見え掛かり線の移動
        If PntNm IsNot Nothing Then

            For i = 0 To UBound(PntNm)
                If Not (PntNm(i).ptX = 0 And PntNm(i).ptY = 0) Then
                    ResX1 = (PntNm(i).ptX + InMvX1) * SclI
                    ' The net effect adds oldMvX - MvX, which is Dst/SclI, to the point's X; Y is
                    ' untouched.
                    PntNm(i).ptX = ResX1 / SclI - MvX
                End If
            Next
        End If

    End Function

    ''' <summary>
    ''' Same as ViewMoveX on the Y axis; a positive Dst moves the drawing down, since pixel Y grows
    ''' downward.
    ''' </summary>
    Public Function ViewMoveY(Dst As Single)
        '図面の移動
        Dim ResY1 As Single
        '図面の移動
        Dim InMvY1 = MvY 'Y平行移動量の設定Y座標
        MvY = InMvY1 - (Dst / SclI)   'Y平行移動量の設定

        Dim i As Integer
        '任意点・見え掛かり線の移動
        If PntNm IsNot Nothing Then
            For i = 0 To UBound(PntNm)
                If Not (PntNm(i).ptX = 0 And PntNm(i).ptY = 0) Then
                    ResY1 = (PntNm(i).ptY + InMvY1) * SclI
                    PntNm(i).ptY = ResY1 / SclI - MvY
                End If
            Next
        End If

    End Function

    ''' <summary>
    ''' Draws in layers into a new bitmap. It draws every stLine in black, then, only when OpnFlg is
    ''' 1, the north arrow, usage boundary and JdgPnt markers. Next come the PntNm points and the
    ''' stVolPnt closed figures, and finally the bitmap replaces the picture box image. Relies on
    ''' SclI/MvX/MvY from PositionMake or PositionMake2.
    ''' </summary>
    Public Sub LineWrite()
        'ボタンクリック時に整形済み直線をコピーしPiCにコピー
        Dim NmbrI, NmbrJ, NmbrM, NmbrN As Integer
        Dim SttX, SttY, EndX, EndY As Double
        Dim JdgX1, JdgY1, JdgX2, JdgY2 As Single
        Dim sJdgPntLbl As String = "指定点No."
        Dim sNorthLbl As String = " 真北線"
        Dim sYoutoBrdrLbl As String = " 用途境界線"

        Dim DrwMPsX1, DrwMPsY1, DrwMPsXX, DrwMPsYY As Single
        Dim sStrtLbl As String = "始点"
        Dim siClsdVol As Integer

        ' Receives the MakeArrow30B values; more than six elements would throw
        ' IndexOutOfRangeException in the copy loop.
        Dim dNorthA(5) As Double
        ' Serves as the label font size and, multiplied by SclI, as the arrow length argument
        ' converted from 12 pixels into drawing units, so it tracks the zoom.
        Dim dTT As Integer = 12

        'ビット情報を作る
        Dim canvas = New Bitmap(MyPictureBox.Width, MyPictureBox.Height)
        'ビットマップをGraphicsオブジェクトに適用
        Dim g = Graphics.FromImage(canvas)
        Dim pn As System.Drawing.Pen

        '変換済み整形線の基本描画
        For NmbrI = 0 To UBound(stLine)
            SttX = stLine(NmbrI).stPoint.ptX
            ' Y is negated before mapping exactly as in PositionMake, so the fit and the drawing
            ' agree.
            SttY = stLine(NmbrI).stPoint.ptY * -1
            EndX = stLine(NmbrI).enPoint.ptX
            EndY = stLine(NmbrI).enPoint.ptY * -1

            'ピクチャーボックス座標系への平行移動を行う
            JdgX1 = SttX
            JdgY1 = SttY
            JdgX2 = EndX
            JdgY2 = EndY

            JdgX1 = JdgX1 / SclI - MvX
            JdgY1 = JdgY1 / SclI - MvY
            JdgX2 = JdgX2 / SclI - MvX
            JdgY2 = JdgY2 / SclI - MvY

            ' A new pen per line, disposed right after drawing to release its GDI handle.
            pn = New System.Drawing.Pen(Color.Black, 1)
            g.DrawLine(pn, JdgX1, JdgY1, JdgX2, JdgY2)
            pn.Dispose()

        Next
        'ACADファイルの場合，境界線・真北線を描画
        If OpnFlg = 1 Then
            Dim dArrow() As Double
            '真北線
            SttX = stNorthACAD.stPoint.ptX
            SttY = stNorthACAD.stPoint.ptY * -1
            EndX = stNorthACAD.enPoint.ptX
            EndY = stNorthACAD.enPoint.ptY * -1
            NmbrM = 0
            ' Only elements 2 to 5 are used below, as the far ends of the two arrowhead strokes,
            ' both drawn from the line's end point; they are mapped like any other vertex.
            dArrow = MyCal.MakeArrow30B(SttX, SttY, EndX, EndY, dTT * SclI)
            For Each dVal As Double In dArrow
                dNorthA(NmbrM) = dVal
                NmbrM += 1
            Next
            DrwMPsX1 = dNorthA(2)
            DrwMPsY1 = dNorthA(3)
            DrwMPsXX = dNorthA(4)
            DrwMPsYY = dNorthA(5)
            ' And binds tighter than Or, so the arrow is skipped when either end is (0,0), which
            ' marks an unset line.
            If Not (SttX = 0 And SttY = 0 Or EndX = 0 And EndY = 0) Then  ' 両方（0,0）でない場合
                Dim pn20 As System.Drawing.Pen = New System.Drawing.Pen(Color.Red, 2)
                Dim Xdt1, Ydt1, Xdt2, Ydt2, Xdt3, Ydt3, Xdt4, Ydt4 As Single
                Dim f1 = New Font("ＭＳ Ｐゴシック", dTT)
                Xdt1 = SttX
                Ydt1 = SttY
                Xdt2 = EndX
                Ydt2 = EndY
                Xdt3 = DrwMPsX1
                Ydt3 = DrwMPsY1
                Xdt4 = DrwMPsXX
                Ydt4 = DrwMPsYY

                Xdt1 = Xdt1 / SclI - MvX
                Ydt1 = Ydt1 / SclI - MvY
                Xdt2 = Xdt2 / SclI - MvX
                Ydt2 = Ydt2 / SclI - MvY
                Xdt3 = Xdt3 / SclI - MvX
                Ydt3 = Ydt3 / SclI - MvY
                Xdt4 = Xdt4 / SclI - MvX
                Ydt4 = Ydt4 / SclI - MvY

                g.DrawLine(pn20, Xdt1, Ydt1, Xdt2, Ydt2)
                g.DrawLine(pn20, Xdt2, Ydt2, Xdt3, Ydt3)
                g.DrawLine(pn20, Xdt2, Ydt2, Xdt4, Ydt4)
                ' The label sits at the midpoint of the north line in pixel space.
                g.DrawString(sNorthLbl, f1, Brushes.Red, (Xdt1 + Xdt2) / 2, (Ydt1 + Ydt2) / 2)
                pn20.Dispose()
                f1.Dispose()
            End If
            '用途境界
            SttX = stYoutoBrdr.stPoint.ptX
            SttY = stYoutoBrdr.stPoint.ptY * -1
            EndX = stYoutoBrdr.enPoint.ptX
            EndY = stYoutoBrdr.enPoint.ptY * -1

            If Not (SttX = 0 And SttY = 0 Or EndX = 0 And EndY = 0) Then  ' 両方（0,0）でない場合

                Dim X1, Y1 As Single
                JdgX1 = SttX
                JdgY1 = SttY
                JdgX2 = EndX
                JdgY2 = EndY

                JdgX1 = JdgX1 / SclI - MvX
                JdgY1 = JdgY1 / SclI - MvY
                JdgX2 = JdgX2 / SclI - MvX
                JdgY2 = JdgY2 / SclI - MvY

                Dim pn3 = New System.Drawing.Pen(Color.Green, 2)
                Dim F3 = New Font("ＭＳ Ｐゴシック", dTT)
                g.DrawLine(pn3, JdgX1, JdgY1, JdgX2, JdgY2)
                g.DrawString(sYoutoBrdrLbl, F3, Brushes.Green, (JdgX1 + JdgX2) / 2, (JdgY1 + JdgY2) / 2)

                X1 = JdgX1
                Y1 = JdgY1
                ' Reuses the label variable for the start-point text, placed 7.5 pixels right of
                ' and 20 pixels above the boundary's start.
                sYoutoBrdrLbl = sStrtLbl
                g.DrawString(sYoutoBrdrLbl, F3, Brushes.Green, CSng(X1 + 7.5), CSng(Y1 - 20))
                pn3.Dispose()
                F3.Dispose()

            End If
            ' Each point gets a 10-pixel circle and a label numbered from 1 by array index, so
            ' skipped (0,0) entries leave gaps in the numbering.
            If Not JdgPnt Is Nothing Then
                Dim pn5 = New System.Drawing.Pen(Color.Blue, 1)
                Dim F5 = New Font("ＭＳ Ｐゴシック", dTT)
                For NmbrI = 0 To UBound(JdgPnt)
                    SttX = JdgPnt(NmbrI).ptX
                    SttY = JdgPnt(NmbrI).ptY * -1
                    If Not (SttX = 0 And SttY = 0) Then
                        JdgX1 = SttX
                        JdgY1 = SttY

                        JdgX1 = JdgX1 / SclI - MvX
                        JdgY1 = JdgY1 / SclI - MvY
                        DrwMPsX1 = 10
                        Dim sJdgPntNo = sJdgPntLbl & (NmbrI + 1).ToString
                        g.DrawEllipse(pn5, JdgX1 - (DrwMPsX1 / 2), JdgY1 - (DrwMPsX1 / 2), DrwMPsX1, DrwMPsX1)
                        g.DrawString(sJdgPntNo, F5, Brushes.Blue, CSng(JdgX1 + 7.5), CSng(JdgY1 - 20))
                    End If
                Next
                pn5.Dispose()
                F5.Dispose()
            End If
        End If
        '区画（点）
        If PntNm IsNot Nothing Then
            ' Only element 0 is tested; later entries are drawn as stored, including any at (0,0).
            If Not (PntNm(0).ptX = 0 And PntNm(0).ptY = 0) Then
                Dim pn2 = New System.Drawing.Pen(Color.Red, 1)
                Dim F2 = New Font("ＭＳ Ｐゴシック", dTT)
                For NmbrI = 0 To UBound(PntNm)  'ここで描画されます
                    Dim sPntLbl As String = "No."
                    ' Already in pixel coordinates, so no scale or offset is applied.
                    JdgX1 = PntNm(NmbrI).ptX
                    JdgY1 = PntNm(NmbrI).ptY
                    DrwMPsX1 = 10     '半径
                    Dim sPntNo = sPntLbl & (NmbrI + 1).ToString
                    g.DrawEllipse(pn2, JdgX1 - (DrwMPsX1 / 2), JdgY1 - (DrwMPsX1 / 2), DrwMPsX1, DrwMPsX1)
                    g.DrawString(sPntNo, F2, Brushes.Red, CSng(JdgX1 + 7.5), CSng(JdgY1 - 20))
                Next
                pn2.Dispose()
                F2.Dispose()
            End If

        End If


        'クローズ図形の作成 
        NmbrM = stVolPnt.GetLength(0) - 1
        ' stVolPnt is rectangular: dimension 0 indexes figures, dimension 1 vertex slots, and
        ' shorter figures are padded with (0,0), which the segment test skips.
        NmbrN = stVolPnt.GetLength(1) - 1

        For NmbrI = 0 To NmbrM  'クローズ図形の数(図形内ポイント)
            ' Collects each drawn segment's start in pixels; slots for skipped segments and the
            ' last slot stay zero when handed to FocusPnt.
            Dim ElcPnt(NmbrN) As Hairetsu.Point
            ' Starting at 1 pairs each vertex with the previous one, so a closing edge back to the
            ' first vertex is drawn only if the data repeats that vertex.
            For NmbrJ = 1 To NmbrN  '対象図形のクローズ

                ' 線1本ごとのポイント取得

                SttX = stVolPnt(NmbrI, NmbrJ - 1).ptX
                SttY = stVolPnt(NmbrI, NmbrJ - 1).ptY * -1
                EndX = stVolPnt(NmbrI, NmbrJ).ptX
                EndY = stVolPnt(NmbrI, NmbrJ).ptY * -1


                If Not (SttX = 0 And SttY = 0 Or EndX = 0 And EndY = 0) Then  ' 両方（0,0）でない場合

                    JdgX1 = SttX
                    JdgY1 = SttY
                    JdgX2 = EndX
                    JdgY2 = EndY

                    JdgX1 = JdgX1 / SclI - MvX
                    JdgY1 = JdgY1 / SclI - MvY
                    JdgX2 = JdgX2 / SclI - MvX
                    JdgY2 = JdgY2 / SclI - MvY

                    ElcPnt(NmbrJ - 1).ptX = JdgX1
                    ElcPnt(NmbrJ - 1).ptY = JdgY1

                    siClsdVol = iClsdVol(NmbrI)
                    ' Figures flagged 1 in iClsdVol draw in blue, all others in red.
                    If siClsdVol = 1 Then
                        Dim pn7 = New System.Drawing.Pen(Color.Blue, 2)
                        g.DrawLine(pn7, JdgX1, JdgY1, JdgX2, JdgY2)
                        pn7.Dispose()
                    Else
                        Dim pn6 = New System.Drawing.Pen(Color.Red, 2)
                        g.DrawLine(pn6, JdgX1, JdgY1, JdgX2, JdgY2)
                        pn6.Dispose()
                    End If


                End If
            Next
            ' The volume label is written only for figures flagged 1, at FocusPnt of the collected
            ' pixel points, shifted 25 pixels left and 8 pixels up.
            siClsdVol = iClsdVol(NmbrI)
            If siClsdVol = 1 Then
                Dim dX2, dY2 As Double
                dX2 = Module2.FocusPnt(ElcPnt).ptX
                dY2 = Module2.FocusPnt(ElcPnt).ptY
                Dim sVolNo = "Vol." & (NmbrI + 1).ToString
                Dim F2 = New Font("ＭＳ Ｐゴシック", dTT)
                g.DrawString(sVolNo, F2, Brushes.Blue, CSng(dX2 - 25), CSng(dY2 - 8))
                F2.Dispose()
            End If
        Next

        ' The previous image is disposed before being replaced so repeated redraws do not pile up
        ' bitmaps; the new canvas stays with the picture box until the next redraw.
        g.Dispose()
        If MyPictureBox.Image IsNot Nothing Then MyPictureBox.Image.Dispose()
        MyPictureBox.Image = canvas
    End Sub
    ''' <summary>
    ''' Each non-(0,0) point contributes its X plus both its base Y and raised Y (negated Y minus
    ''' dHght*1000*prp), so the fit covers the tops. Height 2.5 with prp 0.4 lifts a point 1000
    ''' units, which is upward on screen. Only SclI, MvX and MvY fields change, so a later SizeChng
    ''' recenters with values from the last PositionMake.
    ''' </summary>
    Public Sub PositionMake2(prp As Single)
        'ピクチャーボックスに合わせた図面の位置を作成
        '      444*777(原寸概算JW_CAD)
        '----------------------
        '        PictureBoxの中心が原点
        '----------------------
        '      (-8.453769472932725E-11,-777)
        '----------------------
        '原寸座標系 (-222,-4.1688652323499976E-11)
        'ピクチャーボックス座標系  0,0   'ピクチャーボックス0度時
        Dim i As Integer
        Dim j As Integer
        'X, Y座標の取得
        Dim PBX = CSng(MyPictureBox.Width / 2)
        Dim PBY = CSng(MyPictureBox.Height / 2)
        Dim XMx As Single
        Dim XMn As Single
        Dim YMx As Single
        Dim YMn As Single
        Dim ResX1, ResY1, ResZ1 As Double
        XMx = -1000000000
        YMx = -1000000000
        XMn = 1000000000
        YMn = 1000000000

        '透視図形
        Dim NmbrM, NmbrN As Integer
        'クローズ図形の作成 
        NmbrM = stCnfrmPnt.GetLength(0) - 1
        NmbrN = stCnfrmPnt.GetLength(1) - 1

        For i = 0 To NmbrM  '角度データ・・クローズ図形の数(図形内ポイント)
            For j = 0 To NmbrN

                ResX1 = (stCnfrmPnt(i, j).ptX)
                ResY1 = (stCnfrmPnt(i, j).ptY * -1)
                ' dHght is indexed with the same (i, j) as stCnfrmPnt, so it needs at least the
                ' same dimensions.
                ResZ1 = (stCnfrmPnt(i, j).ptY * -1) - (dHght(i, j) * 1000 * prp)

                'X座標の最大，最小を算出
                If Not (ResX1 = 0 And ResY1 = 0) Then

                    Dim JdgX1, JdgY1, JdgZ1 As Single
                    JdgX1 = ResX1
                    JdgY1 = ResY1
                    JdgZ1 = ResZ1

                    'X座標の最大，最小を算出
                    If XMx < JdgX1 Then XMx = JdgX1
                    If XMn > JdgX1 Then XMn = JdgX1
                    'Y座標の最大，最小を算出
                    If YMx < JdgY1 Then YMx = JdgY1
                    ' The lift is vertical only, so it widens the Y range and leaves X unchanged.
                    If YMx < JdgZ1 Then YMx = JdgZ1
                    If YMn > JdgY1 Then YMn = JdgY1
                    If YMn > JdgZ1 Then YMn = JdgZ1

                End If
            Next
        Next
        'インク座標系の中心点を求める
        Dim AvX = (XMx + XMn) / 2     '中心X
        Dim AvY = (YMx + YMn) / 2     '中心Y
        'ピクチャーボックスに適正な縮尺を求める

        Dim XAllLength = (XMx - XMn) / (PBX * 2) '最大縮尺X
        Dim YAllLength = (YMx - YMn) / (PBY * 2) '最大縮尺Y
        If XAllLength > YAllLength Then
            SclI = XAllLength 'スケール設定
        Else
            SclI = YAllLength     'スケール設定
        End If
        ' Same 20% margin and snap-up ladder as PositionMake, so the two views share scale steps.
        SclI = SclI * 1.2  '余裕を設定
        '程よい感じのスケールの設定
        If SclI < 30 Then
            SclI = 30
        ElseIf SclI < 40 Then
            SclI = 40
        ElseIf SclI < 50 Then
            SclI = 50
        ElseIf SclI < 75 Then
            SclI = 75
        ElseIf SclI < 100 Then
            SclI = 100
        ElseIf SclI < 150 Then
            SclI = 150
        ElseIf SclI < 200 Then
            SclI = 200
        ElseIf SclI < 300 Then
            SclI = 300
        ElseIf SclI < 400 Then
            SclI = 400
        ElseIf SclI < 500 Then
            SclI = 500
        ElseIf SclI < 600 Then
            SclI = 600
        ElseIf SclI < 700 Then
            SclI = 700
        ElseIf SclI < 800 Then
            SclI = 800
        Else
            SclI = 1000
        End If
        'ピクチャーボックスに適正な平行移動量を求める
        MvX = AvX / SclI - PBX   'インクX座標系をPiC座標系へ変換
        MvY = AvY / SclI - PBY   'インクY座標系をPiC座標系へ変換
    End Sub
    ''' <summary>
    ''' For each figure, vertex 0 gets a vertical riser from its base to its raised point. Each
    ''' later vertex adds the base edge, the top edge and the riser at that vertex, forming a
    ''' wall-like view. prp must match the PositionMake2 call for the raised points to fit the box.
    ''' </summary>
    Public Sub LineWrite2(prp As Single)
        'ボタンクリック時に整形済み直線をコピーしPiCにコピー
        'ビット情報を作る
        Dim canvas = New Bitmap(MyPictureBox.Width, MyPictureBox.Height)
        'ビットマップをGraphicsオブジェクトに適用
        Dim g = Graphics.FromImage(canvas)


        Dim i As Integer
        Dim j As Integer

        Dim NmbrM, NmbrN As Integer
        'クローズ図形の作成 
        NmbrM = stCnfrmPnt.GetLength(0) - 1
        NmbrN = stCnfrmPnt.GetLength(1) - 1

        For i = 0 To NmbrM  '角度データ・・クローズ図形の数(図形内ポイント)
            For j = 0 To NmbrN
                ' Vertex 0 has no previous vertex, so the else branch draws only its riser.
                If Not j = 0 Then
                    '始点・終点の座標を取る 
                    Dim ResX1, ResY1, ResX2, ResY2, ResX3, ResY3, ResX4, ResY4 As Double
                    ResX1 = stCnfrmPnt(i, j - 1).ptX
                    ResY1 = stCnfrmPnt(i, j - 1).ptY * -1
                    ResX2 = stCnfrmPnt(i, j).ptX
                    ResY2 = stCnfrmPnt(i, j).ptY * -1
                    ResX3 = stCnfrmPnt(i, j - 1).ptX
                    ResY3 = stCnfrmPnt(i, j - 1).ptY * -1 - (dHght(i, j - 1) * 1000 * prp)
                    ResX4 = stCnfrmPnt(i, j).ptX
                    ResY4 = stCnfrmPnt(i, j).ptY * -1 - (dHght(i, j) * 1000 * prp)

                    ' A segment is skipped when either base end is (0,0), the padding marker;
                    ' raised ends are not tested.
                    If Not (ResX1 = 0 And ResY1 = 0 Or ResX2 = 0 And ResY2 = 0) Then

                        Dim JdgX1, JdgY1, JdgX2, JdgY2, JdgX3, JdgY3, JdgX4, JdgY4 As Single
                        JdgX1 = ResX1
                        JdgY1 = ResY1
                        JdgX2 = ResX2
                        JdgY2 = ResY2
                        JdgX3 = ResX3
                        JdgY3 = ResY3
                        JdgX4 = ResX4
                        JdgY4 = ResY4
                        ' A zero height at either vertex takes the figure's first-vertex height for
                        ' its raised end.
                        If dHght(i, j - 1) = 0 Then
                            ResY3 = stCnfrmPnt(i, j - 1).ptY * -1 - (dHght(i, 0) * 1000 * prp)
                            JdgY3 = ResY3
                        End If
                        If dHght(i, j) = 0 Then
                            ResX4 = stCnfrmPnt(i, j).ptX
                            ResY4 = stCnfrmPnt(i, j).ptY * -1 - (dHght(i, 0) * 1000 * prp)
                            JdgX4 = ResX4
                            JdgY4 = ResY4
                        End If
                        ' All eight values get the same scale and offset so base and raised lines
                        ' stay aligned.
                        JdgX1 = JdgX1 / SclI - MvX
                        JdgY1 = JdgY1 / SclI - MvY
                        JdgX2 = JdgX2 / SclI - MvX
                        JdgY2 = JdgY2 / SclI - MvY
                        JdgX3 = JdgX3 / SclI - MvX
                        JdgY3 = JdgY3 / SclI - MvY
                        JdgX4 = JdgX4 / SclI - MvX
                        JdgY4 = JdgY4 / SclI - MvY

                        Dim pn As System.Drawing.Pen = New System.Drawing.Pen(Color.Black, 1)
                        g.DrawLine(pn, JdgX1, JdgY1, JdgX2, JdgY2)
                        g.DrawLine(pn, JdgX3, JdgY3, JdgX4, JdgY4)
                        ' Only the riser at vertex j is drawn here; the one at j-1 came from the
                        ' previous iteration or the vertex 0 branch.
                        g.DrawLine(pn, JdgX2, JdgY2, JdgX4, JdgY4)
                        pn.Dispose()
                    End If

                Else
                    '始点・終点の座標を取る 
                    Dim ResX1, ResY1, ResX2, ResY2 As Double
                    ResX1 = stCnfrmPnt(i, j).ptX
                    ResY1 = stCnfrmPnt(i, j).ptY * -1
                    ResX2 = stCnfrmPnt(i, j).ptX
                    ' This branch applies no zero-height substitution, so a zero first height
                    ' gives a zero-length riser.
                    ResY2 = stCnfrmPnt(i, j).ptY * -1 - (dHght(i, j) * 1000 * prp)
                    If Not (ResX1 = 0 And ResY1 = 0) Then

                        Dim JdgX1, JdgY1, JdgX2, JdgY2 As Single
                        JdgX1 = ResX1
                        JdgY1 = ResY1
                        JdgX2 = ResX2
                        JdgY2 = ResY2

                        JdgX1 = JdgX1 / SclI - MvX

                        JdgY1 = JdgY1 / SclI - MvY

                        JdgX2 = JdgX2 / SclI - MvX

                        JdgY2 = JdgY2 / SclI - MvY

                        Dim pn As System.Drawing.Pen = New System.Drawing.Pen(Color.Black, 1)
                        g.DrawLine(pn, JdgX1, JdgY1, JdgX2, JdgY2)
                        pn.Dispose()

                    End If
                End If
            Next

        Next

        ' Same disposal order as LineWrite: release the Graphics, dispose the old image, then
        ' assign the new canvas.
        g.Dispose()
        If MyPictureBox.Image IsNot Nothing Then MyPictureBox.Image.Dispose()
        MyPictureBox.Image = canvas

    End Sub
End Class
