' Lets the user pick points on a drawing shown in PictureBox1, first a north line and then either
' a second two-point line (HikagezuFlg = 1) or any number of designated points (SiteitenFlg = 1),
' and passes them to the WindowsAppJwwHikagezuMake dialog. MouseDown snaps each click to a
' stPolyline vertex and stores it in stNorth, stYoutoBrdr or JdgPnt according to PntCnt and
' NthFlg. Button1 confirms the current phase, moves NthFlg from 0 to 1 and writes the picks to
' sFilePathD8, sFilePathD9 or sFilePathD10. Buttons 4 to 6 reload those files instead of clicking
' again. HikageZu and SiteiTen feed the shared arrays into MyfrmDialog2 and then empty them.
Imports System.IO
Public Class Form8
    ''' <summary>
    ''' Owns the picture box drawing. It converts pixel and drawing coordinates both ways, keeps the
    ''' marked points and redraws according to the flag passed to LineWrite.
    ''' </summary>
    Dim NewPictureBoxDraw As New PictureBoxDraw
    ''' <summary>
    ''' Both dialogs are created once with this form and reused. HikageZu and SiteiTen set their
    ''' properties again before each ShowDialog.
    ''' </summary>
    Private MyfrmDialog1 As New WindowsAppJwwHouikakuZu.Form1
    Private MyfrmDialog2 As New WindowsAppJwwHikagezuMake.Form1
    ''' <summary>
    ''' Index of the next point in the current pick. In the two-point phases it runs 0, 1, 2, and
    ''' the next click then starts over at 0. In designated-point mode it is the number of JdgPnt
    ''' entries filled so far.
    ''' </summary>
    Private PntCnt As Integer = 0
    ''' <summary>
    ''' Copies of the confirmed north line's two endpoints. They are used to refuse a later click
    ''' that snaps onto either of them, within 0.001 in X and Y.
    ''' </summary>
    Private OldPnt() As Hairetsu.Point
    ''' <summary>
    ''' 0 while the north line is being picked, and 1 once it has been confirmed by Button1 or
    ''' restored from file. It selects which branch MouseDown and Button1 take.
    ''' </summary>
    Private NthFlg As Integer = 0
    ''' <summary>
    ''' Drawing-mode value handed to NewPictureBoxDraw.LineWrite. The values used here are 0, 1, 2,
    ''' 3, 4, 6 and 8, and the zoom and pan buttons read the current value back through FlgGet.
    ''' </summary>
    Private OpnFlg As Integer
    Private Answer As DialogResult
    '一筆書きの場合、真北線か敷地境界線
    Public Property ShohyoFlg As Integer = 0
    '日影図の場合、真北線、用途境界線、指定点を指定
    Public Property HikagezuFlg As Integer = 0
    Public Property SiteitenFlg As Integer = 0
    ''' <summary>
    ''' Snap tolerance in drawing units, set once at load from the scale that FlgScl reports.
    ''' </summary>
    Dim SnpMgn As Single

    Private Sub Form8_MouseMoved(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        ' Mouse position in pixels is converted by Henkan into drawing coordinates, and only those
        ' are shown in Label2.
        Dim X0 As Double = e.Location.X
        Dim Y0 As Double = e.Location.Y
        Dim WX As Integer, WY As Integer
        NewPictureBoxDraw.Henkan(X0, Y0, WX, WY)
        Label2.Text = "X：" & WX & " , " & "Y：" & WY
    End Sub

    '初期処理
    Private Sub Form8_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '前回の線分用
        ReDim OldPnt(1)
        NthFlg = 0
        PntCnt = 0
        ' The same PointMake(0, 0, -1) call is repeated wherever a pick sequence ends or restarts.
        NewPictureBoxDraw.PointMake(0, 0, -1)
        '最初の始点をクリア
        stNorth.stPoint.ptX = 0
        stNorth.stPoint.ptY = 0
        stNorth.enPoint.ptX = 0
        stNorth.enPoint.ptY = 0
        '最初の始点をクリア
        stYoutoBrdr.stPoint.ptX = 0
        stYoutoBrdr.stPoint.ptY = 0
        stYoutoBrdr.enPoint.ptX = 0
        stYoutoBrdr.enPoint.ptY = 0
        RefPntX = 0
        RefPntY = 0
        ' Room for indexes 0 to 1000 of designated points. Button1 trims the array to the real
        ' count before saving.
        ReDim JdgPnt(1000)

        ' The picture box must be assigned before PositionMake and the first LineWrite, because
        ' those lay out and draw onto it.
        NewPictureBoxDraw.MyPictureBox = PictureBox1
        NewPictureBoxDraw.PositionMake()
        Dim Flg As Integer = 0
        NewPictureBoxDraw.LineWrite(Flg)
        Dim Mgns As Single
        NewPictureBoxDraw.FlgScl(Mgns)
        ' Scales the tolerance with the reported scale. For example, Mgns = 150 gives 600 * 150 /
        ' 150 = 600 units, and Mgns = 75 gives 300.
        SnpMgn = 600 * Mgns / 150
        Label1.Text = "真北を示す2点を南から北の順にクリックし入力ボタンを押します。"
    End Sub
    '一筆書き用
    Private Sub Form8_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        Dim X0 As Double = e.Location.X
        Dim Y0 As Double = e.Location.Y
        Dim WX As Double, WY As Double
        ' Drawing coordinates of the click. Every branch below compares them with stPolyline
        ' vertices, so snapping works in drawing units, not pixels.
        NewPictureBoxDraw.Henkan(X0, Y0, WX, WY)
        ' Upper bound, not count. The loops below use 0 To Num, which covers every vertex.
        Dim Num As Integer = UBound(stPolyline)
        Dim Flgs As Integer
        Flgs = 0
        Dim XF As Double, YF As Double
        Dim x0F As Double, y0F As Double
        Dim i As Integer
        If HikagezuFlg = 1 Then
            ' North-line phase. The first snapped click fills the start point and the second fills
            ' the end point. Because LineWrite(1) redraws after each click, the user sees the pair
            ' build up.
            If NthFlg = 0 Then
                ' After two points a third click starts a new pair. With PntCnt = 2, it is reset
                ' to 0 and the click overwrites stNorth.stPoint.
                If PntCnt > 1 Then
                    PntCnt = 0 '配列を初期化
                End If
                For i = 0 To Num
                    XF = stPolyline(i).ptX
                    YF = stPolyline(i).ptY
                    ' The snap test is a square box, not a circle. With SnpMgn = 600 and a click
                    ' at (1000, 2000), a vertex at (1400, 2500) matches (400 and 500 are both
                    ' under 600), but (1700, 2000) does not (700). The first matching vertex in
                    ' array order wins.
                    If Math.Abs(WX - XF) < SnpMgn And Math.Abs(WY - YF) < SnpMgn Then
                        If PntCnt = 0 Then
                            stNorth.stPoint.ptX = XF
                            stNorth.stPoint.ptY = YF
                        ElseIf PntCnt = 1 Then
                            stNorth.enPoint.ptX = XF
                            stNorth.enPoint.ptY = YF
                        End If
                        ' The stored point is the vertex, not the raw click. It is converted back
                        ' to pixels so the marker sits exactly on the vertex.
                        NewPictureBoxDraw.HenkanR(XF, YF, x0F, y0F)
                        NewPictureBoxDraw.PointMake(x0F, y0F, PntCnt)
                        OpnFlg = 1 '線分作成用フラグ
                        NewPictureBoxDraw.LineWrite(OpnFlg)
                        PntCnt += 1
                        ' Returns after the first snap. A click that matches no vertex falls out
                        ' of the loop and is silently ignored in this mode.
                        Return
                    End If
                Next i
            Else
                If PntCnt > 1 Then
                    PntCnt = 0 '配列を初期化
                End If
                For i = 0 To Num
                    XF = stPolyline(i).ptX
                    YF = stPolyline(i).ptY
                    If Math.Abs(WX - XF) < SnpMgn And Math.Abs(WY - YF) < SnpMgn Then
                        ' Rejects a vertex equal, within 0.001 on both axes, to either north-line
                        ' endpoint, so the second line cannot reuse a north point.
                        If Math.Abs(OldPnt(0).ptX - XF) < 0.001 And Math.Abs(OldPnt(0).ptY - YF) < 0.001 Then
                            Flgs = 1
                        End If
                        If Math.Abs(OldPnt(1).ptX - XF) < 0.001 And Math.Abs(OldPnt(1).ptY - YF) < 0.001 Then
                            Flgs = 1
                        End If
                        If Flgs = 1 Then
                            MessageBox.Show("この点は既に入力されています。", "注意")
                            ' Exit Sub leaves PntCnt and the stored points unchanged, so the user
                            ' can simply click another vertex.
                            Exit Sub
                        End If
                        If PntCnt = 0 Then
                            stYoutoBrdr.stPoint.ptX = XF
                            stYoutoBrdr.stPoint.ptY = YF
                        ElseIf PntCnt = 1 Then
                            stYoutoBrdr.enPoint.ptX = XF
                            stYoutoBrdr.enPoint.ptY = YF
                        End If
                        NewPictureBoxDraw.HenkanR(XF, YF, x0F, y0F)
                        NewPictureBoxDraw.PointMake(x0F, y0F, PntCnt)
                        OpnFlg = 2 '線分作成用フラグ
                        NewPictureBoxDraw.LineWrite(OpnFlg)
                        PntCnt += 1
                        Return
                    End If
                Next i
            End If
        ElseIf SiteitenFlg = 1 Then
            ' Same north-line picking as above, used when designated points follow instead of a
            ' second line.
            If NthFlg = 0 Then
                If PntCnt > 1 Then
                    PntCnt = 0 '配列を初期化
                End If
                For i = 0 To Num
                    XF = stPolyline(i).ptX
                    YF = stPolyline(i).ptY
                    If Math.Abs(WX - XF) < SnpMgn And Math.Abs(WY - YF) < SnpMgn Then
                        If PntCnt = 0 Then
                            stNorth.stPoint.ptX = XF
                            stNorth.stPoint.ptY = YF
                        ElseIf PntCnt = 1 Then
                            stNorth.enPoint.ptX = XF
                            stNorth.enPoint.ptY = YF
                        End If
                        NewPictureBoxDraw.HenkanR(XF, YF, x0F, y0F)
                        NewPictureBoxDraw.PointMake(x0F, y0F, PntCnt)
                        OpnFlg = 1 '線分作成用フラグ
                        NewPictureBoxDraw.LineWrite(OpnFlg)
                        PntCnt += 1
                        Return
                    End If
                Next i
            Else
                ' Designated-point phase. Unlike the two-point phases, PntCnt is never wrapped
                ' here, so every accepted click appends a new JdgPnt entry until Button1 trims the
                ' array.
                For i = 0 To Num
                    XF = stPolyline(i).ptX
                    YF = stPolyline(i).ptY
                    If Math.Abs(WX - XF) < SnpMgn And Math.Abs(WY - YF) < SnpMgn Then
                        If Math.Abs(OldPnt(0).ptX - XF) < 0.001 And Math.Abs(OldPnt(0).ptY - YF) < 0.001 Then
                            Flgs = 1
                        End If
                        If Math.Abs(OldPnt(1).ptX - XF) < 0.001 And Math.Abs(OldPnt(1).ptY - YF) < 0.001 Then
                            Flgs = 1
                        End If
                        If Flgs = 1 Then
                            MessageBox.Show("この点は既に入力されています。", "注意")
                            Exit Sub
                        End If
                        ' Marks that a vertex was taken, so the not-snapped prompt below is
                        ' skipped. Flgs = 1 has already exited above.
                        Flgs = 2
                        JdgPnt(PntCnt).ptX = XF
                        JdgPnt(PntCnt).ptY = YF
                        NewPictureBoxDraw.HenkanR(XF, YF, x0F, y0F)
                        NewPictureBoxDraw.PointMake(x0F, y0F, PntCnt)
                        OpnFlg = 6 '線分作成用フラグ
                        NewPictureBoxDraw.LineWrite(OpnFlg)
                        PntCnt += 1
                        ' Exit For rather than Return, so control reaches the Flgs test below,
                        ' where the value 2 suppresses the prompt.
                        Exit For
                    End If
                Next i
                ' No vertex was within SnpMgn. After the user confirms, the raw converted click
                ' position is stored unchanged as a designated point.
                If Flgs = 0 Then
                    Answer = MessageBox.Show("入力データにスナップしていません。" & vbCrLf &
                                    "このポイントで宜しいですか？", "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If Answer = DialogResult.Yes Then
                        MessageBox.Show("指定点を全てクリック後、「入力」ボタンを押します。", "操作方法")
                        JdgPnt(PntCnt).ptX = WX
                        JdgPnt(PntCnt).ptY = WY
                        NewPictureBoxDraw.HenkanR(WX, WY, x0F, y0F)
                        NewPictureBoxDraw.PointMake(x0F, y0F, PntCnt)
                        OpnFlg = 6 '線分作成用フラグ
                        NewPictureBoxDraw.LineWrite(OpnFlg)
                        PntCnt += 1
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' With ShohyoFlg = 1 the confirm button does nothing.
        If Me.ShohyoFlg = 1 Then
            Exit Sub
        End If
        ' Reads the current mode and phase to decide what to validate, save and draw next.
        Dim i As Integer, Num As Integer, X As Double, Y As Double, XF As Double, YF As Double
        If HikagezuFlg = 1 Then
            If NthFlg = 0 Then
                X = stNorth.stPoint.ptX
                Y = stNorth.stPoint.ptY
                XF = stNorth.enPoint.ptX
                YF = stNorth.enPoint.ptY
                ' VB evaluates And before Or, so this is (start at origin) Or (end at origin). A
                ' line with either endpoint still at (0, 0) counts as not picked.
                If X = 0 And Y = 0 Or XF = 0 And YF = 0 Then
                    MessageBox.Show("真北線が選択されていません。" & vbCrLf &
                                                "真北を示す2点を南から北の順にクリックして下さい。",
                                                          "エラー")
                    Exit Sub
                End If
                OpnFlg = 3 '線分作成用フラグ
                NewPictureBoxDraw.LineWrite(OpnFlg)
                ' Switching NthFlg sends later clicks to the second-line branch of MouseDown.
                NthFlg = 1
                ' OldPnt is rebuilt from the confirmed endpoints. MouseDown uses these copies to
                ' reject the north points in the next phase.
                ReDim OldPnt(1)
                OldPnt(0).ptX = X
                OldPnt(0).ptY = Y
                OldPnt(1).ptX = XF
                OldPnt(1).ptY = YF
                ' Four lines are saved in the order start X, start Y, end X, end Y. Button5 reads
                ' them back by the same positions.
                ReDim sArrayD8(3)
                sArrayD8(0) = X
                sArrayD8(1) = Y
                sArrayD8(2) = XF
                sArrayD8(3) = YF
                IO.File.WriteAllLines(sFilePathD8, sArrayD8, System.Text.Encoding.Default)

                Answer = MessageBox.Show("引き続き用途境界線を入力しますか？",
                                                         "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                ' Yes keeps the form open for the second line. No runs the dialog with stYoutoBrdr
                ' still zeroed from Load or Reset.
                If Answer = DialogResult.Yes Then
                    Label1.Text = "用途境界線を示す2点をクリックし入力ボタンを押します。"
                Else
                    Answer = MessageBox.Show("建物高さを入力します。" & vbCrLf &
                                    "図の端部をクリックし、高さを時計回りで入力します。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Label1.Text = "描画処理を開始します。"
                    ' HikageZu blocks on ShowDialog. Close runs only after that dialog returns,
                    ' and the shared arrays have already been emptied by then.
                    HikageZu()
                    Close()
                    NewPictureBoxDraw.PointMake(0, 0, -1)
                End If
            Else
                X = stYoutoBrdr.stPoint.ptX
                Y = stYoutoBrdr.stPoint.ptY
                XF = stYoutoBrdr.enPoint.ptX
                YF = stYoutoBrdr.enPoint.ptY
                If X = 0 And Y = 0 Or XF = 0 And YF = 0 Then
                    MessageBox.Show("用途境界線が選択されていません。" & vbCrLf &
                                                "境界線を示す2点をクリックして下さい。",
                                                          "エラー")
                    Exit Sub
                End If
                ' Saved in the same four-line layout that Button4 reads back.
                ReDim sArrayD9(3)
                sArrayD9(0) = X
                sArrayD9(1) = Y
                sArrayD9(2) = XF
                sArrayD9(3) = YF
                IO.File.WriteAllLines(sFilePathD9, sArrayD9, System.Text.Encoding.Default)

                OpnFlg = 4 '線分作成用フラグ
                NewPictureBoxDraw.LineWrite(OpnFlg)

                Answer = MessageBox.Show("引き続き建物高さを入力します。" & vbCrLf &
                                         "図の端部をクリックし、高さを時計回りで入力します。",
                                         "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk)
                ' Answering No leaves the form open with the line drawn. Pressing the button again
                ' repeats the save and the question.
                If Answer = DialogResult.Yes Then
                    Label1.Text = "描画処理を開始します。"
                    HikageZu()
                    Me.Close()
                    NewPictureBoxDraw.PointMake(0, 0, -1)
                    Exit Sub
                End If
            End If
        ElseIf SiteitenFlg = 1 Then
            If NthFlg = 0 Then
                X = stNorth.stPoint.ptX
                Y = stNorth.stPoint.ptY
                XF = stNorth.enPoint.ptX
                YF = stNorth.enPoint.ptY
                If X = 0 And Y = 0 Or XF = 0 And YF = 0 Then
                    MessageBox.Show("真北線が選択されていません。" & vbCrLf &
                                    "真北を示す2点を南から北の順にクリックして下さい。", "エラー")
                    Exit Sub
                End If
                OpnFlg = 3 '線分作成用フラグ
                NewPictureBoxDraw.LineWrite(OpnFlg)
                NthFlg = 1
                ReDim OldPnt(1)
                OldPnt(0).ptX = X
                OldPnt(0).ptY = Y
                OldPnt(1).ptX = XF
                OldPnt(1).ptY = YF
                ReDim sArrayD8(3)
                sArrayD8(0) = X
                sArrayD8(1) = Y
                sArrayD8(2) = XF
                sArrayD8(3) = YF
                IO.File.WriteAllLines(sFilePathD8, sArrayD8, System.Text.Encoding.Default)

                Answer = MessageBox.Show("引き続き指定点(複数可)を入力します。",
                                         "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk)
                ' Only Yes resets PntCnt and empties JdgPnt, so designated points start from index
                ' 0.
                If Answer = DialogResult.Yes Then
                    PntCnt = 0
                    ReDim JdgPnt(1000)
                    Label1.Text = "指定点を示す点(複数可)をクリックし入力ボタンを押します。"
                    NewPictureBoxDraw.PointMake(0, 0, -1)
                End If
            Else
                ' PntCnt counts the accepted designated points, and zero means none were clicked.
                If PntCnt = 0 Then
                    MessageBox.Show("指定点が選択されていません。" & vbCrLf &
                                    "指定点を1点以上をクリックして下さい。", "エラー")
                    Exit Sub
                End If
                '効率化するため、ReDimPreserveでなく、サイズが必要なサイズにする
                ReDim Preserve JdgPnt(PntCnt - 1)
                OpnFlg = 8 '指定点用フラグ
                NewPictureBoxDraw.LineWrite(OpnFlg)
                X = JdgPnt(0).ptX
                Y = JdgPnt(0).ptY
                ' A first point exactly at (0, 0) is also treated as no selection.
                If X = 0 And Y = 0 Then
                    MessageBox.Show("指定点が選択されていません。" & vbCrLf &
                                    "指定点を1点以上をクリックして下さい。", "エラー")
                    Exit Sub
                End If
                Num = UBound(JdgPnt)
                ReDim sArrayD10(Num * 2 + 2)
                sArrayD10(0) = Num
                For i = 0 To Num
                    X = JdgPnt(i).ptX
                    Y = JdgPnt(i).ptY
                    sArrayD10(i * 2 + 1) = X
                    sArrayD10(i * 2 + 2) = Y
                Next
                IO.File.WriteAllLines(sFilePathD10, sArrayD10, System.Text.Encoding.Default)

                Answer = MessageBox.Show("引き続き建物高さを入力します。" & vbCrLf &
                                   "図の端部をクリックし、高さを時計回りで入力します。",
                                 "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk)
                If Answer = DialogResult.Yes Then
                    Label1.Text = "描画処理を開始します。"
                    ' SiteiTen sends the north line, the drawing data and the trimmed JdgPnt to
                    ' the dialog.
                    SiteiTen()
                    Me.Close()
                    NewPictureBoxDraw.PointMake(0, 0, -1)
                Else
                    ' Regrows to 1001 entries while keeping the points, so further clicks can
                    ' append at index PntCnt again.
                    ReDim Preserve JdgPnt(1000)
                    Exit Sub
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends the north line and the reference point to MyfrmDialog1, then empties the shared arrays
    ''' once its modal dialog closes.
    ''' </summary>
    Private Sub ShoHyo()
        OpnFlg = 0 '線分作成用フラグ
        NewPictureBoxDraw.LineWrite(OpnFlg)
        ' RefPntX and RefPntY are copied before DnNorth and ShowDialog, so the dialog has them
        ' when it opens.
        MyfrmDialog1.ACADflg = True
        MyfrmDialog1.RefPntX = RefPntX
        MyfrmDialog1.RefPntY = RefPntY
        MyfrmDialog1.DnNorth(stNorth.stPoint.ptX, stNorth.stPoint.ptY, stNorth.enPoint.ptX, stNorth.enPoint.ptY)
        MyfrmDialog1.ShowDialog()
        ' The arrays are reduced to a single entry, so leftover data from this run is not reused
        ' next time.
        ReDim sArrayD7(0)
        ReDim sArrayD8(0)
        ReDim sArrayD9(0)
        ReDim sArrayD10(0)
        ReDim stLine(0)
        ReDim stPolyline(0)
        MessageBox.Show("AutoCADへの入力が終了しました。", "終了通知")
    End Sub

    Private Sub HikageZu()
        OpnFlg = 0 '線分作成用フラグ
        NewPictureBoxDraw.LineWrite(OpnFlg)
        MyfrmDialog2.ACADflg = True
        ' OpnFlg = 1 on the dialog goes with the second-line data. SiteiTen sets 2 and sends
        ' designated points instead.
        MyfrmDialog2.OpnFlg = 1
        ' The per-user application-data folder is passed as the dialog's data path before
        ' DnACADPath is called.
        Dim filePath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        MyfrmDialog2.ACAD_DataPath = filePath
        MyfrmDialog2.DnACADPath()
        Dim Index As Integer
        MyfrmDialog2.DnNorth(stNorth.stPoint.ptX, stNorth.stPoint.ptY, stNorth.enPoint.ptX, stNorth.enPoint.ptY)
        MyfrmDialog2.DnYoutoBrdr(stYoutoBrdr.stPoint.ptX, stYoutoBrdr.stPoint.ptY, stYoutoBrdr.enPoint.ptX, stYoutoBrdr.enPoint.ptY)
        ' Each count is assigned, as an upper bound, before its Boundary call. The loop that
        ' follows passes every element with its index from 0 to that same bound.
        MyfrmDialog2.LineNum = UBound(stLine)
        MyfrmDialog2.LineBoundary()
        For Index = 0 To UBound(stLine)
            MyfrmDialog2.DnLine(stLine(Index).stPoint.ptX, stLine(Index).stPoint.ptY, stLine(Index).enPoint.ptX, stLine(Index).enPoint.ptY, Index)
        Next
        MyfrmDialog2.PointNum = UBound(stPolyline)
        MyfrmDialog2.PLineBoundary()
        For Index = 0 To UBound(stPolyline)
            MyfrmDialog2.DnPLine(stPolyline(Index).ptX, stPolyline(Index).ptY, Index)
        Next
        ' The dialog is modal, so the clearing below waits until the user closes it.
        MyfrmDialog2.ShowDialog()

        ' Emptying the shared arrays means a later session on this form starts with no lines,
        ' vertices or saved file lines in memory.
        ReDim sArrayD7(0)
        ReDim sArrayD8(0)
        ReDim sArrayD9(0)
        ReDim sArrayD10(0)
        ReDim stLine(0)
        ReDim stPolyline(0)
        MessageBox.Show("AutoCADへの入力が終了しました。", "終了通知")
    End Sub

    ''' <summary>
    ''' Same sequence as HikageZu, but with no second line and with designated points added after
    ''' the drawing data.
    ''' </summary>
    Private Sub SiteiTen()
        OpnFlg = 0 '線分作成用フラグ
        NewPictureBoxDraw.LineWrite(OpnFlg)
        MyfrmDialog2.ACADflg = True
        MyfrmDialog2.OpnFlg = 2
        Dim filePath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        MyfrmDialog2.ACAD_DataPath = filePath
        MyfrmDialog2.DnACADPath()
        Dim Index As Integer
        MyfrmDialog2.DnNorth(stNorth.stPoint.ptX, stNorth.stPoint.ptY, stNorth.enPoint.ptX, stNorth.enPoint.ptY)
        MyfrmDialog2.LineNum = UBound(stLine)
        MyfrmDialog2.LineBoundary()
        For Index = 0 To UBound(stLine)
            MyfrmDialog2.DnLine(stLine(Index).stPoint.ptX, stLine(Index).stPoint.ptY, stLine(Index).enPoint.ptX, stLine(Index).enPoint.ptY, Index)
        Next
        MyfrmDialog2.PointNum = UBound(stPolyline)
        MyfrmDialog2.PLineBoundary()
        For Index = 0 To UBound(stPolyline)
            MyfrmDialog2.DnPLine(stPolyline(Index).ptX, stPolyline(Index).ptY, Index)
        Next
        ' PointNum is reused for the designated points. The polyline vertices must therefore be
        ' fully passed before it is overwritten here.
        MyfrmDialog2.PointNum = UBound(JdgPnt)
        MyfrmDialog2.JdgPntBoundary()
        For Index = 0 To UBound(JdgPnt)
            MyfrmDialog2.DnJdgPnt(JdgPnt(Index).ptX, JdgPnt(Index).ptY, Index)
        Next
        MyfrmDialog2.ShowDialog()

        ReDim sArrayD7(0)
        ReDim sArrayD8(0)
        ReDim sArrayD9(0)
        ReDim sArrayD10(0)
        ReDim stLine(0)
        ReDim stPolyline(0)
        MessageBox.Show("AutoCADへの入力が終了しました。", "終了通知")
    End Sub

    'キャンセルボタン
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim Answers As DialogResult
        Answers = MessageBox.Show("作業を中止します。宜しいですか?",
                             "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If Answers = DialogResult.No Then Exit Sub
        ' Clears the markers and the mode flags, so the form's owner sees neither mode still set
        ' after cancelling.
        NewPictureBoxDraw.PointMake(0, 0, -1)
        SiteitenFlg = 0
        HikagezuFlg = 0
        SiteitenFlg = 0
        Close()
    End Sub

    'リセットボタン
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Puts the form back in the same state as after Load: no lines, north-line phase, empty
        ' designated points and a redraw with flag 0.
        ReDim OldPnt(1)
        NthFlg = 0
        PntCnt = 0
        stNorth.stPoint.ptX = 0
        stNorth.stPoint.ptY = 0
        stNorth.enPoint.ptX = 0
        stNorth.enPoint.ptY = 0
        stYoutoBrdr.stPoint.ptX = 0
        stYoutoBrdr.stPoint.ptY = 0
        stYoutoBrdr.enPoint.ptX = 0
        stYoutoBrdr.enPoint.ptY = 0
        RefPntX = 0
        RefPntY = 0
        ReDim JdgPnt(1000)
        OpnFlg = 0 '線分作成用フラグ
        NewPictureBoxDraw.LineWrite(OpnFlg)
        Label1.Text = "真北を示す2点を南から北の順にクリックし入力ボタンを押します。"
    End Sub

    '用途境界再現ボタン
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' The second line can only be restored after a north line exists, tested by a non-zero
        ' start X.
        If stNorth.stPoint.ptX = 0 Then
            MessageBox.Show("用途境界線の再現前に、真北線を先に作成して下さい。",
                                     "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        sArrayD9 = IO.File.ReadAllLines(sFilePathD9, System.Text.Encoding.Default)
        ' Pads or trims the array to exactly four entries, so indexes 0 to 3 exist even if the
        ' file has fewer lines. An empty first line means nothing was saved.
        ReDim Preserve sArrayD9(3)
        If sArrayD9(0) = "" Then
            MessageBox.Show("直前のデータが無いため用途境界線を再現できません。",
                                     "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' Each text line is converted to Double on assignment.
        stYoutoBrdr.stPoint.ptX = sArrayD9(0)
        stYoutoBrdr.stPoint.ptY = sArrayD9(1)
        stYoutoBrdr.enPoint.ptX = sArrayD9(2)
        stYoutoBrdr.enPoint.ptY = sArrayD9(3)
        ' Restoring the second line also puts MouseDown in its after-north phase.
        NthFlg = 1
        OpnFlg = 4 '線分作成用フラグ
        NewPictureBoxDraw.LineWrite(OpnFlg)
        ' With ShohyoFlg = 1 only the restored line is drawn, and no dialog follows.
        If Me.ShohyoFlg = 1 Then
            Exit Sub
        End If
        If HikagezuFlg = 1 Then
            Answer = MessageBox.Show("引き続き建物高さを入力します。" & vbCrLf &
                                "図の端部をクリックし、高さを時計回りで入力します。",
                                "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk)
            If Answer = DialogResult.Yes Then
                Label1.Text = "描画処理を開始します。"
                HikageZu()
                Me.Close()
            End If
        ElseIf SiteitenFlg = 1 Then
            MessageBox.Show("用途境界線が再現されました。",
                                "確認", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If
    End Sub

    '真北再現ボタン
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' Restores the north line with no prerequisite. As in Button4, padding to four entries
        ' lets an empty or short file fail the empty-line test instead of the indexing.
        sArrayD8 = IO.File.ReadAllLines(sFilePathD8, System.Text.Encoding.Default)
        ReDim Preserve sArrayD8(3)
        If sArrayD8(0) = "" Then
            MessageBox.Show("直前のデータが無いため真北データを再現できません。",
                                     "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        stNorth.stPoint.ptX = sArrayD8(0)
        stNorth.stPoint.ptY = sArrayD8(1)
        stNorth.enPoint.ptX = sArrayD8(2)
        stNorth.enPoint.ptY = sArrayD8(3)
        ' Setting NthFlg without rebuilding OldPnt means the north-point rejection in MouseDown
        ' uses whatever OldPnt held before.
        NthFlg = 1
        OpnFlg = 3 '線分作成用フラグ
        NewPictureBoxDraw.LineWrite(OpnFlg)

        If Me.ShohyoFlg = 1 Then
            Exit Sub
        End If

        If HikagezuFlg = 1 Then
            Answer = MessageBox.Show("引き続き用途境界線を入力しますか？",
                                      "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If Answer = DialogResult.Yes Then
                Label1.Text = "用途境界線を示す2点をクリックし入力ボタンを押します。"
            Else
                Answer = MessageBox.Show("引き続き建物高さを入力します。" & vbCrLf &
                                         "図の端部をクリックし、高さを時計回りで入力します。",
                                         "確認", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Label1.Text = "描画処理を開始します。"
                HikageZu()
                Me.Close()
            End If
        ElseIf SiteitenFlg = 1 Then
            Answer = MessageBox.Show("引き続き指定点(複数可)を入力します。",
                                        "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk)
            If Answer = DialogResult.Yes Then
                PntCnt = 0
                ' Starts a fresh set of designated points, as Button1 does after confirming the
                ' north line.
                ReDim JdgPnt(1000)
                Label1.Text = "指定点を示す点(複数可)をクリックし入力ボタンを押します。"
            End If
        End If

    End Sub

    '指定点再現ボタン
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        If stNorth.stPoint.ptX = 0 Then
            MessageBox.Show("指定点の再現前に、真北線を先に作成して下さい。",
                                     "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Dim i As Integer, Num As Integer
        sArrayD10 = IO.File.ReadAllLines(sFilePathD10, System.Text.Encoding.Default)
        ' Ensures at least 101 entries, so sArrayD10(0) can be tested even when the file is empty
        ' or short.
        ReDim Preserve sArrayD10(Math.Max(UBound(sArrayD10), 100))
        If sArrayD10(0) = "" Then
            MessageBox.Show("直前のデータが無いため指定点を再現できません。",
                                     "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Num = sArrayD10(0)
        ReDim Preserve sArrayD10(Num * 2 + 2)
        ' JdgPnt is sized to the saved points only, as Button1 leaves it before saving, so
        ' SiteiTen passes no empty entries.
        ReDim JdgPnt(Num)
        For i = 0 To Num
            JdgPnt(i).ptX = sArrayD10(i * 2 + 1)
            JdgPnt(i).ptY = sArrayD10(i * 2 + 2)
        Next
        NthFlg = 1
        OpnFlg = 8 '線分作成用フラグ
        NewPictureBoxDraw.LineWrite(OpnFlg)
        If Me.ShohyoFlg = 1 Then
            MessageBox.Show("指定点が再現されました。",
                                "確認", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Sub
        End If
        If HikagezuFlg = 1 Then
            MessageBox.Show("指定点が再現されました。",
                                "確認", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        ElseIf SiteitenFlg = 1 Then
            Answer = MessageBox.Show("引き続き建物高さを入力します。" & vbCrLf &
                                 "図の端部をクリックし、高さを時計回りで入力します。",
                                "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk)
            If Answer = DialogResult.Yes Then
                Label1.Text = "描画処理を開始します。"
                SiteiTen()
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Zooms by 0.8. Button12 zooms by 1.25, and since 0.8 * 1.25 = 1 one press of each returns to
    ''' the same scale.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Dim Rt As Single = 0.8
        NewPictureBoxDraw.SizeChng(Rt)
        Dim Flg As Integer
        ' The redraw uses the flag that NewPictureBoxDraw reports, so zooming keeps the current
        ' drawing mode rather than a fixed one.
        NewPictureBoxDraw.FlgGet(Flg)
        OpnFlg = Flg
        NewPictureBoxDraw.LineWrite(OpnFlg)
    End Sub

    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        Dim Rt As Single = 1.25
        NewPictureBoxDraw.SizeChng(Rt)
        Dim Flg As Integer
        NewPictureBoxDraw.FlgGet(Flg)
        OpnFlg = Flg
        NewPictureBoxDraw.LineWrite(OpnFlg)
    End Sub

    ''' <summary>
    ''' Buttons 7 to 10 pan by a fixed 10000 in one of four directions and then redraw with the
    ''' current flag, just as the zoom buttons do.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        Dim SrcMove As Single = -10000
        NewPictureBoxDraw.ViewMoveX(SrcMove)
        Dim Flg As Integer
        NewPictureBoxDraw.FlgGet(Flg)
        OpnFlg = Flg
        NewPictureBoxDraw.LineWrite(OpnFlg)
    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Dim SrcMove As Single = 10000
        NewPictureBoxDraw.ViewMoveX(SrcMove)
        Dim Flg As Integer
        NewPictureBoxDraw.FlgGet(Flg)
        OpnFlg = Flg
        NewPictureBoxDraw.LineWrite(OpnFlg)
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Dim SrcMove As Single = -10000
        NewPictureBoxDraw.ViewMoveY(SrcMove)
        Dim Flg As Integer
        NewPictureBoxDraw.FlgGet(Flg)
        OpnFlg = Flg
        NewPictureBoxDraw.LineWrite(OpnFlg)
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Dim SrcMove As Single = 10000
        NewPictureBoxDraw.ViewMoveY(SrcMove)
        Dim Flg As Integer
        NewPictureBoxDraw.FlgGet(Flg)
        OpnFlg = Flg
        NewPictureBoxDraw.LineWrite(OpnFlg)
    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub
End Class
