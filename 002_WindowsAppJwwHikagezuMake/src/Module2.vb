''' <summary>
''' Geometry helpers: point-on-segment tests, a segment crossing test, point-in-polygon by ray
''' casting, polygon area by the shoelace sum, solar altitude and direction formulas, and routines
''' that remove one element from 1-D or 2-D arrays. Shapes are arrays of Point (ptX, ptY) or of Line
''' (stPoint, enPoint), and FocusPnt, JdgDrawLine and ChckLine treat zero coordinates as unused
''' slots. JdgDrawLine reads the shared stVolPnt grid and stYoutoBrdr line. ChckLine writes its
''' offset outline to the shared lnLst, so lnLst holds that result only after ChckLine has run.
''' Distance, foot-point and intersection steps are handed to MyCal.
''' </summary>
Module Module2


    '線分上に点があるか判断する
    Public Function JdgLineSegPoint(ByVal pX1 As Double, ByVal pY1 As Double,
                                            ByVal X1 As Double, ByVal Y1 As Double,
                                            ByVal X2 As Double, ByVal Y2 As Double) As Boolean
        ' A segment whose ends are within 0.0001 of each other in both X and Y has no usable
        ' direction, so it never contains a point.
        If Math.Abs(X2 - X1) < 0.0001 And Math.Abs(Y2 - Y1) < 0.0001 Then
            JdgLineSegPoint = False
        Else
            JdgLineSegPoint = False
            Dim LineLegth As Double
            Dim EndLegth1 As Double
            Dim EndLegth2 As Double
            LineLegth = Math.Sqrt((X1 - X2) ^ 2 + (Y1 - Y2) ^ 2)
            EndLegth1 = Math.Sqrt((X1 - pX1) ^ 2 + (Y1 - pY1) ^ 2)
            EndLegth2 = Math.Sqrt((X2 - pX1) ^ 2 + (Y2 - pY1) ^ 2)
            ' The value from MyCal.LineSegDst must be under 0.01, and the point must be more than
            ' 0.01 nearer than the full length to each end, which excludes the end zones. For
            ' (0,0)-(10,0), point (5,0) gives 5 < 9.99 twice, so True; point (10,0) gives
            ' EndLegth1 = 10, not below 9.99, so False.
            If MyCal.LineSegDst(pX1, pY1, X1, Y1, X2, Y2) < 0.01 And EndLegth1 < LineLegth - 0.01 And EndLegth2 < LineLegth - 0.01 Then
                JdgLineSegPoint = True
            End If
        End If
    End Function

    '線分上に点があるか判断する
    Public Function JdgLineSegPoint2D(ByVal pX1 As Double, ByVal pY1 As Double,
                                            ByVal X1 As Double, ByVal Y1 As Double,
                                            ByVal X2 As Double, ByVal Y2 As Double) As Boolean
        ' Same test as JdgLineSegPoint with tighter limits; a segment counts as degenerate only
        ' below 0.000001.
        If Math.Abs(X2 - X1) < 0.000001 And Math.Abs(Y2 - Y1) < 0.000001 Then
            JdgLineSegPoint2D = False
        Else
            JdgLineSegPoint2D = False
            Dim LineLegth As Double
            Dim EndLegth1 As Double
            Dim EndLegth2 As Double
            LineLegth = Math.Sqrt((X1 - X2) ^ 2 + (Y1 - Y2) ^ 2)
            EndLegth1 = Math.Sqrt((X1 - pX1) ^ 2 + (Y1 - pY1) ^ 2)
            EndLegth2 = Math.Sqrt((X2 - pX1) ^ 2 + (Y2 - pY1) ^ 2)
            ' Distance limit 0.000001 and an end margin of 0.0001, so the point must sit
            ' practically on the segment but may come closer to the ends than JdgLineSegPoint
            ' allows.
            If MyCal.LineSegDst(pX1, pY1, X1, Y1, X2, Y2) < 0.000001 And EndLegth1 < LineLegth - 0.0001 And EndLegth2 < LineLegth - 0.0001 Then
                JdgLineSegPoint2D = True
            End If
        End If
    End Function

    '線分上に点があるか判断する(JdgLineSegPointの反転以外)
    Public Function JdgLineSegPointD(ByVal pX1 As Double, ByVal pY1 As Double,
                                            ByVal X1 As Double, ByVal Y1 As Double,
                                            ByVal X2 As Double, ByVal Y2 As Double) As Boolean
        If Math.Abs(X2 - X1) < 0.000001 And Math.Abs(Y2 - Y1) < 0.000001 Then
            JdgLineSegPointD = False
        Else
            JdgLineSegPointD = False
            Dim LineLegth As Double
            Dim EndLegth1 As Double
            Dim EndLegth2 As Double
            LineLegth = Math.Sqrt((X1 - X2) ^ 2 + (Y1 - Y2) ^ 2)
            EndLegth1 = Math.Sqrt((X1 - pX1) ^ 2 + (Y1 - pY1) ^ 2)
            EndLegth2 = Math.Sqrt((X2 - pX1) ^ 2 + (Y2 - pY1) ^ 2)
            ' Unlike the two functions above, both end distances may reach the length plus 0.0001,
            ' so the endpoints themselves count. For (0,0)-(10,0), point (10,0) gives 10 <=
            ' 10.0001 and 0 <= 10.0001, so True.
            If MyCal.LineSegDst(pX1, pY1, X1, Y1, X2, Y2) < 0.000001 And EndLegth1 <= LineLegth + 0.0001 And EndLegth2 <= LineLegth + 0.0001 Then
                JdgLineSegPointD = True
            End If
        End If
    End Function

    '中心点を見つける
    Public Function FocusPnt(ByVal stPolyline() As Point) As Point
        ' Averages the points of the array into a centre; UBound gives the last index, so elements
        ' 0 through it are visited.
        Dim Ptcnt As Integer = UBound(stPolyline, 1)
        Dim i As Integer
        Dim WorkX As Double = 0
        Dim WorkY As Double = 0
        Dim Cnt As Integer = 0
        For i = 0 To Ptcnt
            ' Points with a zero X or a zero Y are skipped as unused slots and not counted. For
            ' (2,4), (4,8), (0,0) the sum (6,12) is divided by 2, giving (3,6).
            If stPolyline(i).ptX <> 0 And stPolyline(i).ptY <> 0 Then
                WorkX = WorkX + stPolyline(i).ptX
                WorkY = WorkY + stPolyline(i).ptY
                Cnt = Cnt + 1
            End If
        Next
        ' With no counted point the division is skipped and the returned Point keeps its default
        ' field values.
        If Cnt > 0 Then
            FocusPnt.ptX = WorkX / Cnt
            FocusPnt.ptY = WorkY / Cnt
        End If
    End Function

    ''' <summary>
    ''' Returns a copy of sList without index k, moving later items down by one. For
    ''' {"a","b","c","d"} and k = 1 the result is {"a","c","d"}.
    ''' </summary>
    Public Function ListDeleat(ByVal sList() As String, ByVal k As Integer) As String()

        Dim Cnt As Integer = UBound(sList, 1)
        ReDim ListDeleat(Cnt)
        ' Rslt refers to the same array as the return value, so writes through Rslt fill the
        ' result that ReDim Preserve trims afterwards.
        Dim Rslt() As String = ListDeleat
        Dim i As Integer
        Dim j As Integer
        ' A one-element array, or an empty one with UBound -1, is returned as it is, so its only
        ' item is never removed.
        If Cnt > 0 Then
            j = 0
            For i = 0 To Cnt
                If i <> k Then
                    Rslt(j) = sList(i)
                    j = j + 1
                End If
            Next
            ' j counts the copied items; if k lies outside 0..Cnt nothing is skipped and all Cnt +
            ' 1 items are kept.
            ReDim Preserve ListDeleat(j - 1)
        Else
            ListDeleat = sList
        End If
    End Function

    ''' <summary>
    ''' Integer counterpart of ListDeleat: items after index k move down one place within an array
    ''' of the input length.
    ''' </summary>
    Public Function ListDeleatInt(ByVal sList() As Integer, ByVal k As Integer) As Integer()

        Dim Cnt As Integer = UBound(sList, 1)
        ReDim ListDeleatInt(Cnt)
        Dim Rslt() As Integer = ListDeleatInt
        Dim i As Integer
        Dim j As Integer
        ' Arrays with one element or none are returned unchanged.
        If Cnt > 0 Then
            j = 0
            For i = 0 To Cnt
                If i <> k Then
                    Rslt(j) = sList(i)
                    j = j + 1
                End If
            Next
        Else
            ListDeleatInt = sList
        End If
    End Function

    ''' <summary>
    ''' Point counterpart of ListDeleat: the result drops element k and is trimmed to the number of
    ''' copied items.
    ''' </summary>
    Public Function ArrayDeleat(ByVal stArray() As Point, ByVal k As Integer) As Point()

        Dim Cnt As Integer = UBound(stArray, 1)
        ReDim ArrayDeleat(Cnt)
        Dim Rslt() As Point = ArrayDeleat
        Dim i As Integer
        Dim j As Integer
        If Cnt > 0 Then
            j = 0
            For i = 0 To Cnt
                If i <> k Then
                    Rslt(j) = stArray(i)
                    j = j + 1
                End If
            Next
            ReDim Preserve ArrayDeleat(j - 1)
        Else
            ArrayDeleat = stArray
        End If
    End Function

    ''' <summary>
    ''' Removes column k from row W only, moving that row's later values left; other rows are copied
    ''' as they are and the shape is kept, so the last slot of row W stays 0. For row W = {5,6,7,8}
    ''' and k = 1 the row becomes {5,7,8,0}.
    ''' </summary>
    Public Function ArrayDeleatD(ByVal dArray(,) As Double, ByVal W As Integer, ByVal k As Integer) As Double(,)

        Dim Cnt1 As Integer = dArray.GetLength(0) - 1
        Dim Cnt2 As Integer = dArray.GetLength(1) - 1
        ReDim ArrayDeleatD(Cnt1, Cnt2)
        Dim Rslt(,) As Double = ArrayDeleatD
        Dim i As Integer
        Dim ii As Integer
        Dim j As Integer
        ' With a single column nothing is removed and dArray itself is returned.
        If Cnt2 > 0 Then
            For i = 0 To Cnt1
                If i = W Then
                    ii = 0
                    For j = 0 To Cnt2
                        If j <> k Then
                            Rslt(i, ii) = dArray(i, j)
                            ii = ii + 1
                        End If
                    Next
                Else
                    For j = 0 To Cnt2
                        Rslt(i, j) = dArray(i, j)
                    Next
                End If
            Next
        Else
            ArrayDeleatD = dArray
        End If
    End Function

    ''' <summary>
    ''' Point version of ArrayDeleatD, copying ptX and ptY field by field; the freed last slot of
    ''' row W is left at its default value.
    ''' </summary>
    Public Function ArrayDeleatSt(ByVal dArray(,) As Point, ByVal W As Integer, ByVal k As Integer) As Point(,)

        Dim Cnt1 As Integer = dArray.GetLength(0) - 1
        Dim Cnt2 As Integer = dArray.GetLength(1) - 1
        ReDim ArrayDeleatSt(Cnt1, Cnt2)
        Dim Rslt(,) As Point = ArrayDeleatSt
        Dim i As Integer
        Dim ii As Integer
        Dim j As Integer
        If Cnt2 > 0 Then
            For i = 0 To Cnt1
                If i = W Then
                    ii = 0
                    For j = 0 To Cnt2
                        If j <> k Then
                            Rslt(i, ii).ptX = dArray(i, j).ptX
                            Rslt(i, ii).ptY = dArray(i, j).ptY
                            ii = ii + 1
                        End If
                    Next
                Else
                    For j = 0 To Cnt2
                        Rslt(i, j).ptX = dArray(i, j).ptX
                        Rslt(i, j).ptY = dArray(i, j).ptY
                    Next
                End If
            Next
        Else
            ArrayDeleatSt = dArray
        End If
    End Function

    ''' <summary>
    ''' Removes row k, moving each later row up one; the last row of the result stays 0. For rows
    ''' r0, r1, r2 and k = 0 the result is r1, r2, then a zero row.
    ''' </summary>
    Public Function Array2DimDeleatD(ByVal dArray(,) As Double, ByVal k As Integer) As Double(,)

        Dim Cnt1 As Integer = dArray.GetLength(0) - 1
        Dim Cnt2 As Integer = dArray.GetLength(1) - 1
        ReDim Array2DimDeleatD(Cnt1, Cnt2)
        Dim Rslt(,) As Double = Array2DimDeleatD
        Dim i As Integer
        Dim ii As Integer
        Dim j As Integer
        ' A single-row array is returned unchanged.
        If Cnt1 > 0 Then
            ii = 0
            For i = 0 To Cnt1
                If i <> k Then
                    For j = 0 To Cnt2
                        Rslt(ii, j) = dArray(i, j)
                    Next
                    ' ii advances only for kept rows, so it is the destination row index.
                    ii = ii + 1
                End If
            Next
        Else
            Array2DimDeleatD = dArray
        End If
    End Function

    ''' <summary>
    ''' Point version of Array2DimDeleatD; the last row is left at default Point values and a
    ''' single-row array is returned unchanged.
    ''' </summary>
    Public Function Array2DimDeleatSt(ByVal dArray(,) As Point, ByVal k As Integer) As Point(,)

        Dim Cnt1 As Integer = dArray.GetLength(0) - 1
        Dim Cnt2 As Integer = dArray.GetLength(1) - 1
        ReDim Array2DimDeleatSt(Cnt1, Cnt2)
        Dim Rslt(,) As Point = Array2DimDeleatSt
        Dim i As Integer
        Dim ii As Integer
        Dim j As Integer
        If Cnt1 > 0 Then
            ii = 0
            For i = 0 To Cnt1
                If i <> k Then
                    For j = 0 To Cnt2
                        Rslt(ii, j).ptX = dArray(i, j).ptX
                        Rslt(ii, j).ptY = dArray(i, j).ptY
                    Next
                    ii = ii + 1
                End If
            Next
        Else
            Array2DimDeleatSt = dArray
        End If
    End Function

    '高度を求める
    Public Function SunHghtMake(ByVal Y As Double, ByVal D As Double,
        ByVal t As Double) As Double
        ' Standard solar-altitude expression sin Y·sin D + cos Y·cos D·cos t, passed to
        ' MyCal.GetAsin; Y, D and t are angles in radians, as Math.Sin and Math.Cos expect.
        SunHghtMake = MyCal.GetAsin(Math.Sin(Y) * Math.Sin(D) + Math.Cos(Y) * Math.Cos(D) * Math.Cos(t))
    End Function

    '影の方位を出す関数
    Public Function SunPstnMake(ByVal H As Double, ByVal D As Double,
        ByVal t As Double, ByVal Z As Double) As Double
        ' 4·atan(1) equals π.
        Dim Pai As Double = Math.Atan(1) * 4
        ' Evaluated left to right as ((sin H·sin Z − sin D) / cos H)·cos D; its sign picks the
        ' half of the circle. Arcsine only yields angles from −π/2 to π/2, so a negative sign
        ' mirrors the angle to π minus the arcsine: an arcsine of 0.5 becomes about 2.64.
        If (Math.Sin(H) * Math.Sin(Z) - Math.Sin(D)) / Math.Cos(H) * Math.Cos(D) < 0 Then
            SunPstnMake = Pai - MyCal.GetAsin(Math.Cos(D) * Math.Sin(t) / (Math.Cos(H)))
        Else
            ' A non-negative test keeps the arcsine of cos D·sin t / cos H directly.
            SunPstnMake = MyCal.GetAsin(Math.Cos(D) * Math.Sin(t) / (Math.Cos(H)))
        End If

    End Function


    '交点があるかを判断する
    Public Function JdgLineIntSec(ByVal X1 As Double, ByVal Y1 As Double,
                                    ByVal X2 As Double, ByVal Y2 As Double,
                                    ByVal X3 As Double, ByVal Y3 As Double,
                                    ByVal X4 As Double, ByVal Y4 As Double) As Boolean
        ' Tests whether segment (X1,Y1)-(X2,Y2) crosses segment (X3,Y3)-(X4,Y4).
        JdgLineIntSec = False
        ' In VB And binds tighter than Or, so the call is rejected when either segment has both
        ' coordinate differences under 0.0001.
        If Math.Abs(X2 - X1) < 0.0001 And Math.Abs(Y2 - Y1) < 0.0001 Or
           Math.Abs(X4 - X3) < 0.0001 And Math.Abs(Y4 - Y3) < 0.0001 Then
            JdgLineIntSec = False
            Exit Function
        End If

        ' The cross product of the two direction vectors is the shared denominator of S and T;
        ' below 0.0001 the segments are treated as parallel and never crossing, even when they
        ' overlap.
        If Math.Abs((X2 - X1) * (Y4 - Y3) - (Y2 - Y1) * (X4 - X3)) < 0.0001 Then
            JdgLineIntSec = False
            Exit Function
        Else

            Dim S As Double
            Dim T As Double
            ' S is the fraction along the first segment and T the fraction along the second at
            ' which the two lines meet. For (0,0)-(2,0) and (1,-1)-(1,1): denominator 2·2 − 0·0 =
            ' 4, S = (2·1 − 0·(−1))/4 = 0.5, T = (0·1 − 2·(−1))/4 = 0.5, so True.
            S = ((Y4 - Y3) * (X3 - X1) - (X4 - X3) * (Y3 - Y1)) / ((X2 - X1) * (Y4 - Y3) - (Y2 - Y1) * (X4 - X3))
            T = ((Y2 - Y1) * (X3 - X1) - (X2 - X1) * (Y3 - Y1)) / ((X2 - X1) * (Y4 - Y3) - (Y2 - Y1) * (X4 - X3))
            ' Both fractions must lie strictly inside 0..1 with a 1e-8 margin, so segments that
            ' only touch at an end or meet at a shared vertex do not count.
            If (0.00000001 < S And S < 0.99999999) And (0.00000001 < T And T < 0.99999999) Then
                JdgLineIntSec = True
            End If
        End If

    End Function

    '線を周囲にあわせる
    Public Function JdgDrawLine(ByVal StLine As Line) As Boolean
        ' Decides whether StLine is drawn: False only when both of its ends lie within 500 of the
        ' outlines in stVolPnt or of stYoutoBrdr, True otherwise.
        Dim i As Integer
        Dim j As Integer
        Dim Cnt1 As Integer
        Dim Cnt2 As Integer
        Dim stX As Double
        Dim stY As Double
        Dim enX As Double
        Dim enY As Double
        Dim LX1 As Double
        Dim LY1 As Double
        Dim LX2 As Double
        Dim LY2 As Double
        Dim enFlg As Integer
        Dim stFlg As Integer
        Dim EndLegth1 As Double
        Dim EndLegth2 As Double
        Dim StDnstX As Double
        Dim StDnstY As Double
        Dim EnDnstX As Double
        Dim EnDnstY As Double
        Dim ChckRnge As Single

        ' One proximity limit for both ends and for both the outline and border checks.
        ChckRnge = 500

        stX = StLine.stPoint.ptX
        stY = StLine.stPoint.ptY
        enX = StLine.enPoint.ptX
        enY = StLine.enPoint.ptY

        ' stVolPnt holds one polyline per row; a ptX of 0 ends the list of rows, and within a row
        ' it ends the list of points.
        Cnt1 = stVolPnt.GetLength(0) - 1
        Cnt2 = stVolPnt.GetLength(1) - 1
        ' enFlg records a hit for the start point and stFlg a hit for the end point; once set they
        ' stay 1, so the two ends may match different segments.
        enFlg = 0
        stFlg = 0
        For i = 0 To Cnt1
            If stVolPnt(i, 0).ptX = 0 Then Exit For

            For j = 0 To Cnt2 - 1
                If stVolPnt(i, j).ptX = 0 Or stVolPnt(i, j + 1).ptX = 0 Then Exit For
                LX1 = stVolPnt(i, j).ptX
                LY1 = stVolPnt(i, j).ptY
                LX2 = stVolPnt(i, j + 1).ptX
                LY2 = stVolPnt(i, j + 1).ptY

                ' The foot of the perpendicular from each end to the current segment comes from
                ' MyCal.NormalPntToSegLineC.
                StDnstX = MyCal.NormalPntToSegLineC(stX, stY, LX1, LY1, LX2, LY2).ptX
                StDnstY = MyCal.NormalPntToSegLineC(stX, stY, LX1, LY1, LX2, LY2).ptY
                EnDnstX = MyCal.NormalPntToSegLineC(enX, enY, LX1, LY1, LX2, LY2).ptX
                EnDnstY = MyCal.NormalPntToSegLineC(enX, enY, LX1, LY1, LX2, LY2).ptY


                EndLegth1 = MyCal.LineSegDst(stX, stY, LX1, LY1, LX2, LY2)
                EndLegth2 = MyCal.LineSegDst(enX, enY, LX1, LY1, LX2, LY2)

                ' An end counts as near when its foot falls inside the segment away from its ends
                ' (JdgLineSegPoint) and its distance is under 500, so an end whose nearest point
                ' is a vertex is not caught here.
                If JdgLineSegPoint(StDnstX, StDnstY, LX1, LY1, LX2, LY2) And EndLegth1 < ChckRnge Then
                    enFlg = 1
                End If
                If JdgLineSegPoint(EnDnstX, EnDnstY, LX1, LY1, LX2, LY2) And EndLegth2 < ChckRnge Then
                    stFlg = 1
                End If
            Next

        Next

        ' The border line is consulted only while at least one end is still unmatched.
        If enFlg = 0 Or stFlg = 0 Then
            ' A start ptX of 0 means no border line is set, and the line is drawn.
            If stYoutoBrdr.stPoint.ptX <> 0 Then
                LX1 = stYoutoBrdr.stPoint.ptX
                LY1 = stYoutoBrdr.stPoint.ptY
                LX2 = stYoutoBrdr.enPoint.ptX
                LY2 = stYoutoBrdr.enPoint.ptY
                EndLegth1 = MyCal.LineSegDst(stX, stY, LX1, LY1, LX2, LY2)
                EndLegth2 = MyCal.LineSegDst(enX, enY, LX1, LY1, LX2, LY2)
                ' Only distance is checked here, without the foot test used for the outlines.
                If EndLegth1 < ChckRnge Then enFlg = 1
                If EndLegth2 < ChckRnge Then stFlg = 1
                ' One end still unmatched after the border check means the line is drawn.
                If enFlg = 0 Or stFlg = 0 Then
                    JdgDrawLine = True
                Else
                    JdgDrawLine = False
                End If
            Else
                JdgDrawLine = True
            End If
        Else
            JdgDrawLine = False
        End If

    End Function

    '線が繋がっているか結合していく
    Public Function ChckLine(ByVal stChckLine() As Line) As Boolean
        '-------------------------------------------------------------------------------------
        'ChckLine:線が繋がっているか結合していく
        '返り値:True
        '引き数:stChckLine : 繋ぎ部分の構造体変数
        '-------------------------------------------------------------------------------------

        Dim i As Integer
        ' Moves every edge of a closed outline 1000 to the right with MyCal.VecParaMoveRight,
        ' joins consecutive moved edges into CutLine1, stores it in the shared lnLst, and returns
        ' True when that outline encloses a nonzero area smaller than the input's. Edges are taken
        ' in order, and the last is joined back to the first.
        Dim j As Integer

        Dim RightX As Single
        Dim FrstMovX1 As Double
        Dim FrstMovY1 As Double
        Dim FrstMovX2 As Double
        Dim FrstMovY2 As Double
        Dim WStPntX As Double
        Dim WStPntY As Double
        Dim WEnPntX As Double
        Dim WEnPntY As Double
        Dim ParaWStPntX As Double
        Dim ParaWStPntY As Double
        Dim ParaWEnPntX As Double
        Dim ParaWEnPntY As Double
        Dim kousouX1 As Double
        Dim kousouY1 As Double
        Dim kousouX2 As Double
        Dim kousouY2 As Double
        Dim ParaWork() As Double
        Dim ParaWork2() As Double
        Dim CutLine1() As Line
        Dim CutLine2() As Line
        Dim NewstCnt As Integer
        Dim CutNewCntA() As Integer
        Dim WorkCnt As Integer
        Dim WorkCntA As Integer


        Dim AreaA As Double
        Dim AreaB As Double

        ' Offset distance, set again to the same value for each edge.
        RightX = 1000

        ' i is the number of edges; CutLine1 and CutLine2 get 2·i slots so each junction can add
        ' one bridging edge.
        i = UBound(stChckLine) + 1

        ReDim CutLine1(i * 2 - 1)
        ReDim CutLine2(i * 2 - 1)
        ReDim CutNewCntA(i - 1)
        ReDim ParaWork(3)
        ReDim ParaWork2(3)


        ' Input area scaled down by 1,000,000; the result gets the same scaling so the two can be
        ' compared.
        AreaA = Math.Abs(AreaCal(stChckLine) / 1000000)

        i = UBound(stChckLine) + 1
        ReDim CutLine1(i * 2 - 1)
        ReDim CutLine2(i * 2 - 1)
        ReDim CutNewCntA(i - 1)

        Dim Para As Object
        Dim newCnt As Integer
        Dim ParaMove1() As Double
        ReDim ParaWork(3)
        ReDim ParaWork2(3)
        ' j runs 1..i as a 1-based edge number, so edge j is stChckLine(j − 1) and the following
        ' edge is stChckLine(j).
        For j = 1 To i

            WStPntX = stChckLine(j - 1).stPoint.ptX
            WStPntY = stChckLine(j - 1).stPoint.ptY
            WEnPntX = stChckLine(j - 1).enPoint.ptX
            WEnPntY = stChckLine(j - 1).enPoint.ptY

            RightX = 1000
            newCnt = 0
            ' VecParaMoveRight returns four values, copied in order into ParaWork as the moved
            ' start X, start Y, end X and end Y.
            ParaMove1 = MyCal.VecParaMoveRight(WStPntX, WStPntY, WEnPntX, WEnPntY, RightX)
            For Each Para In ParaMove1
                ParaWork(newCnt) = Para
                newCnt = newCnt + 1
            Next

            FrstMovX1 = ParaWork(0)
            FrstMovY1 = ParaWork(1)
            FrstMovX2 = ParaWork(2)
            FrstMovY2 = ParaWork(3)

            ' Each edge except the last is joined to the following edge; the last is joined to
            ' edge 0 in the ElseIf branch.
            If j <> i Then
                ParaWStPntX = stChckLine(j - 1 + 1).stPoint.ptX
                ParaWStPntY = stChckLine(j - 1 + 1).stPoint.ptY
                ParaWEnPntX = stChckLine(j - 1 + 1).enPoint.ptX
                ParaWEnPntY = stChckLine(j - 1 + 1).enPoint.ptY

                newCnt = 0
                ParaWork = New Double(3) {}
                ParaMove1 = MyCal.VecParaMoveRight(ParaWStPntX, ParaWStPntY, ParaWEnPntX, ParaWEnPntY, RightX)

                For Each Para In ParaMove1
                    ParaWork(newCnt) = Para
                    newCnt = newCnt + 1
                Next
                kousouX1 = ParaWork(0)
                kousouY1 = ParaWork(1)
                kousouX2 = ParaWork(2)
                kousouY2 = ParaWork(3)
                WorkCnt = 0

                ' The junction is made at the crossing when MyCal.JdgLineIntSec2 reports one, or
                ' when the CutNewCntA values of the two edges are alike (both 1 or both not 1),
                ' since And binds tighter than Or.
                If MyCal.JdgLineIntSec2(FrstMovX1, FrstMovY1, FrstMovX2, FrstMovY2, kousouX1, kousouY1, kousouX2, kousouY2) Or
                Not (CutNewCntA(j - 1) = 1) And Not (CutNewCntA(j - 1 + 1) = 1) Or CutNewCntA(j - 1) = 1 And CutNewCntA(j - 1 + 1) = 1 Then

                    ' MyCal.LineIntSec yields the crossing; its first two values are used as X and
                    ' Y.
                    For Each Para In MyCal.LineIntSec(FrstMovX1, FrstMovY1, FrstMovX2, FrstMovY2, kousouX1, kousouY1, kousouX2, kousouY2)
                        ParaWork2(WorkCnt) = Para
                        WorkCnt = WorkCnt + 1
                    Next

                    ' The crossing ends this moved edge and starts the next, so consecutive
                    ' CutLine1 entries share it; WorkCntA shifts indexes by the number of bridging
                    ' edges added so far.
                    CutLine1(j - 1 + WorkCntA).enPoint.ptX = ParaWork2(0)
                    CutLine1(j - 1 + WorkCntA).enPoint.ptY = ParaWork2(1)

                    CutLine1(j - 1 + 1 + WorkCntA).stPoint.ptX = ParaWork2(0)
                    CutLine1(j - 1 + 1 + WorkCntA).stPoint.ptY = ParaWork2(1)


                    ' CutLine2 keeps the unmoved edge at the same index.
                    CutLine2(j - 1 + WorkCntA).stPoint.ptX = WStPntX
                    CutLine2(j - 1 + WorkCntA).stPoint.ptY = WStPntY

                    CutLine2(j - 1 + WorkCntA).enPoint.ptX = WEnPntX
                    CutLine2(j - 1 + WorkCntA).enPoint.ptY = WEnPntY

                Else


                    ' Otherwise both moved edges are kept as they are and a bridging edge from
                    ' this one's end to the next one's start is placed between them, taking one
                    ' extra slot.
                    CutLine1(j - 1 + WorkCntA).enPoint.ptX = FrstMovX2
                    CutLine1(j - 1 + WorkCntA).enPoint.ptY = FrstMovY2

                    CutLine1(j - 1 + 1 + WorkCntA).stPoint.ptX = FrstMovX2
                    CutLine1(j - 1 + 1 + WorkCntA).stPoint.ptY = FrstMovY2
                    CutLine1(j - 1 + 1 + WorkCntA).enPoint.ptX = kousouX1
                    CutLine1(j - 1 + 1 + WorkCntA).enPoint.ptY = kousouY1

                    CutLine1(j - 1 + 2 + WorkCntA).stPoint.ptX = kousouX1
                    CutLine1(j - 1 + 2 + WorkCntA).stPoint.ptY = kousouY1


                    CutLine2(j - 1 + WorkCntA).stPoint.ptX = WStPntX
                    CutLine2(j - 1 + WorkCntA).stPoint.ptY = WStPntY

                    CutLine2(j - 1 + WorkCntA).enPoint.ptX = WEnPntX
                    CutLine2(j - 1 + WorkCntA).enPoint.ptY = WEnPntY

                    CutLine2(j - 1 + 1 + WorkCntA).stPoint.ptX = FrstMovX2
                    CutLine2(j - 1 + 1 + WorkCntA).stPoint.ptY = FrstMovY2
                    CutLine2(j - 1 + 1 + WorkCntA).enPoint.ptX = kousouX1

                    CutLine2(j - 1 + 1 + WorkCntA).enPoint.ptY = kousouY1


                    ' Later indexes move up by one for the added bridging edge.
                    WorkCntA = WorkCntA + 1

                End If
            ElseIf j = i Then


                ' The last edge is joined to edge 0.
                ParaWStPntX = stChckLine(0).stPoint.ptX
                ParaWStPntY = stChckLine(0).stPoint.ptY
                ParaWEnPntX = stChckLine(0).enPoint.ptX
                ParaWEnPntY = stChckLine(0).enPoint.ptY
                newCnt = 0
                ParaWork = New Double(3) {}
                ParaMove1 = MyCal.VecParaMoveRight(ParaWStPntX, ParaWStPntY, ParaWEnPntX, ParaWEnPntY, RightX)
                For Each Para In ParaMove1
                    ParaWork(newCnt) = Para
                    newCnt = newCnt + 1
                Next
                kousouX1 = ParaWork(0)
                kousouY1 = ParaWork(1)
                kousouX2 = ParaWork(2)
                kousouY2 = ParaWork(3)
                WorkCnt = 0
                If MyCal.JdgLineIntSec2(FrstMovX1, FrstMovY1, FrstMovX2, FrstMovY2, kousouX1, kousouY1, kousouX2, kousouY2) Or
                Not (CutNewCntA(j - 1) = 1) And Not (CutNewCntA(0) = 1) Or CutNewCntA(j - 1) = 1 And CutNewCntA(0) = 1 Then

                    For Each Para In MyCal.LineIntSec(FrstMovX1, FrstMovY1, FrstMovX2, FrstMovY2, kousouX1, kousouY1, kousouX2, kousouY2)
                        ParaWork2(WorkCnt) = Para
                        WorkCnt = WorkCnt + 1
                    Next

                    CutLine1(j - 1 + WorkCntA).enPoint.ptX = ParaWork2(0)
                    CutLine1(j - 1 + WorkCntA).enPoint.ptY = ParaWork2(1)
                    ' Closes the outline: the first CutLine1 entry starts at the last junction.
                    CutLine1(0).stPoint.ptX = ParaWork2(0)
                    CutLine1(0).stPoint.ptY = ParaWork2(1)


                    CutLine2(j - 1 + WorkCntA).stPoint.ptX = WStPntX
                    CutLine2(j - 1 + WorkCntA).stPoint.ptY = WStPntY

                    CutLine2(j - 1 + WorkCntA).enPoint.ptX = WEnPntX
                    CutLine2(j - 1 + WorkCntA).enPoint.ptY = WEnPntY

                Else


                    CutLine1(j - 1 + WorkCntA).enPoint.ptX = FrstMovX2
                    CutLine1(j - 1 + WorkCntA).enPoint.ptY = FrstMovY2

                    CutLine1(j - 1 + 1 + WorkCntA).stPoint.ptX = FrstMovX2
                    CutLine1(j - 1 + 1 + WorkCntA).stPoint.ptY = FrstMovY2
                    CutLine1(j - 1 + 1 + WorkCntA).enPoint.ptX = kousouX1
                    CutLine1(j - 1 + 1 + WorkCntA).enPoint.ptY = kousouY1
                    ' Closes the outline through the bridging edge's end.
                    CutLine1(0).stPoint.ptX = kousouX1
                    CutLine1(0).stPoint.ptY = kousouY1

                    CutLine2(j - 1 + WorkCntA).stPoint.ptX = WStPntX
                    CutLine2(j - 1 + WorkCntA).stPoint.ptY = WStPntY

                    CutLine2(j - 1 + WorkCntA).enPoint.ptX = WEnPntX
                    CutLine2(j - 1 + WorkCntA).enPoint.ptY = WEnPntY


                    CutLine2(j - 1 + 1 + WorkCntA).stPoint.ptX = FrstMovX2
                    CutLine2(j - 1 + 1 + WorkCntA).stPoint.ptY = FrstMovY2
                    CutLine2(j - 1 + 1 + WorkCntA).enPoint.ptX = kousouX1
                    CutLine2(j - 1 + 1 + WorkCntA).enPoint.ptY = kousouY1

                    WorkCntA = WorkCntA + 1

                End If

            End If
        Next
        NewstCnt = 0

        i = UBound(CutLine1, 1)
        For j = 0 To i
            ' Slots never written keep start (0,0); that many slots are removed from the end,
            ' which relies on written entries being packed at the front. For 4 edges joined at
            ' crossings, 8 slots with indexes 0–3 written are trimmed to indexes 0–3.
            If CutLine1(j).stPoint.ptX = 0 And CutLine1(j).stPoint.ptY = 0 Then
                NewstCnt = NewstCnt + 1
            End If
        Next

        ' At least one slot is kept.
        If i - NewstCnt > 0 Then
            ReDim Preserve CutLine1(i - NewstCnt)
        Else
            ReDim Preserve CutLine1(0)
        End If
        i = UBound(CutLine1, 1)

        ' lnLst is shared module state and now holds the moved outline.
        lnLst = CutLine1

        AreaB = Math.Abs(AreaCal(lnLst)) / 1000000

        ' A zero area, as AreaCal gives for fewer than three lines, makes the result False.
        If AreaB > 0 And AreaA > AreaB Then
            ChckLine = True
        Else
            ChckLine = False
        End If

    End Function

    '点が分画内にあるか調べる
    Public Function JdgPntInPoly(ByRef stLine() As Line, ByVal X1 As Double, ByVal Y1 As Double) As Boolean
        ' Point-in-polygon for stLine: a point on any edge counts as inside; otherwise a ray is
        ' cast and its crossings counted.
        Dim i As Integer
        Dim Cnt As Integer
        Dim IntCnt As Integer
        Dim Dist As Double
        Dim WX2 As Double
        Dim WY2 As Double
        Dim stX As Double
        Dim stY As Double
        Dim enX As Double
        Dim enY As Double
        Dim OnflgN As Integer
        JdgPntInPoly = False
        ' Ray length; edges farther than 1,000,000 in X are not reached.
        Dist = 1000000

        WX2 = X1 + Dist
        ' The ray rises 1 over 1,000,000, so it is not exactly horizontal and is less likely to
        ' run along a horizontal edge or pass exactly through a vertex at the point's height.
        WY2 = Y1 + 1
        Cnt = UBound(stLine, 1)

        OnflgN = 0
        For i = 0 To Cnt
            stX = stLine(i).stPoint.ptX
            stY = stLine(i).stPoint.ptY
            enX = stLine(i).enPoint.ptX
            enY = stLine(i).enPoint.ptY
            ' Every edge is checked with the 0.001 tolerance of JdgPntOnLine; OnflgN only records
            ' that one matched.
            If JdgPntOnLine(X1, Y1, stX, stY, enX, enY) Then
                '入力点が分画線上にあるか判断
                JdgPntInPoly = True
                OnflgN = 1
            End If
        Next

        IntCnt = 0
        If OnflgN = 0 Then
            For i = 0 To Cnt
                stX = stLine(i).stPoint.ptX
                stY = stLine(i).stPoint.ptY
                enX = stLine(i).enPoint.ptX
                enY = stLine(i).enPoint.ptY
                ' MyCal.JdgLineIntSec decides whether the ray meets each edge.
                If MyCal.JdgLineIntSec(X1, Y1, WX2, WY2, stX, stY, enX, enY) Then IntCnt = IntCnt + 1
            Next


            ' An odd count means inside. For the square (0,0)-(10,10) and point (5,5), the ray
            ' meets only the edge at x = 10, count 1, so True.
            If IntCnt Mod 2 <> 0 Then JdgPntInPoly = True

        End If
    End Function

    '点が線上にあるか判断
    Public Function JdgPntOnLine(ByVal X1 As Double, ByVal Y1 As Double, ByVal X3 As Double,
                              ByVal Y3 As Double, ByVal X4 As Double, ByVal Y4 As Double) As Boolean
        ' Tests whether (X1,Y1) lies on segment (X3,Y3)-(X4,Y4) within 0.001, ends included.
        Dim a As Double

        Dim b As Double
        JdgPntOnLine = False
        ' Being near either end in both X and Y counts at once.
        If Math.Abs(X1 - X3) < 0.001 And Math.Abs(Y1 - Y3) < 0.001 Or
           Math.Abs(X1 - X4) < 0.001 And Math.Abs(Y1 - Y4) < 0.001 Then
            JdgPntOnLine = True
        Else
            ' Near-vertical segments are handled apart, since the slope would divide by almost
            ' zero; the point must share X within 0.001 and lie between the end Y values
            ' inclusive.
            If Math.Abs(X4 - X3) < 0.001 Then
                If Math.Abs(X1 - X3) < 0.001 Then
                    If Y4 > Y3 Then
                        If Y1 >= Y3 And Y1 <= Y4 Then
                            JdgPntOnLine = True
                        End If

                    Else
                        If Y1 <= Y3 And Y1 >= Y4 Then
                            JdgPntOnLine = True
                        End If
                    End If

                End If
            Else
                ' Otherwise the line is y = a·x + b, the point's Y must be within 0.001 of it, and
                ' X must lie between the end X values. For (0,0)-(4,2): a = 0.5, b = 0; point
                ' (2,1) gives |1 − 1| = 0 and 0 ≤ 2 ≤ 4, so True.
                a = (Y4 - Y3) / (X4 - X3)
                b = Y3 - a * X3
                If Math.Abs(Y1 - (a * X1 + b)) < 0.001 Then

                    If X4 > X3 Then
                        If X1 >= X3 And X1 <= X4 Then
                            JdgPntOnLine = True
                        End If

                    Else
                        If X1 <= X3 And X1 >= X4 Then
                            JdgPntOnLine = True
                        End If

                    End If
                End If
            End If
        End If
    End Function

    '面積を求める
    Public Function AreaCal(ByVal stLine() As Line) As Double
        ' Signed polygon area by the shoelace sum Σ xᵢ·(yᵢ₊₁ − yᵢ₋₁) / 2 over the start points of
        ' the lines; end points are not read, so each line must start where the previous one ends.
        Dim Workx1 As Double
        Dim WorkY1 As Double
        Dim WorkY2 As Double
        Dim WorkAllLen As Double
        Dim Cnt As Integer
        Dim i As Integer
        WorkAllLen = 0
        Cnt = UBound(stLine, 1)
        ' Fewer than three lines enclose no area and give 0.
        If Cnt < 2 Then
            AreaCal = 0
        Else

            For i = 0 To Cnt
                If i = 0 Then
                    Workx1 = stLine(i).stPoint.ptX
                    WorkY1 = stLine(Cnt).stPoint.ptY
                    WorkY2 = stLine(i + 1).stPoint.ptY
                ElseIf i < Cnt Then
                    Workx1 = stLine(i).stPoint.ptX
                    WorkY1 = stLine(i - 1).stPoint.ptY
                    WorkY2 = stLine(i + 1).stPoint.ptY
                Else
                    Workx1 = stLine(Cnt).stPoint.ptX
                    WorkY1 = stLine(Cnt - 1).stPoint.ptY
                    WorkY2 = stLine(0).stPoint.ptY
                End If
                WorkAllLen = WorkAllLen + Workx1 * (WorkY2 - WorkY1)
            Next
            ' Positive for counterclockwise order with Y up. For starts (0,0), (1,0), (1,1), (0,1)
            ' the terms are 0, 1·(1 − 0), 1·(1 − 0) and 0, summing to 2, so the area is 1.
            AreaCal = WorkAllLen / 2

        End If
    End Function

End Module
