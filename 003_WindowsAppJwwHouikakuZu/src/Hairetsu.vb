''' <summary>
''' Data that Form1 computes and TextWork writes: the 17 rows from 8:00 to 16:00 every 30 minutes,
''' the two tables' geometry and the azimuth diagram.
''' </summary>
Public Module Hairetsu

    '直線描画情報に関する構造体
    Public Structure Line
        Public stPoint As Point '始点座標
        Public enPoint As Point '終点座標
    End Structure

    Public Structure Point
        Public ptX As Double 'X座標
        Public ptY As Double 'Y座標
    End Structure

    ''' <summary>
    ''' A table: its ruled lines, the heading positions and the cell positions (row, column), in
    ''' paper mm growing down from y = 0.
    ''' </summary>
    Public Structure Table
        Public Rows() As Line
        Public Columns() As Line
        Public TopMdsPst() As Point
        Public CntnsPst(,) As Point
    End Structure

    Public MyCal As New ClassLibraryThings.Calculation2D

    Public stLine() As Line
    Public stPolyline() As Point

    '条件
    Public siLatitud As Single
    Public sPeriod As String
    Public siSunShdBsLng As Single
    Public siHlPln As Single
    Public siHouikakuZuLng As Single
    Public sTextH As Single
    Public ShdMagFlg As Boolean
    Public SunShdLngFlg As Boolean
    Public ShdAxnAngFlg As Boolean

    '8:00～16:00 の太陽高度・方位角(ラジアン)、影倍率
    Public dSunHght() As Double
    Public dSunAxnAngl() As Double
    Public dShdwMag() As Double
    Public dXmag() As Double
    Public dYmag() As Double
    Public dXmagN() As Double
    Public dYmagN() As Double
    Public siDayShdwTm() As Single
    Public stAxnAngl() As Line

    '表と方位角倍率図
    Public stTableMag As Table
    Public stTableLng As Table
    Public stShdAxnAng(16) As Line

    'JW_CAD の設定
    Public sLayerG As String
    Public sLayerY As String
    Public iLnType As Integer
    Public iTxtType As String
    Public iScale As Double
    Public siTxtTypeW As Single
    Public siTxtTypeH As Single

    Public sFilePathJ As String = "jwc_temp.txt"
    Public sArrayJ() As String
End Module
