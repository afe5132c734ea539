''' <summary>
''' Parses a line-based text exchange file into the shared Hairetsu fields and later writes drawn
''' results back, either to that file or into a running AutoCAD. TextIn reads the settings,
''' per-group scales, text-size tables, "hp" point records and bare coordinate lines. TextOprtn must
''' run after it, because it reads the tables TextIn fills (iLyrNm, sCW, sCH) to choose the text
''' size and the scale of the changed layer group. Dainyu and Dainyu2 hand the resulting values to
''' callers through ByRef parameters. TextOut and ACadOut then emit Hairetsu's line, label or
''' check-point lists.
''' </summary>
Public Class TextWork

    ''' <summary>
    ''' One scale denominator for each layer group 0 to F, taken from the "hs" line. Group n uses
    ''' iLyrNm(n), so scale = 1 / iLyrNm(n).
    ''' </summary>
    Dim iLyrNm(15) As Double
    ''' <summary>
    ''' Ten text widths, one per text type, kept as strings. Type n is at index n - 1.
    ''' </summary>
    Dim sCW(9) As String
    ''' <summary>
    ''' Ten text heights, indexed the same way as sCW.
    ''' </summary>
    Dim sCH(9) As String
    ''' <summary>
    ''' Scale of the changed layer group. It is set only by TextOprtn, so Dainyu returns 0 until
    ''' TextOprtn has run.
    ''' </summary>
    Dim iCngScale As Double
    ''' <summary>
    ''' -1 makes TextIn read sFilePathJ2 instead of sFilePathJ. 0 enables the scale-mismatch warning
    ''' in TextOprtn.
    ''' </summary>
    Dim _HouikakuFlg As Integer

    Public Property HouikakuFlg() As Integer
        Get
            Return _HouikakuFlg
        End Get
        Set(ByVal value As Integer)
            _HouikakuFlg = value
        End Set
    End Property
    Public Function LayerSep(ByVal sLayerScale As String) As String()
        Dim k As Integer, sp(15) As Integer, lp(15) As String
        k = 0
        ' The search starts at index 2, so it finds the space right after the two-letter tag. The
        ' line needs at least sixteen single-space-separated values after the tag, because each
        ' later IndexOf starts from the previous space.
        sp(k) = sLayerScale.IndexOf(" ", 2)
        For k = 1 To 15
            sp(k) = sLayerScale.IndexOf(" ", sp(k - 1) + 1)
        Next k

        k = 0
        For k = 0 To 14
            ' Each piece lies strictly between two consecutive spaces. For example, between spaces
            ' at indices 2 and 6 the piece has length 3.
            lp(k) = sLayerScale.Substring(sp(k) + 1, sp(k + 1) - sp(k) - 1)
        Next
        k = 15
        ' The sixteenth piece is everything from the last space onward, so it keeps a leading
        ' space, which Val ignores.
        lp(k) = sLayerScale.Substring(sp(k))

        LayerSep = lp
    End Function

    Public Function OrgnBrk(ByVal Org As String) As String()
        Dim k As Integer, p(3) As Integer, lp(4) As String
        Dim iOrgLen As Integer
        iOrgLen = Len(Org)
        k = 0
        ' InStr is 1-based and returns positions of the first four spaces. For "a b c d e" they
        ' are 2, 4, 6 and 8.
        p(k) = InStr(1, Org, " ")
        For k = 1 To 3
            p(k) = InStr(p(k - 1) + 1, Org, " ")
        Next k
        k = 0
        lp(k) = Left(Org, p(k))
        For k = 1 To 3
            ' Each middle piece keeps its trailing space. The example gives "a ", "b ", "c ", "d "
            ' and then "e".
            lp(k) = Mid(Org, p(k - 1) + 1, p(k) - p(k - 1))
        Next k
        k = 4
        lp(k) = Right(Org, iOrgLen - p(k - 1))
        OrgnBrk = lp
    End Function


    ''' <summary>
    ''' Copies the changed layer group, layer, scale, line type, text type and text size to the
    ''' caller. Call it after TextOprtn, which sets iCngScale and the text size.
    ''' </summary>
    Public Sub Dainyu(ByRef LG As String, ByRef LY As String, ByRef SCl As Double, ByRef LT As Double, ByRef TT As Single, ByRef TTW As Single, ByRef TTH As Single)
        LG = Hairetsu.sCngLayerG
        LY = Hairetsu.sCngLayerY
        SCl = iCngScale
        LT = Hairetsu.iCngLnType
        TT = Hairetsu.iCngTxtType
        TTW = Hairetsu.siTxtTypeW
        TTH = Hairetsu.siTxtTypeH
    End Sub
    ''' <summary>
    ''' Returns the origin point. TextIn resets it to (0, 0).
    ''' </summary>
    Public Sub Dainyu2(ByRef X0 As Single, ByRef Y0 As Single)
        X0 = Hairetsu.stOrgnPnt.ptX
        Y0 = Hairetsu.stOrgnPnt.ptY
    End Sub

    ''' <summary>
    ''' Fills Hairetsu from sArrayJ in five passes over the same lines. With InptFlg 3 no file is
    ''' read, so the lines already in sArrayJ are parsed.
    ''' </summary>
    Public Sub TextIn(ByVal InptFlg As Integer)
        ' InptFlg 1=建物用途境界線入力 2=陰地図入力 3=新規作図
        Dim i As Integer, k As Integer, j As Integer, Prtn As Integer
        Dim sTemp1 As String, sTemp2 As String, sTemp3 As String
        Dim lp() As Integer = New Integer(9) {}
        Dim ss As Integer
        Dim sb As Object
        Dim stmp(4) As String, ip(3) As Integer
        Dim PntrCllctX As Integer, PntrCllctY As Integer
        Dim iHpLine As Integer

        If InptFlg = 1 Then
            If HouikakuFlg = -1 Then
                Hairetsu.sArrayJ = System.IO.File.ReadAllLines(Hairetsu.sFilePathJ2, System.Text.Encoding.Default)
            Else
                Hairetsu.sArrayJ = System.IO.File.ReadAllLines(Hairetsu.sFilePathJ, System.Text.Encoding.Default)
            End If
        ElseIf InptFlg = 2 Then
            Hairetsu.sArrayJ = System.IO.File.ReadAllLines(Hairetsu.sFilePathJ3, System.Text.Encoding.Default)
        End If


        ' UBound is used as an inclusive upper index by every loop below.
        Dim iArrayMaxJ As Integer = UBound(Hairetsu.sArrayJ)

        '１．jwc_temp.txtの初期設定の読込
        For i = 0 To iArrayMaxJ
            sTemp1 = Hairetsu.sArrayJ(i)
            ' Only the last character of a tagged line is kept, so each setting is one character
            ' wide. When a tag repeats, the last line wins.
            If Left(sTemp1, 2) = "lg" Then
                Hairetsu.sLayerG = Right(sTemp1, 1)
            End If
            If Left(sTemp1, 2) = "ly" Then
                Hairetsu.sLayerY = Right(sTemp1, 1)
            End If
            If Left(sTemp1, 2) = "lc" Then
                Hairetsu.iLnType = CInt(Right(sTemp1, 1))
            End If
            If Left(sTemp1, 2) = "cn" Then
                Hairetsu.iTxtType = CInt(Right(sTemp1, 1))
            End If
        Next

        ' The "cn" value is one digit, so a stored 0 stands for type 10. TextOut writes type 10
        ' back as 0.
        If Hairetsu.iTxtType = 0 Then
            Hairetsu.iTxtType = 10
        End If

        '縮尺設定読込
        sTemp3 = "hs 100 100 100 100 100 100 100 100 100 100 100 100 100 100 100 1"
        ' When a file has several "hs" lines, the last one wins. Without any, the default line is
        ' kept and every group gets 100, except group F, which gets 1.
        For i = 0 To iArrayMaxJ
            sTemp1 = Hairetsu.sArrayJ(i)

            If Left(sTemp1, 2) = "hs" Then
                sTemp3 = sTemp1
            End If
        Next

        i = 0
        For Each sb In LayerSep(sTemp3)
            iLyrNm(i) = Val(sb)
            i = i + 1
        Next

        ' Groups A to F, in either case, map to indices 10 to 15. Anything else goes through Val,
        ' so a non-digit character gives group 0.
        If Hairetsu.sLayerG = "a" Or Hairetsu.sLayerG = "A" Then
            Prtn = 10
        ElseIf Hairetsu.sLayerG = "b" Or Hairetsu.sLayerG = "B" Then
            Prtn = 11
        ElseIf Hairetsu.sLayerG = "c" Or Hairetsu.sLayerG = "C" Then
            Prtn = 12
        ElseIf Hairetsu.sLayerG = "d" Or Hairetsu.sLayerG = "D" Then
            Prtn = 13
        ElseIf Hairetsu.sLayerG = "e" Or Hairetsu.sLayerG = "E" Then
            Prtn = 14
        ElseIf Hairetsu.sLayerG = "f" Or Hairetsu.sLayerG = "F" Then
            Prtn = 15
        Else
            Prtn = CInt(Val(Hairetsu.sLayerG))
        End If

        ' For example, a denominator of 100 gives iScale 0.01. Because this is Double division, a
        ' denominator of 0 gives Infinity.
        Hairetsu.iScale = 1 / iLyrNm(Prtn)

        '２．文字サイズ設定
        For i = 0 To iArrayMaxJ
            sTemp1 = Hairetsu.sArrayJ(i)

            If Left(sTemp1, 3) = "hcw" Then
                k = sTemp1.Length
                j = 0
                ' This uses the same splitting as LayerSep, but the search starts at index 3 to
                ' skip the three-letter tag, and it yields ten values.
                lp(j) = sTemp1.IndexOf(" ", 3)
                For j = 1 To 9
                    lp(j) = sTemp1.IndexOf(" ", lp(j - 1) + 1)
                Next

                j = 0
                For j = 1 To 9
                    sCW(j - 1) = sTemp1.Substring(lp(j - 1) + 1, lp(j) - lp(j - 1) - 1)
                Next

                j = 10
                ' The tenth value is taken from the last space onward, so it keeps that leading
                ' space.
                sCW(j - 1) = sTemp1.Substring(lp(j - 1))
            End If

            If Left(sTemp1, 3) = "hch" Then
                k = sTemp1.Length
                j = 0
                lp(j) = sTemp1.IndexOf(" ", 3)
                For j = 1 To 9
                    lp(j) = sTemp1.IndexOf(" ", lp(j - 1) + 1)
                Next

                j = 0
                For j = 1 To 9
                    sCH(j - 1) = sTemp1.Substring(lp(j - 1) + 1, lp(j) - lp(j - 1) - 1)
                Next

                j = 10
                sCH(j - 1) = sTemp1.Substring(lp(j - 1))
            End If

        Next

        '３．レイヤグループ等により、縮尺と真北度を確定

        Hairetsu.stOrgnPnt.ptX = 0
        Hairetsu.stOrgnPnt.ptY = 0

        ' iHpLine ends at the last "hp1" line. j counts every line that starts with "hp". If no
        ' "hp1" line exists, iHpLine stays 0, and the first two file lines are read as true north.
        iHpLine = 0
        j = 0
        For i = 0 To iArrayMaxJ
            sTemp1 = Hairetsu.sArrayJ(i)

            If Left(sTemp1, 3) = "hp1" Then
                iHpLine = i
            End If
            If Left(sTemp1, 2) = "hp" Then
                j = j + 1
            End If
        Next

        ' Fewer than two "hp" lines means no complete true-north pair exists, so the program ends.
        If j < 2 Then
            MessageBox.Show("真北が正しく入力されていません。" & vbCrLf & "描画を中止します。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Application.Exit()
            Exit Sub
        ElseIf j = 3 Then
            ' Exactly three "hp" lines is refused only for boundary input (InptFlg 1). The other
            ' modes still read true north from the "hp1" line and the line after it.
            If InptFlg = 1 Then
                MessageBox.Show("用途境界線が正しく入力されていません。" & vbCrLf & "描画を中止します。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Sub
            Else
                For k = 0 To 1
                    sTemp1 = Hairetsu.sArrayJ(iHpLine + k)
                    ' The X value starts just after the last run of three spaces, and Y starts at
                    ' the last space. For "hp1   12.5 -3" this gives PntrCllctX 7 and PntrCllctY
                    ' 11, so X is "12.5" and Y is " -3", which Val reads as -3.
                    PntrCllctX = InStrRev(sTemp1, "   ") + 3
                    PntrCllctY = InStrRev(sTemp1, " ")
                    sTemp2 = Mid(sTemp1, PntrCllctX, PntrCllctY - PntrCllctX)
                    sTemp3 = Mid(sTemp1, PntrCllctY)
                    If k = 0 Then
                        Hairetsu.stTrNnth.stPoint.ptX = Val(sTemp2) 'X0
                        Hairetsu.stTrNnth.stPoint.ptY = Val(sTemp3) 'Y0
                    Else
                        Hairetsu.stTrNnth.enPoint.ptX = Val(sTemp2) 'X0
                        Hairetsu.stTrNnth.enPoint.ptY = Val(sTemp3) 'Y0
                    End If
                Next
            End If
        Else
            For k = 0 To 1
                sTemp1 = Hairetsu.sArrayJ(iHpLine + k)
                PntrCllctX = InStrRev(sTemp1, "   ") + 3
                PntrCllctY = InStrRev(sTemp1, " ")
                sTemp2 = Mid(sTemp1, PntrCllctX, PntrCllctY - PntrCllctX)
                sTemp3 = Mid(sTemp1, PntrCllctY)
                If k = 0 Then
                    Hairetsu.stTrNnth.stPoint.ptX = Val(sTemp2) 'X0
                    Hairetsu.stTrNnth.stPoint.ptY = Val(sTemp3) 'Y0
                Else
                    Hairetsu.stTrNnth.enPoint.ptX = Val(sTemp2) 'X0
                    Hairetsu.stTrNnth.enPoint.ptY = Val(sTemp3) 'Y0
                End If
            Next
        End If


        '４．開発範囲の座標読込
        iHpLine = 0

        ' The first "hp3" line is used. Its index must be above 0, so an "hp3" on the very first
        ' line is treated as absent.
        For i = 0 To iArrayMaxJ
            sTemp1 = Hairetsu.sArrayJ(i)
            If Left(sTemp1, 3) = "hp3" Then
                iHpLine = i
                Exit For
            End If
        Next
        ' Boundary input takes the "hp3" line and the line after it as the boundary segment. Input
        ' mode 2 takes the "hp3" line alone as a single check point. Input mode 3 reads neither.
        If iHpLine > 0 Then
            If InptFlg = 1 Then
                For k = 0 To 1
                    sTemp1 = Hairetsu.sArrayJ(iHpLine + k)
                    PntrCllctX = InStrRev(sTemp1, "   ") + 3
                    PntrCllctY = InStrRev(sTemp1, " ")
                    sTemp2 = Mid(sTemp1, PntrCllctX, PntrCllctY - PntrCllctX)
                    sTemp3 = Mid(sTemp1, PntrCllctY)
                    If k = 0 Then
                        Hairetsu.stYoutoBrdr.stPoint.ptX = Val(sTemp2) 'X0
                        Hairetsu.stYoutoBrdr.stPoint.ptY = Val(sTemp3) 'Y0
                    Else
                        Hairetsu.stYoutoBrdr.enPoint.ptX = Val(sTemp2) 'X0
                        Hairetsu.stYoutoBrdr.enPoint.ptY = Val(sTemp3) 'Y0
                    End If
                Next
            ElseIf InptFlg = 2 Then
                sTemp1 = Hairetsu.sArrayJ(iHpLine)
                PntrCllctX = InStrRev(sTemp1, "   ") + 3
                PntrCllctY = InStrRev(sTemp1, " ")
                sTemp2 = Mid(sTemp1, PntrCllctX, PntrCllctY - PntrCllctX)
                sTemp3 = Mid(sTemp1, PntrCllctY)
                ' JdgPnt is reset to exactly one element, so TextOut and ACadOut draw one check
                ' point in this mode.
                ReDim Hairetsu.JdgPnt(0 To 0)
                Hairetsu.JdgPnt(0).ptX = Val(sTemp2) 'X0
                Hairetsu.JdgPnt(0).ptY = Val(sTemp3) 'Y0
            End If


        End If

        '５．記録線データの読込
        k = 0
        iArrayMaxJ = UBound(Hairetsu.sArrayJ)
        Prtn = 0

        For i = 0 To iArrayMaxJ
            sTemp1 = Hairetsu.sArrayJ(i)
            ' A line is a coordinate line when it starts with a space. The second test excludes
            ' only a line that is exactly one space.
            If Left(sTemp1, 1) = " " And Left(sTemp1, 2) <> " " Then
                Prtn = Prtn + 1
                k = 1
            End If
        Next
        ' Without coordinate lines, stLine and stPolyline each still hold one default element
        ' rather than being empty.
        If Prtn <> 0 Then
            ReDim Hairetsu.stLine(0 To Prtn - 1)
        Else
            ReDim Hairetsu.stLine(0)
        End If

        If Prtn <> 0 Then
            ' Each segment contributes two polyline points, so the array is twice the segment
            ' count.
            ReDim Hairetsu.stPolyline(0 To Prtn * 2 - 1)
        Else
            ReDim Hairetsu.stPolyline(0)
        End If


        If k = 1 Then
            ss = 0
            Prtn = 0
            For i = 0 To iArrayMaxJ
                sTemp1 = Hairetsu.sArrayJ(i)
                If Left(sTemp1, 1) = " " And Left(sTemp1, 2) <> " " Then
                    ss = Len(sTemp1)
                    j = 0
                    ' Because the line starts with a space, ip(0) is 1. Values must be separated
                    ' by single spaces. For " 10 20 30 40", ip is 1, 4, 7, 10, which gives "10 ",
                    ' "20 ", "30 " and "40".
                    ip(j) = InStr(1, sTemp1, " ", CompareMethod.Text)
                    For j = 1 To 3
                        ip(j) = InStr(ip(j - 1) + 1, sTemp1, " ", CompareMethod.Text)
                    Next j
                    j = 0
                    stmp(j) = Left(sTemp1, ip(j))

                    For j = 1 To 3
                        stmp(j) = Mid(sTemp1, ip(j - 1) + 1, ip(j) - ip(j - 1))
                    Next

                    j = 4
                    stmp(j) = Right(sTemp1, ss - ip(j - 1))

                    ' Here k is reused as a 1-based counter, so segment n is written to index n -
                    ' 1.
                    Hairetsu.stLine(k - 1).stPoint.ptX = Val(stmp(1))
                    Hairetsu.stLine(k - 1).stPoint.ptY = Val(stmp(2))
                    Hairetsu.stLine(k - 1).enPoint.ptX = Val(stmp(3))
                    Hairetsu.stLine(k - 1).enPoint.ptY = Val(stmp(4))

                    k = k + 1
                    ' Prtn is reused as the polyline index, stepping by 2 so that each start and
                    ' end pair stays adjacent.
                    Hairetsu.stPolyline(Prtn).ptX = Val(stmp(1))
                    Hairetsu.stPolyline(Prtn).ptY = Val(stmp(2))
                    Hairetsu.stPolyline(Prtn + 1).ptX = Val(stmp(3))
                    Hairetsu.stPolyline(Prtn + 1).ptY = Val(stmp(4))
                    Prtn = Prtn + 2

                End If


            Next
        End If


    End Sub

    Public Sub TextOprtn()

        ' A changed type of 0 falls back to the type read from the file. Type n reads entry n - 1,
        ' so type 10 reads the tenth entry.
        If Hairetsu.iCngTxtType = 0 Then
            If Hairetsu.iTxtType = 0 Then
                Hairetsu.siTxtTypeW = CSng(sCW(0))
            Else
                Hairetsu.siTxtTypeW = CSng(sCW(Hairetsu.iTxtType - 1))
            End If
        Else
            Hairetsu.siTxtTypeW = CSng(sCW(Hairetsu.iCngTxtType - 1))

        End If

        If Hairetsu.iCngTxtType = 0 Then
            If Hairetsu.iTxtType = 0 Then
                Hairetsu.siTxtTypeH = CSng(sCH(0))
            Else
                Hairetsu.siTxtTypeH = CSng(sCH(Hairetsu.iTxtType - 1))
            End If
        Else
            Hairetsu.siTxtTypeH = CSng(sCH(Hairetsu.iCngTxtType - 1))

        End If

        Dim Prtn As Integer
        If Hairetsu.sCngLayerG = "a" Or Hairetsu.sCngLayerG = "A" Then
            Prtn = 10
        ElseIf Hairetsu.sCngLayerG = "b" Or Hairetsu.sCngLayerG = "B" Then
            Prtn = 11
        ElseIf Hairetsu.sCngLayerG = "c" Or Hairetsu.sCngLayerG = "C" Then
            Prtn = 12
        ElseIf Hairetsu.sCngLayerG = "d" Or Hairetsu.sCngLayerG = "D" Then
            Prtn = 13
        ElseIf Hairetsu.sCngLayerG = "e" Or Hairetsu.sCngLayerG = "E" Then
            Prtn = 14
        ElseIf Hairetsu.sCngLayerG = "f" Or Hairetsu.sCngLayerG = "F" Then
            Prtn = 15
        Else
            Prtn = CInt(Val(Hairetsu.sCngLayerG))
        End If

        ' This needs the iLyrNm table filled by TextIn. For example, denominators of 100 and 200
        ' give 0.01 and 0.005, which triggers the warning below.
        iCngScale = 1 / iLyrNm(Prtn)

        ' The mismatch only shows a message. Drawing continues, and iCngScale keeps the changed
        ' group's value.
        If HouikakuFlg = 0 Then
            If iCngScale <> Hairetsu.iScale Then
                MessageBox.Show("レイヤグループの縮尺が異なるためだだしく描画できません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Rewrites the exchange file sFilePathJ in the pattern of 003's TextOut: the first header line
    ''' is dropped and the rest kept up to the first "#"; then layer, line colour and text type from
    ''' the changed settings (a type or colour of 0 keeps the one read in); then ModelWork's lines
    ''' as bare "x1 y1 x2 y2" entries, with an "lc" entry for each hour when bLnTypeEach is set for
    ''' the time-shadow diagram, and its labels as "ch" entries. iSpclPnt 2 writes the check points
    ''' JdgPnt, each a small cross with its time SiteiJkn, instead. Text sizes are paper mm, divided
    ''' by iScale for real offsets. A closing "#" ends the file.
    ''' </summary>
    Public Sub TextOut(ByVal iSpclPnt As Integer)
        Dim iRw As Integer
        Dim sLine As String
        Dim sOut As New List(Of String)
        ' For example, a width of 2.5 with iScale 0.01 gives an offset of 250.
        Dim dTxW As Double = Hairetsu.siTxtTypeW / Hairetsu.iScale
        Dim dTxH As Double = Hairetsu.siTxtTypeH / Hairetsu.iScale
        Dim iLc As Integer
        Dim iCn As Integer
        ' The value -1 matches no hour, so the first line always starts a new run. After that, an
        ' "lc" entry is written only when the hour differs from the previous line's hour.
        Dim siJkn As Single = -1
        Dim x As Double
        Dim y As Double

        'TXTﾃﾞｰﾀ読出し
        Hairetsu.sArrayJ = System.IO.File.ReadAllLines(Hairetsu.sFilePathJ, System.Text.Encoding.Default)

        '先頭行を除き、最初の # 行の前までを残す
        For iRw = 1 To UBound(Hairetsu.sArrayJ)
            sLine = Hairetsu.sArrayJ(iRw)
            ' If the file has no "#" line, every line after the first is kept.
            If Left(sLine, 1) = "#" Then Exit For
            sOut.Add(sLine)
        Next iRw

        'レイヤ・線色・文字種
        iLc = Hairetsu.iCngLnType
        ' Zero means no change was chosen, so the value read by TextIn is used.
        If iLc = 0 Then iLc = Hairetsu.iLnType
        iCn = Hairetsu.iCngTxtType
        If iCn = 0 Then iCn = Hairetsu.iTxtType
        sOut.Add("lg" & Hairetsu.sCngLayerG)
        sOut.Add("ly" & Hairetsu.sCngLayerY)
        sOut.Add("lc" & iLc)
        ' One digit only: type 10 is written as 0, as TextIn reads it.
        sOut.Add("cn" & (iCn Mod 10))

        If iSpclPnt = 2 Then
            '指定点：小さな×印と日影時間
            For iRw = 0 To UBound(Hairetsu.JdgPnt)
                x = Hairetsu.JdgPnt(iRw).ptX
                y = Hairetsu.JdgPnt(iRw).ptY
                ' The two diagonals of a square of side dTxH, centred on the point, form the
                ' cross. With x 1000 and dTxH 250, they run from 875 to 1125.
                sOut.Add(Num(x - dTxH / 2) & " " & Num(y - dTxH / 2) & " " & Num(x + dTxH / 2) & " " & Num(y + dTxH / 2))
                sOut.Add(Num(x - dTxH / 2) & " " & Num(y + dTxH / 2) & " " & Num(x + dTxH / 2) & " " & Num(y - dTxH / 2))
                ' The label is placed one text width to the right of the point and half a height
                ' above it.
                sOut.Add("ch " & Num(x + dTxW) & " " & Num(y + dTxH / 2) & " 1 0 " & Chr(34) & JknTxt(Hairetsu.SiteiJkn(iRw)))
            Next iRw
        Else
            For iRw = 0 To UBound(Hairetsu.lnLst)
                ' Line colour per hour 8 to 16 (iLnTypeEach(0 to 8)), time-shadow diagram only.
                If Hairetsu.bLnTypeEach And Hairetsu.bJikanHikage And Hairetsu.siLnJikan(iRw) <> siJkn Then
                    siJkn = Hairetsu.siLnJikan(iRw)
                    ' Hour 8 maps to iLnTypeEach(0) and hour 16 to iLnTypeEach(8). CInt rounds a
                    ' fractional hour. Hours outside 8 to 16 write no "lc", so the previous colour
                    ' continues.
                    If siJkn >= 8 And siJkn <= 16 Then sOut.Add("lc" & Hairetsu.iLnTypeEach(CInt(siJkn) - 8))
                End If
                With Hairetsu.lnLst(iRw)
                    sOut.Add(Num(.stPoint.ptX) & " " & Num(.stPoint.ptY) & " " & Num(.enPoint.ptX) & " " & Num(.enPoint.ptY))
                End With
            Next iRw

            For iRw = 0 To UBound(Hairetsu.sLblTxt)
                ' Each label is shifted half a character right and up from its stored point.
                x = Hairetsu.stLblPnt(iRw).ptX + dTxW / 2
                y = Hairetsu.stLblPnt(iRw).ptY + dTxH / 2
                sOut.Add("ch " & Num(x) & " " & Num(y) & " 1 0 " & Chr(34) & Hairetsu.sLblTxt(iRw))
            Next iRw
        End If

        sOut.Add("#")
        ' sArrayJ is replaced, so later readers of Hairetsu see the written lines rather than the
        ' ones read in.
        Hairetsu.sArrayJ = sOut.ToArray()

        'TXTファイル書き込み
        System.IO.File.WriteAllLines(Hairetsu.sFilePathJ, Hairetsu.sArrayJ, System.Text.Encoding.Default)

    End Sub

    ''' <summary>
    ''' Draws the same lines and labels (iSpclPnt 2: the check points with their times) into the
    ''' running AutoCAD, at their own drawing coordinates.
    ''' </summary>
    Public Sub ACadOut(ByVal iSpclPnt As Integer)
        Dim oAutoCAD As AutoCAD.AcadApplication = Nothing
        Dim TagName As AutoCAD.AcadModelSpace
        ' These three-element arrays serve as AutoCAD points. Index 2 is never set, so z stays 0.
        Dim x2(2) As Double
        Dim x3(2) As Double
        Dim iRw As Integer
        Dim x As Double
        Dim y As Double
        ' No setting gives a text height for AutoCAD, so it is this one constant in drawing units
        ' (mm): 2.5 mm on paper at 1:100.
        Const dTxtH As Double = 250

        ' GetObject with no path attaches to an AutoCAD instance that is already running instead
        ' of starting a new one.
        oAutoCAD = GetObject(, "AutoCAD.Application")
        oAutoCAD.Visible = True
        TagName = oAutoCAD.ActiveDocument.ModelSpace

        If iSpclPnt = 2 Then
            For iRw = 0 To UBound(Hairetsu.JdgPnt)
                x = Hairetsu.JdgPnt(iRw).ptX
                y = Hairetsu.JdgPnt(iRw).ptY
                ' The first diagonal runs from lower-left to upper-right. The second reuses the
                ' same x values with the y values swapped.
                x2(0) = x - dTxtH / 2 : x2(1) = y - dTxtH / 2
                x3(0) = x + dTxtH / 2 : x3(1) = y + dTxtH / 2
                TagName.AddLine(x2, x3)
                x2(1) = y + dTxtH / 2
                x3(1) = y - dTxtH / 2
                TagName.AddLine(x2, x3)
                ' The time text sits one text height to the right of the point and half a height
                ' above it.
                x2(0) = x + dTxtH : x2(1) = y + dTxtH / 2
                TagName.AddText(JknTxt(Hairetsu.SiteiJkn(iRw)), x2, dTxtH)
            Next iRw
        Else
            For iRw = 0 To UBound(Hairetsu.lnLst)
                x2(0) = Hairetsu.lnLst(iRw).stPoint.ptX
                x2(1) = Hairetsu.lnLst(iRw).stPoint.ptY
                x3(0) = Hairetsu.lnLst(iRw).enPoint.ptX
                x3(1) = Hairetsu.lnLst(iRw).enPoint.ptY
                TagName.AddLine(x2, x3)
            Next iRw
            For iRw = 0 To UBound(Hairetsu.sLblTxt)
                x2(0) = Hairetsu.stLblPnt(iRw).ptX + dTxtH / 2
                x2(1) = Hairetsu.stLblPnt(iRw).ptY + dTxtH / 2
                TagName.AddText(Hairetsu.sLblTxt(iRw), x2, dTxtH)
            Next iRw
        End If

        ' Releases this program's COM reference to the application object.
        TagName = Nothing
        'オートキャド解放
        If System.Runtime.InteropServices.Marshal.IsComObject(oAutoCAD) Then
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oAutoCAD)
        End If

    End Sub

    ''' <summary>
    ''' Hours as "2時間30分" (minutes rounded).
    ''' </summary>
    Private Function JknTxt(ByVal dJkn As Double) As String
        ' Rounding happens on whole minutes before the split. For example, 1.999 hours is 119.94
        ' minutes, which rounds to 120 and gives "2時間0分".
        Dim iMin As Integer = CInt(Math.Round(dJkn * 60))
        Return (iMin \ 60) & "時間" & (iMin Mod 60) & "分"
    End Function

    '座標の文字列（0.001mm に丸める）
    Private Function Num(ByVal v As Double) As String
        ' The invariant culture keeps "." as the decimal point whatever the system locale. For
        ' example, 12.34567 gives "12.346".
        Return Math.Round(v, 3).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function
End Class
