Imports System.Reflection

''' <summary>
''' Tests of 001 behind its licence check: the forms and classes that Form1_Load guards are built
''' and called as the program calls them, and a never-shown Form1 has its handlers invoked by
''' reflection, so its Load (the check) does not run. The AutoCAD stand-in's drawing is a temporary
''' text file named by ACAD_DRAWING; the data files are those of the AppData folder under test.
''' </summary>
Public Class AutoCADHikageTests
    ''' <summary>
    ''' Site outline (four LINEs), the true-north line (a LINE, south end first) and a closed
    ''' clockwise building (the last vertex repeats the first).
    ''' </summary>
    Private Shared ReadOnly Site() As String = {
        "LINE 10000 10000 40000 10000 CONTINUOUS", "LINE 40000 10000 40000 40000 CONTINUOUS",
        "LINE 40000 40000 10000 40000 CONTINUOUS", "LINE 10000 40000 10000 10000 CONTINUOUS",
        "LINE 5000 12000 7000 22000 CONTINUOUS",
        "PLINE 15000 15000 15000 30000 30000 30000 30000 15000 15000 15000"}

    Private Shared Function Drawing(ParamArray records() As String) As String
        Dim p As String = IO.Path.GetTempFileName()
        IO.File.WriteAllLines(p, records)
        Environment.SetEnvironmentVariable("ACAD_DRAWING", p)
        Return p
    End Function

    ''' <summary>
    ''' Fields of the records that the program added after the site to the drawing, of one kind:
    ''' LINE gives x1 y1 x2 y2 (linetype), TEXT gives x y height rotation linetype text.
    ''' </summary>
    Private Shared Function Added(ByVal p As String, ByVal kind As String) As String()()
        Return IO.File.ReadAllLines(p).Skip(Site.Length).Where(Function(r) r.StartsWith(kind & " ")).
            Select(Function(r) r.Split(New Char() {" "c}, 7).Skip(1).ToArray()).ToArray()
    End Function

    Private Shared Function Invoke(ByVal o As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return o.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(o, args)
    End Function

    Private Shared Sub Save(ByVal path As String, ParamArray values() As Double)
        IO.File.WriteAllLines(path, values.Select(Function(v) v.ToString()))
    End Sub

    Private Shared Function Coords(ByVal l As Hairetsu.Line) As Double()
        Return {l.stPoint.ptX, l.stPoint.ptY, l.enPoint.ptX, l.enPoint.ptY}
    End Function

    Private Shared Function Ctl(ByVal f As Form, ByVal name As String) As Control
        Return f.Controls.Find(name, True)(0)
    End Function

    Private Shared Sub Press(ByVal f As Form, ByVal name As String)
        DirectCast(Ctl(f, name), Button).PerformClick()
    End Sub

    ''' <summary>
    ''' Plays the user at 002's Form1: clicks the building's corners clockwise, each with a height
    ''' of 10 m, closes the volume and goes through the shape check, the time-shadow diagram and
    ''' the settings to the output.
    ''' </summary>
    Private Shared Sub Play002(ByVal d As DialogDriver)
        d.OnForm(Of WindowsAppJwwHikagezuMake.Form4)(Sub(x) Press(x, "Button2"))
        d.OnForm(Of WindowsAppJwwHikagezuMake.Form2)(Sub(x) Press(x, "Button1"))
        d.OnForm(Of WindowsAppJwwHikagezuMake.Form6)(Sub(x) Press(x, "Button1"))
        d.OnForm(Of WindowsAppJwwHikagezuMake.Form10)(Sub(x) Press(x, "Button1"))
        d.OnForm(Of WindowsAppJwwHikagezuMake.Form11)(Sub(x) Press(x, "Button1"))
        d.OnForm(Of WindowsAppJwwHikagezuMake.Form1)(
            Sub(f)
                Dim px, py As Double
                For Each c As Double() In New Double()() {New Double() {15000, 15000}, New Double() {15000, 30000}, New Double() {30000, 30000}, New Double() {30000, 15000}}
                    f.NewPictureBoxDraw.HenkanR(c(0), c(1), px, py)
                    Invoke(f, "Form1_MouseDown", Ctl(f, "PictureBox1"), New MouseEventArgs(MouseButtons.Left, 1, CInt(px), CInt(py), 0))
                    Ctl(f, "TextBox1").Text = "10"
                    Press(f, "Button1")
                Next
                Press(f, "Button4")
                Press(f, "Button8")
            End Sub)
    End Sub

    <Fact>
    Public Sub GetMainReadsLinesAndPolylinesIntoArraysAndData7()
        Drawing("LINE 0 0 1000 0 CONTINUOUS", "LINE 1000 0 1000 500 CONTINUOUS",
                "PLINE 2000 0 3000 0 3000 1000",
                "PLINE 5000 0 5000 1000 6000 1000 6000 0 5000 0",
                "TEXT 0 0 250 0 CONTINUOUS label")
        Call New TextWork().GetMain()

        ' 2 lines, the open polyline's 2 segments and its closing one, the closed one's 4 segments.
        Assert.Equal(9, Hairetsu.stLine.Length)
        Assert.Equal(18, Hairetsu.stPolyline.Length)
        Assert.Equal({2000.0, 0, 3000, 0}, Coords(Hairetsu.stLine(2)))
        Assert.Equal({3000.0, 1000, 2000, 0}, Coords(Hairetsu.stLine(4)))
        Assert.Equal({6000.0, 0, 5000, 0}, Coords(Hairetsu.stLine(8)))
        Dim d7() As String = IO.File.ReadAllLines(Hairetsu.sFilePathD7)
        Assert.Equal(72, d7.Length)
        For i As Integer = 0 To 8
            Assert.Equal(Coords(Hairetsu.stLine(i)), d7.Skip(i * 8).Take(4).Select(Function(s) CDbl(s)).ToArray())
            Assert.Equal(Coords(Hairetsu.stLine(i)), d7.Skip(i * 8 + 4).Take(4).Select(Function(s) CDbl(s)).ToArray())
            Assert.Equal({Hairetsu.stPolyline(i * 2).ptX, Hairetsu.stPolyline(i * 2).ptY,
                          Hairetsu.stPolyline(i * 2 + 1).ptX, Hairetsu.stPolyline(i * 2 + 1).ptY}, Coords(Hairetsu.stLine(i)))
        Next

        ' Nothing but text: refused, and the saved outline is left as it was.
        Drawing("TEXT 0 0 250 0 CONTINUOUS label")
        Using d As New DialogDriver
            Call New TextWork().GetMain()
            Assert.Equal({"必要なデータがありません。作業を中止します。"}, d.Messages)
        End Using
        Assert.Equal(d7, IO.File.ReadAllLines(Hairetsu.sFilePathD7))
        ' Application.Exit posted a quit message: take it off the queue, or the next modal loop
        ' would end at once.
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub DataReadRestoresTheSavedOutlineAndRefusesLessThanOneRecord()
        Drawing(Site)
        Call New TextWork().GetMain()
        Dim lines() As Hairetsu.Line = Hairetsu.stLine
        Dim points() As Hairetsu.Point = Hairetsu.stPolyline
        Hairetsu.stLine = Nothing
        Hairetsu.stPolyline = Nothing

        Invoke(New Form1, "DataRead")
        Assert.Equal(lines, Hairetsu.stLine)
        Assert.Equal(points, Hairetsu.stPolyline)

        Hairetsu.stLine = Nothing
        Save(Hairetsu.sFilePathD7, 1, 2, 3, 4, 5, 6, 7)
        Using d As New DialogDriver
            Invoke(New Form1, "DataRead")
            Assert.Equal({"有効なデータがありません。作業を中止します。"}, d.Messages)
        End Using
        Assert.Null(Hairetsu.stLine)
        ' Application.Exit posted a quit message: take it off the queue, or the next modal loop
        ' would end at once.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' A click on Form8's picture at the pixel of this drawing point.
    ''' </summary>
    Private Shared Sub ClickAt(ByVal f As Form8, ByVal x As Double, ByVal y As Double)
        Dim px, py As Double
        Dim pd As PictureBoxDraw = f.GetType().GetField("NewPictureBoxDraw", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
        pd.HenkanR(x, y, px, py)
        Invoke(f, "Form8_MouseDown", f.PictureBox1, New MouseEventArgs(MouseButtons.Left, 1, CInt(px), CInt(py), 0))
    End Sub

    <Fact>
    Public Sub Form8ResetStartsTheNorthLineAgain()
        Drawing(Site)
        Call New TextWork().GetMain()
        Using d As New DialogDriver, f As New Form8 With {.HikagezuFlg = 1}
            f.Show()
            ClickAt(f, 5000, 12000)
            f.Button3.PerformClick()
            ClickAt(f, 5000, 12000)
            ClickAt(f, 7000, 22000)
            f.Button1.PerformClick()
            Assert.Equal({5000.0, 12000, 7000, 22000}, Coords(Hairetsu.stNorth))
            Assert.Equal({"引き続き用途境界線を入力しますか？"}, d.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub Form8RestoresTheSavedNorthLineAndCheckPoints()
        Drawing(Site)
        Call New TextWork().GetMain()
        Using d As New DialogDriver, f As New Form8 With {.HikagezuFlg = 1}
            f.Show()
            IO.File.WriteAllText(Hairetsu.sFilePathD8, "")
            f.Button5.PerformClick()
            Assert.Equal({"直前のデータが無いため真北データを再現できません。"}, d.Messages)
            Assert.Equal({0.0, 0, 0, 0}, Coords(Hairetsu.stNorth))

            Save(Hairetsu.sFilePathD8, 5000, 12000, 7000, 22000)
            d.Messages.Clear()
            f.Button5.PerformClick()
            Assert.Equal({5000.0, 12000, 7000, 22000}, Coords(Hairetsu.stNorth))
            Assert.Equal({"引き続き用途境界線を入力しますか？"}, d.Messages)
            Assert.Equal("用途境界線を示す2点をクリックし入力ボタンを押します。", f.Label1.Text)

            ' Sixty saved check points (Button6): the file runs past 100 lines.
            Dim xy() As Double = Enumerable.Range(1, 120).Select(Function(k) 1000.0 * k).ToArray()
            Save(Hairetsu.sFilePathD10, {59.0}.Concat(xy).ToArray())
            d.Messages.Clear()
            f.Button6.PerformClick()
            Assert.Equal({"指定点が再現されました。"}, d.Messages)
            Assert.Equal(xy, Hairetsu.JdgPnt.SelectMany(Function(q) {q.ptX, q.ptY}))
        End Using
    End Sub

    <Fact>
    Public Sub GetSinbokuTakesTheSavedNorthLineOrRefusesAnEmptyFile()
        Drawing(Site)
        Save(Hairetsu.sFilePathD7, 5000, 12000, 7000, 22000)
        Using d As New DialogDriver
            d.OnForm(Of Form4)(Sub(f) f.Button2.PerformClick())
            Call New TextWork().GetSinboku()
            Assert.Equal({5000.0, 12000, 7000, 22000}, Coords(Hairetsu.stNorth))
            Assert.Equal({"form:Form4"}, d.Messages)

            ' A cancelled pick (none left in the drawing): refused, and the saved line stays.
            Hairetsu.stNorth = New Hairetsu.Line
            d.OnForm(Of Form4)(Sub(f) f.Button1.PerformClick())
            Call New TextWork().GetSinboku()
            Assert.StartsWith("真北を特定できる線がありません。", d.Messages.Last())
            Assert.Equal({"5000", "12000", "7000", "22000"}, IO.File.ReadAllLines(Hairetsu.sFilePathD7))
            Application.DoEvents()

            d.Messages.Clear()
            d.OnForm(Of Form4)(Sub(f) f.Button2.PerformClick())
            IO.File.WriteAllText(Hairetsu.sFilePathD7, "")
            Call New TextWork().GetSinboku()
            Assert.Equal({"form:Form4", "真北データがありません。作業を中止します。"}, d.Messages)
        End Using
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub ShadowDiagramCommandDrawsTheShadowIntoTheDrawing()
        Dim p As String = Drawing(Site)
        Save(Hairetsu.sFilePathD8, 5000, 12000, 7000, 22000)
        Using d As New DialogDriver
            d.OnForm(Of Form3)(Sub(f) f.Button1.PerformClick())
            ' The saved north line, no zoning boundary (No), then the heights in 002.
            d.Replies("引き続き用途境界線を入力しますか？") = DialogResult.No
            d.OnForm(Of Form8)(Sub(f) f.Button5.PerformClick())
            Play002(d)
            Invoke(New Form1, "Button2_Click_1", Nothing, EventArgs.Empty)
            Assert.Contains("AutoCADへの入力が終了しました。", d.Messages)
            Assert.DoesNotContain("反時計回りで入力されているため、正しく描画できません。" & vbCrLf & "このまま継続しますか？", d.Messages)
        End Using

        Assert.Equal(Enumerable.Range(8, 9).Select(Function(h) h & "時"), Added(p, "TEXT").Select(Function(t) t(5)))
        Dim ends = Added(p, "LINE").SelectMany(Function(l) {New Double() {l(0), l(1)}, New Double() {l(2), l(3)}}).ToArray()
        ' Winter shadows fall north of the building's south side; at noon the 10 m top corner
        ' (15000, 30000) moves 10 / tan(31.55°) m along the north line.
        Assert.All(ends, Sub(e) Assert.True(e(1) > 14999.999))
        Dim l12 As Double = 10000 / Math.Tan((90 - 35 - 23.45) * Math.PI / 180) / Math.Sqrt(2000 ^ 2 + 10000 ^ 2)
        Assert.Contains(ends, Function(e) Math.Abs(e(0) - 15000 - 2000 * l12) < 1 And Math.Abs(e(1) - 30000 - 10000 * l12) < 1)
    End Sub

    <Fact>
    Public Sub PointTimeCommandWritesTheCheckPointTimesIntoTheDrawing()
        Dim p As String = Drawing(Site)
        Call New TextWork().GetMain()
        Save(Hairetsu.sFilePathD8, 5000, 12000, 7000, 22000)
        ' Two check points: 5 m north of the building and 3 m south of it.
        Save(Hairetsu.sFilePathD10, 1, 22500, 35000, 22500, 12000)
        ' Form8 as Button3 hands it over once the full key is known.
        Using d As New DialogDriver, f As New Form8 With {.SiteitenFlg = 1}
            d.OnForm(Of Form8)(Sub(x)
                                   x.Button5.PerformClick()
                                   x.Button6.PerformClick()
                               End Sub)
            Play002(d)
            f.ShowDialog()
            Assert.Contains("AutoCADへの入力が終了しました。", d.Messages)
        End Using

        Dim texts = Added(p, "TEXT")
        Assert.Equal({"22750", "35125", "22750", "12125"}, texts.SelectMany(Function(t) {t(0), t(1)}))
        Assert.Matches("^[1-8]時間\d+分$", texts(0)(5))
        Assert.Equal("0時間0分", texts(1)(5))
        Assert.Equal(4, Added(p, "LINE").Length)
    End Sub

    <Fact>
    Public Sub ShadowTablesCommandDrawsTablesAndAzimuthDiagramIntoTheDrawing()
        Dim p As String = Drawing(Site.Concat({"PICK 5000 12000", "PICK 7000 22000", "PICK 50000 10000"}).ToArray())
        Using d As New DialogDriver
            d.OnForm(Of Form4)(Sub(f) f.Button1.PerformClick())
            d.OnForm(Of WindowsAppJwwHouikakuZu.Form1)(
                Sub(f)
                    Ctl(f, "TextBox1").Text = "35"
                    For Each c As String In {"CheckBox1", "CheckBox2", "CheckBox3"}
                        DirectCast(Ctl(f, c), CheckBox).Checked = True
                    Next
                    Ctl(f, "TextBox2").Text = "10"
                    Ctl(f, "TextBox3").Text = "4"
                    Ctl(f, "TextBox5").Text = "250"
                    Press(f, "Button1")
                End Sub)
            Invoke(New Form1, "Button1_Click_1", Nothing, EventArgs.Empty)
            Assert.Contains("真北が入力されました。", d.Messages)
        End Using

        Assert.Equal({"5000", "12000", "7000", "22000"}, IO.File.ReadAllLines(Hairetsu.sFilePathD7))
        Assert.DoesNotContain(IO.File.ReadAllLines(p), Function(r) r.StartsWith("PICK"))
        Dim lines = Added(p, "LINE").Select(Function(l) l.Take(4).Select(Function(v) CDbl(v)).ToArray()).ToArray()
        ' The first table starts at the placed point; the diagram's 17 lines leave one point, the
        ' noon one along the north line, 25 text heights long.
        Assert.Contains(lines, Function(l) l(0) = 50000 And l(1) = 10000)
        Dim fan = lines.GroupBy(Function(l) l(0) & " " & l(1)).Single(Function(g) g.Count() = 17)
        Dim u As Double = 6250 / Math.Sqrt(2000 ^ 2 + 10000 ^ 2)
        Assert.Contains(fan, Function(l) Math.Abs(l(2) - l(0) - 2000 * u) < 0.01 And Math.Abs(l(3) - l(1) - 10000 * u) < 0.01)
        Assert.Contains(Added(p, "TEXT"), Function(t) t(5) = "12:00")
    End Sub
End Class
