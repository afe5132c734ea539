''' <summary>
''' Plane geometry shared by every part (each holds one instance as MyCal). Angles are in radians
''' unless a name says Deg.
''' </summary>
Public Class Calculation2D

    ''' <summary>
    ''' A point as NormalPntToSegLineC returns it.
    ''' </summary>
    Public Structure Point
        Public ptX As Double
        Public ptY As Double
    End Structure

    Public Function DegToRad(ByVal Deg As Double) As Double
        Return Deg * Math.PI / 180
    End Function

    Public Function RadToDeg(ByVal Rad As Double) As Double
        Return Rad * 180 / Math.PI
    End Function

    ''' <summary>
    ''' Arcsine; a value that rounding has pushed just past ±1 is taken as ±1.
    ''' </summary>
    Public Function GetAsin(ByVal X As Double) As Double
        Return Math.Asin(Math.Max(-1.0, Math.Min(1.0, X)))
    End Function

    ''' <summary>
    ''' Decimal degrees to whole degrees, whole minutes and seconds: 35.6895 gives 35, 41, 22.2.
    ''' </summary>
    Public Function Deg10to6(ByVal Deg As Double) As Double()
        Dim D As Double = Math.Floor(Deg)
        Dim M As Double = Math.Floor((Deg - D) * 60)
        Dim S As Double = ((Deg - D) * 60 - M) * 60
        Return New Double() {D, M, S}
    End Function

    ''' <summary>
    ''' The unit vector of (X, Y); a vector of no length stays (0, 0).
    ''' </summary>
    Public Function VectorToUnit(ByVal X As Double, ByVal Y As Double) As Double()
        Dim Lng As Double = Math.Sqrt(X * X + Y * Y)
        If Lng = 0 Then Return New Double() {0, 0}
        Return New Double() {X / Lng, Y / Lng}
    End Function

    ''' <summary>
    ''' Unit normal on the left of the direction (DX, DY).
    ''' </summary>
    Public Function NormalVectorL(ByVal DX As Double, ByVal DY As Double) As Double()
        Return VectorToUnit(-DY, DX)
    End Function

    ''' <summary>
    ''' Turns (X, Y) by Theta about the origin, counter-clockwise when positive.
    ''' </summary>
    Public Function VctRotationW(ByVal X As Double, ByVal Y As Double, ByVal Theta As Double) As Double()
        Return New Double() {X * Math.Cos(Theta) - Y * Math.Sin(Theta), X * Math.Sin(Theta) + Y * Math.Cos(Theta)}
    End Function

    ''' <summary>
    ''' Arrow head at (X2, Y2) for the line from (X1, Y1): the tip, then the ends of the two sides of
    ''' length Lng that leave the tip at 30 degrees to the line.
    ''' </summary>
    Public Function MakeArrow30B(ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal Lng As Double) As Double()
        Dim Bk() As Double = {0, 0}
        If X1 <> X2 Or Y1 <> Y2 Then Bk = VectorToUnit(X1 - X2, Y1 - Y2)
        Dim L() As Double = VctRotationW(Bk(0) * Lng, Bk(1) * Lng, DegToRad(30))
        Dim R() As Double = VctRotationW(Bk(0) * Lng, Bk(1) * Lng, DegToRad(-30))
        Return New Double() {X2, Y2, X2 + L(0), Y2 + L(1), X2 + R(0), Y2 + R(1)}
    End Function

    ''' <summary>
    ''' Foot of the perpendicular from (PX, PY) on the line through the two points.
    ''' </summary>
    Public Function NormalPntToSegLineC(ByVal PX As Double, ByVal PY As Double, ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double) As Point
        Dim Ft As Point
        Dim L2 As Double = (X2 - X1) ^ 2 + (Y2 - Y1) ^ 2
        Dim T As Double = 0
        If L2 > 0 Then T = ((PX - X1) * (X2 - X1) + (PY - Y1) * (Y2 - Y1)) / L2
        Ft.ptX = X1 + T * (X2 - X1)
        Ft.ptY = Y1 + T * (Y2 - Y1)
        Return Ft
    End Function

    ''' <summary>
    ''' Distance from (PX, PY) to the segment: to the nearer end when the foot falls outside it.
    ''' </summary>
    Public Function LineSegDst(ByVal PX As Double, ByVal PY As Double, ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double) As Double
        Dim L2 As Double = (X2 - X1) ^ 2 + (Y2 - Y1) ^ 2
        Dim T As Double = 0
        If L2 > 0 Then T = Math.Max(0, Math.Min(1, ((PX - X1) * (X2 - X1) + (PY - Y1) * (Y2 - Y1)) / L2))
        Return Math.Sqrt((X1 + T * (X2 - X1) - PX) ^ 2 + (Y1 + T * (Y2 - Y1) - PY) ^ 2)
    End Function

    ''' <summary>
    ''' The segment moved Dst to the right of its direction: start X, start Y, end X, end Y.
    ''' </summary>
    Public Function VecParaMoveRight(ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal Dst As Double) As Double()
        Dim N() As Double = NormalVectorL(X2 - X1, Y2 - Y1)
        Return New Double() {X1 - N(0) * Dst, Y1 - N(1) * Dst, X2 - N(0) * Dst, Y2 - N(1) * Dst}
    End Function

    ''' <summary>
    ''' True when the two segments cross at a point inside both; segments that only touch at an
    ''' end, and parallel ones, do not cross.
    ''' </summary>
    Public Function JdgLineIntSec(ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double,
                                  ByVal X3 As Double, ByVal Y3 As Double, ByVal X4 As Double, ByVal Y4 As Double) As Boolean
        Dim S, T As Double
        If Not CrossParam(X1, Y1, X2, Y2, X3, Y3, X4, Y4, S, T) Then Return False
        Return 0.00000001 < S And S < 0.99999999 And 0.00000001 < T And T < 0.99999999
    End Function

    ''' <summary>
    ''' True when the two segments meet, ends included.
    ''' </summary>
    Public Function JdgLineIntSec2(ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double,
                                   ByVal X3 As Double, ByVal Y3 As Double, ByVal X4 As Double, ByVal Y4 As Double) As Boolean
        Dim S, T As Double
        If Not CrossParam(X1, Y1, X2, Y2, X3, Y3, X4, Y4, S, T) Then Return False
        Return -0.00000001 <= S And S <= 1.00000001 And -0.00000001 <= T And T <= 1.00000001
    End Function

    ''' <summary>
    ''' Crossing point of the two lines; for parallel lines, the end of the first.
    ''' </summary>
    Public Function LineIntSec(ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double,
                               ByVal X3 As Double, ByVal Y3 As Double, ByVal X4 As Double, ByVal Y4 As Double) As Double()
        Dim S, T As Double
        If Not CrossParam(X1, Y1, X2, Y2, X3, Y3, X4, Y4, S, T) Then Return New Double() {X2, Y2}
        Return New Double() {X1 + S * (X2 - X1), Y1 + S * (Y2 - Y1)}
    End Function

    ''' <summary>
    ''' Position of the lines' crossing along each segment (0 at its start, 1 at its end); False
    ''' for a segment of no length or parallel lines.
    ''' </summary>
    Private Function CrossParam(ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double,
                                ByVal X3 As Double, ByVal Y3 As Double, ByVal X4 As Double, ByVal Y4 As Double,
                                ByRef S As Double, ByRef T As Double) As Boolean
        Dim Dv As Double = (X2 - X1) * (Y4 - Y3) - (Y2 - Y1) * (X4 - X3)
        Dim L As Double = Math.Sqrt(((X2 - X1) ^ 2 + (Y2 - Y1) ^ 2) * ((X4 - X3) ^ 2 + (Y4 - Y3) ^ 2))
        If L = 0 OrElse Math.Abs(Dv) <= L * 0.000000000001 Then Return False
        S = ((Y4 - Y3) * (X3 - X1) - (X4 - X3) * (Y3 - Y1)) / Dv
        T = ((Y2 - Y1) * (X3 - X1) - (X2 - X1) * (Y3 - Y1)) / Dv
        Return True
    End Function

End Class
