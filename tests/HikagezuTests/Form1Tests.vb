Namespace Global.WindowsAppJwwHikagezuMake.Tests
    ''' <summary>
    ''' 002's Form1 as 001's Form8.HikageZu hands it in (ACADflg True, so behind the licence check):
    ''' volumes entered through its own handlers, the rules of the volume editing, and Button8 on to
    ''' ModelWork and TextWork.ACadOut through the AutoCAD stand-in. The outline is the JW_CAD
    ''' sample's: site 0..30000 x 0..25000 mm, building 10000..20000 x 5000..15000 mm.
    ''' </summary>
    Public Class Form1Tests
        Private Shared ReadOnly Segs(,) As Double = {{0, 0, 30000, 0}, {30000, 0, 30000, 25000}, {30000, 25000, 0, 25000}, {0, 25000, 0, 0},
            {10000, 5000, 20000, 5000}, {20000, 5000, 20000, 15000}, {20000, 15000, 10000, 15000}, {10000, 15000, 10000, 5000}}
        ' The building's corners in three orders: clockwise from the north-west one, with two edges
        ' crossing, and counter-clockwise.
        Private Shared ReadOnly Cw(,) As Double = {{10000, 15000}, {20000, 15000}, {20000, 5000}, {10000, 5000}}
        Private Shared ReadOnly Crossing(,) As Double = {{10000, 15000}, {20000, 5000}, {20000, 15000}, {10000, 5000}}
        Private Shared ReadOnly Ccw(,) As Double = {{10000, 15000}, {10000, 5000}, {20000, 5000}, {20000, 15000}}
        Private Shared ReadOnly Heights() As Double = {10, 12, 14, 16}

        ''' <summary>
        ''' Form1 set up as HikageZu does it and shown (Load runs). Clear writes the six DATA files
        ''' empty first, as the shipped ones are.
        ''' </summary>
        Private Function Open(Optional ByVal Clear As Boolean = True) As Form1
            Dim AppData As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
            IO.Directory.CreateDirectory(IO.Path.Combine(AppData, "Things", "Hikage"))
            If Clear Then
                For Each N As String In {"", "2", "3", "4", "5", "6"}
                    IO.File.WriteAllText(IO.Path.Combine(AppData, "Things", "Hikage", "DATA" & N & ".ini"), "")
                Next
            End If
            Dim f As New Form1
            f.ACADflg = True
            f.OpnFlg = 1
            f.ACAD_DataPath = AppData
            f.DnACADPath()
            f.DnNorth(15000, -5000, 15000, 30000)
            f.DnYoutoBrdr(0, 0, 0, 0)
            f.LineNum = 7
            f.LineBoundary()
            For i As Integer = 0 To 7
                f.DnLine(Segs(i, 0), Segs(i, 1), Segs(i, 2), Segs(i, 3), i)
            Next
            f.PointNum = 15
            f.PLineBoundary()
            For i As Integer = 0 To 7
                f.DnPLine(Segs(i, 0), Segs(i, 1), 2 * i)
                f.DnPLine(Segs(i, 2), Segs(i, 3), 2 * i + 1)
            Next
            f.Show()
            Return f
        End Function

        ''' <summary>
        ''' The clockwise corners and their heights stand as closed volume 1.
        ''' </summary>
        Private Sub AssertCwVolume(ByVal f As Form1)
            Xunit.Assert.Equal({"Vol.1"}, f.ListBox2.Items.Cast(Of String)())
            Xunit.Assert.Equal(1, Hairetsu.iClsdVol(0))
            For j As Integer = 0 To 3
                Xunit.Assert.Equal(Cw(j, 0), Hairetsu.stVolPnt(0, j).ptX)
                Xunit.Assert.Equal(Cw(j, 1), Hairetsu.stVolPnt(0, j).ptY)
                Xunit.Assert.Equal(Heights(j), Hairetsu.dHght(0, j))
            Next
        End Sub

        ''' <summary>
        ''' Each corner as the user enters it: a click at its pixel, the height, Input (Button1).
        ''' </summary>
        Private Sub Enter(ByVal f As Form1, ByVal Pts(,) As Double)
            Dim Px, Py As Double
            Dim Down = GetType(Form1).GetMethod("Form1_MouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            For i As Integer = 0 To Pts.GetUpperBound(0)
                f.NewPictureBoxDraw.HenkanR(Pts(i, 0), Pts(i, 1), Px, Py)
                Down.Invoke(f, {f.PictureBox1, New MouseEventArgs(MouseButtons.Left, 1, CInt(Px), CInt(Py), 0)})
                f.TextBox1.Text = Heights(i).ToString()
                f.Button1.PerformClick()
            Next
        End Sub

        <Xunit.Fact>
        Public Sub ClockwiseCorners_RegisterAVolume()
            Using d As New HikagezuTests.DialogDriver
                Dim f As Form1 = Open()
                Enter(f, Cw)
                f.Button4.PerformClick()

                Xunit.Assert.Empty(d.Messages)
                AssertCwVolume(f)
                ' The closing copy of corner 0.
                Xunit.Assert.Equal(10000.0, Hairetsu.stVolPnt(0, 4).ptX)
                Xunit.Assert.Equal(15000.0, Hairetsu.stVolPnt(0, 4).ptY)
                Xunit.Assert.Equal(10.0, Hairetsu.dHght(0, 4))
                f.Close()
            End Using
        End Sub

        <Xunit.Fact>
        Public Sub Button8_TimeShadowDiagram_IsDrawnIntoAutoCAD()
            Dim Dwg As String = IO.Path.GetTempFileName()
            Environment.SetEnvironmentVariable("ACAD_DRAWING", Dwg)
            Dim Latitude As Single = Hairetsu.siLatitud
            Using d As New HikagezuTests.DialogDriver
                d.OnForm(Of Form4)(Sub(g) g.Button2.PerformClick())
                d.OnForm(Of Form2)(Sub(g) g.Button1.PerformClick())
                ' An empty latitude keeps the current one, as Form7 keeps a colour; the plane is taken.
                d.OnForm(Of Form6)(Sub(g)
                                       g.TextBox1.Text = ""
                                       g.TextBox2.Text = "4"
                                       g.Button1.PerformClick()
                                   End Sub)
                Dim f As Form1 = Open()
                Enter(f, Cw)
                f.Button4.PerformClick()
                f.Button8.PerformClick()

                Xunit.Assert.Equal({"form:Form4", "form:Form2", "form:Form6", "緯度は現在の設定（" & Latitude & "°）とします。", "form:Form11"}, d.Messages)
                Xunit.Assert.True(f.IsDisposed)
            End Using
            Xunit.Assert.True(Hairetsu.bJikanHikage)
            Xunit.Assert.Equal(Latitude, Hairetsu.siLatitud)
            Xunit.Assert.Equal(4.0F, Hairetsu.siHlPln)
            Dim Recs() As String = IO.File.ReadAllLines(Dwg)
            Xunit.Assert.Contains(Recs, Function(r) r.StartsWith("LINE "))
            For h As Integer = 8 To 16
                Xunit.Assert.Contains(Recs, Function(r) r.StartsWith("TEXT ") And r.EndsWith(" " & h & "時"))
            Next
        End Sub

        <Xunit.Fact>
        Public Sub Button4_RefusesACrossingOutline_AndReportsACounterClockwiseOne()
            Using d As New HikagezuTests.DialogDriver
                Dim f As Form1 = Open()
                Enter(f, Crossing)
                f.Button4.PerformClick()
                Xunit.Assert.StartsWith("領域がクロスしています。", d.Messages.Single())
                Xunit.Assert.Empty(f.ListBox2.Items)
                Xunit.Assert.Equal(0, Hairetsu.iClsdVol(0))
                f.Close()

                ' Answering No to the report leaves the volume open.
                d.Messages.Clear()
                d.Answer = DialogResult.No
                f = Open()
                Enter(f, Ccw)
                f.Button4.PerformClick()
                Xunit.Assert.StartsWith("反時計回りで入力されているため", d.Messages.Single())
                Xunit.Assert.Empty(f.ListBox2.Items)
                Xunit.Assert.Equal(0, Hairetsu.iClsdVol(0))
                f.Close()
            End Using
        End Sub

        <Xunit.Fact>
        Public Sub DeletingTheLastCorner_LeavesInputMode()
            Const InputMode As String = "「登録」又は「削除」ボタンを押して入力モードを終了して下さい。"
            Using d As New HikagezuTests.DialogDriver
                Dim f As Form1 = Open()
                Enter(f, {{10000, 15000}})
                ' Volume editing is refused while a corner is being entered.
                f.Button6.PerformClick()
                f.ListBox1.SelectedIndex = 0
                f.Button5.PerformClick()
                Xunit.Assert.Empty(f.ListBox1.Items)
                f.Button6.PerformClick()

                Xunit.Assert.Equal({InputMode, "リストを選択して下さい。"}, d.Messages)
                f.Close()
            End Using
        End Sub

        <Xunit.Fact>
        Public Sub Button7_RestoresWhatButton8Saved()
            Using d As New HikagezuTests.DialogDriver
                Dim f As Form1 = Open()
                f.Button7.PerformClick()
                Xunit.Assert.Equal({"登録データがありません。"}, d.Messages)

                ' Button8 saves DATA.ini and DATA2.ini before the shape check; its window, left
                ' unanswered, goes back to the input.
                Enter(f, Cw)
                f.Button4.PerformClick()
                f.Button8.PerformClick()
                Xunit.Assert.Equal("form:Form4", d.Messages.Last())
                Xunit.Assert.False(f.IsDisposed)
                f.Close()

                f = Open(False)
                f.Button7.PerformClick()
                AssertCwVolume(f)
                f.Close()
            End Using
        End Sub
    End Class
End Namespace
