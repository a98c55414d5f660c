Partial Public Class PolarPlot
    ''' <summary>
    ''' Keeps the points to plot: X is the gain in dB and Y the angle in degrees.
    ''' </summary>
    Public Sub LoadPoints(ByVal points() As PointF)
        MyRawPoints = points
        GotPoints = True
    End Sub
    ''' <summary>
    ''' Places each raw point by the same rules as the rings and radial lines of Mydogrid.
    ''' </summary>
    Private Sub scalepoints()
        Dim s, r, radius As Single
        Dim i As Integer
        radius = CSng(myarea.Width / 2)
        ReDim MyScaledPoints(UBound(MyRawPoints))
        For i = 0 To UBound(MyRawPoints)
            'dB below the maximum, held at the floor
            s = CSng(Maxgain - MyRawPoints(i).X)
            If s > SLFloor Then s = SLFloor
            If GraphStyleOpt = 0 Then
                r = CSng(0.89 ^ (s / 2) * radius)
            Else
                r = CSng((SLFloor - s) / SLFloor) * radius
            End If
            MyScaledPoints(i).Y = CInt(CentreY - r * Math.Cos(Math.PI * MyRawPoints(i).Y / 180))
            MyScaledPoints(i).X = CInt(CentreX + r * Math.Sin(Math.PI * MyRawPoints(i).Y / 180))
        Next
    End Sub
End Class
