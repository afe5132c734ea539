''' <summary>
''' Outputs the shadow tables and azimuth diagram, either to the exchange text file or into AutoCAD,
''' from values held in Hairetsu.
''' </summary>
Public Class TextWork

    ''' <summary>
    ''' Rebuilds the exchange text file at sFilePathJ. It keeps the template header up to the first
    ''' "#", sets the text type, layer and line entries, and appends the selected tables and
    ''' diagram. It then writes the file back over itself in the system default encoding.
    ''' </summary>
    Sub TextOut()
        ' These locals are reused for every entry below. dx, dy, enX and enY are set again just
        ' before each entry is built, so an entry never reads a value left over from the one
        ' before it.
        Dim iRw As Integer
        Dim ReadCount As Integer
        Dim sLine As String
        Dim iJC As Integer
        Dim j As Integer
        Dim jn As Double
        Dim TXT As String
        Dim ptX As Double
        Dim ptY As Double
        Dim enX As Double
        Dim enY As Double
        Dim LpX As Double
        Dim LpY As Double
        Dim LpX2 As Double
        Dim LpY2 As Double
        Dim dx As Double
        Dim dy As Double
        ' d takes up to three numbers from Deg10to6 and dXY takes two vector components. For every
        ' cell, a For Each with the counter j refills both from index 0.
        Dim d(2) As Double
        Dim dXY(1) As Double
        Dim iTbCnt As Integer
        Dim iAdd As Integer
        Dim iAdd2 As Integer
        Dim iAdd3 As Integer
        Dim iSpace As Integer
        ' Atan(1) is π/4, so dPi is π. In this method it appears only in the Tan arguments for the
        ' X and Y magnification vectors.
        Dim dPi As Double = Math.Atan(1) * 4
        Dim dHour As Double

        'TXTﾃﾞｰﾀ読出し
        Hairetsu.sArrayJ = System.IO.File.ReadAllLines(Hairetsu.sFilePathJ,
                                                  System.Text.Encoding.Default)

        ' Drops the first template line by shifting every line up one and shrinking the array. The
        ' steps below need at least one line to remain.
        ReadCount = UBound(Hairetsu.sArrayJ)
        For iRw = 0 To ReadCount - 1
            Hairetsu.sArrayJ(iRw) = Hairetsu.sArrayJ(iRw + 1)
        Next iRw
        ' After the shift, the last two slots both hold the former last line, and lowering the
        ' upper bound by one drops the extra copy. Example: lines A, B, C become B, C, C and then
        ' B, C.
        ReDim Preserve Hairetsu.sArrayJ(ReadCount - 1)

        '文字タイプ設定
        ReadCount = UBound(Hairetsu.sArrayJ)            'zero原点指定(cnX0Y0) をcn0ここに　の数値(タイプ数)に置き換える
        ' The loop never exits early, so jn ends as the index of the last line that starts with
        ' "cn". When no line matches, jn stays 0 and the first remaining line is replaced instead.
        ' jn is a Double and is converted when it is used as an index.
        jn = 0
        For iRw = 0 To ReadCount
            sLine = Hairetsu.sArrayJ(iRw)
            If Left(sLine, 2) = "cn" Then jn = iRw
        Next iRw
        ' The matched line is replaced as a whole with "cn" followed by the text type, so nothing
        ' from its old contents survives.
        Hairetsu.sArrayJ(jn) = "cn" + Hairetsu.iTxtType

        'ファイルデータ検索(#マーク)
        iJC = 0
        ReadCount = UBound(Hairetsu.sArrayJ)
        For iRw = 0 To ReadCount
            sLine = Hairetsu.sArrayJ(iRw)
            If Left(sLine, 1) = "#" Then
                iJC = iRw
                Exit For
            End If
        Next iRw

        '#行までのデータ削除
        ReDim Preserve Hairetsu.sArrayJ(iJC)

        '配列追加(レイヤ設定)
        ReadCount = UBound(Hairetsu.sArrayJ)
        ' The slot holding the "#" line is overwritten here. From now on the array always ends in
        ' one empty slot: each entry fills it and then the array grows by one. The closing "#" at
        ' the end fills the last spare slot.
        Hairetsu.sArrayJ(ReadCount) = "lg" + Hairetsu.sLayerG
        ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)

        ReadCount = UBound(Hairetsu.sArrayJ)
        Hairetsu.sArrayJ(ReadCount) = "ly" + Hairetsu.sLayerY
        ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)

        ReadCount = UBound(Hairetsu.sArrayJ)
        Hairetsu.sArrayJ(ReadCount) = "lc" & Hairetsu.iLnType
        ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)

        ' iSpace is the gap between tables in unscaled units and is divided by iScale together
        ' with the table edge further down. iAdd is the diagram length rounded to a whole number.
        ' iAdd2 and iAdd3 start at 0, so a table that is switched off moves nothing to its right.
        iSpace = 20
        iAdd = Math.Round(Hairetsu.siHouikakuZuLng)
        iAdd2 = 0
        iAdd3 = 0

        '方位角倍率表
        If Hairetsu.ShdMagFlg Then
            'タイトル
            dx = 0
            ' Positions from here on are divided by iScale, because the text file works in scaled
            ' units. ACadOut uses the table coordinates as they are.
            dy = 1 / Hairetsu.iScale
            ' Latitude and period are joined into the title with & and no number format, so the
            ' text shows them exactly as their conversion to String produces them.
            TXT = "影倍率表 [ 緯度=" & Hairetsu.siLatitud & "°" & "][ " & Hairetsu.sPeriod & " ]"
            ReadCount = UBound(Hairetsu.sArrayJ)
            ' A "ch" entry holds a position, two direction numbers and the text after a double
            ' quote. Titles write 0 0, table cells write 1 0, and diagram labels write the
            ' direction of their line.
            Hairetsu.sArrayJ(ReadCount) = "ch " & dx & " " & dy & " " & 0 & " " & 0 & " " & Chr(34) & TXT
            ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)

            '罫線
            For iRw = 0 To UBound(Hairetsu.stTableMag.Rows) 'Xライン罫線(始点位置)
                ' Both ends of each ruled line are read from the stored table geometry and divided
                ' by iScale. Example: a start point of (600, -340) with iScale 100 is written
                ' first as 6 -3.4.
                dx = Hairetsu.stTableMag.Rows(iRw).stPoint.ptX / Hairetsu.iScale
                dy = Hairetsu.stTableMag.Rows(iRw).stPoint.ptY / Hairetsu.iScale
                enX = Hairetsu.stTableMag.Rows(iRw).enPoint.ptX / Hairetsu.iScale
                enY = Hairetsu.stTableMag.Rows(iRw).enPoint.ptY / Hairetsu.iScale
                ReadCount = UBound(Hairetsu.sArrayJ)
                ' Ruled lines are written as bare "x1 y1 x2 y2" entries with no command prefix.
                Hairetsu.sArrayJ(ReadCount) = dx & " " & dy & " " & enX & " " & enY
                ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)
            Next iRw

            ' Column lines use the same form as row lines. How many of each are written comes from
            ' the stored arrays, not from a fixed number.
            For iRw = 0 To UBound(Hairetsu.stTableMag.Columns)  'Yライン罫線(始点位置)
                dx = Hairetsu.stTableMag.Columns(iRw).stPoint.ptX / Hairetsu.iScale
                dy = Hairetsu.stTableMag.Columns(iRw).stPoint.ptY / Hairetsu.iScale
                enX = Hairetsu.stTableMag.Columns(iRw).enPoint.ptX / Hairetsu.iScale
                enY = Hairetsu.stTableMag.Columns(iRw).enPoint.ptY / Hairetsu.iScale
                ReadCount = UBound(Hairetsu.sArrayJ)
                Hairetsu.sArrayJ(ReadCount) = dx & " " & dy & " " & enX & " " & enY
                ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)
            Next iRw

            '項目名設定
            TXT = "時刻"
            ' TopMdsPst holds one heading point per column. Indexes 0 to 5 run in the order time,
            ' altitude, azimuth, magnification, X and Y, the same order as the CntnsPst columns
            ' filled in the row loop below.
            dx = Hairetsu.stTableMag.TopMdsPst(0).ptX / Hairetsu.iScale             '時刻の座標
            dy = Hairetsu.stTableMag.TopMdsPst(0).ptY / Hairetsu.iScale
            ReadCount = UBound(Hairetsu.sArrayJ)
            Hairetsu.sArrayJ(ReadCount) = "ch " & dx & " " & dy & " " & 1 & " " & 0 & " " & Chr(34) & TXT
            ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)

            TXT = "太陽高度"
            dx = Hairetsu.stTableMag.TopMdsPst(1).ptX / Hairetsu.iScale            '太陽高度の座標
            dy = Hairetsu.stTableMag.TopMdsPst(1).ptY / Hairetsu.iScale
            ReadCount = UBound(Hairetsu.sArrayJ)
            Hairetsu.sArrayJ(ReadCount) = "ch " & dx & " " & dy & " " & 1 & " " & 0 & " " & Chr(34) & TXT
            ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)

            TXT = "太陽方位角"
            dx = Hairetsu.stTableMag.TopMdsPst(2).ptX / Hairetsu.iScale            '太陽方位角の座標
            dy = Hairetsu.stTableMag.TopMdsPst(2).ptY / Hairetsu.iScale
            ReadCount = UBound(Hairetsu.sArrayJ)
            Hairetsu.sArrayJ(ReadCount) = "ch " & dx & " " & dy & " " & 1 & " " & 0 & " " & Chr(34) & TXT
            ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)

            TXT = "影長倍率"
            dx = Hairetsu.stTableMag.TopMdsPst(3).ptX / Hairetsu.iScale           '影長倍率の座標
            dy = Hairetsu.stTableMag.TopMdsPst(3).ptY / Hairetsu.iScale
            ReadCount = UBound(Hairetsu.sArrayJ)
            Hairetsu.sArrayJ(ReadCount) = "ch " & dx & " " & dy & " " & 1 & " " & 0 & " " & Chr(34) & TXT
            ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)

            TXT = "Ｘ倍率"
            dx = Hairetsu.stTableMag.TopMdsPst(4).ptX / Hairetsu.iScale            'Ｘ倍率の座標
            dy = Hairetsu.stTableMag.TopMdsPst(4).ptY / Hairetsu.iScale
            ReadCount = UBound(Hairetsu.sArrayJ)
            Hairetsu.sArrayJ(ReadCount) = "ch " & dx & " " & dy & " " & 1 & " " & 0 & " " & Chr(34) & TXT
            ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)

            TXT = "Ｙ倍率"
            dx = Hairetsu.stTableMag.TopMdsPst(5).ptX / Hairetsu.iScale             'Ｙ倍率の座標
            dy = Hairetsu.stTableMag.TopMdsPst(5).ptY / Hairetsu.iScale
            ReadCount = UBound(Hairetsu.sArrayJ)
            Hairetsu.sArrayJ(ReadCount) = "ch " & dx & " " & dy & " " & 1 & " " & 0 & " " & Chr(34) & TXT
            ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)

            'テーブルデータ登録
            ReDim Hairetsu.dXmagN(16)
            ' ReDim without Preserve makes both vector arrays 17 long and empty on every run, so
            ' values from an earlier run are dropped. ACadOut recalculates the same arrays in the
            ' same way.
            ReDim Hairetsu.dYmagN(16)
            ' Rows 0 to 16 are read by index from dSunHght, dSunAxnAngl and dShdwMag, so each of
            ' those arrays needs at least 17 elements before this runs.
            For iRw = 0 To 16
                ' iRw 0 to 16 maps to 8:00 through 16:00 in half-hour steps, with the odd rows
                ' being the half hours. Example: iRw 5 gives 10.5, shown as "10:30".
                dHour = 8 + 0.5 * iRw

                If iRw Mod 2 = 1 Then
                    TXT = Math.Floor(dHour).ToString + ":30"
                Else
                    TXT = Math.Floor(dHour).ToString + ":00"
                End If
                ' CntnsPst is indexed by row and column. The second index picks the cell, from 0
                ' for the time through 5 for the Y value, in the same order as the headings.
                dx = Hairetsu.stTableMag.CntnsPst(iRw, 0).ptX / Hairetsu.iScale            '内容の座標
                dy = Hairetsu.stTableMag.CntnsPst(iRw, 0).ptY / Hairetsu.iScale
                ReadCount = UBound(Hairetsu.sArrayJ)
                Hairetsu.sArrayJ(ReadCount) = "ch " & dx & " " & dy & " " & 1 & " " & 0 & " " & Chr(34) & TXT  '時刻
                ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)

                '太陽高度
                j = 0
                ' Only the first two returned values are shown, as degrees and minutes, though d
                ' has room for three.
                For Each dVal As Double In Hairetsu.MyCal.Deg10to6(Hairetsu.MyCal.RadToDeg(Hairetsu.dSunHght(iRw)))
                    ' Each returned value is passed through Val before it is stored. j counts the
                    ' values, so the first lands in d(0) and the second in d(1).
                    d(j) = Val(dVal)
                    j = j + 1
                Next
                TXT = d(0) & "°" & d(1) & "′"
                dx = Hairetsu.stTableMag.CntnsPst(iRw, 1).ptX / Hairetsu.iScale            '内容の座標
                dy = Hairetsu.stTableMag.CntnsPst(iRw, 1).ptY / Hairetsu.iScale
                ReadCount = UBound(Hairetsu.sArrayJ)
                Hairetsu.sArrayJ(ReadCount) = "ch " & dx & " " & dy & " " & 1 & " " & 0 & " " & Chr(34) & TXT '太陽高度
                ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)

                '太陽方位角
                If Hairetsu.dSunAxnAngl(iRw) < 0 Then
                    j = 0
                    For Each dVal As Double In Hairetsu.MyCal.Deg10to6(Hairetsu.MyCal.RadToDeg(Hairetsu.dSunAxnAngl(iRw)) * (-1))
                        d(j) = Val(dVal) * (-1.0)
                        j = j + 1
                    Next
                    TXT = d(0) & "°" & d(1) & "′"
                Else
                    j = 0
                    For Each dVal As Double In Hairetsu.MyCal.Deg10to6(Hairetsu.MyCal.RadToDeg(Hairetsu.dSunAxnAngl(iRw)))
                        d(j) = Val(dVal)
                        j = j + 1
                    Next
                    TXT = d(0) & "°" & d(1) & "′"
                End If
                dx = Hairetsu.stTableMag.CntnsPst(iRw, 2).ptX / Hairetsu.iScale            '内容の座標
                dy = Hairetsu.stTableMag.CntnsPst(iRw, 2).ptY / Hairetsu.iScale
                ReadCount = UBound(Hairetsu.sArrayJ)
                Hairetsu.sArrayJ(ReadCount) = "ch " & dx & " " & dy & " " & 1 & " " & 0 & " " & Chr(34) & TXT '太陽方位角
                ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)

                '影長倍率
                TXT = Format(Hairetsu.dShdwMag(iRw), "0.000")
                dx = Hairetsu.stTableMag.CntnsPst(iRw, 3).ptX / Hairetsu.iScale            '内容の座標
                dy = Hairetsu.stTableMag.CntnsPst(iRw, 3).ptY / Hairetsu.iScale
                ReadCount = UBound(Hairetsu.sArrayJ)
                Hairetsu.sArrayJ(ReadCount) = "ch " & dx & " " & dy & " " & 1 & " " & 0 & " " & Chr(34) & TXT
                ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)

                'ベクトル倍率
                If iRw < 8 Then
                    j = 0
                    For Each dVal As Double In Hairetsu.MyCal.VectorToUnit(1, 1 * Math.Tan(dPi / 2 + Hairetsu.dSunAxnAngl(iRw)))
                        dXY(j) = Val(dVal)
                        j = j + 1
                    Next
                    Hairetsu.dXmagN(iRw) = dXY(0) * Hairetsu.dShdwMag(iRw) * (-1)
                    Hairetsu.dYmagN(iRw) = dXY(1) * Hairetsu.dShdwMag(iRw)
                ElseIf iRw = 8 Then
                    dXY(0) = 0
                    dXY(1) = 1
                    Hairetsu.dXmagN(iRw) = dXY(0) * Hairetsu.dShdwMag(iRw)
                    Hairetsu.dYmagN(iRw) = dXY(1) * Hairetsu.dShdwMag(iRw)
                Else
                    j = 0
                    For Each dVal As Double In Hairetsu.MyCal.VectorToUnit(1, 1 * Math.Tan(dPi / 2 - Hairetsu.dSunAxnAngl(iRw)))
                        dXY(j) = Val(dVal)
                        j = j + 1
                    Next
                    Hairetsu.dXmagN(iRw) = dXY(0) * Hairetsu.dShdwMag(iRw)
                    Hairetsu.dYmagN(iRw) = dXY(1) * Hairetsu.dShdwMag(iRw)
                End If

                ' The X and Y cells show the vector parts just stored in dXmagN and dYmagN, in the
                ' same three-decimal format as the magnification.
                TXT = Format(Hairetsu.dXmagN(iRw), "0.000")
                dx = Hairetsu.stTableMag.CntnsPst(iRw, 4).ptX / Hairetsu.iScale            '内容の座標
                dy = Hairetsu.stTableMag.CntnsPst(iRw, 4).ptY / Hairetsu.iScale
                ReadCount = UBound(Hairetsu.sArrayJ)
                Hairetsu.sArrayJ(ReadCount) = "ch " & dx & " " & dy & " " & 1 & " " & 0 & " " & Chr(34) & TXT   'Xベクトル
                ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)

                TXT = Format(Hairetsu.dYmagN(iRw), "0.000")
                dx = Hairetsu.stTableMag.CntnsPst(iRw, 5).ptX / Hairetsu.iScale            '内容の座標
                dy = Hairetsu.stTableMag.CntnsPst(iRw, 5).ptY / Hairetsu.iScale
                ReadCount = UBound(Hairetsu.sArrayJ)
                Hairetsu.sArrayJ(ReadCount) = "ch " & dx & " " & dy & " " & 1 & " " & 0 & " " & Chr(34) & TXT  'Yベクトル
                ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)
            Next iRw

            iAdd2 = Math.Round((Hairetsu.stTableMag.Columns(6).stPoint.ptX + iSpace) / Hairetsu.iScale)

        End If

        '影長さ表
        If Hairetsu.SunShdLngFlg Then
            '項目名設定
            'タイトル
            dx = 0 + iAdd2
            dy = 1 / Hairetsu.iScale
            TXT = "日影長さ表 [ 緯度=" & Hairetsu.siLatitud & "°" & "][ " & Hairetsu.sPeriod & " ]"
            ReadCount = UBound(Hairetsu.sArrayJ)
            Hairetsu.sArrayJ(ReadCount) = "ch " & dx & " " & dy & " " & 0 & " " & 0 & " " & Chr(34) & TXT
            ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)

            '高さ設定値と測定面の高さを表示
            dx = 0 + iAdd2
            ' The two subheadings sit 1.25 and 2.5 text heights below the end Y of the last row
            ' line, before scaling.
            dy = (Hairetsu.stTableLng.Rows(UBound(Hairetsu.stTableLng.Rows)).enPoint.ptY - Hairetsu.siTxtTypeH * 1.25) / Hairetsu.iScale
            ' The set height is shown with three decimals and the measuring plane height with one.
            ' Example: 10 and 4 appear as 10.000 and 4.0.
            TXT = "高さ＝" + Format(Hairetsu.siSunShdBsLng, "0.000") & "(m)　測定面高さ＝" + Format(Hairetsu.siHlPln, "0.0") & "(m)"
            ReadCount = UBound(Hairetsu.sArrayJ)
            Hairetsu.sArrayJ(ReadCount) = "ch " & dx & " " & dy & " " & 0 & " " & 0 & " " & Chr(34) & TXT
            ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)

            '計算高さを表示
            dx = 0 + iAdd2
            dy = (Hairetsu.stTableLng.Rows(UBound(Hairetsu.stTableLng.Rows)).enPoint.ptY - Hairetsu.siTxtTypeH * 2.5) / Hairetsu.iScale
            ' Calculated height is the set height minus the measuring plane height, and each
            ' shadow length below is the magnification times it. Example: 10.000 and 4.0 give
            ' 6.000, and a magnification of 1.500 then gives 9.000.
            TXT = "計算高さ=" + Format(Hairetsu.siSunShdBsLng - Hairetsu.siHlPln, "0.000") & "(m)"
            ReadCount = UBound(Hairetsu.sArrayJ)
            Hairetsu.sArrayJ(ReadCount) = "ch " & dx & " " & dy & " " & 0 & " " & 0 & " " & Chr(34) & TXT
            ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)

            '罫線
            For iRw = 0 To UBound(Hairetsu.stTableLng.Rows) 'Xライン罫線(始点位置)
                dx = Hairetsu.stTableLng.Rows(iRw).stPoint.ptX / Hairetsu.iScale
                dy = Hairetsu.stTableLng.Rows(iRw).stPoint.ptY / Hairetsu.iScale
                enX = Hairetsu.stTableLng.Rows(iRw).enPoint.ptX / Hairetsu.iScale
                enY = Hairetsu.stTableLng.Rows(iRw).enPoint.ptY / Hairetsu.iScale
                ReadCount = UBound(Hairetsu.sArrayJ)
                ' Arithmetic + binds tighter than &, so dx + iAdd2 is summed as a number before it
                ' is joined into the text. Example: dx 2.5 and iAdd2 8 are written as 10.5.
                Hairetsu.sArrayJ(ReadCount) = dx + iAdd2 & " " & dy & " " & enX + iAdd2 & " " & enY
                ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)
            Next iRw

            For iRw = 0 To UBound(Hairetsu.stTableLng.Columns)  'Yライン罫線(始点位置)
                dx = Hairetsu.stTableLng.Columns(iRw).stPoint.ptX / Hairetsu.iScale
                dy = Hairetsu.stTableLng.Columns(iRw).stPoint.ptY / Hairetsu.iScale
                enX = Hairetsu.stTableLng.Columns(iRw).enPoint.ptX / Hairetsu.iScale
                enY = Hairetsu.stTableLng.Columns(iRw).enPoint.ptY / Hairetsu.iScale
                ReadCount = UBound(Hairetsu.sArrayJ)
                Hairetsu.sArrayJ(ReadCount) = dx + iAdd2 & " " & dy & " " & enX + iAdd2 & " " & enY
                ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)
            Next iRw

            '項目名設定
            TXT = "時刻"
            ' Headings for this table come from TopMdsPst 0 to 2 of stTableLng: three columns for
            ' time, magnification and shadow length.
            dx = Hairetsu.stTableLng.TopMdsPst(0).ptX / Hairetsu.iScale             '時刻の座標
            dy = Hairetsu.stTableLng.TopMdsPst(0).ptY / Hairetsu.iScale
            ReadCount = UBound(Hairetsu.sArrayJ)
            Hairetsu.sArrayJ(ReadCount) = "ch " & dx + iAdd2 & " " & dy & " " & 1 & " " & 0 & " " & Chr(34) & TXT
            ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)

            TXT = "影長倍率"
            dx = Hairetsu.stTableLng.TopMdsPst(1).ptX / Hairetsu.iScale             '影長倍率の座標
            dy = Hairetsu.stTableLng.TopMdsPst(1).ptY / Hairetsu.iScale
            ReadCount = UBound(Hairetsu.sArrayJ)
            Hairetsu.sArrayJ(ReadCount) = "ch " & dx + iAdd2 & " " & dy & " " & 1 & " " & 0 & " " & Chr(34) & TXT
            ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)

            TXT = "日影長さ(m)"
            dx = Hairetsu.stTableLng.TopMdsPst(2).ptX / Hairetsu.iScale             '日影長さの座標
            dy = Hairetsu.stTableLng.TopMdsPst(2).ptY / Hairetsu.iScale
            ReadCount = UBound(Hairetsu.sArrayJ)
            Hairetsu.sArrayJ(ReadCount) = "ch " & dx + iAdd2 & " " & dy & " " & 1 & " " & 0 & " " & Chr(34) & TXT
            ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)


            'テーブルデータ登録
            For iRw = 0 To 16
                ' Rows and times match the magnification table, so one row index refers to the
                ' same half hour in both tables and in the diagram.
                dHour = 8 + (0.5 * iRw)

                If iRw Mod 2 = 1 Then
                    TXT = Math.Floor(dHour).ToString + ":30"
                Else
                    TXT = Math.Floor(dHour).ToString + ":00"
                End If
                dx = Hairetsu.stTableLng.CntnsPst(iRw, 0).ptX / Hairetsu.iScale            '内容の座標
                dy = Hairetsu.stTableLng.CntnsPst(iRw, 0).ptY / Hairetsu.iScale
                ReadCount = UBound(Hairetsu.sArrayJ)
                Hairetsu.sArrayJ(ReadCount) = "ch " & dx + iAdd2 & " " & dy & " " & 1 & " " & 0 & " " & Chr(34) & TXT
                ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)

                '影長倍率
                TXT = Format(Hairetsu.dShdwMag(iRw), "0.000")
                dx = Hairetsu.stTableLng.CntnsPst(iRw, 1).ptX / Hairetsu.iScale            '測定面の座標
                dy = Hairetsu.stTableLng.CntnsPst(iRw, 1).ptY / Hairetsu.iScale
                ReadCount = UBound(Hairetsu.sArrayJ)
                Hairetsu.sArrayJ(ReadCount) = "ch " & dx + iAdd2 & " " & dy & " " & 1 & " " & 0 & " " & Chr(34) & TXT
                ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)

                '日影長さ
                TXT = Format(Hairetsu.dShdwMag(iRw) * (Hairetsu.siSunShdBsLng - Hairetsu.siHlPln), "0.000")
                dx = Hairetsu.stTableLng.CntnsPst(iRw, 2).ptX / Hairetsu.iScale            '測定面の座標
                dy = Hairetsu.stTableLng.CntnsPst(iRw, 2).ptY / Hairetsu.iScale
                ReadCount = UBound(Hairetsu.sArrayJ)
                Hairetsu.sArrayJ(ReadCount) = "ch " & dx + iAdd2 & " " & dy & " " & 1 & " " & 0 & " " & Chr(34) & TXT
                ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)
            Next iRw

            iAdd3 = Math.Round((Hairetsu.stTableLng.Columns(3).stPoint.ptX + iSpace) / Hairetsu.iScale)
        End If
        ' Diagram offset is the two table widths plus the scaled diagram length, held in an
        ' Integer so it is rounded. A table that is switched off adds 0. Example: iAdd2 5, iAdd3
        ' 3, siHouikakuZuLng 600 and iScale 100 give 5 + 3 + 6 = 14.
        iTbCnt = iAdd2 + iAdd3 + iAdd / Hairetsu.iScale

        ' stShdAxnAng needs 17 lines, one per half hour. Unlike the table coordinates, these are
        ' written as stored, with only iTbCnt added to X.
        If Hairetsu.ShdAxnAngFlg Then
            '方位角倍率図表(罫線)
            For iRw = 0 To 16
                ptX = Hairetsu.stShdAxnAng(iRw).stPoint.ptX
                ptY = Hairetsu.stShdAxnAng(iRw).stPoint.ptY
                enX = Hairetsu.stShdAxnAng(iRw).enPoint.ptX
                enY = Hairetsu.stShdAxnAng(iRw).enPoint.ptY

                ' Even rows are whole hours and get line type 1; odd rows are half hours and get
                ' type 3. The type is written before every line, matching the solid and HIDDEN
                ' split in ACadOut.
                If iRw Mod 2 = 0 Then
                    ReadCount = UBound(Hairetsu.sArrayJ)
                    Hairetsu.sArrayJ(ReadCount) = "lt" & 1
                    ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)
                Else
                    ReadCount = UBound(Hairetsu.sArrayJ)
                    Hairetsu.sArrayJ(ReadCount) = "lt" & 3
                    ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)
                End If
                ReadCount = UBound(Hairetsu.sArrayJ)
                ' Both X ends move by iTbCnt and Y stays unchanged, so the diagram sits to the
                ' right of whichever tables were written.
                Hairetsu.sArrayJ(ReadCount) = ptX + iTbCnt & " " & ptY & " " & enX + iTbCnt & " " & enY
                ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)

                'ｘ幅、y幅
                dx = enX - ptX
                dy = enY - ptY

                ' These factors scale the sum of both endpoints. They act as fractions along the
                ' line only when the start point is at the origin. Example: start (0,0) and end
                ' (10,0) put the azimuth at x 5.25, the magnification at 8.0 and the time at
                ' 10.25, just past the end.
                LpX = (ptX + enX) * 0.525
                LpY = (ptY + enY) * 0.525

                '太陽方位角
                If Hairetsu.dSunAxnAngl(iRw) < 0 Then
                    j = 0
                    For Each dVal As Double In Hairetsu.MyCal.Deg10to6(Hairetsu.MyCal.RadToDeg(Hairetsu.dSunAxnAngl(iRw)) * (-1))
                        d(j) = Val(dVal) * (-1.0)
                        j = j + 1
                    Next
                    TXT = d(0) & "°" & d(1) & "′"
                Else
                    j = 0
                    For Each dVal As Double In Hairetsu.MyCal.Deg10to6(Hairetsu.MyCal.RadToDeg(Hairetsu.dSunAxnAngl(iRw)))
                        d(j) = Val(dVal)
                        j = j + 1
                    Next
                    TXT = d(0) & "°" & d(1) & "′"
                End If

                ReadCount = UBound(Hairetsu.sArrayJ)
                ' The label takes the line's own dx and dy as its direction, so it runs along the
                ' line.
                Hairetsu.sArrayJ(ReadCount) = "ch " & LpX + iTbCnt & " " & LpY & " " & dx & " " & dy & " " & Chr(34) & TXT
                ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)

                '影倍率
                TXT = Format(Hairetsu.dShdwMag(iRw), "0.000")
                ' The magnification label uses factor 0.8 and the time label 1.025. Both multiply
                ' the sum of the end points, as the azimuth label does, so all three label points
                ' lie on one ray from the origin through that sum.
                LpX = (ptX + enX) * 0.8
                LpY = (ptY + enY) * 0.8
                ReadCount = UBound(Hairetsu.sArrayJ)
                Hairetsu.sArrayJ(ReadCount) = "ch " & LpX + iTbCnt & " " & LpY & " " & dx & " " & dy & " " & Chr(34) & TXT
                ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)

                dHour = 8 + (0.5 * iRw)

                If iRw Mod 2 = 1 Then
                    TXT = Math.Floor(dHour).ToString + ":30"
                Else
                    TXT = Math.Floor(dHour).ToString + ":00"
                End If
                LpX = (ptX + enX) * 1.025
                LpY = (ptY + enY) * 1.025
                ReadCount = UBound(Hairetsu.sArrayJ)
                Hairetsu.sArrayJ(ReadCount) = "ch " & LpX + iTbCnt & " " & LpY & " " & dx & " " & dy & " " & Chr(34) & TXT  '時刻
                ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)
            Next iRw

            ' Row 8, the 12:00 line, anchors the diagram heading and the latitude line.
            ptX = Hairetsu.stShdAxnAng(8).stPoint.ptX
            ptY = Hairetsu.stShdAxnAng(8).stPoint.ptY
            enX = Hairetsu.stShdAxnAng(8).enPoint.ptX
            enY = Hairetsu.stShdAxnAng(8).enPoint.ptY
            ' Dividing by the diagram length over scale makes the noon line a unit direction,
            ' provided the stShdAxnAng lines are already stored at that scaled length. Diagram
            ' coordinates are not divided by iScale again.
            dx = (enX - ptX) / ((Hairetsu.siHouikakuZuLng) / Hairetsu.iScale)
            dy = (enY - ptY) / ((Hairetsu.siHouikakuZuLng) / Hairetsu.iScale)

            ' Both heading points step back from the start of the noon line, against its
            ' direction, by 1.5 and 2.75 text heights after scaling. Example: start (0, 0), unit
            ' direction (0, 1), siTxtTypeH 2 and iScale 100 give LpY −0.03 and LpY2 −0.055.
            LpX = ptX + dx * Hairetsu.siTxtTypeH * 1.5 / Hairetsu.iScale * (-1)     '=シンプレックス文字列高さ(ゲイン1mm)
            LpY = ptY + dy * Hairetsu.siTxtTypeH * 1.5 / Hairetsu.iScale * (-1)
            LpX2 = ptX + dx * Hairetsu.siTxtTypeH * 2.75 / Hairetsu.iScale * (-1)   '=シンプレックス文字列高さ(ゲイン1mm)
            LpY2 = ptY + dy * Hairetsu.siTxtTypeH * 2.75 / Hairetsu.iScale * (-1)

            '影文字列とx倍率,y倍率の文字列の位置をx,y方向にずらす
            j = 0
            ' NormalVectorL turns the noon direction into a sideways vector. Its two values
            ' replace dx and dy, so from here on dx and dy hold that sideways direction, not the
            ' noon line.
            For Each dVal As Double In Hairetsu.MyCal.NormalVectorL(dx, dy)
                dXY(j) = Val(dVal)
                j = j + 1
            Next

            dx = dXY(0)
            dy = dXY(1)

            '方位角倍率図文字列
            iRw = 6
            LpX = LpX + ((dx * Hairetsu.siTxtTypeW * iRw * 0.5) / Hairetsu.iScale)
            LpY = LpY + ((dy * Hairetsu.siTxtTypeW * iRw * 0.5) / Hairetsu.iScale)

            '影倍率文字列
            iRw = 10
            LpX2 = LpX2 + ((dx * Hairetsu.siTxtTypeW * iRw * 0.5) / Hairetsu.iScale)
            LpY2 = LpY2 + ((dy * Hairetsu.siTxtTypeW * iRw * 0.5) / Hairetsu.iScale)

            TXT = "方位角倍率図"
            ReadCount = UBound(Hairetsu.sArrayJ)
            ' The text direction is the reversed normal, so both headings run across the noon
            ' line, opposite to the direction they were shifted.
            Hairetsu.sArrayJ(ReadCount) = "ch " & LpX + iTbCnt & " " & LpY & " " & dx * -1 & " " & dy * -1 & " " & Chr(34) & TXT
            ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)

            ' The latitude and period line is the second heading. It is placed at LpX2, LpY2,
            ' further back from the noon line than the first.
            TXT = "[ 緯度=" & Hairetsu.siLatitud & "°][ " & Hairetsu.sPeriod & " ]"
            ReadCount = UBound(Hairetsu.sArrayJ)
            Hairetsu.sArrayJ(ReadCount) = "ch " & LpX2 + iTbCnt & " " & LpY2 & " " & dx * -1 & " " & dy * -1 & " " & Chr(34) & TXT
            ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)

            '太陽方位角文字列位置：始点から解析座標中央へ向かうベクトル
            ptX = Hairetsu.stShdAxnAng(0).stPoint.ptX
            ptY = Hairetsu.stShdAxnAng(0).stPoint.ptY
            enX = Hairetsu.stShdAxnAng(0).enPoint.ptX
            enY = Hairetsu.stShdAxnAng(0).enPoint.ptY

            '太陽方位文字列
            LpX = (ptX + enX) * 0.525
            LpY = (ptY + enY) * 0.525
            '影倍率文字列
            LpX2 = (ptX + enX) * 0.8
            LpY2 = (ptY + enY) * 0.8

            ' The row 0 span is divided by the scaled diagram length, as the noon line was. The
            ' result is both the captions' text direction and the input to NormalVectorL.
            dx = (enX - ptX) / ((Hairetsu.siHouikakuZuLng) / Hairetsu.iScale)
            dy = (enY - ptY) / ((Hairetsu.siHouikakuZuLng) / Hairetsu.iScale)

            '太陽方位角文字列
            j = 0
            For Each dVal As Double In Hairetsu.MyCal.NormalVectorL(dx, dy)
                dXY(j) = Val(dVal)
                j = j + 1
            Next

            ' Both captions then move sideways along the returned vector by 1.5 text heights after
            ' scaling, off the row 0 line. Example: siTxtTypeH 2 and iScale 100 give a shift of
            ' 0.03.
            LpX = LpX + ((dXY(0) * Hairetsu.siTxtTypeH * 1.5 / Hairetsu.iScale))      '=シンプレックス文字列高さ(ゲイン1mm)
            LpY = LpY + ((dXY(1) * Hairetsu.siTxtTypeH * 1.5 / Hairetsu.iScale))
            '影倍率文字列
            LpX2 = LpX2 + ((dXY(0) * Hairetsu.siTxtTypeH * 1.5 / Hairetsu.iScale))      '=シンプレックス文字列高さ(ゲイン1mm)
            LpY2 = LpY2 + ((dXY(1) * Hairetsu.siTxtTypeH * 1.5 / Hairetsu.iScale))

            '太陽方位角
            TXT = "太陽方位角"
            ReadCount = UBound(Hairetsu.sArrayJ)
            Hairetsu.sArrayJ(ReadCount) = "ch " & LpX + iTbCnt & " " & LpY & " " & dx & " " & dy & " " & Chr(34) & TXT
            ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)

            '影倍率
            TXT = "影長倍率"
            ReadCount = UBound(Hairetsu.sArrayJ)
            Hairetsu.sArrayJ(ReadCount) = "ch " & LpX2 + iTbCnt & " " & LpY2 & " " & dx & " " & dy & " " & Chr(34) & TXT
            ReDim Preserve Hairetsu.sArrayJ(ReadCount + 1)
        End If

        ' The spare slot left by the last entry takes the closing "#", so the file ends with that
        ' marker and no empty line.
        ReadCount = UBound(Hairetsu.sArrayJ)
        Hairetsu.sArrayJ(ReadCount) = "#"

        'TXTファイル書き込み
        System.IO.File.WriteAllLines(Hairetsu.sFilePathJ, Hairetsu.sArrayJ,
                                                  System.Text.Encoding.Default)

    End Sub
    ''' <summary>
    ''' Draws the same tables and diagram into the running AutoCAD at a point the user picks, then
    ''' resets the shared result arrays. Coordinates are used unscaled and offset by the picked
    ''' point.
    ''' </summary>
    Sub ACadOut()
        ' oAutoCAD is bound by GetObject below and released through Marshal at the end. ModelSpace
        ' and every linetype change are reached through it.
        Dim oAutoCAD As AutoCAD.AcadApplication = Nothing
        'ｵｰﾄｷｬｯﾄﾞ定数作成
        Dim TagName As AutoCAD.AcadModelSpace    'ActiveXオブジェクト
        Dim x1(2) As Double
        Dim x2(2) As Double
        Dim x3(2) As Double
        Dim txt1X As Single
        Dim txt1Y As Single
        'ｼｽﾃﾑ変数作成
        Dim iRw As Integer
        Dim j As Integer
        Dim x As Double
        Dim y1 As Double
        Dim x2x As Double
        Dim y2 As Double
        Dim TXTS As String
        Dim td As Double
        Dim iXn As Integer
        Dim dx As Double
        Dim dy As Double
        Dim d(2) As Double
        Dim dXY(1) As Double
        Dim iSpace As Integer
        Dim iArea As Integer
        Dim dPi As Double = Math.Atan(1) * 4
        Dim dHour As Double
        Dim iAdd As Integer
        Dim iAdd2 As Integer
        Dim iAdd3 As Integer

        'AutoCAD生成
        Dim oLnType As Object
        ' sAngle holds a text rotation in radians. It is set once per diagram row and used for all
        ' three labels of that row, then set again for the headings and the captions.
        Dim sAngle As Double

        ' Attaches to an AutoCAD instance that is already running; GetObject raises an error when
        ' there is none.
        oAutoCAD = GetObject(, "AutoCAD.Application")
        oAutoCAD.Visible = True
        ' td is 25 text heights. It feeds iAdd below and later divides the row 0 span. Dividing by
        ' a positive number changes neither the signs nor the ratio of dy to dx, so the rotation
        ' taken from that span is unaffected.
        td = Hairetsu.sTextH * 25
        With oAutoCAD
            'Lineタイプ選択ｴﾗｰ回避("HIDDEN"ﾛｰﾄﾞ)
            oLnType = .ActiveDocument.ActiveLinetype
            ' With Resume Next, a failed lookup of "HIDDEN" does not stop the method; it leaves
            ' Err.Number set. The test then loads the linetype from acad.lin and selects it.
            ' Because it is loaded here, the final drawing pass can select it by name with error
            ' handling back on.
            On Error Resume Next
            .ActiveDocument.ActiveLinetype = .ActiveDocument.Linetypes.Item("HIDDEN")
            If Err.Number <> 0 Then
                .ActiveDocument.Linetypes.Load("HIDDEN", "acad.lin")
                .ActiveDocument.ActiveLinetype = .ActiveDocument.Linetypes.Item("HIDDEN")
                Err.Clear()
            End If

            ' Normal error handling is back on from here, so later AutoCAD failures raise instead
            ' of being skipped.
            On Error GoTo 0
            .ActiveDocument.ActiveLinetype = oLnType  'ｴﾗｰ発生時回避のために元に戻す
            ' GetPoint waits for the pick in AutoCAD. Everything drawn below is offset from the
            ' returned point.
            MessageBox.Show("AutoCAD上で配置基準点をクリックします。", "終了通知")
            ' x1 receives the picked point as an array. Only its X and Y are used, and every Z
            ' below is set to 0 or left at its default of 0.
            x1 = .ActiveDocument.Utility.GetPoint(, "配置基準点を指定: ")
        End With

        ' Tables and labels are added to ModelSpace through TagName. The diagram lines at the end
        ' reach ModelSpace again through oAutoCAD, after TagName is cleared.
        TagName = oAutoCAD.ActiveDocument.ModelSpace
        ' The gap between tables is three text heights, and iAdd is 1.15 times td, where td is 25
        ' text heights. Example: sTextH 2.5 gives td 62.5, iSpace 8 (7.5 rounds to even) and iAdd
        ' 72.
        iSpace = Math.Round(Hairetsu.sTextH * 3)
        iAdd = Math.Round(td * 1.15)
        iAdd2 = 0
        iAdd3 = 0

        ' txt1X and txt1Y are Single, so the picked coordinates are held in single precision, and
        ' every position below is an offset from these two values.
        txt1X = x1(0)
        txt1Y = x1(1)

        '方位角倍率表
        If Hairetsu.ShdMagFlg Then
            ' x2 also serves as the text insertion point, and its Z keeps the default of 0. No
            ' position in this method is divided by a scale.
            x2(0) = txt1X
            ' The title sits half a text height above the picked point.
            x2(1) = txt1Y + (Hairetsu.sTextH / 2)
            TXTS = "影倍率表 [ 緯度=" & Hairetsu.siLatitud & "°" & "][ " & Hairetsu.sPeriod & " ]"
            TagName.AddText(TXTS, x2, Hairetsu.sTextH)    '表題

            '罫線
            For iRw = 0 To UBound(Hairetsu.stTableMag.Rows) 'Xライン罫線(始点位置)
                ' Stored table geometry is used in drawing units as it is; only the pick is added,
                ' so the table's own origin lands on the picked point.
                x = Hairetsu.stTableMag.Rows(iRw).stPoint.ptX
                y1 = Hairetsu.stTableMag.Rows(iRw).stPoint.ptY
                x2x = Hairetsu.stTableMag.Rows(iRw).enPoint.ptX
                y2 = Hairetsu.stTableMag.Rows(iRw).enPoint.ptY
                ' Table coordinates are added to the picked point as they are, with Z set to 0.
                x2(0) = x + txt1X 'オートキャド座標へ変換(配置基準点 + 校正点0で外部基準点座標)
                x2(1) = y1 + txt1Y
                x2(2) = 0
                x3(0) = x2x + txt1X
                x3(1) = y2 + txt1Y
                x3(2) = 0
                TagName.AddLine(x2, x3)
            Next iRw

            For iRw = 0 To UBound(Hairetsu.stTableMag.Columns)  'Yライン罫線(始点位置)
                x = Hairetsu.stTableMag.Columns(iRw).stPoint.ptX
                y1 = Hairetsu.stTableMag.Columns(iRw).stPoint.ptY
                x2x = Hairetsu.stTableMag.Columns(iRw).enPoint.ptX
                y2 = Hairetsu.stTableMag.Columns(iRw).enPoint.ptY
                x2(0) = x + txt1X 'オートキャド座標へ変換(配置基準点 + 校正点0で外部基準点座標)
                x2(1) = y1 + txt1Y
                x2(2) = 0
                x3(0) = x2x + txt1X
                x3(1) = y2 + txt1Y
                x3(2) = 0
                TagName.AddLine(x2, x3)
            Next iRw

            '項目名設定
            TXTS = "時刻"
            x = Hairetsu.stTableMag.TopMdsPst(0).ptX             '時刻の座標
            y1 = Hairetsu.stTableMag.TopMdsPst(0).ptY
            x2(0) = x + txt1X
            x2(1) = y1 + txt1Y
            TagName.AddText(TXTS, x2, Hairetsu.sTextH)

            TXTS = "太陽高度"
            x = Hairetsu.stTableMag.TopMdsPst(1).ptX            '太陽高度の座標
            y1 = Hairetsu.stTableMag.TopMdsPst(1).ptY
            x2(0) = x + txt1X
            x2(1) = y1 + txt1Y
            TagName.AddText(TXTS, x2, Hairetsu.sTextH)

            TXTS = "太陽方位角"
            x = Hairetsu.stTableMag.TopMdsPst(2).ptX            '太陽方位角の座標
            y1 = Hairetsu.stTableMag.TopMdsPst(2).ptY
            x2(0) = x + txt1X
            x2(1) = y1 + txt1Y
            TagName.AddText(TXTS, x2, Hairetsu.sTextH)

            TXTS = "影長倍率"
            x = Hairetsu.stTableMag.TopMdsPst(3).ptX           '影長倍率の座標
            y1 = Hairetsu.stTableMag.TopMdsPst(3).ptY
            x2(0) = x + txt1X
            x2(1) = y1 + txt1Y
            TagName.AddText(TXTS, x2, Hairetsu.sTextH)

            TXTS = "Ｘ倍率"
            x = Hairetsu.stTableMag.TopMdsPst(4).ptX            'Ｘ倍率の座標
            y1 = Hairetsu.stTableMag.TopMdsPst(4).ptY
            x2(0) = x + txt1X
            x2(1) = y1 + txt1Y
            TagName.AddText(TXTS, x2, Hairetsu.sTextH)

            TXTS = "Ｙ倍率"
            x = Hairetsu.stTableMag.TopMdsPst(5).ptX             'Ｙ倍率の座標
            y1 = Hairetsu.stTableMag.TopMdsPst(5).ptY
            x2(0) = x + txt1X
            x2(1) = y1 + txt1Y
            TagName.AddText(TXTS, x2, Hairetsu.sTextH)

            'テーブルデータ登録
            ReDim Hairetsu.dXmagN(16)
            ReDim Hairetsu.dYmagN(16)
            For iRw = 0 To 16
                dHour = 8 + (0.5 * iRw)
                If iRw Mod 2 = 1 Then
                    TXTS = Math.Floor(dHour).ToString & ":30"
                Else
                    TXTS = Math.Floor(dHour).ToString & ":00"
                End If
                x = Hairetsu.stTableMag.CntnsPst(iRw, 0).ptX            '内容の座標
                y1 = Hairetsu.stTableMag.CntnsPst(iRw, 0).ptY
                x2(0) = x + txt1X
                x2(1) = y1 + txt1Y
                TagName.AddText(TXTS, x2, Hairetsu.sTextH)         '時刻の座標

                '太陽高度
                j = 0
                For Each dVal As Double In Hairetsu.MyCal.Deg10to6(Hairetsu.MyCal.RadToDeg(Hairetsu.dSunHght(iRw)))
                    d(j) = Val(dVal)
                    j = j + 1
                Next
                TXTS = d(0) & "°" & d(1) & "′"
                x = Hairetsu.stTableMag.CntnsPst(iRw, 1).ptX    '内容の座標
                y1 = Hairetsu.stTableMag.CntnsPst(iRw, 1).ptY
                x2(0) = x + txt1X
                x2(1) = y1 + txt1Y
                TagName.AddText(TXTS, x2, Hairetsu.sTextH)         '太陽高度

                '太陽方位角
                If Hairetsu.dSunAxnAngl(iRw) < 0 Then
                    j = 0
                    For Each dVal As Double In Hairetsu.MyCal.Deg10to6(Hairetsu.MyCal.RadToDeg(Hairetsu.dSunAxnAngl(iRw)) * (-1))
                        d(j) = Val(dVal) * (-1.0)
                        j = j + 1
                    Next
                    TXTS = d(0) & "°" & d(1) & "′"
                Else
                    j = 0
                    For Each dVal As Double In Hairetsu.MyCal.Deg10to6(Hairetsu.MyCal.RadToDeg(Hairetsu.dSunAxnAngl(iRw)))
                        d(j) = Val(dVal)
                        j = j + 1
                    Next
                    TXTS = d(0) & "°" & d(1) & "′"
                End If
                x = Hairetsu.stTableMag.CntnsPst(iRw, 2).ptX    '内容の座標
                y1 = Hairetsu.stTableMag.CntnsPst(iRw, 2).ptY
                x2(0) = x + txt1X
                x2(1) = y1 + txt1Y
                TagName.AddText(TXTS, x2, Hairetsu.sTextH)        '太陽方位角

                '影長倍率
                TXTS = Format(Hairetsu.dShdwMag(iRw), "0.000")
                x = Hairetsu.stTableMag.CntnsPst(iRw, 3).ptX    '内容の座標
                y1 = Hairetsu.stTableMag.CntnsPst(iRw, 3).ptY
                x2(0) = x + txt1X
                x2(1) = y1 + txt1Y
                TagName.AddText(TXTS, x2, Hairetsu.sTextH)         '影長倍率

                'ベクトル倍率
                If iRw < 8 Then
                    j = 0
                    For Each dVal As Double In Hairetsu.MyCal.VectorToUnit(1, 1 * Math.Tan(dPi / 2 + Hairetsu.dSunAxnAngl(iRw)))
                        dXY(j) = Val(dVal)
                        j = j + 1
                    Next
                    Hairetsu.dXmagN(iRw) = dXY(0) * Hairetsu.dShdwMag(iRw) * (-1)
                    Hairetsu.dYmagN(iRw) = dXY(1) * Hairetsu.dShdwMag(iRw)
                ElseIf iRw = 8 Then
                    dXY(0) = 0
                    dXY(1) = 1
                    Hairetsu.dXmagN(iRw) = dXY(0) * Hairetsu.dShdwMag(iRw)
                    Hairetsu.dYmagN(iRw) = dXY(1) * Hairetsu.dShdwMag(iRw)
                Else
                    j = 0
                    For Each dVal As Double In Hairetsu.MyCal.VectorToUnit(1, 1 * Math.Tan(dPi / 2 - Hairetsu.dSunAxnAngl(iRw)))
                        dXY(j) = Val(dVal)
                        j = j + 1
                    Next
                    Hairetsu.dXmagN(iRw) = dXY(0) * Hairetsu.dShdwMag(iRw)
                    Hairetsu.dYmagN(iRw) = dXY(1) * Hairetsu.dShdwMag(iRw)
                End If

                TXTS = Format(Hairetsu.dXmagN(iRw), "0.000")
                x = Hairetsu.stTableMag.CntnsPst(iRw, 4).ptX    '内容の座標
                y1 = Hairetsu.stTableMag.CntnsPst(iRw, 4).ptY
                x2(0) = x + txt1X
                x2(1) = y1 + txt1Y
                TagName.AddText(TXTS, x2, Hairetsu.sTextH)         'Xベクトル

                TXTS = Format(Hairetsu.dYmagN(iRw), "0.000")
                x = Hairetsu.stTableMag.CntnsPst(iRw, 5).ptX    '内容の座標
                y1 = Hairetsu.stTableMag.CntnsPst(iRw, 5).ptY
                x2(0) = x + txt1X
                x2(1) = y1 + txt1Y
                TagName.AddText(TXTS, x2, Hairetsu.sTextH)        'Yベクトル
            Next iRw

            iAdd2 = Math.Round(Hairetsu.stTableMag.Columns(6).stPoint.ptX + iSpace)
        End If

        '影長さ表
        If Hairetsu.SunShdLngFlg Then
            '項目名設定
            'タイトル
            x2(0) = txt1X + iAdd2
            ' The second title also sits half a text height above the pick, so both titles share
            ' one baseline.
            x2(1) = txt1Y + (Hairetsu.sTextH / 2)
            TXTS = "日影長さ表 [ 緯度=" & Hairetsu.siLatitud & "°" & "][ " & Hairetsu.sPeriod & " ]"
            TagName.AddText(TXTS, x2, Hairetsu.sTextH)

            'タイトル下
            x2(0) = txt1X + iAdd2
            ' The two subheadings sit 1.5 and 3.15 text heights below the end Y of the last row
            ' line, not at the 1.25 and 2.5 used in the text file. Example: end Y −100 and sTextH
            ' 2.5 put them at −103.75 and −107.875 from the pick.
            x2(1) = txt1Y + Hairetsu.stTableLng.Rows(UBound(Hairetsu.stTableLng.Rows)).enPoint.ptY - (Hairetsu.sTextH * 1.5)
            TXTS = "高さ＝" + Format(Hairetsu.siSunShdBsLng, "0.000") & "(m)　測定面高さ＝" + Format(Hairetsu.siHlPln, "0.0") & "(m)"
            TagName.AddText(TXTS, x2, Hairetsu.sTextH)

            x2(0) = txt1X + iAdd2
            x2(1) = txt1Y + Hairetsu.stTableLng.Rows(UBound(Hairetsu.stTableLng.Rows)).enPoint.ptY - (Hairetsu.sTextH * 3.15)
            TXTS = "計算高さ=" + Format(Hairetsu.siSunShdBsLng - Hairetsu.siHlPln, "0.000") & "(m)"
            TagName.AddText(TXTS, x2, Hairetsu.sTextH)

            '罫線
            For iRw = 0 To UBound(Hairetsu.stTableLng.Rows) 'Xライン罫線(始点位置)
                x = Hairetsu.stTableLng.Rows(iRw).stPoint.ptX
                y1 = Hairetsu.stTableLng.Rows(iRw).stPoint.ptY
                x2x = Hairetsu.stTableLng.Rows(iRw).enPoint.ptX
                y2 = Hairetsu.stTableLng.Rows(iRw).enPoint.ptY
                ' Row and column lines of this table get iAdd2 on both X ends; Y gets only the
                ' pick.
                x2(0) = x + txt1X + iAdd2 'オートキャド座標へ変換(配置基準点 + 校正点0で外部基準点座標)
                x2(1) = y1 + txt1Y
                x2(2) = 0
                x3(0) = x2x + txt1X + iAdd2
                x3(1) = y2 + txt1Y
                x3(2) = 0
                TagName.AddLine(x2, x3)
            Next iRw

            For iRw = 0 To UBound(Hairetsu.stTableLng.Columns)  'Yライン罫線
                x = Hairetsu.stTableLng.Columns(iRw).stPoint.ptX
                y1 = Hairetsu.stTableLng.Columns(iRw).stPoint.ptY
                x2x = Hairetsu.stTableLng.Columns(iRw).enPoint.ptX
                y2 = Hairetsu.stTableLng.Columns(iRw).enPoint.ptY
                x2(0) = x + txt1X + iAdd2 'オートキャド座標へ変換(配置基準点 + 校正点0で外部基準点座標)
                x2(1) = y1 + txt1Y
                x2(2) = 0
                x3(0) = x2x + txt1X + iAdd2
                x3(1) = y2 + txt1Y
                x3(2) = 0
                TagName.AddLine(x2, x3)
            Next iRw

            '項目名設定
            TXTS = "時刻"
            x = Hairetsu.stTableLng.TopMdsPst(0).ptX             '時刻の座標
            y1 = Hairetsu.stTableLng.TopMdsPst(0).ptY
            x2(0) = x + txt1X + iAdd2
            x2(1) = y1 + txt1Y
            TagName.AddText(TXTS, x2, Hairetsu.sTextH)

            TXTS = "影長倍率"
            x = Hairetsu.stTableLng.TopMdsPst(1).ptX            '影長倍率の座標
            y1 = Hairetsu.stTableLng.TopMdsPst(1).ptY
            x2(0) = x + txt1X + iAdd2
            x2(1) = y1 + txt1Y
            TagName.AddText(TXTS, x2, Hairetsu.sTextH)

            TXTS = "日影長さ(m)"
            x = Hairetsu.stTableLng.TopMdsPst(2).ptX            '日影長さの座標
            y1 = Hairetsu.stTableLng.TopMdsPst(2).ptY
            x2(0) = x + txt1X + iAdd2
            x2(1) = y1 + txt1Y
            TagName.AddText(TXTS, x2, Hairetsu.sTextH)

            'テーブルデータ登録
            For iRw = 0 To 16
                dHour = 8 + (0.5 * iRw)
                If iRw Mod 2 = 1 Then
                    TXTS = Math.Floor(dHour).ToString & ":30"
                Else
                    TXTS = Math.Floor(dHour).ToString & ":00"
                End If

                ' This cell adds the picked point and offset into x and y1 directly, unlike the
                ' others; the resulting position is the same.
                x = Hairetsu.stTableLng.CntnsPst(iRw, 0).ptX + txt1X + iAdd2        '内容の座標
                y1 = Hairetsu.stTableLng.CntnsPst(iRw, 0).ptY + txt1Y
                x2(0) = x : x2(1) = y1 : TagName.AddText(TXTS, x2, Hairetsu.sTextH) '時刻の座標

                '影長倍率
                TXTS = Format(Hairetsu.dShdwMag(iRw), "0.000")
                x = Hairetsu.stTableLng.CntnsPst(iRw, 1).ptX    '内容の座標
                y1 = Hairetsu.stTableLng.CntnsPst(iRw, 1).ptY
                x2(0) = x + txt1X + iAdd2
                x2(1) = y1 + txt1Y
                TagName.AddText(TXTS, x2, Hairetsu.sTextH)         '影長倍率

                '日影長さ
                TXTS = Format(Hairetsu.dShdwMag(iRw) * (Hairetsu.siSunShdBsLng - Hairetsu.siHlPln), "0.000")
                x = Hairetsu.stTableLng.CntnsPst(iRw, 2).ptX    '内容の座標
                y1 = Hairetsu.stTableLng.CntnsPst(iRw, 2).ptY
                x2(0) = x + txt1X + iAdd2
                x2(1) = y1 + txt1Y
                TagName.AddText(TXTS, x2, Hairetsu.sTextH)         '日影長さ
            Next iRw

            iAdd3 = Math.Round(Hairetsu.stTableLng.Columns(3).stPoint.ptX + iSpace)
        End If

        ' Diagram offset is both table widths plus iAdd; a table that is switched off adds 0.
        iArea = iAdd2 + iAdd3 + iAdd

        '方位・影角度
        If Hairetsu.ShdAxnAngFlg Then
            '装飾罫線
            For iRw = 0 To 16
                ' Each diagram row is labelled here. The line itself is drawn later, in the
                ' linetype passes at the end.
                x = Hairetsu.stShdAxnAng(iRw).stPoint.ptX
                y1 = Hairetsu.stShdAxnAng(iRw).stPoint.ptY
                x2x = Hairetsu.stShdAxnAng(iRw).enPoint.ptX
                y2 = Hairetsu.stShdAxnAng(iRw).enPoint.ptY

                ' The azimuth label point is 0.525 times the end point sum, taken before the pick
                ' and iArea are added.
                x2(0) = (x + x2x) * 0.525
                x2(1) = (y1 + y2) * 0.525

                If Hairetsu.dSunAxnAngl(iRw) < 0 Then
                    j = 0
                    For Each dVal As Double In Hairetsu.MyCal.Deg10to6(Hairetsu.MyCal.RadToDeg(Hairetsu.dSunAxnAngl(iRw)) * (-1))
                        d(j) = Val(dVal) * (-1.0)
                        j = j + 1
                    Next
                    TXTS = d(0) & "°" & d(1) & "′"
                Else
                    j = 0
                    For Each dVal As Double In Hairetsu.MyCal.Deg10to6(Hairetsu.MyCal.RadToDeg(Hairetsu.dSunAxnAngl(iRw)))
                        d(j) = Val(dVal)
                        j = j + 1
                    Next
                    TXTS = d(0) & "°" & d(1) & "′"
                End If

                ' The pick and iArea are added only after the text is chosen, so the sum factor
                ' applies to the stored diagram coordinates alone.
                x2(0) = x2(0) + txt1X + iArea
                x2(1) = x2(1) + txt1Y
                ' The direction comes from the unshifted line span, so the offsets do not change
                ' the angle.
                dx = x2x - x
                dy = y2 - y1

                ' Turns the line direction into a text rotation. The axis directions are handled
                ' first so that Atan never divides by zero, and left-half directions add π. The
                ' result points the same way as Math.Atan2(dy, dx), at most a full turn apart.
                ' Example: dx −1, dy 1 gives −π/4 + π = 3π/4.
                If dx = 0 And dy > 0 Then
                    sAngle = dPi / 2
                ElseIf dx = 0 And dy < 0 Then
                    sAngle = dPi / 2 * (-1)
                ElseIf dy = 0 And dx > 0 Then
                    sAngle = 0
                ElseIf dy = 0 And dx < 0 Then
                    sAngle = dPi
                Else
                    sAngle = Math.Atan(dy / dx)
                    If dy < 0 And dx > 0 Then
                        sAngle = Math.Atan(dy / dx)
                    ElseIf dy < 0 And dx < 0 Then
                        sAngle = Math.Atan(dy / dx) + dPi
                    ElseIf dy > 0 And dx > 0 Then
                        sAngle = Math.Atan(dy / dx)
                    ElseIf dy > 0 And dx < 0 Then
                        sAngle = Math.Atan(dy / dx) + dPi
                    Else
                        sAngle = Math.Atan(dy / dx) + dPi
                    End If
                End If

                ' The text is added unrotated at x2 and then turned about that same point.
                TagName.AddText(TXTS, x2, Hairetsu.sTextH).Rotate(x2, sAngle)

                '影倍率
                TXTS = Format(Hairetsu.dShdwMag(iRw), "0.000")
                ' The magnification and time labels reuse sAngle, so all three labels of a row are
                ' turned the same way.
                x2(0) = (x + x2x) * 0.8 + txt1X + iArea
                x2(1) = (y1 + y2) * 0.8 + txt1Y
                TagName.AddText(TXTS, x2, Hairetsu.sTextH).Rotate(x2, sAngle)

                dHour = 8 + (0.5 * iRw)
                If iRw Mod 2 = 1 Then
                    TXTS = Math.Floor(dHour).ToString & ":30"
                Else
                    TXTS = Math.Floor(dHour).ToString & ":00"
                End If
                x2(0) = (x + x2x) * 1.025 + txt1X + iArea
                x2(1) = (y1 + y2) * 1.025 + txt1Y
                TagName.AddText(TXTS, x2, Hairetsu.sTextH).Rotate(x2, sAngle)

            Next iRw

            ' The angle and offsets for the headings are measured from the noon line's own stored
            ' length here, whereas TextOut divides by the diagram length.
            x = Hairetsu.stShdAxnAng(8).stPoint.ptX
            y1 = Hairetsu.stShdAxnAng(8).stPoint.ptY
            x2x = Hairetsu.stShdAxnAng(8).enPoint.ptX
            y2 = Hairetsu.stShdAxnAng(8).enPoint.ptY

            ' iXn is an Integer, so the length is rounded before the division, and dx, dy come out
            ' only near unit length. Example: a length of 62.5 rounds to 62, giving a vector about
            ' 1.008 long.
            iXn = Math.Sqrt((x2x - x) ^ 2 + (y2 - y1) ^ 2)
            dx = (x2x - x) / iXn
            dy = (y2 - y1) / iXn
            ' The heading points step back from the start of the noon line by 1.75 and 3.4 text
            ' heights. Example: sTextH 2.5 puts them 4.375 and 8.5 behind it.
            x2(0) = x + (dx * Hairetsu.sTextH * 1.75) * (-1)    '=シンプレックス文字列高さ(ゲイン1mm)
            x2(1) = y1 + (dy * Hairetsu.sTextH * 1.75) * (-1)
            x3(0) = x + (dx * Hairetsu.sTextH * 3.4) * (-1)     '=シンプレックス文字列高さ(ゲイン1mm)
            x3(1) = y1 + (dy * Hairetsu.sTextH * 3.4) * (-1)

            '影文字列とx倍率,y倍率の文字列の位置をx,y方向にずらす
            j = 0
            For Each dVal As Double In Hairetsu.MyCal.NormalVectorL(dx, dy)
                dXY(j) = Val(dVal)
                j = j + 1
            Next

            dx = dXY(0)
            dy = dXY(1)
            ' Sideways shift of half the text length. The heading uses 6 characters at 1.35 text
            ' heights each, and the latitude line uses 10 characters at 1.275.
            iXn = 6
            x2(0) = x2(0) + ((dx * Hairetsu.sTextH * 1.35 * iXn) * 0.5)
            x2(1) = x2(1) + ((dy * Hairetsu.sTextH * 1.35 * iXn) * 0.5)
            iXn = 10
            x3(0) = x3(0) + ((dx * Hairetsu.sTextH * 1.275 * iXn) * 0.5)
            x3(1) = x3(1) + ((dy * Hairetsu.sTextH * 1.275 * iXn) * 0.5)
            ' The text runs along the reversed normal, across the noon line.
            dx = dXY(0) * (-1.0)
            dy = dXY(1) * (-1.0)

            ' This is the same quadrant mapping as in the row loop, now applied to the reversed
            ' normal, so both headings get this one rotation.
            If dx = 0 And dy > 0 Then
                sAngle = dPi / 2
            ElseIf dx = 0 And dy < 0 Then
                sAngle = dPi / 2 * (-1)
            ElseIf dy = 0 And dx > 0 Then
                sAngle = 0
            ElseIf dy = 0 And dx < 0 Then
                sAngle = dPi
            Else
                sAngle = Math.Atan(dy / dx)
                If dy < 0 And dx > 0 Then
                    sAngle = Math.Atan(dy / dx)
                ElseIf dy < 0 And dx < 0 Then
                    sAngle = Math.Atan(dy / dx) + dPi
                ElseIf dy > 0 And dx > 0 Then
                    sAngle = Math.Atan(dy / dx)
                ElseIf dy > 0 And dx < 0 Then
                    sAngle = Math.Atan(dy / dx) + dPi
                Else
                    sAngle = Math.Atan(dy / dx) + dPi
                End If
            End If

            '方位角倍率図文字列
            TXTS = "方位角倍率図"
            ' The headings get the pick and iArea last, after their sideways shifts, and each is
            ' rotated about its own insertion point.
            x2(0) = x2(0) + txt1X + iArea
            x2(1) = x2(1) + txt1Y
            TagName.AddText(TXTS, x2, Hairetsu.sTextH).Rotate(x2, sAngle)

            '影倍率文字列
            TXTS = "[ 緯度=" & Hairetsu.siLatitud & "°" & "][ " & Hairetsu.sPeriod & " ]"
            x3(0) = x3(0) + txt1X + iArea
            x3(1) = x3(1) + txt1Y
            TagName.AddText(TXTS, x3, Hairetsu.sTextH).Rotate(x3, sAngle)

            '太陽方位角文字列位置：始点から解析座標中央へ向かうベクトル
            x = Hairetsu.stShdAxnAng(0).stPoint.ptX
            y1 = Hairetsu.stShdAxnAng(0).stPoint.ptY
            x2x = Hairetsu.stShdAxnAng(0).enPoint.ptX
            y2 = Hairetsu.stShdAxnAng(0).enPoint.ptY

            '太陽方位文字列
            x2(0) = (x + x2x) * 0.48
            x2(1) = (y1 + y2) * 0.48
            '影倍率文字列
            x3(0) = (x + x2x) * 0.8
            x3(1) = (y1 + y2) * 0.8

            '太陽方位角文字列
            dx = (x2x - x) / td
            dy = (y2 - y1) / td

            j = 0
            For Each dVal As Double In Hairetsu.MyCal.NormalVectorL(dx, dy)
                dXY(j) = Val(dVal)
                j = j + 1
            Next

            If dx = 0 And dy > 0 Then
                sAngle = dPi / 2
            ElseIf dx = 0 And dy < 0 Then
                sAngle = dPi / 2 * (-1)
            ElseIf dy = 0 And dx > 0 Then
                sAngle = 0
            ElseIf dy = 0 And dx < 0 Then
                sAngle = dPi
            Else
                sAngle = Math.Atan(dy / dx)
                If dy < 0 And dx > 0 Then
                    sAngle = Math.Atan(dy / dx)
                ElseIf dy < 0 And dx < 0 Then
                    sAngle = Math.Atan(dy / dx) + dPi
                ElseIf dy > 0 And dx > 0 Then
                    sAngle = Math.Atan(dy / dx)
                ElseIf dy > 0 And dx < 0 Then
                    sAngle = Math.Atan(dy / dx) + dPi
                Else
                    sAngle = Math.Atan(dy / dx) + dPi
                End If
            End If

            ' Both captions move sideways by 1.55 text heights along the NormalVectorL result,
            ' while sAngle from the row 0 span keeps them running along that line.
            x2(0) = x2(0) + (dXY(0) * Hairetsu.sTextH * 1.55)
            x2(1) = x2(1) + (dXY(1) * Hairetsu.sTextH * 1.55)
            x3(0) = x3(0) + (dXY(0) * Hairetsu.sTextH * 1.55)
            x3(1) = x3(1) + (dXY(1) * Hairetsu.sTextH * 1.55)

            '太陽方位角
            TXTS = "太陽方位角"
            x2(0) = x2(0) + txt1X + iArea
            x2(1) = x2(1) + txt1Y
            TagName.AddText(TXTS, x2, Hairetsu.sTextH).Rotate(x2, sAngle)

            '影倍率
            TXTS = "影長倍率"
            x3(0) = x3(0) + txt1X + iArea
            x3(1) = x3(1) + txt1Y
            TagName.AddText(TXTS, x3, Hairetsu.sTextH).Rotate(x3, sAngle)
        End If

        ' TagName is cleared here; the passes below use oAutoCAD.ActiveDocument.ModelSpace
        ' directly.
        TagName = Nothing

        ' Diagram lines are drawn last, in two passes, because a new entity takes the document's
        ' active linetype. Whole hours are drawn CONTINUOUS and half hours HIDDEN, which was
        ' loaded at the start. The saved linetype is restored afterwards. When this branch is
        ' skipped, the active linetype is never changed after the check at the start.
        If Hairetsu.ShdAxnAngFlg Then
            '偶数ラインを実線で描画
            With oAutoCAD
                ' Only even rows, the whole hours, are drawn while CONTINUOUS is active.
                .ActiveDocument.ActiveLinetype = .ActiveDocument.Linetypes.Item("CONTINUOUS")
            End With
            With oAutoCAD.ActiveDocument.ModelSpace
                For iRw = 0 To 16
                    x = Hairetsu.stShdAxnAng(iRw).stPoint.ptX
                    y1 = Hairetsu.stShdAxnAng(iRw).stPoint.ptY
                    x2x = Hairetsu.stShdAxnAng(iRw).enPoint.ptX
                    y2 = Hairetsu.stShdAxnAng(iRw).enPoint.ptY
                    If iRw Mod 2 = 0 Then
                        x2(0) = x + txt1X + iArea
                        x2(1) = y1 + txt1Y
                        x2(2) = 0
                        x3(0) = x2x + txt1X + iArea
                        x3(1) = y2 + txt1Y
                        x3(2) = 0
                        .AddLine(x2, x3)
                    End If
                Next iRw
            End With

            '奇数ラインを破線で描画
            With oAutoCAD
                ' Looking up HIDDEN by name relies on the linetype having been found or loaded at
                ' the start.
                .ActiveDocument.ActiveLinetype = .ActiveDocument.Linetypes.Item("HIDDEN")
            End With
            With oAutoCAD.ActiveDocument.ModelSpace
                For iRw = 0 To 16
                    x = Hairetsu.stShdAxnAng(iRw).stPoint.ptX
                    y1 = Hairetsu.stShdAxnAng(iRw).stPoint.ptY
                    x2x = Hairetsu.stShdAxnAng(iRw).enPoint.ptX
                    y2 = Hairetsu.stShdAxnAng(iRw).enPoint.ptY
                    If iRw Mod 2 <> 0 Then
                        x2(0) = x + txt1X + iArea
                        x2(1) = y1 + txt1Y
                        x2(2) = 0
                        x3(0) = x2x + txt1X + iArea
                        x3(1) = y2 + txt1Y
                        x3(2) = 0
                        .AddLine(x2, x3)
                    End If
                Next iRw
            End With

            'オートキャドの線の種類復旧
            With oAutoCAD
                ' Restoring the saved linetype leaves the document's active linetype as it was
                ' when this method began.
                .ActiveDocument.ActiveLinetype = oLnType
            End With
        End If

        'オートキャド解放
        If System.Runtime.InteropServices.Marshal.IsComObject(oAutoCAD) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(oAutoCAD)

        'Erase Or Reinitialize dynamic arrays
        ReDim Hairetsu.stLine(0)
        ' These arrays, and stLine just above, shrink to one default element each. A later TextOut
        ' or ACadOut call reads rows 0 to 16 from several of them, so they need to be recalculated
        ' first. TextOut itself leaves them as they are.
        ReDim Hairetsu.stPolyline(0)
        ReDim Hairetsu.siDayShdwTm(0)
        ReDim Hairetsu.dSunHght(0)
        ReDim Hairetsu.dSunAxnAngl(0)
        ReDim Hairetsu.dShdwMag(0)
        ReDim Hairetsu.dXmag(0)
        ReDim Hairetsu.dYmag(0)
        ReDim Hairetsu.dXmagN(0)
        ReDim Hairetsu.dYmagN(0)
        ReDim Hairetsu.stAxnAngl(0)
        ReDim Hairetsu.stShdAxnAng(0)
    End Sub
End Class
