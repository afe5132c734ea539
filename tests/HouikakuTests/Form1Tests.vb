''' <summary>
''' 003's Form1 as JW_CAD starts it (ACADflg False: jwc_temp.txt read through 002's TextWork, TextOut)
''' and as 001 calls it (ACADflg True, DnNorth, ACadOut into the AutoCAD stand-in).
''' </summary>
Public Class Form1Tests

    ''' <summary>
    ''' Writes a JW_CAD exchange file (north line given by the two hp points) into a fresh folder and
    ''' points both parts' paths at it.
    ''' </summary>
    Private Function JwFile(ByVal sHp1 As String, ByVal sHp2 As String, Optional ByVal sCn As String = "cn3") As String
        Dim sDir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(sDir)
        Dim sPath As String = Path.Combine(sDir, "jwc_temp.txt")
        File.WriteAllLines(sPath, {"jwc_temp.txt", "lg0", "ly1", "lc2", sCn,
            "hs 200 200 200 200 200 200 200 200 200 200 200 200 200 200 200 200",
            "hcw 2 2.5 3 3.5 4 5 6 7 8 10", "hch 2 2.5 3 3.5 4 5 6 7 8 10",
            "hp1   " & sHp1, "hp2   " & sHp2, "#", " 0 0 30000 0"})
        Hk.sFilePathJ = sPath
        Jw.sFilePathJ2 = sPath
        Return sPath
    End Function

    ''' <summary>
    ''' Shows Form1, enters latitude, diagram length and text height and presses OK on the test's
    ''' thread (the driver answers the message boxes), then returns the messages the run showed.
    ''' </summary>
    Private Function RunForm(ByVal bACAD As Boolean, ByVal sLat As String, Optional ByVal sLng As String = "60", Optional ByVal bSummer As Boolean = False) As List(Of String)
        Using d As New DialogDriver, frm As New WindowsAppJwwHouikakuZu.Form1
            frm.ACADflg = bACAD
            If bACAD Then frm.DnNorth(0, 0, 0, 1000)
            frm.Show()
            frm.TextBox1.Text = sLat
            frm.TextBox4.Text = sLng
            frm.TextBox5.Text = "100"
            frm.RadioButton3.Checked = bSummer
            frm.Button1.PerformClick()
            Return d.Messages
        End Using
    End Function

    Private Function Deg(ByVal dRad As Double) As Double
        Return dRad * 180 / Math.PI
    End Function

    <Fact>
    Public Sub SunTable_Latitude35WinterSolstice()
        JwFile("15000 -5000", "15000 30000")
        RunForm(False, "35")

        Assert.Equal("冬至", Hk.sPeriod)
        Assert.Equal(31.55, Deg(Hk.dSunHght(8)), 2)
        Assert.Equal(1.63, Hk.dShdwMag(8), 2)
        Assert.Equal(0, Deg(Hk.dSunAxnAngl(8)), 6)
        Assert.True(Hk.dSunAxnAngl(0) < 0)
        Assert.Equal(-Hk.dSunAxnAngl(16), Hk.dSunAxnAngl(0), 9)
        Assert.Equal(Hk.dSunHght(16), Hk.dSunHght(0), 9)
        ' Scale 1/200 from the file: 60 paper mm is 12000, the noon shadow points north.
        Assert.Equal(0, Hk.stShdAxnAng(8).enPoint.ptX, 6)
        Assert.Equal(12000, Hk.stShdAxnAng(8).enPoint.ptY, 6)
    End Sub

    <Fact>
    Public Sub SummerSolstice_MorningSunNorthOfEast()
        ' At 35° on the summer solstice the sun at 8:00 stands north of east: azimuth -94.53°.
        JwFile("15000 -5000", "15000 30000")
        RunForm(False, "35", , True)

        Assert.Equal("夏至", Hk.sPeriod)
        Assert.Equal(-94.53, Deg(Hk.dSunAxnAngl(0)), 2)
        Assert.Equal(94.53, Deg(Hk.dSunAxnAngl(16)), 2)
        Assert.Equal(78.45, Deg(Hk.dSunHght(8)), 2)
    End Sub

    <Fact>
    Public Sub TextOut_WritesTablesAndDiagramToTheFile()
        Dim sPath As String = JwFile("15000 -5000", "15000 30000")
        RunForm(False, "35")

        Dim sOut() As String = File.ReadAllLines(sPath)
        Assert.Equal("lg0", sOut(0))
        Assert.Contains("cn3", sOut)
        Assert.Equal("#", sOut.Last())
        ' Ruled lines: 19 rows + 7 columns, 19 rows + 4 columns, 17 diagram lines.
        Assert.Equal(66, sOut.Count(Function(s) s <> "" AndAlso (Char.IsDigit(s(0)) Or s(0) = "-"c)))
        Assert.Equal(17, sOut.Count(Function(s) s.StartsWith("lt")))
        Assert.Equal(3, sOut.Count(Function(s) s.EndsWith("""12:00")))
        Assert.Contains(sOut, Function(s) s.StartsWith("ch ") And s.EndsWith("""影倍率表 [ 緯度=35°][ 冬至 ]"))
        Assert.Contains(sOut, Function(s) s.StartsWith("ch ") And s.EndsWith("""1.629"))
        Assert.Contains(sOut, Function(s) s.StartsWith("ch ") And s.EndsWith("""9.772"))
        Assert.Contains(sOut, Function(s) s.StartsWith("ch ") And s.EndsWith("""方位角倍率図"))
    End Sub

    <Fact>
    Public Sub TextOut_KeepsTextType10AsOneDigit()
        Dim sPath As String = JwFile("15000 -5000", "15000 30000", "cn0")
        RunForm(False, "35")

        Assert.Equal(10, Hk.siTxtTypeH)
        Assert.Contains("cn0", File.ReadAllLines(sPath))
    End Sub

    <Fact>
    Public Sub ACadOut_PlacesTablesAtThePickedPoint()
        Dim sDrw As String = Path.GetTempFileName()
        File.WriteAllLines(sDrw, {"PICK 1000 2000"})
        Environment.SetEnvironmentVariable("ACAD_DRAWING", sDrw)
        Dim sMsg As List(Of String) = RunForm(True, "35")

        Assert.Contains("AutoCAD上で配置基準点をクリックします。", sMsg)
        Dim sRec() As String = File.ReadAllLines(sDrw)
        ' Text height 100: title half a height above the pick, table 6 columns of 7 heights wide.
        Assert.Contains("TEXT 1000 2050 100 0 CONTINUOUS 影倍率表 [ 緯度=35°][ 冬至 ]", sRec)
        Assert.Contains("LINE 1000 2000 5200 2000 CONTINUOUS", sRec)
        Assert.Contains(sRec, Function(s) s.StartsWith("TEXT ") And s.EndsWith(" 1.629"))
        Assert.Equal(8, sRec.Count(Function(s) s.StartsWith("LINE ") And s.EndsWith(" HIDDEN")))
    End Sub

    <Fact>
    Public Sub TurnedNorth_TurnsTheDiagram()
        ' North points along +x, so east is -y and the morning shadow (north-west) has y > 0.
        JwFile("0 0", "1000 0")
        RunForm(False, "35")

        Assert.Equal(12000, Hk.stShdAxnAng(8).enPoint.ptX, 6)
        Assert.Equal(0, Hk.stShdAxnAng(8).enPoint.ptY, 6)
        Assert.True(Hk.stShdAxnAng(0).enPoint.ptX > 0 And Hk.stShdAxnAng(0).enPoint.ptY > 0)
        Assert.Equal(Hk.stShdAxnAng(0).enPoint.ptY, -Hk.stShdAxnAng(16).enPoint.ptY, 6)
    End Sub

    <Theory>
    <InlineData("", "60", "緯度を正しく入力して下さい。")>
    <InlineData("70", "60", "太陽高度が0°以下になる時刻があるため作図できません。" & vbCrLf & "緯度を確認して下さい。")>
    <InlineData("35", "0", "方位角倍率図の長さを正しく入力して下さい。")>
    Public Sub WrongEntry_IsAnsweredWithAMessage(ByVal sLat As String, ByVal sLng As String, ByVal sExpct As String)
        Dim sPath As String = JwFile("15000 -5000", "15000 30000")
        Dim sMsg As List(Of String) = RunForm(False, sLat, sLng)

        Assert.Contains(sExpct, sMsg)
        Assert.Equal("jwc_temp.txt", File.ReadAllLines(sPath)(0))
    End Sub
End Class
