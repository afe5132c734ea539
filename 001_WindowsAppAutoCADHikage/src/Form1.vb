' Main window of a shade-diagram tool that works alongside AutoCAD. On load it checks a license or
' trial state kept in three text files through the shared Hairetsu module, then offers
' shade-diagram, specified-point time and table workflows. Load reads the key file first; if it
' does not hold the full key, IntputDate rebuilds a registration date, the elapsed days are
' compared with a 14-day trial, and the Form5 and Form6 dialogs collect a key while OutputDate
' rewrites the files. Each workflow button disables all four buttons, fills Hairetsu geometry
' either through TextWork or from a saved file via DataRead, then opens Form8 with one of its
' three mode flags set. The Hairetsu arrays are shared state, and Purge shrinks them all to one
' element before the form closes.
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.Marshal

Public Class Form1
    ''' <summary>
    ''' Reused by every workflow: GetMain serves the diagram and point-time buttons, and GetSinboku
    ''' serves the table button; both fill Hairetsu arrays that are read afterwards.
    ''' </summary>
    Dim NewTextWork As New TextWork
    ''' <summary>
    ''' Dialog from another project; Button1 sets its ACADflg and passes it the north line before
    ''' showing it modally.
    ''' </summary>
    Dim MyfrmDialog1 As New WindowsAppJwwHouikakuZu.Form1
    ''' <summary>
    ''' Asked before each diagram run: BtnFlg 1 fetches results through TextWork, 2 cancels with a
    ''' message, and 3 reloads saved data through DataRead.
    ''' </summary>
    Dim frmDialog3 As New Form3
    ''' <summary>
    ''' Shown only when the trial has run out: JdgFlg 1 ends the app, 2 opens key entry, and any
    ''' other value also ends the app.
    ''' </summary>
    Dim frmDialog5 As New Form5
    ''' <summary>
    ''' Key-entry dialog: JdgFlg 1 means OK was pressed and 0 ends the retry loops; TextBox1 holds
    ''' the typed key and Label4 shows the warning.
    ''' </summary>
    Dim frmDialog6 As New Form6
    ''' <summary>
    ''' Result dialog reused across runs; before each show the callers set HikagezuFlg, SiteitenFlg
    ''' and ShohyoFlg so that only one of them is 1.
    ''' </summary>
    Dim frmDialog8 As New Form8
    ''' <summary>
    ''' Own process id, passed to AppActivate to bring this window back to the front after the user
    ''' has worked in AutoCAD.
    ''' </summary>
    Private P_id As Integer = Process.GetCurrentProcess.Id

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'ライセンス認識
        Dim strKey(0 To 2) As String
        Dim dtpRgsDate As Date
        Dim sngElapsedDate As Single, intElapsedDate As Integer
        Dim idx As Integer
        Dim intCount As Integer
        ' The first key counts as a full license and is saved to the license file; the second key
        ' instead restarts the trial through OutputDate.
        Dim key As String = "LICENSE-KEY-PLACEHOLDER"
        Dim key2 As String = "TRIAL-KEY-PLACEHOLDER"

        '認証キーの読み込み
        Hairetsu.sArrayL = IO.File.ReadAllLines(Hairetsu.sFilePathL, System.Text.Encoding.Default())
        ReDim Preserve Hairetsu.sArrayL(0 To 0)

        '認証キーの照合
        idx = 0
        If Hairetsu.sArrayL(0) = key Then
            idx = 1
            Label3.Text = ""
        Else

            ' Trial length in days, compared with the elapsed days at the remaining-days check
            ' below.
            sngElapsedDate = 14   '試用期間日数

            '日付情報の読込
            intCount = 0
            ' IntputDate always returns an array of exactly three elements, so intCount never
            ' passes 2.
            For Each strDate As String In IntputDate()
                strKey(intCount) = strDate
                intCount += 1
            Next

            ' All zeros means the first license line was empty. The value 1000 forces the expired
            ' branch below.
            If strKey(0) = 0 Or strKey(1) = 0 Or strKey(2) = 0 Then
                intElapsedDate = 1000
            ElseIf strKey(0) = 1 And strKey(1) = 1 And strKey(2) = 1 Then
                intElapsedDate = 0
                MessageBox.Show("本製品は評価版です。" & vbCrLf &
                                "「指定点時間計算」は使用できません。",
                                "通知")
            Else
                '初回登録日
                dtpRgsDate = New Date(strKey(0), strKey(1), strKey(2))

                '経過日数算出
                intElapsedDate = (Today() - dtpRgsDate).TotalDays()
            End If

            '残日数チェック
            If intElapsedDate > sngElapsedDate Then

                Dim itemB1UserFncCmd As Integer

                'ダイアログをモード表示　　　*ShowDialogを使う
                itemB1UserFncCmd = frmDialog5.ShowDialog()

                If frmDialog5.JdgFlg = 1 Then         '[終了]ボタンが押された
                    Purge()
                    Me.Close()
                    Exit Sub
                ElseIf frmDialog5.JdgFlg = 2 Then     '[登録]ボタンが押された

                    Dim itemB1UserFncCmdlic As Integer

                    'ダイアログをモード表示　　　*ShowDialogを使う
                    itemB1UserFncCmdlic = frmDialog6.ShowDialog()

                    ' Only OK leads to the key comparison. Any other JdgFlg leaves idx at 0, and
                    ' the check after this block closes the app.
                    If frmDialog6.JdgFlg = 1 Then         '[OK]ボタンが押された
                        idx = 0

                        ' On a full key match, the key becomes the only line of the license file,
                        ' so the next load matches at the first comparison and skips the trial
                        ' logic.
                        If frmDialog6.TextBox1.Text = key Then
                            MessageBox.Show("ライセンスが登録されました。", "認証完了")
                            idx = 1
                            Label3.Text = ""

                            ReDim Hairetsu.sArrayL(0 To 0)
                            Hairetsu.sArrayL(0) = key
                            System.IO.File.WriteAllLines(Hairetsu.sFilePathL, Hairetsu.sArrayL, System.Text.Encoding.Default)

                        ElseIf frmDialog6.TextBox1.Text = key2 Then

                            ' The trial key stamps today's date again through OutputDate, which
                            ' restarts the elapsed-day count.
                            OutputDate()
                            idx = 1
                        End If

                        ' The loop runs only when neither key matched. Each pass clears the input,
                        ' shows a yellow warning and reopens Form6.
                        Do Until idx <> 0

                            frmDialog6.Label4.Text = "ライセンスキーが異なります。"
                            frmDialog6.TextBox1.Text = ""
                            frmDialog6.Label4.BackColor = Color.Yellow
                            'ダイアログをモード表示　　　*ShowDialogを使う
                            itemB1UserFncCmdlic = frmDialog6.ShowDialog()

                            If frmDialog6.TextBox1.Text = key Then
                                MessageBox.Show("ライセンスが登録されました。", "認証完了")
                                Label3.Text = ""

                                ReDim Hairetsu.sArrayL(0 To 0)
                                Hairetsu.sArrayL(0) = frmDialog6.TextBox1.Text
                                System.IO.File.WriteAllLines(Hairetsu.sFilePathL, Hairetsu.sArrayL, System.Text.Encoding.Default)

                                idx = 1
                                Exit Do
                            ElseIf frmDialog6.TextBox1.Text = key2 Then

                                OutputDate()

                                idx = 1
                                Exit Do
                            End If

                            'ライセンス認証失敗
                            ReDim Hairetsu.sArrayL(0 To 0)
                            Hairetsu.sArrayL(0) = ""
                            System.IO.File.WriteAllLines(Hairetsu.sFilePathL, Hairetsu.sArrayL, System.Text.Encoding.Default)

                            ' A JdgFlg of 0 ends the loop with idx still 0, so the app is purged
                            ' and closed.
                            If frmDialog6.JdgFlg = 0 Then
                                Exit Do
                            End If

                        Loop
                    End If

                Else
                    Purge()
                    Me.Close()
                    Exit Sub

                End If
                ' Reached after a failed retry loop or a non-OK first prompt.
                If idx = 0 Then
                    Purge()
                    Me.Close()
                    Exit Sub
                End If

            Else
                ' Within the trial, all three files are rewritten with today's date and fresh
                ' random digits.
                OutputDate()

            End If
        End If

        ' Form2 is shown modally only after the checks pass; focus then moves to the diagram
        ' button.
        Form2.ShowDialog()
        Me.ActiveControl = Button2
        Label2.Text = ""


    End Sub

    Private Sub Button4_Click_1(sender As Object, e As EventArgs) Handles Button4.Click

        Me.Close()

    End Sub

    Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles Button2.Click
        ' Created on each click and shown without blocking only while GetMain runs, then closed.
        Dim frmDialog9 As New Form9

        '日影図作成
        Label2.Text = "AutoCADを操作して下さい。"
        ' Buttons are disabled so no second job starts mid-run. They are re-enabled at the end
        ' whatever BtnFlg was.
        Button1.Enabled = False
        Button2.Enabled = False
        Button3.Enabled = False
        Button4.Enabled = False

        'ダイアログをモード表示　　　*ShowDialogを使う
        frmDialog3.ShowDialog()

        If frmDialog3.BtnFlg = 1 Then
            frmDialog9.Show()
            NewTextWork.GetMain()  '計算結果データを得る
            frmDialog9.Close()
            ' If stLine is Nothing, no geometry was produced and Form8 is skipped.
            If Hairetsu.stLine IsNot Nothing Then
                frmDialog8.HikagezuFlg = 1
                frmDialog8.SiteitenFlg = 0
                frmDialog8.ShohyoFlg = 0
                AppActivate(P_id)
                Me.Activate()
                frmDialog8.ShowDialog()
            End If
        ElseIf frmDialog3.BtnFlg = 2 Then
            MessageBox.Show("作業を中止します。",
               "注意",
               MessageBoxButtons.OK,
               MessageBoxIcon.Exclamation)
        ElseIf frmDialog3.BtnFlg = 3 Then

            ' DataRead can end the whole application when the saved file holds fewer than eight
            ' lines.
            DataRead()

            If Hairetsu.stLine IsNot Nothing Then
                frmDialog8.HikagezuFlg = 1
                frmDialog8.SiteitenFlg = 0
                frmDialog8.ShohyoFlg = 0

                frmDialog8.ShowDialog()
            End If
        End If

        Button1.Enabled = True
        Button2.Enabled = True
        Button3.Enabled = True
        Button4.Enabled = True
        Label2.Text = ""

    End Sub

    Private Sub Button3_Click_1(sender As Object, e As EventArgs) Handles Button3.Click
        Dim idx As Integer
        ' Point-time calculation accepts only the full key; the trial key is not checked here.
        Dim key As String = "LICENSE-KEY-PLACEHOLDER"


        '指定点時間計算
        '認証キーの読み込み
        Hairetsu.sArrayL = IO.File.ReadAllLines(Hairetsu.sFilePathL, System.Text.Encoding.Default())
        ReDim Preserve Hairetsu.sArrayL(0 To 0)

        '認証キーの照合
        idx = 0
        If Hairetsu.sArrayL(0) = key Then
            idx = 1
            Label3.Text = ""
        Else
            Dim itemB1UserFncCmdlic As Integer

            'ダイアログをモード表示　　　*ShowDialogを使う
            itemB1UserFncCmdlic = frmDialog6.ShowDialog()
            ' Cancelling the first prompt returns at once, before any button is disabled.
            If frmDialog6.JdgFlg = 1 Then         '[OK]ボタンが押された
                idx = 0

                If frmDialog6.TextBox1.Text = key Then
                    MessageBox.Show("ご購入いただきありがとうございます。" & vbCrLf & "ライセンスが登録されました。", "認証完了")
                    idx = 1
                    Label3.Text = ""

                    ReDim Hairetsu.sArrayL(0 To 0)
                    Hairetsu.sArrayL(0) = key
                    System.IO.File.WriteAllLines(Hairetsu.sFilePathL, Hairetsu.sArrayL, System.Text.Encoding.Default)

                End If
            Else
                Exit Sub
            End If

            ' Unlike the load check, failed attempts here leave the license file unchanged; Label4
            ' keeps the text previously typed.
            Do Until idx <> 0

                frmDialog6.Label4.Text = "ライセンスキーが異なります。"
                frmDialog6.Label4.BackColor = Color.Yellow

                'ダイアログをモード表示　　　*ShowDialogを使う
                itemB1UserFncCmdlic = frmDialog6.ShowDialog()

                If frmDialog6.TextBox1.Text = key Then
                    MessageBox.Show("ご購入いただきありがとうございます。" & vbCrLf & "ライセンスが登録されました。", "認証完了")
                    Label3.Text = ""

                    ReDim Hairetsu.sArrayL(0 To 0)
                    Hairetsu.sArrayL(0) = frmDialog6.TextBox1.Text
                    System.IO.File.WriteAllLines(Hairetsu.sFilePathL, Hairetsu.sArrayL, System.Text.Encoding.Default)

                    idx = 1
                    Exit Do
                End If

                'ライセンス認証失敗
                If frmDialog6.JdgFlg = 0 Then
                    Exit Do
                End If

            Loop

        End If
        ' Same flow as the diagram button, except that Form8 is opened in point-time mode through
        ' SiteitenFlg.
        If idx = 1 Then
            Dim frmDialog9 As New Form9

            '日影図作成
            Label2.Text = "AutoCADを操作して下さい。"
            Button1.Enabled = False
            Button2.Enabled = False
            Button3.Enabled = False
            Button4.Enabled = False

            'ダイアログをモード表示　　　*ShowDialogを使う
            frmDialog3.ShowDialog()

            If frmDialog3.BtnFlg = 1 Then
                frmDialog9.Show()
                NewTextWork.GetMain()  '計算結果データを得る
                frmDialog9.Close()
                If Hairetsu.stLine IsNot Nothing Then
                    frmDialog8.SiteitenFlg = 1
                    frmDialog8.ShohyoFlg = 0
                    frmDialog8.HikagezuFlg = 0
                    AppActivate(P_id)
                    Me.Activate()
                    frmDialog8.ShowDialog()
                End If
            ElseIf frmDialog3.BtnFlg = 2 Then
                MessageBox.Show("作業を中止します。",
                                "注意",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            ElseIf frmDialog3.BtnFlg = 3 Then
                DataRead()
                If Hairetsu.stLine IsNot Nothing Then
                    frmDialog8.SiteitenFlg = 1
                    frmDialog8.ShohyoFlg = 0
                    frmDialog8.HikagezuFlg = 0
                    frmDialog8.ShowDialog()
                End If
            End If

            Button1.Enabled = True
            Button2.Enabled = True
            Button3.Enabled = True
            Button4.Enabled = True
            Label2.Text = ""

        End If
    End Sub

    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click

        '日影諸表作成
        Label2.Text = "AutoCADを操作して下さい。"
        Button1.Enabled = False
        Button2.Enabled = False
        Button3.Enabled = False
        Button4.Enabled = False

        ' GetSinboku fills Hairetsu.stNorth, which the next line reads as the north line's start
        ' and end points.
        NewTextWork.GetSinboku()  '計算結果データを得る
        MyfrmDialog1.ACADflg = True
        MyfrmDialog1.DnNorth(Hairetsu.stNorth.stPoint.ptX, Hairetsu.stNorth.stPoint.ptY, Hairetsu.stNorth.enPoint.ptX, Hairetsu.stNorth.enPoint.ptY)

        MyfrmDialog1.ShowDialog()

        ' After the dialog closes, the geometry and data arrays are cut back to one element so the
        ' next workflow starts from fresh data.
        ReDim Hairetsu.sArrayD7(0 To 0)
        ReDim Hairetsu.sArrayD8(0 To 0)
        ReDim Hairetsu.sArrayD9(0 To 0)
        ReDim Hairetsu.sArrayD10(0 To 0)

        ReDim Hairetsu.stLine(0 To 0)
        ReDim Hairetsu.stPolyline(0 To 0)
        Button1.Enabled = True
        Button2.Enabled = True
        Button3.Enabled = True
        Button4.Enabled = True
        ' Makes Form8's diagram and table buttons usable and visible again for later runs.
        frmDialog8.Button4.Enabled = True     '日影図作成ボタンをEnableに
        frmDialog8.Button4.Visible = True     '日影図作成ボタンをEnableに
        frmDialog8.Button6.Enabled = True     '日影諸表作成ボタンをEnableに
        frmDialog8.Button6.Visible = True     '日影諸表作成ボタンをEnableに
        Label2.Text = ""

    End Sub
    ''' <summary>
    ''' Parses the saved file in records of eight lines. The first four lines are a line's start and
    ''' end X,Y; the last four are two polyline points, so record n fills stPolyline slots 2n and
    ''' 2n+1.
    ''' </summary>
    Private Sub DataRead()
        Dim lngCount As Integer, intCount As Integer
        Dim lineCount As Integer

        '旧データの呼び込み
        Hairetsu.sArrayD7 = IO.File.ReadAllLines(Hairetsu.sFilePathD7, System.Text.Encoding.Default())

        ' UBound is line count minus one, so a value under 7 means not even one full record
        ' exists. The app then shows an error and exits entirely.
        lngCount = UBound(Hairetsu.sArrayD7)
        If lngCount < 7 Then
            MessageBox.Show("有効なデータがありません。作業を中止します。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            System.Windows.Forms.Application.Exit()
            Exit Sub
        End If
        ' Example: 16 lines give UBound 15, (16/8)-1 = 1, so two lines and polyline slots 0 to 3.
        lineCount = ((lngCount + 1) / 8) - 1
        ReDim Hairetsu.stLine(0 To lineCount)
        ReDim Hairetsu.stPolyline(0 To ((lineCount * 2) + 1))

        intCount = 0
        For count = 0 To lineCount
            ' The text values are turned into numbers by implicit conversion when assigned to the
            ' point fields.
            Hairetsu.stLine(count).stPoint.ptX = Hairetsu.sArrayD7(intCount)
            Hairetsu.stLine(count).stPoint.ptY = Hairetsu.sArrayD7(intCount + 1)
            Hairetsu.stLine(count).enPoint.ptX = Hairetsu.sArrayD7(intCount + 2)
            Hairetsu.stLine(count).enPoint.ptY = Hairetsu.sArrayD7(intCount + 3)
            intCount = intCount + 8
        Next

        intCount = 0
        For count = 0 To lineCount
            Hairetsu.stPolyline(count * 2).ptX = Hairetsu.sArrayD7(intCount + 4)
            Hairetsu.stPolyline(count * 2).ptY = Hairetsu.sArrayD7(intCount + 5)
            Hairetsu.stPolyline(count * 2 + 1).ptX = Hairetsu.sArrayD7(intCount + 6)
            Hairetsu.stPolyline(count * 2 + 1).ptY = Hairetsu.sArrayD7(intCount + 7)
            intCount = intCount + 8
        Next


    End Sub
    Private Function IntputDate() As String()
        Dim strArray(0 To 2) As String

        '登録日付　取得
        Dim Key1 As Integer = 0
        Dim Key2 As Integer = 0
        Dim Key3 As Integer = 0


        '認証キーの読み込み
        Hairetsu.sArrayL = IO.File.ReadAllLines(Hairetsu.sFilePathL, System.Text.Encoding.Default())
        ReDim Preserve Hairetsu.sArrayL(0 To 0)

        ' An empty first line leads to the expired path in Form1_Load.
        If Hairetsu.sArrayL(0) = "" Then
            strArray(0) = 0
            strArray(1) = 0
            strArray(2) = 0

        ElseIf Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(Hairetsu.sArrayL(0), 3), 1) = 1 Then

            Key1 = 1

        Else

            '登録日付　取得
            Dim strE As String = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(Hairetsu.sArrayL(0), 3), 1)
            Dim strT As String = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(Hairetsu.sArrayL(0), 18), 1)
            Dim strE2 As String = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(Hairetsu.sArrayL(0), 42), 1)
            Dim strT2 As String = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(Hairetsu.sArrayL(0), 53), 1)

            Dim strN As String = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(Hairetsu.sArrayL(0), 9), 1)
            Dim strT3 As String = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(Hairetsu.sArrayL(0), 25), 1)
            Dim strN2 As String = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(Hairetsu.sArrayL(0), 38), 1)
            Dim strT4 As String = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(Hairetsu.sArrayL(0), 63), 1)

            Dim strYr As String
            ' Each part is accepted only with a plausible leading digit: the year needs "2" then
            ' "0" or "1", the month "0" or "1", and the day "0" to "3". Otherwise the fallbacks
            ' "2002" and "02" are used.
            If strE = "2" And (strT = "1" Or strT = "0") Then
                strYr = strE & strT & strE2 & strT2
            Else
                strYr = "2002"
            End If

            Dim strMt As String
            If strN = "0" Or strN = "1" Then
                strMt = strN & strT3
            Else
                strMt = "02"
            End If

            Dim strDy As String
            If strN2 = "0" Or strN2 = "1" Or strN2 = "2" Or strN2 = "3" Then
                strDy = strN2 & strT4
            Else
                strDy = "02"
            End If

            strArray(0) = strYr
            strArray(1) = strMt
            strArray(2) = strDy

        End If

        '評価版：登録日数_F　取得 
        Hairetsu.sArrayF = IO.File.ReadAllLines(Hairetsu.sFilePathF, System.Text.Encoding.Default())
        ReDim Preserve Hairetsu.sArrayF(0 To 0)

        If Hairetsu.sArrayF(0) = "" Then
            Key2 = 0
        ElseIf Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(Hairetsu.sArrayF(0), 5), 1) = 5 Then
            Key2 = 1
        End If

        '評価版：登録日数_I　取得
        Hairetsu.sArrayI = IO.File.ReadAllLines(Hairetsu.sFilePathI, System.Text.Encoding.Default())
        ReDim Preserve Hairetsu.sArrayI(0 To 0)

        If Hairetsu.sArrayI(0) = "" Then
            Key3 = 0
        ElseIf Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(Hairetsu.sArrayI(0), 7), 1) = 7 Then
            Key3 = 1
        End If

        ' All three markers are needed for {1,1,1}; otherwise the date or zeros set above are
        ' returned.
        If Key1 = 1 And Key2 = 1 And Key3 = 1 Then
            strArray(0) = 1
            strArray(1) = 1
            strArray(2) = 1
        End If

        Return strArray
    End Function
    Private Sub OutputDate()

        Dim strE, strT, strE2, strT2, strN, strT3, strN2, strT4 As String

        Dim dtNowDate As DateTime = Date.Today

        '登録日付　取得
        strE = Microsoft.VisualBasic.Left(dtNowDate, 1)
        strT = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(dtNowDate, 2), 1)
        strE2 = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(dtNowDate, 3), 1)
        strT2 = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(dtNowDate, 4), 1)
        strN = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(dtNowDate, 6), 1)
        strT3 = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(dtNowDate, 7), 1)
        strN2 = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(dtNowDate, 9), 1)
        strT4 = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(dtNowDate, 10), 1)

        ReDim Hairetsu.sArrayL(0 To 0)
        Hairetsu.sArrayL(0) = "32" & strE & "46580" & strN & "02153457" & strT & "600417" & strT3 & "763565863173" & strN2 & "214" & strE2 & "8058414566" & strT2 & "714358629" & strT4 & "58943858021751434198703341465073821468058560351432"
        System.IO.File.WriteAllLines(Hairetsu.sFilePathL, Hairetsu.sArrayL, System.Text.Encoding.Default)


        Dim rnd As New Random()

        Dim dn1 As String = rnd.Next(0, 10)
        Dim dn2 As String = rnd.Next(0, 10)
        Dim dn3 As String = rnd.Next(0, 10)
        Dim dn4 As String = rnd.Next(0, 10)
        Dim dn5 As String = rnd.Next(0, 10)
        Dim dn6 As String = rnd.Next(0, 10)
        Dim dn7 As String = rnd.Next(0, 10)
        Dim dn8 As String = rnd.Next(0, 10)

        ReDim Hairetsu.sArrayF(0 To 0)
        Hairetsu.sArrayF(0) = "5358" & dn1 & "35410582055802" & dn2 & "2721300485704739" & dn3 & "2096384295623408610" & dn4 & "39005725603" & dn5 & "396" & dn6 & "931723918480502348" & dn7 & "0257123985" & dn8 & "418951924656623479"
        System.IO.File.WriteAllLines(Hairetsu.sFilePathF, Hairetsu.sArrayF, System.Text.Encoding.Default)

        ReDim Hairetsu.sArrayI(0 To 0)
        Hairetsu.sArrayI(0) = "755206" & dn4 & "91057234552" & dn8 & "02058634576123757203985" & dn3 & "107520399" & dn2 & "020150670245" & dn7 & "1289927123048505" & dn1 & "0410567" & dn5 & "92507621274567236" & dn8 & "094157902342"
        System.IO.File.WriteAllLines(Hairetsu.sFilePathI, Hairetsu.sArrayI, System.Text.Encoding.Default)

    End Sub

    ''' <summary>
    ''' Writes the same three-line layout as OutputDate, but with fixed digits in the date slots,
    ''' dn1 and dn4 fixed at 1 and the other digits random.
    ''' </summary>
    Private Sub InitializeDate()
        Dim rnd As New Random()
        Dim strE, strT, strE2, strT2, strN, strT3, strN2, strT4 As String
        strE = 1
        strT = 0
        strE2 = 2
        strT2 = 1
        strN = 0
        strT3 = 5
        strN2 = 0
        strT4 = 1

        Dim dn1 As String = 1
        Dim dn2 As String = rnd.Next(0, 10)
        Dim dn3 As String = rnd.Next(0, 10)
        Dim dn4 As String = 1
        Dim dn5 As String = rnd.Next(0, 10)
        Dim dn6 As String = rnd.Next(0, 10)
        Dim dn7 As String = rnd.Next(0, 10)
        Dim dn8 As String = rnd.Next(0, 10)

        ReDim Hairetsu.sArrayL(0 To 0)
        Hairetsu.sArrayL(0) = "32" & strE & "46580" & strN & "02153457" & strT & "600417" & strT3 & "763565863173" & strN2 & "214" & strE2 & "8058414566" & strT2 & "714358629" & strT4 & "58943858021751434198703341465073821468058560351432"
        System.IO.File.WriteAllLines(Hairetsu.sFilePathL, Hairetsu.sArrayL, System.Text.Encoding.Default)

        ReDim Hairetsu.sArrayF(0 To 0)
        Hairetsu.sArrayF(0) = "5358" & dn1 & "35410582055802" & dn2 & "2721300485704739" & dn3 & "2096384295623408610" & dn4 & "39005725603" & dn5 & "396" & dn6 & "931723918480502348" & dn7 & "0257123985" & dn8 & "418951924656623479"
        System.IO.File.WriteAllLines(Hairetsu.sFilePathF, Hairetsu.sArrayF, System.Text.Encoding.Default)

        ReDim Hairetsu.sArrayI(0 To 0)
        Hairetsu.sArrayI(0) = "755206" & dn4 & "91057234552" & dn8 & "02058634576123757203985" & dn3 & "107520399" & dn2 & "020150670245" & dn7 & "1289927123048505" & dn1 & "0410567" & dn5 & "92507621274567236" & dn8 & "094157902342"
        System.IO.File.WriteAllLines(Hairetsu.sFilePathI, Hairetsu.sArrayI, System.Text.Encoding.Default)
    End Sub
    ''' <summary>
    ''' Resets every shared Hairetsu array to a single element, dropping the loaded key, trial and
    ''' geometry data before the form closes; the files on disk are not touched.
    ''' </summary>
    Private Sub Purge()

        ReDim Hairetsu.sArrayL(0 To 0)
        ReDim Hairetsu.sArrayF(0 To 0)
        ReDim Hairetsu.sArrayI(0 To 0)

        ReDim Hairetsu.sArrayD7(0 To 0)
        ReDim Hairetsu.sArrayD8(0 To 0)
        ReDim Hairetsu.sArrayD9(0 To 0)
        ReDim Hairetsu.sArrayD10(0 To 0)

        ReDim Hairetsu.stLine(0 To 0)
        ReDim Hairetsu.stPolyline(0 To 0)
        ReDim Hairetsu.JdgPnt(0 To 0)

    End Sub
End Class
