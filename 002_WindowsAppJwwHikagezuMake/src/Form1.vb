' Lets the user build shadow-study volumes by clicking vertices of a polyline drawn in
' PictureBox1, giving each vertex a positive height and closing the outline, then runs a shape
' check and the calculation chosen in the follow-up dialogs. Points and heights live in the shared
' two-dimensional arrays stVolPnt and dHght, with one row per volume and one column per vertex.
' PntCnt and VlmCnt track the volume being created, while iEdtVolNm and PntCnt2 track a registered
' volume reopened for editing, and iEdtVolNm = -1 means creation mode. Every change is redrawn
' through NewPictureBoxDraw, and the shape check writes heights and coordinates to sFilePathD and
' sFilePathD2, which ResumeObject reads back. When ACADflg is True the caller supplies the
' geometry through the Dn* and *Boundary methods before the form loads; otherwise Form1_Load first
' runs a trial-period check and reads the input through NewTextWork.
Imports System.Math
Imports System.IO

Public Class Form1
    ''' <summary>
    ''' Drawing helper; Form1_Load binds it to PictureBox1, Button8_Click switches it to Form4's
    ''' picture box for the preview, and it is switched back if the preview is cancelled.
    ''' </summary>
    Public NewPictureBoxDraw As New PictureBoxDraw
    ''' <summary>
    ''' Reads the input text when ACADflg is False and writes results through TextOprtn/TextOut, or
    ''' through ACadOut when ACADflg is True.
    ''' </summary>
    Public NewTextWork As New TextWork
    ''' <summary>
    ''' Performs the angle, shadow and equal-time computations selected in Button8_Click and
    ''' BackgroundWorker1_DoWork.
    ''' </summary>
    Public ModelWork As New ModelWork

    ''' <summary>
    ''' A value of 2 selects the specified-point path in Button8_Click and passes 2 to the output
    ''' methods; any other value takes the other path and passes 1.
    ''' </summary>
    Private _OpnFlg As Integer
    ''' <summary>
    ''' When True, Form1_Load skips the trial check and text input, the north line stored by DnNorth
    ''' is handed to ModelWork, and output goes through ACadOut.
    ''' </summary>
    Private _ACADflg As Boolean
    ''' <summary>
    ''' LineNum and PointNum are the upper bounds used by LineBoundary, PLineBoundary and
    ''' JdgPntBoundary, so set them before calling those methods.
    ''' </summary>
    Private _LineNum As Integer
    Private _PointNum As Integer
    ''' <summary>
    ''' Base folder that DnACADPath combines with fixed subpaths; it must be set before DnACADPath
    ''' runs.
    ''' </summary>
    Private _ACAD_DataPath As String

    ''' <summary>
    ''' The dialogs are created once with the form and reused, so values such as JdgFlg, Canselflg
    ''' and TextBox1.Text persist from one ShowDialog call to the next.
    ''' </summary>
    Private frmDialog2 As New Form2
    Private frmDialog3 As New Form3
    Private frmDialog4 As New Form4
    Private frmDialog5 As New Form5
    Private frmDialog6 As New Form6
    Private frmDialog7 As New Form7
    Private frmDialog8 As New Form8
    Private frmDialog9 As New Form9
    Private frmDialog10 As New Form10
    Private frmDialog11 As New Form11
    Private frmDialog12 As New Form12
    Private frmDialog13 As New Form13

    ''' <summary>
    ''' Count of points already given a height in the volume being created (row VlmCnt); the next
    ''' clicked vertex goes into column PntCnt.
    ''' </summary>
    Private PntCnt As Integer
    ''' <summary>
    ''' Same count for the registered volume reopened for editing (row iEdtVolNm).
    ''' </summary>
    Private PntCnt2 As Integer
    ''' <summary>
    ''' Number of registered volumes, which is also the row index of the volume currently under
    ''' construction.
    ''' </summary>
    Private VlmCnt As Integer = 0
    ''' <summary>
    ''' Display lines for ListBox1; the list is always cleared and refilled from this array rather
    ''' than edited item by item.
    ''' </summary>
    Private sListPnt() As String
    ''' <summary>
    ''' Display lines for ListBox2, one per registered volume.
    ''' </summary>
    Private sListVlm() As String
    ''' <summary>
    ''' Coordinates of the vertex last snapped in MouseDown and still waiting for a height; (0, 0)
    ''' means nothing is pending, so Button1 refuses to run until a vertex is clicked.
    ''' </summary>
    Private X1Fx As Double
    Private Y1Fx As Double
    ''' <summary>
    ''' Vertices of the current volume that already have a height; Button1 checks against it to
    ''' reject entering the same vertex twice, and it is sized like the column dimension of
    ''' stVolPnt.
    ''' </summary>
    Private OldPnt() As Point
    ''' <summary>
    ''' While it is 1, Button6, Button8 and Button9 refuse to run, so the user must first register
    ''' or delete the points being entered.
    ''' </summary>
    Private UnderFlg As Integer = 0 '0=編集モードでない、1=編集モード 
    ''' <summary>
    ''' Snap tolerance in drawing units, computed in Form1_Load as 600 * fGscl / 150 from the fGscl
    ''' value passed to FlgScl; with fGscl = 1 a click snaps to a vertex within 4 units in both X
    ''' and Y.
    ''' </summary>
    Private SnpMgn As Single


    Public Property OpnFlg() As Integer
        Get
            Return Me._OpnFlg
        End Get
        Set(ByVal value As Integer)
            Me._OpnFlg = value
        End Set
    End Property
    Public Property ACADflg() As Boolean
        Get
            Return Me._ACADflg
        End Get
        Set(ByVal value As Boolean)
            Me._ACADflg = value
        End Set
    End Property
    Public Property LineNum() As Integer
        Get
            Return Me._LineNum
        End Get
        Set(ByVal value As Integer)
            Me._LineNum = value
        End Set
    End Property
    Public Property PointNum() As Integer
        Get
            Return Me._PointNum
        End Get
        Set(ByVal value As Integer)
            Me._PointNum = value
        End Set
    End Property
    Public Property ACAD_DataPath() As String
        Get
            Return Me._ACAD_DataPath
        End Get
        Set(ByVal value As String)
            Me._ACAD_DataPath = value
        End Set
    End Property

    ''' <summary>
    ''' Stores the north-direction line; Button8_Click passes it to ModelWork.DnNorth only when
    ''' ACADflg is True.
    ''' </summary>
    Public Sub DnNorth(ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double)

        stNorthACAD.stPoint.ptX = X1
        stNorthACAD.stPoint.ptY = Y1
        stNorthACAD.enPoint.ptX = X2
        stNorthACAD.enPoint.ptY = Y2

    End Sub
    ''' <summary>
    ''' Stores the two endpoints in the shared stYoutoBrdr line.
    ''' </summary>
    Public Sub DnYoutoBrdr(ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double)

        stYoutoBrdr.stPoint.ptX = X1
        stYoutoBrdr.stPoint.ptY = Y1
        stYoutoBrdr.enPoint.ptX = X2
        stYoutoBrdr.enPoint.ptY = Y2

    End Sub

    ''' <summary>
    ''' Builds six data file paths under ACAD_DataPath; in this form only sFilePathD and sFilePathD2
    ''' are written (Button8_Click) and read (ResumeObject).
    ''' </summary>
    Public Sub DnACADPath()

        sFilePathD = ACAD_DataPath & "\Things\Hikage\DATA.ini"
        sFilePathD2 = ACAD_DataPath & "\Things\Hikage\DATA2.ini"
        sFilePathD3 = ACAD_DataPath & "\Things\Hikage\DATA3.ini"
        sFilePathD4 = ACAD_DataPath & "\Things\Hikage\DATA4.ini"
        sFilePathD5 = ACAD_DataPath & "\Things\Hikage\DATA5.ini"
        sFilePathD6 = ACAD_DataPath & "\Things\Hikage\DATA6.ini"

    End Sub

    ''' <summary>
    ''' Stores point i of JdgPnt; JdgPntBoundary must run first so that i lies within 0..PointNum,
    ''' and Button8_Click computes one SiteijikanMake value per element.
    ''' </summary>
    Public Sub DnJdgPnt(ByVal X1 As Double, ByVal Y1 As Double, ByVal i As Integer)

        JdgPnt(i).ptX = X1
        JdgPnt(i).ptY = Y1

    End Sub

    ''' <summary>
    ''' ReDim without Preserve discards earlier contents, so call this before the DnLine calls;
    ''' Form1_Load sizes the volume arrays from UBound(stLine), so this must also run before the
    ''' form is shown.
    ''' </summary>
    Public Sub LineBoundary()

        ReDim stLine(LineNum)

    End Sub
    ''' <summary>
    ''' Allocates PointNum + 1 vertices and discards earlier contents; these are the vertices
    ''' MouseDown snaps clicks to.
    ''' </summary>
    Public Sub PLineBoundary()

        ReDim stPolyline(PointNum)

    End Sub
    ''' <summary>
    ''' Allocates PointNum + 1 elements and discards earlier contents, ahead of the DnJdgPnt calls.
    ''' </summary>
    Public Sub JdgPntBoundary()

        ReDim JdgPnt(PointNum)

    End Sub

    ''' <summary>
    ''' Fills segment i of stLine; i must be within 0..LineNum after LineBoundary.
    ''' </summary>
    Public Sub DnLine(ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal i As Integer)

        stLine(i).stPoint.ptX = X1
        stLine(i).stPoint.ptY = Y1
        stLine(i).enPoint.ptX = X2
        stLine(i).enPoint.ptY = Y2

    End Sub

    ''' <summary>
    ''' Fills vertex i of stPolyline; i must be within 0..PointNum after PLineBoundary.
    ''' </summary>
    Public Sub DnPLine(ByVal X1 As Double, ByVal Y1 As Double, ByVal i As Integer)

        stPolyline(i).ptX = X1
        stPolyline(i).ptY = Y1

    End Sub

    ''' <summary>
    ''' With ACADflg False the trial check runs first and can close the form; afterwards the
    ''' counters are reset, the volume arrays are sized from the line count and the initial picture
    ''' is drawn.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load

        If ACADflg = False Then
            Dim UseSoft As String = "YOUR_LICENSE_KEY"
            Dim DevSoft As String = "YOUR_DEV_LICENSE_KEY"

            ' ReadAllLines throws if the file is missing; an empty file gives an empty array,
            ' which ReDim Preserve turns into one Nothing element, so only the first line is ever
            ' examined.
            sArrayL = System.IO.File.ReadAllLines(sFilePathL, System.Text.Encoding.Default)
            ReDim Preserve sArrayL(0)
            ' A first line equal to UseSoft counts as registered, and the date check is skipped
            ' entirely.
            Dim iForm13 As Integer = 0

            'ハードディスクにソフトが入力されていない場合
            If sArrayL(0) = UseSoft Then
                iForm13 = 1
            Else
                ' Trial length in days, compared with the days elapsed since the start date
                ' returned by IntputDate.
                Dim TrulOverDay As Single = 14
                Dim iStartDate(2) As String
                Dim iStartDatej As Integer = 0

                Dim sArrayDate() As String = IntputDate()

                For Each items As String In sArrayDate
                    iStartDate(iStartDatej) = items
                    iStartDatej = iStartDatej + 1
                Next

                Dim DayDiffNum As Integer
                ' IntputDate returns all zeros for an empty L file, giving 1000 days so the period
                ' counts as expired; all ones give 0 days so it continues; otherwise the three
                ' strings become a year, month and day.
                If iStartDate(0) = 0 Or iStartDate(1) = 0 Or iStartDate(2) = 0 Then '初期状態の時
                    DayDiffNum = 1000
                ElseIf iStartDate(0) = 1 And iStartDate(1) = 1 And iStartDate(2) = 1 Then
                    DayDiffNum = 0
                Else
                    Dim StartDateV As New DateTime(iStartDate(0), iStartDate(1), iStartDate(2))
                    ' Both Today and the constructed date are at midnight, so the difference is a
                    ' whole number of days; a start 10 days ago gives 10, which is not over 14, so
                    ' OutputDate runs below.
                    DayDiffNum = (Today - StartDateV).TotalDays
                End If

                ' Over the limit, Form12's JdgFlg decides: 1 closes the form, 2 opens the key
                ' entry dialog, and any other value also closes.
                If DayDiffNum > TrulOverDay Then
                    frmDialog12.ShowDialog() 'ライセンス再入力確認フォーム開く

                    'ライセンス再登録フォーム内の「キャンセル」ボタンを実行した場合
                    If frmDialog12.JdgFlg = 1 Then
                        Me.Close()
                        Exit Sub
                    ElseIf frmDialog12.JdgFlg = 2 Then

                        ' JdgFlg = 1 from Form13 means a key was submitted; the UseSoft key is
                        ' saved to the L file so later starts skip the check, while the DevSoft
                        ' key only rewrites the date files through OutputDate.
                        frmDialog13.ShowDialog() 'ライセンス入力フォーム
                        If frmDialog13.JdgFlg = 1 Then

                            iForm13 = 0

                            'ライセンス入力フォームに入力されたライセンスがUseSoftと同じであれば
                            If frmDialog13.TextBox1.Text = UseSoft Then
                                MessageBox.Show("ライセンスが登録されました。", "認証完了")
                                iForm13 = 1
                                ReDim sArrayL(0)
                                sArrayL(0) = UseSoft
                                System.IO.File.WriteAllLines(sFilePathL, sArrayL, System.Text.Encoding.Default)

                                'ライセンス入力フォームに入力されたライセンスがDevSoftと同じであれば
                            ElseIf frmDialog13.TextBox1.Text = DevSoft Then
                                OutputDate()
                                iForm13 = 1
                            End If

                            ' Re-shows Form13 with a warning until a valid key is given; each
                            ' wrong key blanks the L file, and JdgFlg = 0 from Form13 leaves the
                            ' loop with iForm13 still 0.
                            Do While iForm13 = 0
                                'ライセンス入力フォームに入力されたライセンスがUseSoft及びDevSoftと異なる場合、再入力のためライセンスキーが異なるフォームを表示

                                frmDialog13.Label4.Text = "ライセンスキーが異なります。"
                                frmDialog13.TextBox1.Text = ""
                                frmDialog13.Label4.BackColor = Color.Yellow
                                frmDialog13.ShowDialog()

                                If frmDialog13.TextBox1.Text = UseSoft Then

                                    MessageBox.Show("ライセンスが登録されました。", "認証完了")

                                    ReDim sArrayL(0)
                                    sArrayL(0) = frmDialog13.TextBox1.Text
                                    System.IO.File.WriteAllLines(sFilePathL, sArrayL, System.Text.Encoding.Default)
                                    iForm13 = 1

                                ElseIf frmDialog13.TextBox1.Text = DevSoft Then
                                    OutputDate()
                                    iForm13 = 1
                                Else
                                    ReDim sArrayL(0)
                                    sArrayL(0) = ""
                                    System.IO.File.WriteAllLines(sFilePathL, sArrayL, System.Text.Encoding.Default)

                                    If frmDialog13.JdgFlg = 0 Then 'ライセンス再入力確認フォームでキャンセルボタンを押した場合
                                        Exit Do
                                    End If
                                End If
                            Loop

                        End If

                    Else
                        Me.Close()
                        Exit Sub
                    End If

                    ' Any path that accepted no key ends here, closing the form before the drawing
                    ' setup runs.
                    If iForm13 = 0 Then
                        Me.Close()
                        Exit Sub
                    End If
                Else
                OutputDate()
                End If

            End If
        End If


        ' Creation state is reset on every load, whether or not the trial check ran.
        VlmCnt = 0
        PntCnt = 0
        ErrMsg = 0

        ListBox1.Items.Clear()
        ListBox2.Items.Clear()

        X1Fx = 0
        Y1Fx = 0

        ' iSpHrS is set to 0 just above, so the else branch runs: iSpHr becomes 1 and bSiteiJikan
        ' False.
        Dim iSpHrS As Integer = 0
        Dim iSpHr As Integer = 0
        Dim fGscl As Single
        '時間指定の場合
        If iSpHrS = 2 Then
            iSpHr = 2
            bSiteiJikan = True
        Else
            iSpHr = 1
            bSiteiJikan = False
        End If

        bJikanHikage = False
        bTouJikan = False

        'Form1.ACADflg = Falseのとき
        If ACADflg = False Then
            ' In standalone mode the geometry comes from the text input, which fills the shared
            ' arrays sized below.
            NewTextWork.TextIn(iSpHr)
        End If

        ' Rows 0..n hold volumes and columns hold up to 2n+1 points, with minimum widths of 4 and
        ' 6 for n = 0 and 1; with UBound(stLine) = 10, dHght and stVolPnt are 11 × 21 and OldPnt
        ' has 21 elements.
        Dim DmKsPnt As Integer = UBound(stLine)

        If DmKsPnt = 0 Then
            ReDim dHght(0 To 0, 0 To 3)
            ReDim stVolPnt(0 To 0, 0 To 3)
            ReDim OldPnt(3)
        ElseIf DmKsPnt = 1 Then
            ReDim dHght(DmKsPnt, 0 To 5)
            ReDim stVolPnt(DmKsPnt, 0 To 5)
            ReDim OldPnt(5)
        Else
            ReDim dHght(DmKsPnt, 0 To (DmKsPnt * 2))
            ReDim stVolPnt(DmKsPnt, 0 To (DmKsPnt * 2))
            ReDim OldPnt(DmKsPnt * 2)
        End If

        ' iClsdVol(v) = 1 marks volume v as closed and registered; Button6 sets it back to 0 while
        ' the volume is edited.
        ReDim iClsdVol(DmKsPnt)
        Label1.Text = "ボリューム" & (VlmCnt + 1).ToString

        ' Binds the helper to the main picture box; the PointMake call with index -1 precedes
        ' every full rebuild of the point markers in this form.
        NewPictureBoxDraw.MyPictureBox = PictureBox1

        If ACADflg Then : NewPictureBoxDraw.OpnFlg = 1 : End If

        NewPictureBoxDraw.PointMake(0, 0, -1)
        NewPictureBoxDraw.PositionMake()
        NewPictureBoxDraw.LineWrite()
        ' fGscl is passed to FlgScl before SnpMgn is derived from it.
        NewPictureBoxDraw.FlgScl(fGscl)
        SnpMgn = 600 * fGscl / 150

        Label3.Text = "ボリュームごとに、ポイントの高さを時計回りで入力します。"
        ' -1 means no registered volume is being edited, so clicks and buttons work on row VlmCnt.
        iEdtVolNm = -1

    End Sub

    '以降は”入力”ボタンが押されている状態
    Private Sub Form1_MouseMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove

        ' Henkan converts the pixel position to drawing coordinates; dX and dY are Integers, so
        ' the label shows whole units.
        Dim fX As Double = e.Location.X
        Dim fY As Double = e.Location.Y

        Dim dX As Integer
        Dim dY As Integer

        NewPictureBoxDraw.Henkan(fX, fY, dX, dY)
        Label5.Text = "X：" & dX & " , Y：" & dY

    End Sub

    ''' <summary>
    ''' The point is written into column PntCnt at once, but PntCnt only advances in Button1_Click,
    ''' so clicking another vertex before entering a height overwrites the same column.
    ''' </summary>
    Private Sub Form1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown

        Dim fX As Double = e.Location.X
        Dim fY As Double = e.Location.Y

        Dim X1 As Double
        Dim Y1 As Double
        NewPictureBoxDraw.Henkan(fX, fY, X1, Y1)

        If iEdtVolNm = -1 Then

            ' Scans the vertices of stPolyline; Exit For below stops at the first one accepted.
            Dim k As Integer = UBound(stPolyline)
            Dim PntNIn As Integer = 0

            For i As Integer = 0 To k
                Dim XR As Double = stPolyline(i).ptX
                Dim YR As Double = stPolyline(i).ptY
                ' If VlmCnt has passed the last row of stVolPnt there is no room for another
                ' volume, and the whole application exits.
                Dim nA As Integer = stVolPnt.GetLength(0) - 1
                If VlmCnt > nA Then
                    MessageBox.Show("追加できる上限を超えました。" & vbCrLf & "処理を中止します。", "エラー" _
                                             , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Application.Exit()
                    Exit Sub
                End If

                ' The snap area is a square of half-width SnpMgn: with SnpMgn = 4, a click at
                ' (102, 99) snaps to a vertex at (100, 100).
                If Abs(X1 - XR) < SnpMgn And Abs(Y1 - YR) < SnpMgn Then
                    ' Columns 0..PntCnt are checked, which includes the pending column, so
                    ' clicking the pending vertex again also counts as already entered; once
                    ' PntNIn is 1, no later vertex in the scan is accepted either.
                    For j As Integer = 0 To PntCnt
                        If Abs(XR - stVolPnt(VlmCnt, j).ptX) < 0.00000001 And Abs(YR - stVolPnt(VlmCnt, j).ptY) < 0.00000001 Then
                            PntNIn = 1
                        End If
                    Next

                    If PntNIn = 0 Then

                        X1Fx = XR
                        Y1Fx = YR

                        ' The exact vertex is stored, not the click position, so later comparisons
                        ' can use tight tolerances.
                        stVolPnt(VlmCnt, PntCnt).ptX = X1Fx
                        stVolPnt(VlmCnt, PntCnt).ptY = Y1Fx

                        ' HenkanR converts the vertex back to picture coordinates so the marker
                        ' sits exactly on it.
                        NewPictureBoxDraw.HenkanR(XR, YR, X1, Y1)

                        NewPictureBoxDraw.PointMake(X1, Y1, PntCnt)
                        If ACADflg Then : NewPictureBoxDraw.OpnFlg = 1 : End If

                        NewPictureBoxDraw.LineWrite()
                        Label2.Text = "No," & (PntCnt + 1).ToString & " の高さ："

                        Exit For

                    End If
                End If
            Next

            If PntNIn = 1 Then MessageBox.Show("このポイントは既に入力済みです。" & vbCrLf &
                        "「完了（登録）」ボタンを押すと領域が閉じます。", "操作方法")

            Label3.Text = "No," & (PntCnt + 1).ToString & " の高さを記入し、入力ボタンを押します。"

        Else

            ' Edit mode repeats the same snapping against row iEdtVolNm and column PntCnt2,
            ' without the capacity check.
            Dim k As Integer = UBound(stPolyline)
            Dim PntNIn As Integer = 0

            For i As Integer = 0 To k

                Dim XR As Double = stPolyline(i).ptX
                Dim YR As Double = stPolyline(i).ptY

                If Abs(X1 - XR) < SnpMgn And Abs(Y1 - YR) < SnpMgn Then

                    For j As Integer = 0 To PntCnt2
                        If Abs(XR - stVolPnt(iEdtVolNm, j).ptX) < 0.00000001 And Abs(YR - stVolPnt(iEdtVolNm, j).ptY) < 0.00000001 Then
                            PntNIn = 1
                        End If
                    Next

                    If PntNIn = 0 Then

                        X1Fx = XR
                        Y1Fx = YR

                        stVolPnt(iEdtVolNm, PntCnt2).ptX = X1Fx
                        stVolPnt(iEdtVolNm, PntCnt2).ptY = Y1Fx

                        NewPictureBoxDraw.HenkanR(XR, YR, X1, Y1)

                        NewPictureBoxDraw.PointMake(X1, Y1, PntCnt2)
                        If ACADflg Then : NewPictureBoxDraw.OpnFlg = 1 : End If
                        NewPictureBoxDraw.LineWrite()
                        Label2.Text = "No," & (PntCnt2 + 1).ToString & " の高さ："

                        Exit For

                    End If

                End If
            Next

            Label3.Text = "No," & (PntCnt2 + 1).ToString & " の高さを記入し、「入力」ボタンを押します。"

            If PntNIn = 1 Then MessageBox.Show("このポイントは既に入力済みです。" & vbCrLf & _
                        "「完了（登録）」ボタンを押すと領域が閉じます。", "操作方法")

        End If

        ' Focus moves to the input button, so pressing Enter confirms the height.
        Me.ActiveControl = Button1

    End Sub

    ''' <summary>
    ''' Validates the height for the pending vertex, stores it in dHght at the same row and column
    ''' as the point, appends a line to ListBox1, records the vertex in OldPnt and advances the
    ''' point count.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim i As Integer
        Dim j As Integer = 0
        ' Entering a height starts input mode, which blocks editing, whole-volume deletion and the
        ' shape check until the volume is registered or emptied.
        UnderFlg = 1

        ' No vertex has been snapped since the last confirmation or reset.
        If X1Fx = 0 And Y1Fx = 0 Then

            MessageBox.Show("図形の端部をクリックして下さい、", "注意")
            Exit Sub

        End If

        If iEdtVolNm = -1 Then

            ' Duplicate test against the points already stored in OldPnt, using a 0.001 tolerance
            ' in both axes.
            For i = 0 To PntCnt
                If Abs(OldPnt(i).ptX - X1Fx) < 0.001 And Abs(OldPnt(i).ptY - Y1Fx) < 0.001 Then j = 1
            Next

            ' Val returns 0 for empty or non-numeric text, so the first test catches missing input
            ' and the second catches negatives; zero heights are never stored, because Button6 and
            ' ResumeObject treat a zero height as an empty slot.
            If Val(TextBox1.Text) = 0 Then
                MessageBox.Show("高さを入力して下さい。", "注意")
                Me.ActiveControl = TextBox1
            ElseIf Val(TextBox1.Text) <= 0 Then
                MessageBox.Show("正の数を入力して下さい。", "注意")
                Me.ActiveControl = TextBox1
            Else
                If j = 1 Then
                    MessageBox.Show("この点は既に入力されています。", "注意")
                    Exit Sub
                End If

                Dim Hght As Single
                Hght = Val(TextBox1.Text)
                ' The height is stored as Single at the same [volume, point] position as the
                ' coordinates in stVolPnt.
                dHght(VlmCnt, PntCnt) = Hght

                ReDim Preserve sListPnt(PntCnt)
                ' With PntCnt = 2 and a height of 12.5, this line reads No.3：12.5m.
                sListPnt(PntCnt) = "No." & (PntCnt + 1).ToString & "：" & Hght.ToString & "m"

                ListBox1.Items.Clear()
                For Each item As String In sListPnt
                    ListBox1.Items.Add(item)
                Next

                OldPnt(PntCnt).ptX = X1Fx
                OldPnt(PntCnt).ptY = Y1Fx

                PntCnt += 1
            End If

        Else

            ' In edit mode only the columns 0..PntCnt2-1 already confirmed are checked.
            For i = 0 To PntCnt2 - 1
                If Abs(OldPnt(i).ptX - X1Fx) < 0.001 And Abs(OldPnt(i).ptY - Y1Fx) < 0.001 Then j = 1
            Next

            If Val(TextBox1.Text) = 0 Then
                MessageBox.Show("高さを入力して下さい。", "注意")
                Me.ActiveControl = TextBox1
            ElseIf Val(TextBox1.Text) <= 0 Then
                MessageBox.Show("正の数を入力して下さい。", "注意")
                Me.ActiveControl = TextBox1
            Else
                If j = 1 Then
                    MessageBox.Show("この点は既に入力されています。", "注意")
                    Exit Sub
                End If
                Dim Hght As Single
                Hght = Val(TextBox1.Text)
                dHght(iEdtVolNm, PntCnt2) = Hght

                ReDim Preserve sListPnt(PntCnt2)
                sListPnt(PntCnt2) = "No." & (PntCnt2 + 1).ToString & "：" & Hght.ToString & "m"

                ListBox1.Items.Clear()
                For Each item As String In sListPnt
                    ListBox1.Items.Add(item)
                Next
                OldPnt(PntCnt2).ptX = X1Fx
                OldPnt(PntCnt2).ptY = Y1Fx

                PntCnt2 += 1

            End If

        End If

        ' The pending point is cleared on every path that gets here, including a rejected zero or
        ' negative height, so the vertex must then be clicked again.
        X1Fx = 0
        Y1Fx = 0

    End Sub
    '高さの修正
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' The selected list index is used directly as the column in dHght, so the list order must
        ' match the point columns.
        UnderFlg = 1

        Dim i As Integer
        Dim Hght As Single

        If iEdtVolNm = -1 Then
            ' Comparing SelectedItem with Nothing tests for a selection; both a selection and a
            ' positive height are required, and each missing one gets its own message.
            If ListBox1.SelectedItem <> Nothing And Val(TextBox1.Text) > 0 Then
                i = ListBox1.SelectedIndex
                Hght = Val(TextBox1.Text)
                dHght(VlmCnt, i) = Hght

                ListBox1.Items.Clear()
                ' Only the changed element of sListPnt is replaced before the list is refilled.
                sListPnt(i) = "No." & (i + 1).ToString & "：" & Hght.ToString & "m"
                For Each item As String In sListPnt
                    ListBox1.Items.Add(item)
                Next

            Else
                If ListBox1.SelectedItem = Nothing Then MessageBox.Show("リストを選択して下さい。", "注意")
                If Val(TextBox1.Text) = 0 Then
                    MessageBox.Show("高さを入力して下さい。", "注意")
                    Me.ActiveControl = TextBox1
                ElseIf Val(TextBox1.Text) < 0 Then
                    MessageBox.Show("正の数を入力して下さい。", "注意")
                    Me.ActiveControl = TextBox1
                End If
            End If
        Else
            If ListBox1.SelectedItem <> Nothing And Val(TextBox1.Text) > 0 Then
                i = ListBox1.SelectedIndex
                Hght = Val(TextBox1.Text)
                dHght(iEdtVolNm, i) = Hght

                ListBox1.Items.Clear()
                sListPnt(i) = "No." & (i + 1).ToString & "：" & Hght.ToString & "m"

                For Each item As String In sListPnt
                    ListBox1.Items.Add(item)
                Next
            Else
                If ListBox1.SelectedItem = Nothing Then MessageBox.Show("リストを選択して下さい。", "注意")
                If Val(TextBox1.Text) = 0 Then
                    MessageBox.Show("高さを入力して下さい。", "注意")
                    Me.ActiveControl = TextBox1
                ElseIf Val(TextBox1.Text) < 0 Then
                    MessageBox.Show("正の数を入力して下さい。", "注意")
                    Me.ActiveControl = TextBox1
                End If
            End If
        End If

        X1Fx = 0
        Y1Fx = 0

    End Sub

    '削除
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Removes the point selected in ListBox1 from the volume being built or edited; later
        ' columns shift left in both stVolPnt and dHght, the markers and the list are rebuilt, and
        ' an emptied volume ends input mode.
        UnderFlg = 1

        Dim i As Integer
        Dim j As Integer
        Dim X1 As Double
        Dim Y1 As Double
        Dim X2 As Double
        Dim Y2 As Double

        If iEdtVolNm = -1 Then

            If PntCnt > 0 Then
                If ListBox1.SelectedItem <> Nothing Then
                    ' The count drops first, so the rebuilt list covers columns 0..PntCnt-1; when
                    ' it reaches 0, ReDim Preserve to -1 leaves sListPnt empty.
                    PntCnt -= 1
                    i = ListBox1.SelectedIndex

                    ' ArrayDeleatSt and ArrayDeleatD return arrays with column i removed from the
                    ' given row, and the results replace the shared arrays.
                    stVolPnt = ArrayDeleatSt(stVolPnt, VlmCnt, i)
                    dHght = ArrayDeleatD(dHght, VlmCnt, i)
                    ReDim Preserve sListPnt(PntCnt - 1)

                    ' The markers are cleared and one is re-added per remaining point, so marker
                    ' indices match the columns again.
                    NewPictureBoxDraw.PointMake(0, 0, -1)

                    For j = 0 To PntCnt - 1
                        sListPnt(j) = "No." & (j + 1).ToString & "：" & dHght(VlmCnt, j).ToString & "m"
                        X1 = stVolPnt(VlmCnt, j).ptX
                        Y1 = stVolPnt(VlmCnt, j).ptY
                        NewPictureBoxDraw.HenkanR(X1, Y1, X2, Y2)
                        NewPictureBoxDraw.PointMake(X2, Y2, j)
                    Next

                    If ACADflg Then : NewPictureBoxDraw.OpnFlg = 1 : End If

                    NewPictureBoxDraw.LineWrite()
                    ListBox1.Items.Clear()

                    For Each item As String In sListPnt
                        ListBox1.Items.Add(item)
                    Next

                    ' OldPnt is shifted the same way, which keeps the duplicate test in Button1
                    ' aligned with the columns.
                    OldPnt = ArrayDeleat(OldPnt, i)

                    ' With the last confirmed point gone, column 0 is removed once more, which
                    ' also drops a vertex clicked but never confirmed, and input mode ends.
                    If PntCnt = 0 Then
                        stVolPnt = ArrayDeleatSt(stVolPnt, VlmCnt, 0)
                        dHght = ArrayDeleatD(dHght, VlmCnt, 0)
                        UnderFlg = 0
                    End If

                ElseIf ListBox1.SelectedItem = Nothing Then
                    MessageBox.Show("リストを選択して下さい。", "注意")
                    Me.ActiveControl = ListBox1
                End If
            Else
                ' Nothing has been confirmed yet, so only the pending click in column 0 is dropped
                ' and input mode ends.
                stVolPnt = ArrayDeleatSt(stVolPnt, VlmCnt, 0)
                dHght = ArrayDeleatD(dHght, VlmCnt, 0)
                UnderFlg = 0
            End If

        Else

            If PntCnt2 > 0 Then
                If ListBox1.SelectedItem <> Nothing Then

                    PntCnt2 -= 1
                    i = ListBox1.SelectedIndex

                    stVolPnt = ArrayDeleatSt(stVolPnt, iEdtVolNm, i)
                    dHght = ArrayDeleatD(dHght, iEdtVolNm, i)
                    ReDim Preserve sListPnt(PntCnt2 - 1)

                    NewPictureBoxDraw.PointMake(0, 0, -1)

                    For j = 0 To PntCnt2 - 1
                        sListPnt(j) = "No." & (j + 1).ToString & "：" & dHght(iEdtVolNm, j).ToString & "m"
                        X1 = stVolPnt(iEdtVolNm, j).ptX
                        Y1 = stVolPnt(iEdtVolNm, j).ptY
                        NewPictureBoxDraw.HenkanR(X1, Y1, X2, Y2)
                        NewPictureBoxDraw.PointMake(X2, Y2, j)
                    Next

                    If ACADflg Then
                        NewPictureBoxDraw.OpnFlg = 1
                    End If

                    NewPictureBoxDraw.LineWrite()
                    ListBox1.Items.Clear()
                    For Each item As String In sListPnt
                        ListBox1.Items.Add(item)
                    Next

                    OldPnt = ArrayDeleat(OldPnt, i)

                    ' Deleting the last point of an edited volume removes the whole volume: its
                    ' iClsdVol entry and its rows in stVolPnt and dHght go, the volume list
                    ' shrinks by one, VlmCnt drops and the form returns to creation mode.
                    If PntCnt2 = 0 Then
                        stVolPnt = ArrayDeleatSt(stVolPnt, iEdtVolNm, 0)
                        dHght = ArrayDeleatD(dHght, iEdtVolNm, 0)
                        iClsdVol = ListDeleatInt(iClsdVol, iEdtVolNm)
                        stVolPnt = Array2DimDeleatSt(stVolPnt, iEdtVolNm)
                        dHght = Array2DimDeleatD(dHght, iEdtVolNm)

                        ReDim Preserve sListVlm(VlmCnt - 2)
                        For j = 0 To PntCnt - 2
                            sListVlm(j) = "Vol." & (VlmCnt).ToString
                        Next

                        If ACADflg Then
                            NewPictureBoxDraw.OpnFlg = 1
                        End If

                        NewPictureBoxDraw.LineWrite()
                        ListBox2.Items.Clear()

                        For Each item As String In sListVlm
                            ListBox2.Items.Add(item)
                        Next

                        VlmCnt -= 1
                        iEdtVolNm = -1
                        UnderFlg = 0
                    End If

                ElseIf ListBox1.SelectedItem = Nothing Then
                    MessageBox.Show("リストを選択して下さい。", "注意")
                    Me.ActiveControl = ListBox1
                End If
            Else
                ' No confirmed point in the edited row, so only column 0 is dropped and input mode
                ' ends.
                stVolPnt = ArrayDeleatSt(stVolPnt, iEdtVolNm, 0)
                dHght = ArrayDeleatD(dHght, iEdtVolNm, 0)
                UnderFlg = 0
            End If

        End If

        X1Fx = 0
        Y1Fx = 0

    End Sub

    'ボリューム内すべて完了（登録）
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Input mode ends here even if a check below rejects the shape.
        UnderFlg = 0
        Dim i As Integer
        Dim j As Integer
        Dim Ln As Integer = 0

        If iEdtVolNm = -1 Then

            ' At least two confirmed points are required to register a volume.
            If PntCnt > 1 Then

                ' Column PntCnt gets a copy of point 0 and its height, closing the ring; Button6
                ' later recognises this copy and skips it.
                stVolPnt(VlmCnt, PntCnt).ptX = stVolPnt(VlmCnt, 0).ptX
                stVolPnt(VlmCnt, PntCnt).ptY = stVolPnt(VlmCnt, 0).ptY
                dHght(VlmCnt, PntCnt) = dHght(VlmCnt, 0)

                ' This local stLine shadows the shared array only inside the If block, so
                ' UBound(stLine) after End If reads the shared array again.
                Dim stLine(0 To PntCnt) As Line

                ' Segments join consecutive points, and the extra segment at index PntCnt runs
                ' from the closing copy to point 0, so it has zero length; with points A, B and C
                ' (PntCnt = 3) the segments are AB, BC, CA and AA.
                For i = 0 To PntCnt - 1
                    stLine(i).stPoint.ptX = stVolPnt(VlmCnt, i).ptX
                    stLine(i).stPoint.ptY = stVolPnt(VlmCnt, i).ptY
                    stLine(i).enPoint.ptX = stVolPnt(VlmCnt, i + 1).ptX
                    stLine(i).enPoint.ptY = stVolPnt(VlmCnt, i + 1).ptY
                Next

                i = PntCnt
                stLine(i).stPoint.ptX = stVolPnt(VlmCnt, PntCnt).ptX    'Pointの座標
                stLine(i).stPoint.ptY = stVolPnt(VlmCnt, PntCnt).ptY    'Pointの座標
                stLine(i).enPoint.ptX = stVolPnt(VlmCnt, 0).ptX    'Pointの座標
                stLine(i).enPoint.ptY = stVolPnt(VlmCnt, 0).ptY    'Pointの座標

                Dim X1, Y1, X2, Y2 As Double
                Dim X3, Y3, X4, Y4 As Double
                ' Every ordered pair of distinct segments is tested with MyCal.JdgLineIntSec, and
                ' a single reported intersection rejects the volume, so whether segments sharing
                ' an endpoint count is decided by that function.
                For i = 0 To PntCnt
                    X1 = stLine(i).stPoint.ptX
                    Y1 = stLine(i).stPoint.ptY
                    X2 = stLine(i).enPoint.ptX
                    Y2 = stLine(i).enPoint.ptY
                    For j = 0 To PntCnt
                        X3 = stLine(j).stPoint.ptX
                        Y3 = stLine(j).stPoint.ptY
                        X4 = stLine(j).enPoint.ptX
                        Y4 = stLine(j).enPoint.ptY
                        If i <> j And MyCal.JdgLineIntSec(X1, Y1, X2, Y2, X3, Y3, X4, Y4) = True Then
                            Ln = 1
                        End If
                    Next
                Next
                If Ln = 1 Then
                    MessageBox.Show("領域がクロスしています。" & vbCrLf & _
                    "時計回りで入力して下さい。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                Else
                    ' ChckLine returning False leads to the counter-clockwise warning, and the
                    ' user may keep the volume or go back and fix it.
                    If ChckLine(stLine) = False Then

                        If MessageBox.Show("反時計回りで入力されているため、正しく描画できません。" & vbCrLf & _
                        "このまま継続しますか？", "エラー", MessageBoxButtons.YesNo, MessageBoxIcon.Error) = Windows.Forms.DialogResult.Yes Then
                        Else
                            Exit Sub
                        End If
                    End If
                End If

                ListBox1.Items.Clear()
                iClsdVol(VlmCnt) = 1        'iClsdVol(VlmCnt) = 1：閉じている　=2：閉じていない
                ' The markers are cleared because the points now belong to a registered volume
                ' redrawn by LineWrite.
                NewPictureBoxDraw.PointMake(0, 0, -1)

                If ACADflg Then : NewPictureBoxDraw.OpnFlg = 1 : End If

                NewPictureBoxDraw.LineWrite()
                ' Adds the label for the new volume; with VlmCnt = 0 the first entry is Vol.1.
                ReDim Preserve sListVlm(VlmCnt)
                sListVlm(VlmCnt) = "Vol." & (VlmCnt + 1).ToString
                ListBox2.Items.Clear()
                For Each item As String In sListVlm
                    ListBox2.Items.Add(item)
                Next

                ' The next clicks start filling a new row.
                PntCnt = 0
                VlmCnt += 1
            Else
                MessageBox.Show("２点以上の場合登録できます。", "操作方法")
                Exit Sub
            End If

        Else

            ' Edit mode closes row iEdtVolNm the same way and checks for crossings but not
            ' orientation; VlmCnt stays unchanged because the volume was already counted.
            If PntCnt2 > 1 Then

                stVolPnt(iEdtVolNm, PntCnt2).ptX = stVolPnt(iEdtVolNm, 0).ptX
                stVolPnt(iEdtVolNm, PntCnt2).ptY = stVolPnt(iEdtVolNm, 0).ptY
                dHght(iEdtVolNm, PntCnt2) = dHght(iEdtVolNm, 0)

                Dim stLine(0 To PntCnt2) As Line

                For i = 0 To PntCnt2 - 1
                    stLine(i).stPoint.ptX = stVolPnt(iEdtVolNm, i).ptX
                    stLine(i).stPoint.ptY = stVolPnt(iEdtVolNm, i).ptY
                    stLine(i).enPoint.ptX = stVolPnt(iEdtVolNm, i + 1).ptX
                    stLine(i).enPoint.ptY = stVolPnt(iEdtVolNm, i + 1).ptY
                Next

                i = PntCnt2

                stLine(i).stPoint.ptX = stVolPnt(iEdtVolNm, PntCnt2).ptX
                stLine(i).stPoint.ptY = stVolPnt(iEdtVolNm, PntCnt2).ptY
                stLine(i).enPoint.ptX = stVolPnt(iEdtVolNm, 0).ptX
                stLine(i).enPoint.ptY = stVolPnt(iEdtVolNm, 0).ptY

                Dim X1, Y1, X2, Y2 As Double
                Dim X3, Y3, X4, Y4 As Double
                For i = 0 To PntCnt2
                    X1 = stLine(i).stPoint.ptX      'X1：始点x座標
                    Y1 = stLine(i).stPoint.ptY      'Y1：始点y座標
                    X2 = stLine(i).enPoint.ptX      'X2：終点x座標
                    Y2 = stLine(i).enPoint.ptY      'Y2：終点y座標
                    For j = 0 To PntCnt2
                        X3 = stLine(j).stPoint.ptX      'X3:始点座標
                        Y3 = stLine(j).stPoint.ptY      'Y3:始点座標
                        X4 = stLine(j).enPoint.ptX      'X4:終点座標
                        Y4 = stLine(j).enPoint.ptY      'Y4:終点座標
                        If i <> j And MyCal.JdgLineIntSec(X1, Y1, X2, Y2, X3, Y3, X4, Y4) = True Then
                            Ln = 1
                        End If
                    Next
                Next
                If Ln = 1 Then
                    MessageBox.Show("領域がクロスしています。" & vbCrLf & _
                                            "時計回りに入力して下さい。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                ListBox1.Items.Clear()
                iClsdVol(iEdtVolNm) = 1        'iClsdVol(VlmCnt) = 1：閉じている　=2：閉じていない
                NewPictureBoxDraw.PointMake(0, 0, -1)
                If ACADflg Then : NewPictureBoxDraw.OpnFlg = 1 : End If
                NewPictureBoxDraw.LineWrite()
                PntCnt2 = 0
            Else
                MessageBox.Show("２点以上の場合登録できます。", "操作方法")
                Exit Sub
            End If

        End If

        Label1.Text = "ボリューム" & (VlmCnt + 1).ToString
        Label3.Text = "次のボリュームを入力します。"

        Dim k As Integer

        ' OldPnt is reset to the size Form1_Load gives it, computed from the shared stLine, and
        ' ReDim without Preserve empties it for the next volume.
        k = UBound(stLine)
        If k = 0 Then
            ReDim OldPnt(0 To 3)
        ElseIf k = 1 Then
            ReDim OldPnt(0 To 5)
        Else
            ReDim OldPnt(0 To (k * 2))
        End If

        iEdtVolNm = -1
        X1Fx = 0
        Y1Fx = 0

    End Sub

    ''' <summary>
    ''' Reopens the volume selected in ListBox2: it lists the non-zero heights except the closing
    ''' copy of point 0, loads those points into OldPnt and as markers, and enters input mode on row
    ''' iEdtVolNm.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        If UnderFlg = 1 Then
            MessageBox.Show("「登録」又は「削除」ボタンを押して入力モードを終了して下さい。", "エラー" _
                        , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' sListPnt is sized for every column first, then trimmed to the points actually found.
        Dim N As Integer = dHght.GetLength(1) - 1
        ReDim sListPnt(N)

        If ListBox2.SelectedItem <> Nothing Then

            Dim j As Integer
            Dim X1, Y1 As Double
            Dim X2, Y2 As Double
            Dim Hght As Single
            Dim i As Integer = ListBox2.SelectedIndex

            iEdtVolNm = i
            ' The volume counts as open while it is edited; Button4 sets it back to 1.
            iClsdVol(i) = 0

            ListBox1.Items.Clear()
            PntCnt2 = 0
            For j = 0 To N
                Hght = dHght(i, j)
                ' For a Single, Nothing equals 0, so only columns with a height are kept, and a
                ' column beyond 0 equal to point 0 is the closing copy and is skipped; a triangle
                ' stored as A, B, C, A therefore yields 3 points.
                If Hght <> Nothing Then
                    If j <> 0 And stVolPnt(iEdtVolNm, j).ptX = stVolPnt(iEdtVolNm, 0).ptX _
                                    And stVolPnt(iEdtVolNm, j).ptY = stVolPnt(iEdtVolNm, 0).ptY Then

                    Else
                        sListPnt(PntCnt2) = "No." & (j + 1).ToString & "：" & Hght.ToString & "m"
                        PntCnt2 += 1
                    End If

                End If
            Next
            ' If no height was found, PntCnt2 - 1 is -1 and the array becomes empty.
            ReDim Preserve sListPnt(PntCnt2 - 1)
            ' iEdtPntSm holds the last listed index and PntCnt2 is set back from it, so both
            ' describe the same count.
            iEdtPntSm = PntCnt2 - 1
            PntCnt2 = iEdtPntSm + 1

            For j = 0 To (iEdtPntSm)
                OldPnt(j).ptX = stVolPnt(iEdtVolNm, j).ptX
                OldPnt(j).ptY = stVolPnt(iEdtVolNm, j).ptY

                X1 = stVolPnt(iEdtVolNm, j).ptX
                Y1 = stVolPnt(iEdtVolNm, j).ptY

                NewPictureBoxDraw.HenkanR(X1, Y1, X2, Y2)
                NewPictureBoxDraw.PointMake(X2, Y2, j)
            Next
            For Each item As String In sListPnt
                ListBox1.Items.Add(item)
            Next

            UnderFlg = 1
        Else
            MessageBox.Show("リストを選択して下さい。", "注意")
            Me.ActiveControl = TextBox1
        End If

        ' The redraw and labels run even when nothing was selected, using the current iEdtVolNm.
        If ACADflg Then
            NewPictureBoxDraw.OpnFlg = 1
        End If

        NewPictureBoxDraw.LineWrite()

        Label3.Text = "ボリューム" & (iEdtVolNm + 1).ToString & " の編集モードです。"
        Label1.Text = "ボリューム" & (iEdtVolNm + 1).ToString

        X1Fx = 0
        Y1Fx = 0

    End Sub

    '完成したボリュームを削除
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click

        ' Whole volumes cannot be deleted during input mode.
        If UnderFlg = 1 Then
            MessageBox.Show("「登録」又は「削除」ボタンを押して入力モードを終了して下さい。", "エラー" _
                        , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        If VlmCnt > 0 Then

            If ListBox2.SelectedItem <> Nothing Then

                Dim j As Integer
                ' VlmCnt drops first so it again names the next free row; removing row i from
                ' iClsdVol, stVolPnt and dHght moves the later volumes up by one.
                VlmCnt -= 1

                Dim i As Integer = ListBox2.SelectedIndex
                iClsdVol = ListDeleatInt(iClsdVol, i)
                stVolPnt = Array2DimDeleatSt(stVolPnt, i)
                dHght = Array2DimDeleatD(dHght, i)
                ReDim Preserve sListVlm(VlmCnt - 1)

                For j = 0 To PntCnt - 1
                    sListVlm(j) = "Vol." & (VlmCnt + 1).ToString
                Next

                If ACADflg Then
                    NewPictureBoxDraw.OpnFlg = 1
                End If

                NewPictureBoxDraw.LineWrite()
                ListBox2.Items.Clear()
                For Each item As String In sListVlm
                    ListBox2.Items.Add(item)
                Next

            ElseIf ListBox2.SelectedItem = Nothing Then
                MessageBox.Show("リストを選択して下さい。", "注意")
                Me.ActiveControl = ListBox2
            End If
        Else
            MessageBox.Show("ボリュームが１以上ある場合に削除できます。", "操作方法")
        End If

        Label1.Text = "ボリューム" & (VlmCnt + 1).ToString

        X1Fx = 0
        Y1Fx = 0

    End Sub

    '形状確認直前を再現
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Restores the volumes saved by the last shape check from sFilePathD and sFilePathD2.
        ResumeObject()
    End Sub

    '-------------画面表示-------------

    '形状確認
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click

        ' Saves the registered volumes to the two data files, shows a sheared preview in Form4
        ' and, unless the preview is cancelled, runs the calculation chosen in the dialogs before
        ' closing the form.
        Dim i As Integer
        Dim j As Integer
        Dim M As Integer
        Dim N As Integer
        Dim p As Integer
        Dim q As Integer
        Dim r As Integer

        Dim X As Double
        Dim Y As Double
        Dim k As Integer

        Dim XY(0 To 1) As Double
        Dim theta As Double       '角度
        ' The preview uses 30 degrees passed to MyCal.VctRotationW, and the Y result is then
        ' scaled by 0.4.
        theta = MyCal.DegToRad(30)  'シアー変形　上30度
        Dim Katamuki As Single = 0.4  'カタムキ 1:この数字
        Dim iModeSu As Integer
        Dim iSpclPnt As Integer '2=時間分型始点指定　1=時間分型始点指定しない

        '時間分型始点の場合
        If OpnFlg = 2 Then
            ' OpnFlg = 2 is passed on to the output methods as 2, and any other value as 1.
            iSpclPnt = 2
        Else
            iSpclPnt = 1
        End If

        If VlmCnt = 0 Then
            MessageBox.Show("登録されたボリュームがありません。" & vbCrLf & _
                "入力後は「完了(登録)」ボタンを押して下さい。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        If UnderFlg = 1 Then
            MessageBox.Show("「登録」又は「削除」ボタン又はを押して入力モードを終了して下さい。", "エラー" _
                        , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        '--------------変換前の値を配列に入れる----------------
        M = dHght.GetLength(0) - 1      '1次元目の長さ-1
        N = dHght.GetLength(1) - 1      '2次元目の長さ-1

        ' The heights file holds two header lines, the last row index and the last column index,
        ' followed by the heights row by row; apart from the fixed sizes for N = 0 and 1 it gets
        ' (M+1)(N+1)+3 entries, so M = 10 and N = 20 give 234 lines with heights at indices
        ' 2..232.
        If N = 0 Then
            ReDim sArrayD(0 To 6)
        ElseIf N = 1 Then
            ReDim sArrayD(0 To 8)
        Else
            ReDim sArrayD(0 To ((M + 1) * (N + 1)) + 2)
        End If

        ' The row index written to the header is capped at 500.
        If M > 500 Then
            p = 500
        Else
            p = M
        End If

        sArrayD(0) = p
        sArrayD(1) = N

        r = 2
        For i = 0 To p

            q = N
            For j = 0 To q

                sArrayD(r) = dHght(i, j)
                r = r + 1
            Next
        Next

        ' Both files are written here and read back in ResumeObject with Encoding.Default, one
        ' value per line.
        System.IO.File.WriteAllLines(sFilePathD, sArrayD, System.Text.Encoding.Default)
        '-------------------------------------------------

        '--------------形状確認後の配列に入れる----------------
        M = stVolPnt.GetLength(0) - 1       '1次元目の長さ-1
        N = stVolPnt.GetLength(1) - 1       '2次元目の長さ-1

        ' The coordinates file stores X and Y per point, hence the factor 2; with M = 10 and N =
        ' 20 it has 11 × 21 × 2 + 3 = 465 entries.
        If M = 0 Then
            ReDim sArrayD2(0 To 10)
        Else
            ReDim sArrayD2(0 To (((M + 1) * (N + 1) * 2)) + 2)
        End If

        ' stCnfrmPnt receives the sheared preview points in the same [volume, point] layout as
        ' stVolPnt.
        ReDim stCnfrmPnt(0 To M, 0 To N)

        If M > 500 Then
            p = 500
        Else
            p = M
        End If

        sArrayD2(0) = p
        sArrayD2(1) = N

        '0が2つ入っているため
        '配列は（M+1）*(N+1)*2
        '+2　で
        '     0から（M+1）*(N+1)*2+1までとする
        '配列に入れる数は
        '0,１　ボリューム数M(+1)とNo
        '2から（M+1）*(N+1)*2+1まで（M+1）*(N+1)*2+1

        r = 2
        For i = 0 To M

            q = N
            For j = 0 To q
                X = stVolPnt(i, j).ptX
                Y = stVolPnt(i, j).ptY

                sArrayD2(r) = X
                sArrayD2(r + 1) = Y
                r = r + 2

                '形状確認のシアー計算
                k = 0

                ' VctRotationW returns two values, which are copied into XY in order; k restarts
                ' at 0 for each point.
                For Each item As Double In MyCal.VctRotationW(X, Y, theta)
                    XY(k) = item
                    k = k + 1
                Next

                stCnfrmPnt(i, j).ptX = XY(0)
                stCnfrmPnt(i, j).ptY = XY(1) * Katamuki

            Next
        Next

        System.IO.File.WriteAllLines(sFilePathD2, sArrayD2, System.Text.Encoding.Default)
        '-------------------------------------------------

        NewPictureBoxDraw.MyPictureBox = frmDialog4.PictureBox1

        ' The preview is drawn in Form4's picture box with the factor 1 - 0.4 = 0.6.
        NewPictureBoxDraw.PositionMake2(1 - Katamuki)
        NewPictureBoxDraw.LineWrite2(1 - Katamuki)

        frmDialog4.ShowDialog()

        ' BtnFlg = 1 from Form4 returns to editing: the helper is bound back to PictureBox1 and
        ' the main view is redrawn.
        If frmDialog4.BtnFlg = 1 Then
            NewPictureBoxDraw.MyPictureBox = PictureBox1
            NewPictureBoxDraw.PositionMake()
            NewPictureBoxDraw.LineWrite()
            Exit Sub
        End If

        ' The specified-point path sets up the angles, computes one SiteijikanMake value per
        ' JdgPnt element, writes the output and closes the form.
        If OpnFlg = 2 Then
            If ACADflg Then
                frmDialog10.ACADflg = True
            End If

            frmDialog10.ShowDialog()
            ' Cancelling Form10 closes the whole form without any calculation.
            If frmDialog10.Canselflg = True Then
                Close()
                Exit Sub
            End If

            If ACADflg = False Then
                frmDialog3.ShowDialog()
                frmDialog11.ShowDialog()
            End If

            iModeSu = 1
            ' With iModeSu = 1, iSpHr becomes 60 / 1 = 60.
            ModelWork.iSpHr = (60 / iModeSu)

            If ACADflg Then
                ModelWork.DnNorth(stNorthACAD.stPoint.ptX, stNorthACAD.stPoint.ptY _
                , stNorthACAD.enPoint.ptX, stNorthACAD.enPoint.ptY)
            End If

            ModelWork.AxnAnglMake(ACADflg)

            M = UBound(JdgPnt)
            ReDim SiteiJkn(0 To M)

            For i = 0 To M
                SiteiJkn(i) = ModelWork.SiteijikanMake(JdgPnt(i).ptX, JdgPnt(i).ptY)
            Next

            If ACADflg = False Then
                NewTextWork.TextOprtn()
                NewTextWork.TextOut(iSpclPnt)
            Else
                frmDialog11.ShowDialog()
                NewTextWork.ACadOut(iSpclPnt)
            End If
            Me.Close()

        Else
            If ACADflg Then
                frmDialog6.ACADflg = True
            End If

            ' Form1_Load reset bJikanHikage and bTouJikan to False; if neither is True by the time
            ' they are read below, no calculation runs and the form stays open.
            frmDialog2.ShowDialog() '等時間図・日影図選択フォーム

            frmDialog6.ShowDialog() '時間指定フォーム
            If frmDialog6.Canselflg = True Then
                Close()
                Exit Sub
            End If

            If ACADflg = False Then
                frmDialog3.ShowDialog()
                If bLnTypeEach = True And bJikanHikage = True Then
                    frmDialog7.ShowDialog()
                End If
            End If

            ' This path runs synchronously with iSpHr = 2 and closes the form once the output is
            ' written.
            If bJikanHikage Then
                ModelWork.iSpHr = 2
                If ACADflg Then
                    ModelWork.DnNorth(stNorthACAD.stPoint.ptX, stNorthACAD.stPoint.ptY _
                , stNorthACAD.enPoint.ptX, stNorthACAD.enPoint.ptY)
                End If
                ModelWork.AxnAnglMake(ACADflg)
                ModelWork.YoutKubnMake()
                ModelWork.JikanHikageMake()
                If ACADflg = False Then
                    NewTextWork.TextOprtn()
                    NewTextWork.TextOut(iSpclPnt)
                Else
                    frmDialog11.ShowDialog()
                    NewTextWork.ACadOut(iSpclPnt)
                End If
                Me.Close()
                Exit Sub
            End If

            If bTouJikan Then
                If ACADflg = False Then
                    frmDialog8.ACADflg = False
                    frmDialog8.ShowDialog()
                    frmDialog9.ShowDialog()
                Else
                    frmDialog8.ACADflg = True
                    frmDialog8.ShowDialog()
                    frmDialog11.ShowDialog()
                End If

                ' DrawMode sets the step and pitch: 1 gives iSpHr = 60 / 5 = 12 and iPtch = 500, 2
                ' gives 30 and 200, 3 gives 60 and 100, and any other value leaves ModelWork's
                ' previous settings.
                If DrawMode = 1 Then '０ｍ
                    iModeSu = 5
                    ModelWork.iSpHr = (60 / iModeSu)
                    ModelWork.iPtch = 500
                ElseIf DrawMode = 2 Then '２ｍ
                    iModeSu = 2
                    ModelWork.iSpHr = (60 / iModeSu)
                    ModelWork.iPtch = 200
                ElseIf DrawMode = 3 Then '１ｍ
                    iModeSu = 1
                    ModelWork.iSpHr = (60 / iModeSu)
                    ModelWork.iPtch = 100
                End If

                If ACADflg Then
                    ModelWork.DnNorth(stNorthACAD.stPoint.ptX, stNorthACAD.stPoint.ptY _
                            , stNorthACAD.enPoint.ptX, stNorthACAD.enPoint.ptY)
                End If


                ' These setup steps run on the UI thread before the worker starts; the long
                ' ToujikanMake call runs in BackgroundWorker1_DoWork.
                ModelWork.AxnAnglMake(ACADflg)
                ModelWork.YoutKubnMake()
                ModelWork.RegionMake()
                Label3.Text = "等時間図を作成中です。しばらくお待ちください。"

                ' The equal-time calculation runs on the worker thread. The form takes no input
                ' until it closes in RunWorkerCompleted, not here.
                BackgroundWorker1.WorkerReportsProgress = True
                Me.Enabled = False
                BackgroundWorker1.RunWorkerAsync()

            End If

        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the volumes from the files written by the shape check, taking heights from
    ''' sFilePathD and coordinates from sFilePathD2; a row counts as a registered volume when its
    ''' first height is non-zero.
    ''' </summary>
    Private Sub ResumeObject()

        Dim N As Integer

        ' ReadAllLines throws if the file is missing, and the CInt and CDbl calls below throw on
        ' non-numeric lines.
        sArrayD = System.IO.File.ReadAllLines(sFilePathD, System.Text.Encoding.Default)

        If UBound(sArrayD) = -1 Then
            MessageBox.Show("登録データがありません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim M As Integer            '1次元目の要素数
        ' The header holds the last row and last column indices written by Button8.
        M = CInt(sArrayD(0))
        N = CInt(sArrayD(1))    '2次元目の要素数（最大１００）

        PntCnt = 0
        PntCnt2 = 0
        iEdtVolNm = -1
        ReDim OldPnt(UBound(OldPnt))
        NewPictureBoxDraw.PointMake(0, 0, -1)
        ListBox1.Items.Clear()
        ListBox2.Items.Clear()

        ' Rows are allocated to twice the restored row index so new volumes can be added after
        ' restoring, so M = 3 gives rows 0..6; columns run at least 0..3.
        ReDim iClsdVol(0 To M * 2)
        ReDim sListVlm(0 To M * 2)
        If N <= 2 Then
            ReDim dHght(0 To M * 2, 0 To 3)
            ReDim stVolPnt(0 To M * 2, 0 To 3)
        Else
            ReDim dHght(0 To M * 2, 0 To N)
            ReDim stVolPnt(0 To M * 2, 0 To N)
        End If

        Dim i As Integer
        Dim j As Integer
        Dim K As Integer = 2
        Dim l As Integer = 0
        VlmCnt = 0

        For i = 0 To M
            For j = 0 To N
                dHght(i, j) = CDbl(sArrayD(K))
                K = K + 1
            Next j

            ' Zero in column 0 marks an empty row; otherwise the row is a closed volume and its
            ' label uses its row number plus one.
            If (dHght(i, 0) <> Nothing) Then
                iClsdVol(i) = 1
                sListVlm(l) = "Vol." & (i + 1).ToString
                l = l + 1
                VlmCnt += 1
            End If

        Next i

        ' l is the number of volumes found, and with none sListVlm becomes empty.
        ReDim Preserve sListVlm(l - 1)

        sArrayD2 = System.IO.File.ReadAllLines(sFilePathD2, System.Text.Encoding.Default)

        M = CInt(sArrayD2(0))   '1次元目の要素数（最大１００）
        N = CInt(sArrayD2(1))
        K = 2

        ' Coordinates are read as X, Y pairs in the same row-by-row order in which they were
        ' written.
        For i = 0 To M
            For j = 0 To N
                stVolPnt(i, j).ptX = CDbl(sArrayD2(K))
                stVolPnt(i, j).ptY = CDbl(sArrayD2(K + 1))
                K = K + 2

            Next j
        Next i

        If ACADflg Then : NewPictureBoxDraw.OpnFlg = 1 : End If

        NewPictureBoxDraw.LineWrite()
        Label1.Text = "ボリューム" & (VlmCnt + 1).ToString
        Label2.Text = ""

        For Each item As String In sListVlm
            ListBox2.Items.Add(item)

        Next

        ' All restored volumes are registered, so the form leaves input mode.
        UnderFlg = 0

        Label3.Text = "前回形状確認を行ったボリュームを再現しました。"
        X1Fx = 0
        Y1Fx = 0

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        ' Shows Form5 modally; nothing here reads a result from it.
        frmDialog5.ShowDialog()

    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click

        ' Closes the form only after the user confirms with Yes.
        If MessageBox.Show("作業を中止します。宜しいですか?", "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) _
                  = Windows.Forms.DialogResult.Yes Then
            Close()
        End If

    End Sub

    ''' <summary>
    ''' Runs on a worker thread, so ToujikanMake and the output step execute off the UI thread;
    ''' progress is reported as 60 before the calculation and 90 after it.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        Dim iPointSet As Integer

        BackgroundWorker1.ReportProgress(60)
        ModelWork.ToujikanMake()
        BackgroundWorker1.ReportProgress(90)
        If OpnFlg = 2 Then
            iPointSet = 2
        Else
            iPointSet = 1
        End If

        If ACADflg = False Then
            NewTextWork.TextOprtn()
            NewTextWork.TextOut(iPointSet)

        Else
            NewTextWork.ACadOut(iPointSet)

        End If

    End Sub

    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged

        ' ProgressChanged is raised on the UI thread, so the bar can be set directly.
        ProgressBar1.Value = e.ProgressPercentage

    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted

        ' Runs on the UI thread after DoWork returns, even if DoWork threw; the form is re-enabled
        ' and then closed.
        ProgressBar1.Value = 0
        Me.Enabled = True
        Me.Close()

    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click

        ' The zoom factors 0.8 here and 1.25 in Button12 are reciprocals (0.8 × 1.25 = 1).
        Dim fGscl As Single = 0.8

        NewPictureBoxDraw.SizeChng(fGscl)
        NewPictureBoxDraw.LineWrite()

    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click

        Dim fGscl As Single = 1.25

        NewPictureBoxDraw.SizeChng(fGscl)
        NewPictureBoxDraw.LineWrite()

    End Sub

    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click

        ' Pans by a fixed 10000 in X; Button15 uses the opposite sign.
        Dim dMovP As Single = -10000

        NewPictureBoxDraw.ViewMoveX(dMovP)
        NewPictureBoxDraw.LineWrite()

    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click

        Dim dMovP As Single = 10000

        NewPictureBoxDraw.ViewMoveX(dMovP)
        NewPictureBoxDraw.LineWrite()

    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click

        ' Pans by a fixed 10000 in Y; Button13 uses the opposite sign.
        Dim dMovP As Single = -10000

        NewPictureBoxDraw.ViewMoveY(dMovP)
        NewPictureBoxDraw.LineWrite()

    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click

        Dim dMovP As Single = 10000

        NewPictureBoxDraw.ViewMoveY(dMovP)
        NewPictureBoxDraw.LineWrite()

    End Sub

    Private Function IntputDate() As String()
        Dim iStartDate(2) As String
        Dim iDateExcssFlg As Integer = 0    '0:期間終了でない、1:期間終了
        Dim iMlSfwrExcssFlg As Integer = 0   '0:未入力、1:入力
        Dim iIniExcssFlg As Integer = 0  '0:未入力、1:入力

        sArrayL = System.IO.File.ReadAllLines(sFilePathL, System.Text.Encoding.Default)
        ReDim Preserve sArrayL(0)

        '初期状態の時
        If sArrayL(0) = "" Then
            iStartDate(0) = 0
            iStartDate(1) = 0
            iStartDate(2) = 0

        Else
            'ソフト起動ライセンスに平年月日が逆順で入っていたら
            If Strings.Right(Strings.Left(sArrayL(0), 3), 1) = 1 Then
                iDateExcssFlg = 1
            Else
                ' Strings.Left followed by Strings.Right(…, 1) picks the single character at a
                ' 1-based position, so each variable holds one character of the line.
                Dim lay As String = Strings.Right(Strings.Left(sArrayL(0), 3), 1)
                Dim m19 As String = Strings.Right(Strings.Left(sArrayL(0), 18), 1)
                Dim m42 As String = Strings.Right(Strings.Left(sArrayL(0), 42), 1)
                Dim m53 As String = Strings.Right(Strings.Left(sArrayL(0), 53), 1)
                Dim d9 As String = Strings.Right(Strings.Left(sArrayL(0), 9), 1)
                Dim d25 As String = Strings.Right(Strings.Left(sArrayL(0), 25), 1)
                Dim d38 As String = Strings.Right(Strings.Left(sArrayL(0), 38), 1)
                Dim d63 As String = Strings.Right(Strings.Left(sArrayL(0), 63), 1)

                Dim syear As String
                Dim smonth As String
                Dim sday As String

                ' The year needs a leading 2 followed by 0 or 1, the month's leading character
                ' must be 0 or 1, and the day's must be 0 to 3.
                If lay = "2" And (m19 = "1" Or m19 = "0") Then
                    syear = lay & m19 & m42 & m53
                Else
                    syear = "2002"
                End If

                If d9 = "0" Or d9 = "1" Then
                    smonth = d9 & d25
                Else
                    smonth = "02"
                End If

                If d38 = "0" Or d38 = "1" Or d38 = "2" Or d38 = "3" Then
                    sday = d38 & d63
                Else
                    sday = "02"
                End If

                iStartDate(0) = syear
                iStartDate(1) = smonth
                iStartDate(2) = sday

            End If
        End If

        'エラー表示
        sArrayF = System.IO.File.ReadAllLines(sFilePathF, System.Text.Encoding.Default)
        ReDim Preserve sArrayF(0)

        If sArrayF(0) = "" Then
            iMlSfwrExcssFlg = 0
            'エラー表示ファイルで桁数が正しいと言う数字は異なる
        ElseIf Strings.Right(Strings.Left(sArrayF(0), 5), 1) = 5 Then
            iMlSfwrExcssFlg = 1
        End If

        sArrayI = System.IO.File.ReadAllLines(sFilePathI, System.Text.Encoding.Default)
        ReDim Preserve sArrayI(0)

        If sArrayI(0) = "" Then
            iIniExcssFlg = 0
            'くやらーだー
        ElseIf Strings.Right(Strings.Left(sArrayI(0), 7), 1) = 7 Then
            iIniExcssFlg = 1
        End If

        'ライセンス日付は初期化された状態で
        '且つ
        'ライセンスのエラー表示も初期化された状態で
        '且つ
        'k辞書も初期化された状態のときのみ初期化開始（１分以内に実施） 
        If iDateExcssFlg = 1 And iMlSfwrExcssFlg = 1 And iIniExcssFlg = 1 Then
            ' With all three markers present, Form1_Load maps 1, 1, 1 to zero elapsed days.
            iStartDate(0) = 1
            iStartDate(1) = 1
            iStartDate(2) = 1
        End If

        Return iStartDate

    End Function


    Private Sub OutputDate()
        Dim todayD As Date = Date.Today
        ' Each variable holds the single character at position 1, 2, 3, 4, 6, 7, 9 or 10 of the
        ' date text.
        Dim L2 As String = Strings.Left(todayD, 1)
        Dim L3 As String = Strings.Right(Strings.Left(todayD, 2), 1)
        Dim L4 As String = Strings.Right(Strings.Left(todayD, 3), 1)
        Dim L5 As String = Strings.Right(Strings.Left(todayD, 4), 1)
        Dim L7 As String = Strings.Right(Strings.Left(todayD, 6), 1)
        Dim L8 As String = Strings.Right(Strings.Left(todayD, 7), 1)
        Dim L10 As String = Strings.Right(Strings.Left(todayD, 9), 1)
        Dim L11 As String = Strings.Right(Strings.Left(todayD, 10), 1)

        '-------------初期化は二分二厘六毛八糸七弱と読む（小数点以下）→26927
        sArrayL = New String(0) {}
        sArrayL(0) = "32" & L2 & "46580" & L7 & "02153457" & L3 & "600417" & L8 & "763565863173" & L10 & "214" &
        L4 & "8058414566" & L5 & "714358629" & L11 & "58943858021751434198703341465073821468058560351432"

        'シリアルナンバーの入力
        System.IO.File.WriteAllLines(sFilePathL, sArrayL, System.Text.Encoding.Default)
        '------------------ここまでLファイル

        Dim CR5 As New Random()
        ' One Random instance supplies all eight digits, and each Next result becomes a
        ' one-character string on assignment.
        Dim r51 As String = CR5.Next(0, 10) '0以上10未満の整数
        Dim r52 As String = CR5.Next(0, 10) '0以上10未満の整数
        Dim r53 As String = CR5.Next(0, 10) '0以上10未満の整数
        Dim r54 As String = CR5.Next(0, 10) '0以上10未満の整数
        Dim r55 As String = CR5.Next(0, 10) '0以上10未満の整数
        Dim r56 As String = CR5.Next(0, 10) '0以上10未満の整数
        Dim r57 As String = CR5.Next(0, 10) '0以上10未満の整数
        Dim r58 As String = CR5.Next(0, 10) '0以上10未満の整数

        '-----------エラー
        sArrayF = New String(0) {}
        sArrayF(0) = "5358" & r51 & "35410582055802" & r52 & "2721300485704739" & r53 & "2096384295623408610" &
            r54 & "39005725603" & r55 & "396" & r56 & "931723918480502348" & r57 & "0257123985" & r58 & "418951924656623479"
        ' Each file holds a single line, and WriteAllLines replaces any previous contents.
        System.IO.File.WriteAllLines(sFilePathF, sArrayF, System.Text.Encoding.Default)
        '------------------ここまでFファイル

        '---------------くやらー
        sArrayI = New String(0) {}
        sArrayI(0) = "755206" & r54 & "91057234552" & r58 & "02058634576123757203985" & r53 & "107520399" & r52 & "020150670245" &
                r57 & "1289927123048505" & r51 & "0410567" & r55 & "92507621274567236" & r58 & "094157902342"
        System.IO.File.WriteAllLines(sFilePathI, sArrayI, System.Text.Encoding.Default)
        '-----------------ここまでIファイル

    End Sub


    Private Sub InitializeDate()
        Dim CR5 As New Random()
        Dim l1 As String = "1"
        Dim l8 As String = "0"
        Dim r1 As String = "2"
        Dim f1 As String = "1"
        Dim f2 As String = "0"
        Dim f3 As String = "5"
        Dim f4 As String = "0"
        Dim f5 As String = "1"
        Dim f6 As String = "1"
        Dim r51 As String = CR5.Next(0, 10) '0以上10未満の整数
        Dim r52 As String = CR5.Next(0, 10) '0以上10未満の整数

        Dim r61 As String = "1"
        Dim r62 As String = CR5.Next(0, 10) '0以上10未満の整数
        Dim r63 As String = CR5.Next(0, 10) '0以上10未満の整数
        Dim r64 As String = CR5.Next(0, 10) '0以上10未満の整数
        Dim r65 As String = CR5.Next(0, 10) '0以上10未満の整数

        sArrayL = New String(0) {}
        sArrayL(0) = "32" & l1 & "46580" & f2 & "02153457" & l8 & "600417" & f3 & "763565863173" & f4 & "214" &
        r1 & "8058414566" & f1 & "714358629" & f5 & "58943858021751434198703341465073821468058560351432"

        System.IO.File.WriteAllLines(sFilePathL, sArrayL, System.Text.Encoding.Default)

        sArrayF = New String(0) {}
        sArrayF(0) = "5358" & f6 & "35410582055802" & r51 & "2721300485704739" & r52 _
            & "2096384295623408610" & r61 & "39005725603" & r62 & "396" & r63 & "931723918480502348" & r64 & "0257123985" & r65 _
        & "418951924656623479"

        System.IO.File.WriteAllLines(sFilePathF, sArrayF, System.Text.Encoding.Default)

        sArrayI = New String(0) {}
        sArrayI(0) = "755206" & r61 & "91057234552" & r65 & "02058634576123757203985" & r52 _
            & "107520399" & r51 & "020150670245" & r64 & "1289927123048505" & f6 & "0410567" & r62 _
        & "92507621274567236" & r65 & "094157902342"
        System.IO.File.WriteAllLines(sFilePathI, sArrayI, System.Text.Encoding.Default)

    End Sub

End Class
