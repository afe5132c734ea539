''' <summary>
''' Collects geometry from a running AutoCAD session and exchanges it with a text file through the
''' shared sArrayD7 array and the sFilePathD7 path. GetMain has the user pick objects on screen. It
''' splits every line and lightweight polyline into two-point segments and writes eight lines per
''' segment. GetSinboku either has the user pick two points for true north and writes their four
''' coordinates, or reads those four values back from the same file into stNorth. Both methods
''' attach with GetObject, so AutoCAD must already be running.
''' </summary>
Public Class TextWork
    ''' <summary>
    ''' Id of this program's own process, used by AppActivate to bring this program back to the
    ''' front after the user has been picking points in AutoCAD.
    ''' </summary>
    Private P_id As Integer = Process.GetCurrentProcess.Id
    '寸法線や文字列を抜いたデータを書き出す（ディテールデータ）
    Public Sub GetMain()

        ' lngSelCount ends as the highest segment index, not a count: it starts at -1, adds one
        ' per line and n-1 per polyline of n vertices, so -1 means nothing usable was selected.
        Dim lngSelCount As Integer
        Dim i, j, k, m As Integer
        Dim intPoint As Integer
        Dim colPoint As Integer   '座標の数


        Dim rnd As New Random()
        ' A random name between 1 and 10000 keeps Add from clashing with a set already in the
        ' drawing; the set is deleted after reading.
        Dim SelName As String = rnd.Next(1, 10001).ToString()
        Dim acadApp As AutoCAD.AcadApplication = GetObject(, "AutoCAD.Application")
        acadApp.Visible = True
        Dim SelGet As AutoCAD.AcadSelectionSet = acadApp.ActiveDocument.ModelSpace.Document.SelectionSets.Add(SelName)
        SelGet.SelectOnScreen()
        lngSelCount = -1
        For Each obj1 In SelGet
            If obj1.ObjectName = "AcDbLine" Then
                lngSelCount = lngSelCount + 1
            End If
            If obj1.ObjectName = "AcDbPolyline" Then
                colPoint = UBound(obj1.Coordinates)
                ' Coordinates holds x,y pairs, so n vertices give an upper bound of 2n-1 and
                ' (2n-2)/2 = n-1 segments; for example, 4 vertices give 7 and add 3.
                lngSelCount = lngSelCount + (colPoint - 1) / 2
            End If
        Next
        ReDim stLine(lngSelCount)
        ' stPolyline gets two points per counted segment; closing segments added later grow both
        ' arrays with ReDim Preserve.
        ReDim stPolyline(lngSelCount * 2 + 1)
        i = 0
        j = 0
        ' k tracks the index of the last segment written, including closing segments, and it sets
        ' the output size.
        k = -1
        For Each obj In SelGet
            If obj.ObjectName = "AcDbLine" Then
                stLine(i).stPoint.ptX = obj.startpoint(0)
                stLine(i).stPoint.ptY = obj.startpoint(1)
                stLine(i).enPoint.ptX = obj.endpoint(0)
                stLine(i).enPoint.ptY = obj.endpoint(1)
                i = i + 1
                stPolyline(j).ptX = obj.startpoint(0)
                stPolyline(j).ptY = obj.startpoint(1)
                stPolyline(j + 1).ptX = obj.endpoint(0)
                stPolyline(j + 1).ptY = obj.endpoint(1)
                j = j + 2
                k = k + 1
            ElseIf obj.ObjectName = "AcDbPolyline" Then
                ' With n vertices intPoint is 2n-3, so m runs 0,2,…,2n-4 and each step joins
                ' vertex m/2 to the next one.
                intPoint = UBound(obj.Coordinates) - 2
                For m = 0 To intPoint Step 2
                    stLine(i).stPoint.ptX = obj.Coordinates(m + 1 - 1)
                    stLine(i).stPoint.ptY = obj.Coordinates(m + 1)
                    stLine(i).enPoint.ptX = obj.Coordinates(m + 2)
                    stLine(i).enPoint.ptY = obj.Coordinates(m + 3)
                    i = i + 1
                    stPolyline(j).ptX = obj.Coordinates(m + 1 - 1)
                    stPolyline(j).ptY = obj.Coordinates(m + 1)
                    stPolyline(j + 1).ptX = obj.Coordinates(m + 2)
                    stPolyline(j + 1).ptY = obj.Coordinates(m + 3)
                    j = j + 2
                    k = k + 1
                    ' On the last step, if the final vertex differs from the first by 0.0001 or
                    ' more in X or Y, a segment back to the first vertex is added;
                    ' (0,0),(10,0),(10,5) gets (10,5)-(0,0), while a shape whose last vertex
                    ' repeats the first gets none.
                    If m = intPoint - 1 Then
                        If Not (Math.Abs(obj.Coordinates(0) - obj.Coordinates(intPoint + 1)) < 0.0001 And Math.Abs(obj.Coordinates(1) - obj.Coordinates(intPoint + 2)) < 0.0001) Then
                            ReDim Preserve stLine(UBound(stLine) + 1)
                            stLine(i).stPoint.ptX = obj.Coordinates(intPoint + 1)
                            stLine(i).stPoint.ptY = obj.Coordinates(intPoint + 2)
                            stLine(i).enPoint.ptX = obj.Coordinates(0)
                            stLine(i).enPoint.ptY = obj.Coordinates(1)
                            i = i + 1
                            ReDim Preserve stPolyline(UBound(stPolyline) + 2)

                            stPolyline(j).ptX = obj.Coordinates(intPoint + 1)
                            stPolyline(j).ptY = obj.Coordinates(intPoint + 2)
                            stPolyline(j + 1).ptX = obj.Coordinates(0)
                            stPolyline(j + 1).ptY = obj.Coordinates(1)
                            j = j + 2
                            k = k + 1
                        End If
                    End If
                Next
            End If
        Next
        ' Deleting the set frees its name in the drawing's SelectionSets collection.
        SelGet.Delete()
        If lngSelCount = -1 Then
            MessageBox.Show("必要なデータがありません。作業を中止します。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Application.Exit()
            Exit Sub
        End If
        ReDim sArrayD7(k * 8 + 7)

        j = 0
        For i = 0 To k
            sArrayD7(j) = stLine(i).stPoint.ptX.ToString     'ライン始点Ｘ
            sArrayD7(j + 1) = stLine(i).stPoint.ptY.ToString     'ライン始点Ｙ
            sArrayD7(j + 2) = stLine(i).enPoint.ptX.ToString     'ライン終点Ｘ
            sArrayD7(j + 3) = stLine(i).enPoint.ptY.ToString     'ライン終点Ｙ
            j = j + 8
        Next
        j = 0
        For i = 0 To k
            sArrayD7(j + 4) = stPolyline(i * 2).ptX
            sArrayD7(j + 5) = stPolyline(i * 2).ptY
            sArrayD7(j + 6) = stPolyline(i * 2 + 1).ptX
            sArrayD7(j + 7) = stPolyline(i * 2 + 1).ptY
            j = j + 8
        Next
        ' Encoding.Default writes with the system's ANSI code page, the same encoding GetSinboku
        ' reads with.
        System.IO.File.WriteAllLines(sFilePathD7, sArrayD7, System.Text.Encoding.Default)
    End Sub

    ''' <summary>
    ''' Fills stNorth from either a fresh pick or the file, and exits the application when the
    ''' dialog gives neither choice or no valid data is found.
    ''' </summary>
    Public Sub GetSinboku()
        Dim acadApp As AutoCAD.AcadApplication = Nothing
        Dim stPt = New Double(2) {}
        Dim enPt = New Double(2) {}
        Dim frmObj7 As New Form7
        acadApp = GetObject(, "AutoCAD.Application")
        acadApp.Visible = True
        ' Resetting Sinboku before the modal Form4 means a value left from an earlier call cannot
        ' choose a branch; 1 picks points, 2 reloads the file, and anything else quits.
        Sinboku = 0
        Form4.ShowDialog()
        If Sinboku = 1 Then
            frmObj7.Show()
            With acadApp
                ' With errors resumed, a cancelled GetPoint leaves its array at the zeros it was
                ' created with, which the check below catches.
                On Error Resume Next
                stPt = .ActiveDocument.Utility.GetPoint(, "真南側の点を指定: ")
                enPt = .ActiveDocument.Utility.GetPoint(, "真北側の点を指定: ")
            End With
            ' And binds tighter than Or, so the test fails if either point is exactly (0,0); that
            ' is why the origin itself cannot be picked.
            If stPt(0) = 0# And stPt(1) = 0# Or enPt(0) = 0# And enPt(1) = 0# Then
                MessageBox.Show("真北を特定できる線がありません。" & vbCrLf & "また、原点（0,0）は入力できません。" & vbCrLf & "作業を中止します。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Application.Exit()
                Exit Sub
            Else
                '表示するぞビッグニュー！！
                AppActivate(P_id)
                ' The south point becomes the start and the north point the end, so the stored
                ' line points north.
                stNorth.stPoint.ptX = stPt(0)
                stNorth.stPoint.ptY = stPt(1)
                stNorth.enPoint.ptX = enPt(0)
                stNorth.enPoint.ptY = enPt(1)
                MessageBox.Show("真北が入力されました。", "確認")
            End If

            ReDim sArrayD7(3)
            sArrayD7(0) = stNorth.stPoint.ptX.ToString  '真北始点Ｘ
            sArrayD7(1) = stNorth.stPoint.ptY.ToString   '真北始点Ｙ
            sArrayD7(2) = stNorth.enPoint.ptX.ToString  '真北終点Ｘ
            sArrayD7(3) = stNorth.enPoint.ptY.ToString   '真北終点Ｙ
            System.IO.File.WriteAllLines(sFilePathD7, sArrayD7, System.Text.Encoding.Default)
            frmObj7.Close()
        ElseIf Sinboku = 2 Then     '真北を読み込んで終了
            sArrayD7 = System.IO.File.ReadAllLines(sFilePathD7, System.Text.Encoding.Default)
            ' Padding to four entries keeps a short or empty file from throwing; a missing entry
            ' is Nothing, which compares equal to "", so it leads to the error message.
            ReDim Preserve sArrayD7(3)
            If sArrayD7(0) = "" Then
                MessageBox.Show("真北データがありません。作業を中止します。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Application.Exit()
            Else
                ' The strings are converted to Double implicitly, so each line must hold a number
                ' in the current culture's format.
                stNorth.stPoint.ptX = sArrayD7(0)
                stNorth.stPoint.ptY = sArrayD7(1)
                stNorth.enPoint.ptX = sArrayD7(2)
                stNorth.enPoint.ptY = sArrayD7(3)
            End If
        Else
            '中止
            Application.Exit()
        End If
        ' Releases the COM reference to AutoCAD taken by GetObject at the start of this method.
        If Runtime.InteropServices.Marshal.IsComObject(acadApp) Then Runtime.InteropServices.Marshal.ReleaseComObject(acadApp)
    End Sub

End Class
