''' <summary>
''' Data shared by the forms, ModelWork, TextWork and PictureBoxDraw of this part. Coordinates are
''' real mm, heights dHght metres above ground.
''' </summary>
Public Module Hairetsu

    '直線描画情報に関する構造体
    Public Structure Line
        Public stPoint As Point '始点座標
        Public enPoint As Point '終点座標
    End Structure

    ''' <summary>
    ''' Inside this part, Point means this structure with Double fields, not System.Drawing.Point.
    ''' </summary>
    Public Structure Point
        Public ptX As Double 'X座標
        Public ptY As Double 'Y座標
    End Structure

    Public MyCal As New ClassLibraryThings.Calculation2D

    '敷地・建物の線分
    Public stLine() As Line
    Public stPolyline() As Point
    '真北線（AutoCAD から / JW_CAD の hp 行から）、用途境界線、原点
    Public stNorthACAD As Line
    Public stTrNnth As Line
    Public stYoutoBrdr As Line
    Public stOrgnPnt As Point
    '指定点とその日影時間
    Public JdgPnt() As Point
    Public SiteiJkn() As Double
    'ボリューム：行がボリューム、列がポイント
    Public stVolPnt(,) As Point
    Public dHght(,) As Double
    Public iClsdVol() As Integer
    Public stCnfrmPnt(,) As Point
    Public iEdtVolNm As Integer
    Public iEdtPntSm As Integer
    Public ErrMsg As Integer
    '出力する線（ModelWork が作り TextWork が書く）
    Public lnLst() As Line

    '作図の種類と設定
    Public bSiteiJikan As Boolean
    Public bJikanHikage As Boolean
    Public bTouJikan As Boolean
    Public DrawMode As Integer
    '緯度(°)、測定面の高さ(m)、時期、開始・終了時刻(真太陽時)
    Public siLatitud As Single = 35
    Public siHlPln As Single = 0
    Public sPeriod As String = "冬至"
    Public iStrtTm As Integer = 8
    Public iEndTm As Integer = 16
    '等時間図の等時間線(時間)
    Public siTouJikan() As Single = {2, 3, 4, 5}

    'JW_CAD の設定（読込値と出力用の変更値）
    Public bLnTypeEach As Boolean
    Public iLnTypeEach(8) As Integer
    Public iLnType As Integer
    Public iTxtType As Integer
    Public iCngLnType As Integer
    Public iCngTxtType As Integer
    Public sLayerG As String
    Public sLayerY As String
    Public sCngLayerG As String
    Public sCngLayerY As String
    Public iScale As Double
    Public siTxtTypeW As Single
    Public siTxtTypeH As Single

    ''' <summary>
    ''' AppData paths as 001 uses them (DnACADPath sets the DATA ones again from the host's folder);
    ''' the JW_CAD exchange file is jwc_temp.txt in the current folder.
    ''' </summary>
    Public sFilePathD As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Things\Hikage\DATA.ini"
    Public sFilePathD2 As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Things\Hikage\DATA2.ini"
    Public sFilePathD3 As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Things\Hikage\DATA3.ini"
    Public sFilePathD4 As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Things\Hikage\DATA4.ini"
    Public sFilePathD5 As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Things\Hikage\DATA5.ini"
    Public sFilePathD6 As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Things\Hikage\DATA6.ini"
    Public sArrayD() As String
    Public sArrayD2() As String
    Public sArrayD4() As String
    Public sArrayD5() As String

    Public sFilePathL As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Things\Hikage\LicenseKey.ini"
    Public sFilePathF As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Things\Hikage\Frequency.ini"
    Public sFilePathI As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Things\Hikage\Initialize.ini"
    Public sArrayL() As String
    Public sArrayF() As String
    Public sArrayI() As String

    Public sFilePathJ As String = "jwc_temp.txt"
    Public sFilePathJ2 As String = "jwc_temp.txt"
    Public sFilePathJ3 As String = "jwc_temp.txt"
    Public sArrayJ() As String

    'ModelWork が TextWork に渡す値
    ''' <summary>
    ''' One value per line of lnLst: the hour of the time-shadow diagram (8 for 8時) or the hours of
    ''' the equal-time contour it belongs to.
    ''' </summary>
    Public siLnJikan() As Single
    '図のラベル（"8時"、"2時間" など）とその位置(mm)
    Public sLblTxt() As String
    Public stLblPnt() As Point
End Module
