''' <summary>
''' The shadow computation of this part. AxnAnglMake finds the shadow vector of every step of the
''' chosen hours; from it JikanHikageMake makes the time-shadow diagram, RegionMake and ToujikanMake
''' the equal-time diagram, and SiteijikanMake the hours in shadow of one point. The diagrams go to
''' Hairetsu.lnLst, siLnJikan, sLblTxt and stLblPnt, which TextWork writes out. Coordinates are real
''' mm, heights dHght metres above ground.
''' </summary>
Public Class ModelWork

    Private _iSpHr As Integer = 1
    Private _iPtch As Integer = 100
    '真北線（AutoCAD から受け取ったもの）
    Private stNorth As Line

    ''' <summary>
    ''' Shadow vector per metre of height, in drawing coordinates, for step k = 0 to iStpMax, at
    ''' iStrtTm + k / iSpHr hours. bSunUp(k) is False when the sun is not above the horizon.
    ''' </summary>
    Private dShdX() As Double
    Private dShdY() As Double
    Private bSunUp() As Boolean
    Private iStpMax As Integer
    '真北の単位ベクトル
    Private dNrthX As Double
    Private dNrthY As Double

    '等時間図の格子（原点、格子数）と各格子点の日影時間
    Private dGrdX0 As Double
    Private dGrdY0 As Double
    Private iGrdNX As Integer
    Private iGrdNY As Integer

    ''' <summary>
    ''' Sun positions per hour: 60 / minutes per step.
    ''' </summary>
    Public Property iSpHr() As Integer
        Get
            Return _iSpHr
        End Get
        Set(ByVal value As Integer)
            _iSpHr = value
        End Set
    End Property
    ''' <summary>
    ''' Grid pitch of the equal-time diagram, in mm.
    ''' </summary>
    Public Property iPtch() As Integer
        Get
            Return _iPtch
        End Get
        Set(ByVal value As Integer)
            _iPtch = value
        End Set
    End Property

    ''' <summary>
    ''' The true-north line from the host, south point first. Used by AxnAnglMake(True).
    ''' </summary>
    Public Sub DnNorth(ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double)

        stNorth.stPoint.ptX = X1
        stNorth.stPoint.ptY = Y1
        stNorth.enPoint.ptX = X2
        stNorth.enPoint.ptY = Y2

    End Sub

    ''' <summary>
    ''' For each step from iStrtTm to iEndTm (both included) at latitude siLatitud in the period
    ''' sPeriod: sun altitude h and azimuth A (from south, west positive), and the shadow vector per
    ''' unit height, 1 / tan h long, pointing (sin A, cos A) in (east, north) with north along the
    ''' north line: DnNorth's line for AutoCAD, Hairetsu.stTrNnth for JW_CAD.
    ''' </summary>
    Public Sub AxnAnglMake(ByVal ACADflg As Boolean)
        Dim stN As Line
        Dim k As Integer
        Dim dLng As Double
        Dim dEstX As Double
        Dim dEstY As Double
        Dim Y As Double
        Dim D As Double
        Dim t As Double
        Dim H As Double
        Dim A As Double
        Dim dSx As Double
        Dim dSy As Double

        If ACADflg Then
            stN = stNorth
        Else
            stN = Hairetsu.stTrNnth
        End If

        dNrthX = stN.enPoint.ptX - stN.stPoint.ptX
        dNrthY = stN.enPoint.ptY - stN.stPoint.ptY
        dLng = Math.Sqrt(dNrthX ^ 2 + dNrthY ^ 2)
        dNrthX = dNrthX / dLng
        dNrthY = dNrthY / dLng
        '東は北を時計回りに90°
        dEstX = dNrthY
        dEstY = -dNrthX

        Y = MyCal.DegToRad(Hairetsu.siLatitud)
        '赤緯：冬至 -23.45°、春秋分 0°、夏至 +23.45°
        If Hairetsu.sPeriod = "夏至" Then
            D = MyCal.DegToRad(23.45)
        ElseIf Hairetsu.sPeriod = "春秋分" Then
            D = 0
        Else
            D = MyCal.DegToRad(-23.45)
        End If

        iStpMax = (Hairetsu.iEndTm - Hairetsu.iStrtTm) * iSpHr
        ReDim dShdX(iStpMax)
        ReDim dShdY(iStpMax)
        ReDim bSunUp(iStpMax)

        For k = 0 To iStpMax
            '時角 t = (時刻 - 12) × 15°
            t = MyCal.DegToRad((Hairetsu.iStrtTm + k / iSpHr - 12) * 15)
            H = SunHghtMake(Y, D, t)
            ' With the sun at or below the horizon there is no shadow vector; such a step counts
            ' as no sun.
            If H > 0 Then
                A = SunPstnMake(H, D, t, Y)
                dSx = Math.Sin(A) / Math.Tan(H)
                dSy = Math.Cos(A) / Math.Tan(H)
                dShdX(k) = dSx * dEstX + dSy * dNrthX
                dShdY(k) = dSx * dEstY + dSy * dNrthY
                bSunUp(k) = True
            End If
        Next

    End Sub

    ''' <summary>
    ''' When a zoning boundary was given (start X not 0, as JdgDrawLine tests it), stretches it
    ''' across the whole site outline, so that JdgDrawLine leaves out diagram lines along any part
    ''' of it, not only near the two given points.
    ''' </summary>
    Public Sub YoutKubnMake()
        Dim i As Integer
        Dim XMx As Double = -1000000000.0
        Dim XMn As Double = 1000000000.0
        Dim YMx As Double = -1000000000.0
        Dim YMn As Double = 1000000000.0
        Dim dX As Double
        Dim dY As Double
        Dim dLng As Double
        Dim dAdd As Double

        If stYoutoBrdr.stPoint.ptX = 0 Then Exit Sub

        For i = 0 To UBound(stLine)
            XMx = Math.Max(XMx, Math.Max(stLine(i).stPoint.ptX, stLine(i).enPoint.ptX))
            XMn = Math.Min(XMn, Math.Min(stLine(i).stPoint.ptX, stLine(i).enPoint.ptX))
            YMx = Math.Max(YMx, Math.Max(stLine(i).stPoint.ptY, stLine(i).enPoint.ptY))
            YMn = Math.Min(YMn, Math.Min(stLine(i).stPoint.ptY, stLine(i).enPoint.ptY))
        Next

        dX = stYoutoBrdr.enPoint.ptX - stYoutoBrdr.stPoint.ptX
        dY = stYoutoBrdr.enPoint.ptY - stYoutoBrdr.stPoint.ptY
        dLng = Math.Sqrt(dX ^ 2 + dY ^ 2)
        If dLng = 0 Or XMx < XMn Then Exit Sub

        '両端を敷地の対角線の長さだけ延ばす
        dAdd = Math.Sqrt((XMx - XMn) ^ 2 + (YMx - YMn) ^ 2)
        stYoutoBrdr.stPoint.ptX = stYoutoBrdr.stPoint.ptX - dX / dLng * dAdd
        stYoutoBrdr.stPoint.ptY = stYoutoBrdr.stPoint.ptY - dY / dLng * dAdd
        stYoutoBrdr.enPoint.ptX = stYoutoBrdr.enPoint.ptX + dX / dLng * dAdd
        stYoutoBrdr.enPoint.ptY = stYoutoBrdr.enPoint.ptY + dY / dLng * dAdd

    End Sub

    ''' <summary>
    ''' Time-shadow diagram: for each whole hour from iStrtTm to iEndTm, the outline of the union of
    ''' the shadows of all closed volumes. Every edge of every shadow polygon is split where other
    ''' edges cross it or end on it, and a piece is kept when the union lies on one side of it only.
    ''' Pieces along the building outline or the zoning boundary are left out (JdgDrawLine). Each
    ''' hour gets a label such as "8時" at the tip of its shadow.
    ''' </summary>
    Public Sub JikanHikageMake()
        Dim Lns As New List(Of Line)
        Dim Jkn As New List(Of Single)
        Dim Txt As New List(Of String)
        Dim Pnt As New List(Of Point)
        Dim hr As Integer
        Dim k As Integer
        Dim a As Integer
        Dim b As Integer
        Dim m As Integer
        Dim Plys As List(Of Line())
        Dim Edgs As New List(Of Line)
        Dim Kept As New List(Of Line)
        Dim Ts As New List(Of Double)
        Dim E As Line
        Dim F As Line
        Dim P As Line
        Dim Tip As Point
        Dim dTip As Double
        Dim bTip As Boolean

        For hr = Hairetsu.iStrtTm To Hairetsu.iEndTm
            k = (hr - Hairetsu.iStrtTm) * iSpHr
            If Not bSunUp(k) Then Continue For
            Plys = ShdwPoly(k)

            Edgs.Clear()
            For Each Ply As Line() In Plys
                For Each E In Ply
                    If LnLng(E) > 0.001 Then Edgs.Add(E)
                Next
            Next

            Kept.Clear()
            For a = 0 To Edgs.Count - 1
                E = Edgs(a)
                Ts.Clear()
                Ts.Add(0)
                Ts.Add(1)
                For b = 0 To Edgs.Count - 1
                    If b = a Then Continue For
                    F = Edgs(b)
                    If MyCal.JdgLineIntSec(E.stPoint.ptX, E.stPoint.ptY, E.enPoint.ptX, E.enPoint.ptY,
                                           F.stPoint.ptX, F.stPoint.ptY, F.enPoint.ptX, F.enPoint.ptY) Then
                        Dim XY() As Double = MyCal.LineIntSec(E.stPoint.ptX, E.stPoint.ptY, E.enPoint.ptX, E.enPoint.ptY,
                                                              F.stPoint.ptX, F.stPoint.ptY, F.enPoint.ptX, F.enPoint.ptY)
                        Ts.Add(LnPrm(E, XY(0), XY(1)))
                    End If
                    ' An edge that ends on this one (collinear overlaps included) splits it too.
                    If JdgLineSegPoint(F.stPoint.ptX, F.stPoint.ptY, E.stPoint.ptX, E.stPoint.ptY, E.enPoint.ptX, E.enPoint.ptY) Then
                        Ts.Add(LnPrm(E, F.stPoint.ptX, F.stPoint.ptY))
                    End If
                    If JdgLineSegPoint(F.enPoint.ptX, F.enPoint.ptY, E.stPoint.ptX, E.stPoint.ptY, E.enPoint.ptX, E.enPoint.ptY) Then
                        Ts.Add(LnPrm(E, F.enPoint.ptX, F.enPoint.ptY))
                    End If
                Next
                Ts.Sort()

                For m = 0 To Ts.Count - 2
                    P.stPoint.ptX = E.stPoint.ptX + (E.enPoint.ptX - E.stPoint.ptX) * Ts(m)
                    P.stPoint.ptY = E.stPoint.ptY + (E.enPoint.ptY - E.stPoint.ptY) * Ts(m)
                    P.enPoint.ptX = E.stPoint.ptX + (E.enPoint.ptX - E.stPoint.ptX) * Ts(m + 1)
                    P.enPoint.ptY = E.stPoint.ptY + (E.enPoint.ptY - E.stPoint.ptY) * Ts(m + 1)
                    If LnLng(P) < 1 Then Continue For
                    If OutLine(Plys, P) And Not SameLine(Kept, P) Then Kept.Add(P)
                Next
            Next

            bTip = False
            dTip = 0
            For Each P In Kept
                If JdgDrawLine(LnTrim(P)) Then
                    Lns.Add(P)
                    Jkn.Add(hr)
                    '影の先端：影の向きに最も遠い端点
                    For Each Q As Point In {P.stPoint, P.enPoint}
                        If Not bTip Or Q.ptX * dShdX(k) + Q.ptY * dShdY(k) > dTip Then
                            dTip = Q.ptX * dShdX(k) + Q.ptY * dShdY(k)
                            Tip = Q
                            bTip = True
                        End If
                    Next
                End If
            Next
            If bTip Then
                Txt.Add(hr & "時")
                Pnt.Add(Tip)
            End If
        Next

        Hairetsu.lnLst = Lns.ToArray()
        Hairetsu.siLnJikan = Jkn.ToArray()
        Hairetsu.sLblTxt = Txt.ToArray()
        Hairetsu.stLblPnt = Pnt.ToArray()

    End Sub

    ''' <summary>
    ''' Grid of the equal-time diagram: pitch iPtch over the closed volumes and their shadows at every
    ''' step, so the longest shadow is inside, with one pitch to spare. Run after AxnAnglMake.
    ''' </summary>
    Public Sub RegionMake()
        Dim XMx As Double = -1000000000.0
        Dim XMn As Double = 1000000000.0
        Dim YMx As Double = -1000000000.0
        Dim YMn As Double = 1000000000.0
        Dim k As Integer

        For k = 0 To iStpMax
            If Not bSunUp(k) Then Continue For
            For Each Ply As Line() In ShdwPoly(k)
                For Each E As Line In Ply
                    XMx = Math.Max(XMx, E.stPoint.ptX)
                    XMn = Math.Min(XMn, E.stPoint.ptX)
                    YMx = Math.Max(YMx, E.stPoint.ptY)
                    YMn = Math.Min(YMn, E.stPoint.ptY)
                Next
            Next
        Next
        If XMx < XMn Then
            XMx = 0 : XMn = 0 : YMx = 0 : YMn = 0
        End If

        dGrdX0 = (Math.Floor(XMn / iPtch) - 1) * iPtch
        dGrdY0 = (Math.Floor(YMn / iPtch) - 1) * iPtch
        iGrdNX = CInt(Math.Ceiling((XMx - dGrdX0) / iPtch)) + 1
        iGrdNY = CInt(Math.Ceiling((YMx - dGrdY0) / iPtch)) + 1

    End Sub

    ''' <summary>
    ''' Equal-time diagram on RegionMake's grid: the hours in shadow of every node (as
    ''' SiteijikanMake counts them; a node in a footprint takes those of the ground round it), then
    ''' contour lines at the siTouJikan hours by marching squares, leaving out pieces in a footprint
    ''' or along the building outline or the zoning boundary (JdgDrawLine), each hour labelled
    ''' (e.g. "2時間") at its northernmost piece.
    ''' </summary>
    Public Sub ToujikanMake()
        Dim dTm(iGrdNX, iGrdNY) As Double
        Dim iStmp(iGrdNX, iGrdNY) As Integer
        Dim Xs As New List(Of Double)
        Dim Lns As New List(Of Line)
        Dim Jkn As New List(Of Single)
        Dim Txt As New List(Of String)
        Dim Pnt As New List(Of Point)
        Dim k As Integer
        Dim r As Integer
        Dim c As Integer
        Dim m As Integer
        Dim c1 As Integer
        Dim c2 As Integer
        Dim y As Double
        Dim dWght As Double
        Dim Bss As List(Of Line()) = BasePoly()
        Dim Ins As New List(Of Integer())
        Dim bIn(iGrdNX, iGrdNY) As Boolean

        For k = 0 To iStpMax
            If Not bSunUp(k) Then Continue For
            ' The first and last step stand for half a step each, so a node in shadow all day
            ' gets exactly iEndTm - iStrtTm hours.
            dWght = IIf(k = 0 Or k = iStpMax, 0.5, 1)
            For Each Ply As Line() In ShdwPoly(k)
                '走査線で多角形内の格子点を数える（同じステップで二度数えない）
                For r = 0 To iGrdNY
                    y = dGrdY0 + r * iPtch
                    Xs.Clear()
                    For Each E As Line In Ply
                        If (E.stPoint.ptY <= y And y < E.enPoint.ptY) Or (E.enPoint.ptY <= y And y < E.stPoint.ptY) Then
                            Xs.Add(E.stPoint.ptX + (y - E.stPoint.ptY) * (E.enPoint.ptX - E.stPoint.ptX) / (E.enPoint.ptY - E.stPoint.ptY))
                        End If
                    Next
                    Xs.Sort()
                    For m = 0 To Xs.Count - 2 Step 2
                        c1 = Math.Max(0, CInt(Math.Ceiling((Xs(m) - dGrdX0) / iPtch - 0.000001)))
                        c2 = Math.Min(iGrdNX, CInt(Math.Floor((Xs(m + 1) - dGrdX0) / iPtch + 0.000001)))
                        For c = c1 To c2
                            If iStmp(c, r) <> k + 1 Then
                                iStmp(c, r) = k + 1
                                dTm(c, r) = dTm(c, r) + dWght
                            End If
                        Next
                    Next
                Next
            Next
        Next

        For c = 0 To iGrdNX
            For r = 0 To iGrdNY
                dTm(c, r) = dTm(c, r) / iSpHr
                bIn(c, r) = InShdw(Bss, dGrdX0 + c * iPtch, dGrdY0 + r * iPtch)
                If bIn(c, r) Then Ins.Add({c, r})
            Next
        Next

        ' A node on or in a footprint is in shadow all period, but no ground: from the walls
        ' inwards it takes the mean of its neighbours outside, so that no contour runs between the
        ' footprint and the ground round it (as across a corner that the sun reaches all period).
        Do
            Dim Fld As New List(Of Integer())
            Dim dFld As New List(Of Double)
            For Each N As Integer() In Ins
                Dim dSum As Double = 0
                Dim iCnt As Integer = 0
                For Each D As Integer() In {New Integer() {-1, 0}, New Integer() {1, 0}, New Integer() {0, -1}, New Integer() {0, 1}}
                    c = N(0) + D(0)
                    r = N(1) + D(1)
                    If c >= 0 And c <= iGrdNX And r >= 0 And r <= iGrdNY AndAlso Not bIn(c, r) Then
                        dSum = dSum + dTm(c, r)
                        iCnt = iCnt + 1
                    End If
                Next
                If iCnt > 0 Then
                    Fld.Add(N)
                    dFld.Add(dSum / iCnt)
                End If
            Next
            If Fld.Count = 0 Then Exit Do
            For m = 0 To Fld.Count - 1
                dTm(Fld(m)(0), Fld(m)(1)) = dFld(m)
                bIn(Fld(m)(0), Fld(m)(1)) = False
            Next
            Ins.RemoveAll(Function(N) Not bIn(N(0), N(1)))
        Loop

        For Each siLv As Single In Hairetsu.siTouJikan
            Dim bTip As Boolean = False
            Dim dTip As Double = 0
            Dim Tip As Point
            For c = 0 To iGrdNX - 1
                For r = 0 To iGrdNY - 1
                    For Each P As Line In CellLine(dTm, c, r, siLv)
                        Dim Q As Point
                        Q.ptX = (P.stPoint.ptX + P.enPoint.ptX) / 2
                        Q.ptY = (P.stPoint.ptY + P.enPoint.ptY) / 2
                        '建物の中、建物の外形・用途境界に沿う線は描かない
                        If InShdw(Bss, Q.ptX, Q.ptY) OrElse Not JdgDrawLine(LnTrim(P)) Then Continue For
                        Lns.Add(P)
                        Jkn.Add(siLv)
                        If Not bTip Or Q.ptX * dNrthX + Q.ptY * dNrthY > dTip Then
                            dTip = Q.ptX * dNrthX + Q.ptY * dNrthY
                            Tip = Q
                            bTip = True
                        End If
                    Next
                Next
            Next
            If bTip Then
                Txt.Add(siLv & "時間")
                Pnt.Add(Tip)
            End If
        Next

        Hairetsu.lnLst = Lns.ToArray()
        Hairetsu.siLnJikan = Jkn.ToArray()
        Hairetsu.sLblTxt = Txt.ToArray()
        Hairetsu.stLblPnt = Pnt.ToArray()

    End Sub

    ''' <summary>
    ''' Hours that the point (X, Y) is in shadow from iStrtTm to iEndTm, with iSpHr steps an hour;
    ''' the first and last step count half. Run after AxnAnglMake.
    ''' </summary>
    Public Function SiteijikanMake(ByVal X As Double, ByVal Y As Double) As Double
        Dim k As Integer
        Dim dCnt As Double = 0

        For k = 0 To iStpMax
            If bSunUp(k) Then
                If InShdw(ShdwPoly(k), X, Y) Then
                    dCnt = dCnt + IIf(k = 0 Or k = iStpMax, 0.5, 1)
                End If
            End If
        Next
        Return dCnt / iSpHr

    End Function

    ''' <summary>
    ''' Shadow polygons of the closed volumes at step k, each as its closed list of edges: per
    ''' volume the base, the top moved by (height - siHlPln) x 1000 x the shadow vector, and the
    ''' quadrilateral each edge sweeps. Corners below the measuring plane do not move; a volume
    ''' wholly below it casts nothing.
    ''' </summary>
    Private Function ShdwPoly(ByVal k As Integer) As List(Of Line())
        Dim Plys As New List(Of Line())
        Dim i As Integer
        Dim j As Integer
        Dim n As Integer
        Dim dE As Double
        Dim bUp As Boolean

        For i = 0 To Math.Min(UBound(iClsdVol), stVolPnt.GetLength(0) - 1)
            If iClsdVol(i) <> 1 Then Continue For
            n = CrnrCnt(i)
            If n < 2 Then Continue For

            Dim Bs(n - 1) As Point
            Dim Tp(n - 1) As Point
            bUp = False
            For j = 0 To n - 1
                dE = Math.Max(0, dHght(i, j) - Hairetsu.siHlPln) * 1000
                If dE > 0 Then bUp = True
                Bs(j) = stVolPnt(i, j)
                Tp(j).ptX = Bs(j).ptX + dE * dShdX(k)
                Tp(j).ptY = Bs(j).ptY + dE * dShdY(k)
            Next
            If Not bUp Then Continue For

            Plys.Add(PolyLine(Bs))
            Plys.Add(PolyLine(Tp))
            For j = 0 To n - 1
                Plys.Add(PolyLine({Bs(j), Bs((j + 1) Mod n), Tp((j + 1) Mod n), Tp(j)}))
            Next
        Next
        Return Plys

    End Function

    ''' <summary>
    ''' Footprints of the closed volumes that rise above the measuring plane, as ShdwPoly takes them.
    ''' </summary>
    Private Function BasePoly() As List(Of Line())
        Dim Plys As New List(Of Line())
        Dim i As Integer
        Dim j As Integer

        For i = 0 To Math.Min(UBound(iClsdVol), stVolPnt.GetLength(0) - 1)
            If iClsdVol(i) <> 1 Or CrnrCnt(i) < 2 Then Continue For
            Dim Bs(CrnrCnt(i) - 1) As Point
            Dim bUp As Boolean = False
            For j = 0 To UBound(Bs)
                Bs(j) = stVolPnt(i, j)
                If dHght(i, j) > Hairetsu.siHlPln Then bUp = True
            Next
            If bUp Then Plys.Add(PolyLine(Bs))
        Next
        Return Plys

    End Function

    ''' <summary>
    ''' Number of corners of volume row i: up to the first empty slot (height 0) or the closing copy
    ''' of corner 0 that Button4 stores.
    ''' </summary>
    Private Function CrnrCnt(ByVal i As Integer) As Integer
        Dim j As Integer

        For j = 0 To stVolPnt.GetLength(1) - 1
            If dHght(i, j) = 0 Then Exit For
            If j > 0 And stVolPnt(i, j).ptX = stVolPnt(i, 0).ptX And stVolPnt(i, j).ptY = stVolPnt(i, 0).ptY Then Exit For
        Next
        Return j

    End Function

    Private Function PolyLine(ByVal Pts() As Point) As Line()
        Dim j As Integer
        Dim Ply(UBound(Pts)) As Line

        For j = 0 To UBound(Pts)
            Ply(j).stPoint = Pts(j)
            Ply(j).enPoint = Pts((j + 1) Mod Pts.Length)
        Next
        Return Ply

    End Function

    ''' <summary>
    ''' True when (X, Y) is inside or on one of the polygons (Module2.JdgPntInPoly), after a quick
    ''' test of each polygon's extent.
    ''' </summary>
    Private Function InShdw(ByVal Plys As List(Of Line()), ByVal X As Double, ByVal Y As Double) As Boolean
        For Each Ply As Line() In Plys
            Dim XMx As Double = -1000000000.0
            Dim XMn As Double = 1000000000.0
            Dim YMx As Double = -1000000000.0
            Dim YMn As Double = 1000000000.0
            For Each E As Line In Ply
                XMx = Math.Max(XMx, E.stPoint.ptX)
                XMn = Math.Min(XMn, E.stPoint.ptX)
                YMx = Math.Max(YMx, E.stPoint.ptY)
                YMn = Math.Min(YMn, E.stPoint.ptY)
            Next
            If X >= XMn - 0.01 And X <= XMx + 0.01 And Y >= YMn - 0.01 And Y <= YMx + 0.01 Then
                If JdgPntInPoly(Ply, X, Y) Then Return True
            End If
        Next
        Return False

    End Function

    ''' <summary>
    ''' True when the shadow lies on one side of the piece only: the points 1 mm to its left and to
    ''' its right, at its middle, differ.
    ''' </summary>
    Private Function OutLine(ByVal Plys As List(Of Line()), ByVal P As Line) As Boolean
        Dim dL As Double = LnLng(P)
        Dim dMx As Double = (P.stPoint.ptX + P.enPoint.ptX) / 2
        Dim dMy As Double = (P.stPoint.ptY + P.enPoint.ptY) / 2
        Dim dNx As Double = -(P.enPoint.ptY - P.stPoint.ptY) / dL
        Dim dNy As Double = (P.enPoint.ptX - P.stPoint.ptX) / dL

        Return InShdw(Plys, dMx + dNx, dMy + dNy) Xor InShdw(Plys, dMx - dNx, dMy - dNy)

    End Function

    ''' <summary>
    ''' True when Lns already holds P, either way round, within 1 mm.
    ''' </summary>
    Private Function SameLine(ByVal Lns As List(Of Line), ByVal P As Line) As Boolean
        For Each L As Line In Lns
            If (PntDst(L.stPoint, P.stPoint) < 1 And PntDst(L.enPoint, P.enPoint) < 1) Or
               (PntDst(L.stPoint, P.enPoint) < 1 And PntDst(L.enPoint, P.stPoint) < 1) Then Return True
        Next
        Return False

    End Function

    ''' <summary>
    ''' The piece shortened by 1 mm at each end (a quarter of it when shorter than 4 mm).
    ''' JdgDrawLine counts an end near the outline only when its foot falls inside an edge, never at
    ''' a corner, so a piece from corner to corner along an edge is judged by its inner part.
    ''' </summary>
    Private Function LnTrim(ByVal P As Line) As Line
        Dim dL As Double = LnLng(P)
        Dim dT As Double = Math.Min(1, dL / 4) / dL
        Dim Q As Line

        Q.stPoint.ptX = P.stPoint.ptX + (P.enPoint.ptX - P.stPoint.ptX) * dT
        Q.stPoint.ptY = P.stPoint.ptY + (P.enPoint.ptY - P.stPoint.ptY) * dT
        Q.enPoint.ptX = P.enPoint.ptX - (P.enPoint.ptX - P.stPoint.ptX) * dT
        Q.enPoint.ptY = P.enPoint.ptY - (P.enPoint.ptY - P.stPoint.ptY) * dT
        Return Q

    End Function

    '線分上の位置（始点0、終点1）
    Private Function LnPrm(ByVal E As Line, ByVal X As Double, ByVal Y As Double) As Double
        Dim dX As Double = E.enPoint.ptX - E.stPoint.ptX
        Dim dY As Double = E.enPoint.ptY - E.stPoint.ptY

        Return ((X - E.stPoint.ptX) * dX + (Y - E.stPoint.ptY) * dY) / (dX ^ 2 + dY ^ 2)

    End Function

    Private Function LnLng(ByVal E As Line) As Double
        Return PntDst(E.stPoint, E.enPoint)
    End Function

    Private Function PntDst(ByVal P1 As Point, ByVal P2 As Point) As Double
        Return Math.Sqrt((P2.ptX - P1.ptX) ^ 2 + (P2.ptY - P1.ptY) ^ 2)
    End Function

    ''' <summary>
    ''' Marching squares on the cell with lower left node (c, r): the pieces of the Lv-hour contour
    ''' in it. The crossings are taken round the cell (bottom, right, top, left); a cell with four
    ''' splits off the corners unlike its centre.
    ''' </summary>
    Private Function CellLine(ByVal dTm(,) As Double, ByVal c As Integer, ByVal r As Integer, ByVal Lv As Double) As List(Of Line)
        Dim Lns As New List(Of Line)
        Dim Pts As New List(Of Point)
        Dim X0 As Double = dGrdX0 + c * iPtch
        Dim Y0 As Double = dGrdY0 + r * iPtch
        Dim V() As Double = {dTm(c, r), dTm(c + 1, r), dTm(c + 1, r + 1), dTm(c, r + 1)}
        Dim Xc() As Double = {X0, X0 + iPtch, X0 + iPtch, X0}
        Dim Yc() As Double = {Y0, Y0, Y0 + iPtch, Y0 + iPtch}
        Dim j As Integer
        Dim j2 As Integer
        Dim Q As Point
        Dim L As Line

        For j = 0 To 3
            j2 = (j + 1) Mod 4
            If (V(j) >= Lv) <> (V(j2) >= Lv) Then
                Q.ptX = Xc(j) + (Lv - V(j)) / (V(j2) - V(j)) * (Xc(j2) - Xc(j))
                Q.ptY = Yc(j) + (Lv - V(j)) / (V(j2) - V(j)) * (Yc(j2) - Yc(j))
                Pts.Add(Q)
            End If
        Next

        If Pts.Count = 2 Then
            L.stPoint = Pts(0) : L.enPoint = Pts(1) : Lns.Add(L)
        ElseIf Pts.Count = 4 Then
            If (V(0) >= Lv) = ((V(0) + V(1) + V(2) + V(3)) / 4 >= Lv) Then
                L.stPoint = Pts(0) : L.enPoint = Pts(1) : Lns.Add(L)
                L.stPoint = Pts(2) : L.enPoint = Pts(3) : Lns.Add(L)
            Else
                L.stPoint = Pts(3) : L.enPoint = Pts(0) : Lns.Add(L)
                L.stPoint = Pts(1) : L.enPoint = Pts(2) : Lns.Add(L)
            End If
        End If
        ' A node exactly at the contour's hours gives both crossings of a corner at that node.
        Lns.RemoveAll(Function(P) LnLng(P) < 0.001)
        Return Lns

    End Function

End Class
