Imports System.Drawing
Imports System.Reflection

Public Class PolarPlotTests
    <Fact>
    Public Sub ScaledPointsFollowTheGrid()
        Dim pp As New NecTie.PolarPlot
        pp.Maxgain = 10
        ' The peak at 90 degrees, 6 dB down at 180, and far below the 60 dB floor at 0.
        pp.LoadPoints(New PointF() {New PointF(10, 90), New PointF(4, 180), New PointF(-100, 0)})
        Using bmp As New Bitmap(440, 440), g As Graphics = Graphics.FromImage(bmp)
            pp.Paintme(g, 0, 0, 440, 440)
        End Using
        Dim pts() As Point = GetType(NecTie.PolarPlot).GetField("MyScaledPoints", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(pp)
        ' A 440 canvas leaves a 400 area centred at (220, 220), so the outer ring has radius 200.
        Assert.Equal(New Point(420, 220), pts(0))
        Assert.Equal(New Point(220, 220 + CInt(200 * 0.89 ^ 3)), pts(1))
        Assert.Equal(New Point(220, 220 - CInt(200 * 0.89 ^ 30)), pts(2))
    End Sub
    <Fact>
    Public Sub SinglePointPaintsWithoutCurve()
        Dim pp As New NecTie.PolarPlot
        ' A one-azimuth pattern gives the zenith-cut plot a single point.
        pp.LoadPoints(New PointF() {New PointF(0, 90)})
        Using bmp As New Bitmap(440, 440), g As Graphics = Graphics.FromImage(bmp)
            pp.Paintme(g, 0, 0, 440, 440)
        End Using
    End Sub
End Class
