Imports Xunit

''' <summary>
''' Checks Calculation2D's plane geometry against small hand-worked cases: segment crossing and
''' intersection, distance and foot of a perpendicular, right-hand offset and normal, arrowhead
''' ends, and angle conversions. Floating results are compared to nine decimals.
''' </summary>
Public Class Calculation2DTests
    Private ReadOnly MyCal As New ClassLibraryThings.Calculation2D

    <Fact>
    Public Sub SegmentsCrossOnlyInsideBoth()
        Assert.True(MyCal.JdgLineIntSec(0, 0, 2, 0, 1, -1, 1, 1))
        ' touching at an end: no crossing for JdgLineIntSec, a meeting for JdgLineIntSec2
        Assert.False(MyCal.JdgLineIntSec(0, 0, 2, 0, 2, 0, 2, 2))
        Assert.True(MyCal.JdgLineIntSec2(0, 0, 2, 0, 2, 0, 2, 2))
        ' parallel, and apart
        Assert.False(MyCal.JdgLineIntSec(0, 0, 2, 0, 0, 1, 2, 1))
        Assert.False(MyCal.JdgLineIntSec2(0, 0, 2, 0, 0, 1, 2, 1))
        Assert.False(MyCal.JdgLineIntSec2(0, 0, 1, 0, 3, -1, 3, 1))
        ' These segments do not meet, yet LineIntSec still returns (3, 0), where the two lines
        ' extended would cross.
        Dim P() As Double = MyCal.LineIntSec(0, 0, 1, 0, 3, -1, 3, 1)
        Assert.Equal(3.0, P(0), 9)
        Assert.Equal(0.0, P(1), 9)
    End Sub

    <Fact>
    Public Sub DistanceBeyondTheEndIsToTheEnd()
        ' (13, 4) lies past the end (10, 0), so the distance is √(3² + 4²) = 5; (5, 4) falls
        ' inside the segment, giving 4.
        Assert.Equal(5.0, MyCal.LineSegDst(13, 4, 0, 0, 10, 0), 9)
        Assert.Equal(4.0, MyCal.LineSegDst(5, 4, 0, 0, 10, 0), 9)
        ' The foot stays on the extended line at (13, 0) rather than stopping at the end.
        Dim Ft = MyCal.NormalPntToSegLineC(13, 4, 0, 0, 10, 0)
        Assert.Equal(13.0, Ft.ptX, 9)
        Assert.Equal(0.0, Ft.ptY, 9)
    End Sub

    <Fact>
    Public Sub ParallelMoveGoesToTheRight()
        ' heading east, the right is south
        Dim M() As Double = MyCal.VecParaMoveRight(0, 0, 10, 0, 2)
        Assert.Equal({0.0, -2.0, 10.0, -2.0}, M)
        Dim N() As Double = MyCal.NormalVectorL(10, 0)
        Assert.Equal(0.0, N(0), 9)
        Assert.Equal(1.0, N(1), 9)
    End Sub

    <Fact>
    Public Sub ArrowHeadEndsAreThirtyDegreesBack()
        ' The arrowhead's wings are 2 long and 30° back from the tip (0, 10): √3 back and 1 to
        ' each side.
        Dim A() As Double = MyCal.MakeArrow30B(0, 0, 0, 10, 2)
        Assert.Equal(0.0, A(0), 9)
        Assert.Equal(10.0, A(1), 9)
        Assert.Equal(10 - Math.Sqrt(3), A(3), 9)
        Assert.Equal(10 - Math.Sqrt(3), A(5), 9)
        Assert.Equal(0.0, A(2) + A(4), 9)
        Assert.Equal(1.0, Math.Abs(A(2)), 9)
    End Sub

    <Fact>
    Public Sub DegreesToDegreesMinutesSeconds()
        ' 0.6895° × 60 = 41.37′, and 0.37 × 60 = 22.2″.
        Dim D() As Double = MyCal.Deg10to6(35.6895)
        Assert.Equal(35.0, D(0))
        Assert.Equal(41.0, D(1))
        Assert.Equal(22.2, D(2), 6)
        Assert.Equal(-31.55, MyCal.RadToDeg(MyCal.GetAsin(Math.Sin(MyCal.DegToRad(-31.55)))), 9)
    End Sub
End Class
