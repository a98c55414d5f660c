Public Class NECViewer

    ''' <summary>
    ''' Isometric view of the wires: x runs down to the right, y down to the left and z up.
    ''' Sources are marked with a red dot.
    ''' </summary>
    Private Sub PlotArea_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PlotArea.Paint
        Dim g As Graphics = e.Graphics
        Dim u1, v1, u2, v2, umin, umax, vmin, vmax, sc, f As Double
        Dim i As Integer
        If MyAntenna.Geom.NoWires = 0 Then Exit Sub
        umin = 1.0E+30 : vmin = 1.0E+30 : umax = -1.0E+30 : vmax = -1.0E+30
        For i = 0 To MyAntenna.Geom.NoWires - 1
            With MyAntenna.Geom.Wires(i)
                project(.X1, .Y1, .Z1, u1, v1)
                project(.X2, .Y2, .Z2, u2, v2)
            End With
            umin = Math.Min(umin, Math.Min(u1, u2)) : umax = Math.Max(umax, Math.Max(u1, u2))
            vmin = Math.Min(vmin, Math.Min(v1, v2)) : vmax = Math.Max(vmax, Math.Max(v1, v2))
        Next
        ' Largest scale that fits both extents inside a 20 pixel margin; a flat extent does not limit it.
        sc = Math.Min((PlotArea.Width - 40) / Math.Max(umax - umin, 1.0E-30), (PlotArea.Height - 40) / Math.Max(vmax - vmin, 1.0E-30))
        ' Screen centre is the middle of the panel, so the antenna is centred both ways.
        g.TranslateTransform(PlotArea.Width / 2, PlotArea.Height / 2)
        For i = 0 To MyAntenna.Geom.NoWires - 1
            With MyAntenna.Geom.Wires(i)
                project(.X1, .Y1, .Z1, u1, v1)
                project(.X2, .Y2, .Z2, u2, v2)
            End With
            g.DrawLine(Pens.Black, CSng((u1 - (umin + umax) / 2) * sc), CSng(((vmin + vmax) / 2 - v1) * sc), _
                CSng((u2 - (umin + umax) / 2) * sc), CSng(((vmin + vmax) / 2 - v2) * sc))
        Next
        For i = 0 To MyAntenna.NumSources - 1
            ' WireNo counts from 1 and PPosn is the percentage along the wire from end 1.
            f = MyAntenna.Sources(i).PPosn / 100
            With MyAntenna.Geom.Wires(MyAntenna.Sources(i).WireNo - 1)
                project(.X1 + f * (.X2 - .X1), .Y1 + f * (.Y2 - .Y1), .Z1 + f * (.Z2 - .Z1), u1, v1)
            End With
            g.FillEllipse(Brushes.Red, CSng((u1 - (umin + umax) / 2) * sc - 4), CSng(((vmin + vmax) / 2 - v1) * sc - 4), 8, 8)
        Next
    End Sub

    Private Sub project(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByRef u As Double, ByRef v As Double)
        u = (x - y) * Math.Cos(Math.PI / 6)
        v = z - (x + y) * Math.Sin(Math.PI / 6)
    End Sub

    Private Sub PlotArea_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlotArea.Resize
        PlotArea.Invalidate()
    End Sub

End Class
