''' <summary>
''' ModelWork and TextWork.TextOut / ACadOut as Form1 joins them (Button8 and the worker): TextIn on
''' a copy of the JW_CAD sample, a 10 m cube stored as Button1 and Button4 store it, the diagram,
''' TextOprtn and TextOut. Latitude 35°, winter solstice, 8 to 16 o'clock: the noon sun stands
''' 90 - 35 - 23.45 = 31.55° high, so the noon shadow is 1 / tan 31.55° = 1.628 times the height.
''' </summary>
Public Class ModelWorkTests
    Private Shared ReadOnly Root As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))
    Private Shared ReadOnly Mag As Double = 1 / Math.Tan(31.55 * Math.PI / 180)

    ''' <summary>
    ''' The sample (site 0..30000 x 0..25000, north up the drawing) in a temp folder, read as
    ''' Form1_Load reads it; volume 0 the cube 10000..20000 x 5000..15000, 10 m high, entered
    ''' clockwise with the closing copy of corner 0; the settings at their defaults.
    ''' </summary>
    Private Function Setup() As WindowsAppJwwHikagezuMake.TextWork
        Dim Dir As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(Dir)
        WindowsAppJwwHikagezuMake.Hairetsu.sFilePathJ = IO.Path.Combine(Dir, "jwc_temp.txt")
        IO.File.Copy(IO.Path.Combine(Root, "stubs", "JwCad", "jwc_temp.txt"), WindowsAppJwwHikagezuMake.Hairetsu.sFilePathJ)
        Dim Tw As New WindowsAppJwwHikagezuMake.TextWork
        Tw.TextIn(1)

        ReDim WindowsAppJwwHikagezuMake.Hairetsu.stVolPnt(7, 14)
        ReDim WindowsAppJwwHikagezuMake.Hairetsu.dHght(7, 14)
        ReDim WindowsAppJwwHikagezuMake.Hairetsu.iClsdVol(7)
        Dim Xs() As Double = {10000, 10000, 20000, 20000, 10000}
        Dim Ys() As Double = {5000, 15000, 15000, 5000, 5000}
        For j As Integer = 0 To 4
            WindowsAppJwwHikagezuMake.Hairetsu.stVolPnt(0, j).ptX = Xs(j)
            WindowsAppJwwHikagezuMake.Hairetsu.stVolPnt(0, j).ptY = Ys(j)
            WindowsAppJwwHikagezuMake.Hairetsu.dHght(0, j) = 10
        Next
        WindowsAppJwwHikagezuMake.Hairetsu.iClsdVol(0) = 1

        WindowsAppJwwHikagezuMake.Hairetsu.stYoutoBrdr = New WindowsAppJwwHikagezuMake.Hairetsu.Line
        WindowsAppJwwHikagezuMake.Hairetsu.siLatitud = 35 : WindowsAppJwwHikagezuMake.Hairetsu.siHlPln = 0 : WindowsAppJwwHikagezuMake.Hairetsu.sPeriod = "冬至"
        WindowsAppJwwHikagezuMake.Hairetsu.iStrtTm = 8 : WindowsAppJwwHikagezuMake.Hairetsu.iEndTm = 16
        WindowsAppJwwHikagezuMake.Hairetsu.siTouJikan = {2, 3, 4, 5}
        WindowsAppJwwHikagezuMake.Hairetsu.sCngLayerG = "0" : WindowsAppJwwHikagezuMake.Hairetsu.sCngLayerY = "5"
        WindowsAppJwwHikagezuMake.Hairetsu.iCngLnType = 0 : WindowsAppJwwHikagezuMake.Hairetsu.iCngTxtType = 0
        WindowsAppJwwHikagezuMake.Hairetsu.bLnTypeEach = False : WindowsAppJwwHikagezuMake.Hairetsu.bJikanHikage = False
        Return Tw
    End Function

    ' The bare "x1 y1 x2 y2" entries of the written file.
    Private Function Segs(ByVal Out() As String) As List(Of Double())
        Return Out.Select(Function(s) s.Split(" "c)).Where(Function(f) f.Length = 4 AndAlso f(0).Length > 0 AndAlso Char.IsDigit(f(0).TrimStart("-"c)(0))) _
                  .Select(Function(f) f.Select(Function(v) Double.Parse(v, Globalization.CultureInfo.InvariantCulture)).ToArray()).ToList()
    End Function

    ' The position of the "ch" entry with this text.
    Private Function Lbl(ByVal Out() As String, ByVal Txt As String) As Double()
        Dim f() As String = Out.Single(Function(s) s.StartsWith("ch ") And s.EndsWith(Chr(34) & Txt)).Split(" "c)
        Return {Val(f(1)), Val(f(2))}
    End Function

    <Xunit.Fact>
    Public Sub TimeShadowDiagram_NoonShadowDueNorth_MorningWest_AfternoonEast_OutlineLeftOut()
        Dim Tw As WindowsAppJwwHikagezuMake.TextWork = Setup()
        WindowsAppJwwHikagezuMake.Hairetsu.bJikanHikage = True
        WindowsAppJwwHikagezuMake.Hairetsu.bLnTypeEach = True
        WindowsAppJwwHikagezuMake.Hairetsu.iLnTypeEach = {1, 2, 3, 4, 5, 6, 7, 8, 9}
        ' the cube's row filled to its last column, as a volume that takes every column leaves it
        ReDim Preserve WindowsAppJwwHikagezuMake.Hairetsu.stVolPnt(7, 4)
        ReDim Preserve WindowsAppJwwHikagezuMake.Hairetsu.dHght(7, 4)
        Dim Mw As New WindowsAppJwwHikagezuMake.ModelWork With {.iSpHr = 2}
        Mw.AxnAnglMake(False)
        Mw.YoutKubnMake()
        Mw.JikanHikageMake()
        Tw.TextOprtn()
        Tw.TextOut(1)

        Dim Out() As String = IO.File.ReadAllLines(WindowsAppJwwHikagezuMake.Hairetsu.sFilePathJ, Text.Encoding.Default)
        ' header without its first line, then the changed settings; "#" only at the end
        Xunit.Assert.Equal("lg0", Out(0))
        Xunit.Assert.Equal({"lg0", "ly5", "lc2", "cn3"}, Out.Skip(9).Take(4).ToArray())
        Xunit.Assert.Equal("#", Out.Last())
        Xunit.Assert.Single(Out, "#")
        ' one colour per hour, 8 to 16
        Xunit.Assert.Equal({"lc1", "lc2", "lc3", "lc4", "lc5", "lc6", "lc7", "lc8", "lc9"},
                     Out.Skip(13).Where(Function(s) s.StartsWith("lc")).ToArray())

        Dim L As List(Of Double()) = Segs(Out)
        Dim yN As Double = 15000 + 10000 * Mag
        Xunit.Assert.Contains(L, Function(s) Math.Abs(s(1) - yN) < 1 And Math.Abs(s(3) - yN) < 1 And
                                      Math.Abs(Math.Min(s(0), s(2)) - 10000) < 1 And Math.Abs(Math.Max(s(0), s(2)) - 20000) < 1)
        ' the south side is on the union's outline every hour, but runs along the building
        Xunit.Assert.DoesNotContain(L, Function(s) Math.Abs(s(1) - 5000) < 1 And Math.Abs(s(3) - 5000) < 1)
        Xunit.Assert.True(Lbl(Out, "12時")(1) > yN - 1)
        Xunit.Assert.True(Lbl(Out, "8時")(0) < 10000)
        Xunit.Assert.True(Lbl(Out, "16時")(0) > 20000)
        Xunit.Assert.Equal(9, Out.Count(Function(s) s.StartsWith("ch ")))

        ' the shadow is cast by the height above the measuring plane
        WindowsAppJwwHikagezuMake.Hairetsu.siHlPln = 4
        Mw.JikanHikageMake()
        Xunit.Assert.Contains(WindowsAppJwwHikagezuMake.Hairetsu.lnLst, Function(s) Math.Abs(s.stPoint.ptY - (15000 + 6000 * Mag)) < 1 And
                                                   Math.Abs(s.enPoint.ptY - (15000 + 6000 * Mag)) < 1)

        ' a zoning boundary given by two points near the middle of the noon tip is stretched
        ' across the site, so the whole tip edge along it is left out
        WindowsAppJwwHikagezuMake.Hairetsu.siHlPln = 0
        WindowsAppJwwHikagezuMake.Hairetsu.stYoutoBrdr.stPoint.ptX = 14000
        WindowsAppJwwHikagezuMake.Hairetsu.stYoutoBrdr.stPoint.ptY = yN
        WindowsAppJwwHikagezuMake.Hairetsu.stYoutoBrdr.enPoint.ptX = 16000
        WindowsAppJwwHikagezuMake.Hairetsu.stYoutoBrdr.enPoint.ptY = yN
        Mw.YoutKubnMake()
        Mw.JikanHikageMake()
        Xunit.Assert.DoesNotContain(WindowsAppJwwHikagezuMake.Hairetsu.lnLst, Function(s) Math.Abs(s.stPoint.ptY - yN) < 1 And Math.Abs(s.enPoint.ptY - yN) < 1)
        Xunit.Assert.Contains(WindowsAppJwwHikagezuMake.Hairetsu.lnLst, Function(s) Math.Abs(s.stPoint.ptX - 20000) < 1 And Math.Abs(Math.Max(s.stPoint.ptY, s.enPoint.ptY) - yN) < 1)
    End Sub

    <Xunit.Fact>
    Public Sub TextIn_RefusesABoundaryOfOnePoint()
        Setup()
        Dim Lines As List(Of String) = IO.File.ReadAllLines(WindowsAppJwwHikagezuMake.Hairetsu.sFilePathJ, Text.Encoding.Default).ToList()
        Lines.Insert(Lines.IndexOf("#"), "hp3   5000 20000")
        IO.File.WriteAllLines(WindowsAppJwwHikagezuMake.Hairetsu.sFilePathJ, Lines, Text.Encoding.Default)
        Using d As New DialogDriver
            Call New WindowsAppJwwHikagezuMake.TextWork().TextIn(1)
            Xunit.Assert.Equal({"用途境界線が正しく入力されていません。" & vbCrLf & "描画を中止します。"}, d.Messages)
        End Using
        ' Application.Exit posted a quit message: take it off the queue before the next modal loop.
        Application.DoEvents()
    End Sub

    <Xunit.Fact>
    Public Sub TurnedNorthTurnsTheShadow_IntoAutoCAD()
        Setup()
        Dim Drw As String = IO.Path.Combine(IO.Path.GetDirectoryName(WindowsAppJwwHikagezuMake.Hairetsu.sFilePathJ), "drawing.txt")
        Environment.SetEnvironmentVariable("ACAD_DRAWING", Drw)
        ' north towards -X: east is +Y
        Dim Mw As New WindowsAppJwwHikagezuMake.ModelWork With {.iSpHr = 2}
        Mw.DnNorth(30000, 10000, 0, 10000)
        Mw.AxnAnglMake(True)
        Mw.YoutKubnMake()
        Mw.JikanHikageMake()
        Dim Tw As New WindowsAppJwwHikagezuMake.TextWork
        Tw.ACadOut(1)

        Dim xN As Double = 10000 - 10000 * Mag
        Xunit.Assert.Contains(WindowsAppJwwHikagezuMake.Hairetsu.lnLst, Function(s) Math.Abs(s.stPoint.ptX - xN) < 1 And Math.Abs(s.enPoint.ptX - xN) < 1)
        Dim Recs() As String = IO.File.ReadAllLines(Drw)
        Xunit.Assert.Equal(WindowsAppJwwHikagezuMake.Hairetsu.lnLst.Length, Recs.Count(Function(r) r.StartsWith("LINE ")))
        Dim T8() As String = Recs.Single(Function(r) r.StartsWith("TEXT ") And r.EndsWith(" 8時")).Split(" "c)
        Xunit.Assert.True(Double.Parse(T8(2), Globalization.CultureInfo.InvariantCulture) < 5000)
        Xunit.Assert.Single(Recs, Function(r) r.StartsWith("TEXT ") And r.EndsWith(" 16時"))
    End Sub

    <Xunit.Fact>
    Public Sub EqualTimeDiagram_ContoursAtTheChosenHours()
        Dim Tw As WindowsAppJwwHikagezuMake.TextWork = Setup()
        Dim Mw As New WindowsAppJwwHikagezuMake.ModelWork With {.iSpHr = 12, .iPtch = 500}
        Mw.AxnAnglMake(False)
        Mw.YoutKubnMake()
        Mw.RegionMake()
        Mw.ToujikanMake()
        Tw.TextOprtn()
        Tw.TextOut(1)

        Dim Out() As String = IO.File.ReadAllLines(WindowsAppJwwHikagezuMake.Hairetsu.sFilePathJ, Text.Encoding.Default)
        For Each h As String In {"2", "3", "4", "5"}
            Xunit.Assert.True(Lbl(Out, h & "時間")(1) > 15000)
        Next
        Xunit.Assert.Equal(WindowsAppJwwHikagezuMake.Hairetsu.lnLst.Length, Segs(Out).Count)
        ' each contour runs where the point-time count gives its hours: away from the walls (where
        ' the hours jump) at its middle, and everywhere between the hours up to one pitch either
        ' side of it outside the building, so none cuts a corner that the sun reaches all day
        For i As Integer = 0 To WindowsAppJwwHikagezuMake.Hairetsu.lnLst.Length - 1
            Dim P As WindowsAppJwwHikagezuMake.Hairetsu.Line = WindowsAppJwwHikagezuMake.Hairetsu.lnLst(i)
            Dim x As Double = (P.stPoint.ptX + P.enPoint.ptX) / 2
            Dim y As Double = (P.stPoint.ptY + P.enPoint.ptY) / 2
            Dim Lv As Single = WindowsAppJwwHikagezuMake.Hairetsu.siLnJikan(i)
            ' the step from the footprint's hours to the outside is no contour (JdgDrawLine)
            Xunit.Assert.False(y < 5000 And x > 10500 And x < 19500)
            If x < 9000 Or x > 21000 Or y > 16000 Then
                Xunit.Assert.InRange(Mw.SiteijikanMake(x, y), Lv - 0.25, Lv + 0.25)
            End If
            Dim dL As Double = Math.Sqrt((P.enPoint.ptX - P.stPoint.ptX) ^ 2 + (P.enPoint.ptY - P.stPoint.ptY) ^ 2)
            Dim Hs As New List(Of Double)
            For Each d As Double In {-500, -250, 250, 500}
                Dim px As Double = x - (P.enPoint.ptY - P.stPoint.ptY) / dL * d
                Dim py As Double = y + (P.enPoint.ptX - P.stPoint.ptX) / dL * d
                If px < 10000 Or px > 20000 Or py < 5000 Or py > 15000 Then Hs.Add(Mw.SiteijikanMake(px, py))
            Next
            Xunit.Assert.InRange(Lv, Hs.Min(), Hs.Max())
        Next
    End Sub

    <Xunit.Fact>
    Public Sub PointTime_SouthNoneNorthAllDay_EastAndWestPartOfTheDay()
        Dim Tw As WindowsAppJwwHikagezuMake.TextWork = Setup()
        Dim Xs() As Double = {15000, 15000, 21000, 9000}
        Dim Ys() As Double = {4000, 16000, 10000, 10000}
        ReDim WindowsAppJwwHikagezuMake.Hairetsu.JdgPnt(3)
        ReDim WindowsAppJwwHikagezuMake.Hairetsu.SiteiJkn(3)
        Dim Mw As New WindowsAppJwwHikagezuMake.ModelWork With {.iSpHr = 60}
        Mw.AxnAnglMake(False)
        For i As Integer = 0 To 3
            WindowsAppJwwHikagezuMake.Hairetsu.JdgPnt(i).ptX = Xs(i)
            WindowsAppJwwHikagezuMake.Hairetsu.JdgPnt(i).ptY = Ys(i)
            WindowsAppJwwHikagezuMake.Hairetsu.SiteiJkn(i) = Mw.SiteijikanMake(Xs(i), Ys(i))
        Next
        Tw.TextOprtn()
        Tw.TextOut(2)

        Xunit.Assert.Equal(0.0, WindowsAppJwwHikagezuMake.Hairetsu.SiteiJkn(0), 9)
        Xunit.Assert.Equal(8.0, WindowsAppJwwHikagezuMake.Hairetsu.SiteiJkn(1), 9)
        ' 1 m east the shadow comes only in the afternoon, 1 m west only in the morning, as long
        Xunit.Assert.InRange(WindowsAppJwwHikagezuMake.Hairetsu.SiteiJkn(2), 0.5, 3.9)
        Xunit.Assert.Equal(WindowsAppJwwHikagezuMake.Hairetsu.SiteiJkn(2), WindowsAppJwwHikagezuMake.Hairetsu.SiteiJkn(3), 1)
        Dim Out() As String = IO.File.ReadAllLines(WindowsAppJwwHikagezuMake.Hairetsu.sFilePathJ, Text.Encoding.Default)
        Xunit.Assert.Equal(4, Out.Count(Function(s) s.StartsWith("ch ")))
        Xunit.Assert.True(Lbl(Out, "0時間0分")(1) > 4000)
        Xunit.Assert.True(Lbl(Out, "8時間0分")(0) > 15000)
        Xunit.Assert.Equal(8, Segs(Out).Count)
    End Sub

End Class
