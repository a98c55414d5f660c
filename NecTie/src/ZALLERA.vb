' Defines the antenna model records (wires, sources, loads, ground media), the rectangle used to
' lay out the polar plots, and module-wide state holding the computed far-field points and the
' angles chosen for display. Field points are reduced by the helper functions, either to their
' distinct angles or to one cut at a fixed zenith or azimuth. updateplot then turns the two cuts
' into point arrays for the two polar plots and passes along the overall maximum. Field, NumPhi,
' NumTheta, currentTheta and currentPhi must be filled before updateplot is called, since it reads
' them all.
Imports System.Numerics
Module ZALLERA

    Structure Scoeff
        Dim Numerator As Double
        Dim Denominator As Double
    End Structure

    Structure Wire
        ' end defs
        Dim Ntag As Integer     ' Tag (wire no)
        Dim Nsegs As Integer    ' No of segments in wire
        Dim X1 As Double        ' wire ends
        Dim Y1 As Double
        Dim Z1 As Double
        Dim X2 As Double
        Dim Y2 As Double
        Dim Z2 As Double
        Dim Rad As Double       ' and radius
    End Structure
    Structure Geometry
        Dim NoWires As Integer
        Dim NoSegments As Integer
        Dim Wires() As Wire
    End Structure
    Structure Source
        Dim WireNo As Integer
        Dim PPosn As Double
        ' Fractional position
        Dim Magn As Double
        ' Magnitude of voltage source
        Dim Phase As Double
        ' Phase of voltage source
    End Structure
    Structure Media
        Dim RDC As Double
        Dim Cond As Double
        Dim NumRad As Integer
        Dim RadRad As Double
        Dim XorR As Double
        Dim Height As Double
    End Structure
    'Stores the environment data (GN and CM cards)
    Structure Environment
        Dim FreeSpaceFlag As Integer
        Dim NumMedia As Integer
        Dim BoundaryType As Integer
        Dim EMedia() As Media
    End Structure
    Structure Load
        Dim WireNo As Integer
        Dim PPosn As Double
        Dim Ltype As Integer
        Dim Resistance As Double
        Dim Reactance As Double
        Dim Inductance As Double
        Dim Capacitance As Double
        Dim SOrder As Integer
        Dim SCoeffs() As Scoeff
        Dim Comment As String
    End Structure
    Structure Antenna
        Dim NumComments As Integer
        Dim Comments() As String
        'Comments
        Dim Geom As Geometry
        Dim NumSources As Integer
        Dim Sources() As Source
        '    'Sources
        Dim NumLoads As Integer
        Dim Loads() As Load
        '    'Loads
        Dim Env As Environment
        '    'Environmental Data
        Dim FrequencyM As Double
        '    'MetricFrequency for radiation problem
    End Structure

    ''' <summary>
    ''' Integer layout box that PolarPlot.Paintme builds from its arguments; sizeme then insets it
    ''' by 20 on each side to get the drawing area.
    ''' </summary>
    Structure myrect
        Dim Top As Integer
        Dim Left As Integer
        Dim Height As Integer
        Dim Width As Integer
    End Structure


    Public OutputToConsole As Boolean = True
    Public ValidAntenna As Boolean = False
    Public MyAntenna As Antenna
    Public LastFile As String = "None"
    Public NumFPoints As Integer = 0
    ''' <summary>
    ''' Exact angles picked for the two cuts; getTPat and getPPat compare them with =, so they
    ''' should be copied from values present in the field data.
    ''' </summary>
    Public currentTheta As Double = 0.0
    Public currentPhi As Double = 0.0
    Public NumPhi As Integer = 0
    Public NumTheta As Integer = 0
    Public Field() As FieldPoint
    Public PatternT() As PolarPoint
    'Pattern as function of theta
    Public PatternP() As PolarPoint
    'Pattern as a function of phi
    Public Const deg2rad = Math.PI / 180
    Public Const Metre2Inch = 39.37
    ''' <summary>
    ''' Total is the only component the pattern and maximum helpers read; V and H are carried but
    ''' unused here.
    ''' </summary>
    Structure FieldPoint
        Dim Theta As Double
        Dim Phi As Double
        Dim V As Double
        Dim H As Double
        Dim Total As Double
    End Structure

    'structure for polar points (used in saving and plotting)

    Structure PolarPoint
        Dim Angle As Double
        Dim Magnitude As Double
    End Structure
    ''' <summary>
    ''' Returns the highest SOrder among the loads, or 0 for an empty array or when every order is
    ''' zero or negative.
    ''' </summary>
    Public Function maxsorder(ByVal loadsin() As Load) As Integer
        Dim msout As Integer
        Dim ldout As Load
        msout = 0
        For Each ldout In loadsin
            If ldout.SOrder > msout Then msout = ldout.SOrder
        Next
        Return msout
    End Function
    ''' <summary>
    ''' Linear scan with a -1000 sentinel and a strict &gt; test, so ties keep the earliest point;
    ''' for Totals {-5, 2, 2} index 1 is returned. If no Total exceeds -1000, a default point with
    ''' Total -1000 and zero angles is returned.
    ''' </summary>
    Public Function getmax(ByVal fld() As FieldPoint) As FieldPoint
        Dim gm As FieldPoint
        Dim mx As Double
        Dim pntm As Integer
        Dim i As Integer
        mx = -1000
        pntm = -1
        For i = 0 To UBound(fld)
            If fld(i).Total > mx Then
                mx = fld(i).Total
                pntm = i
            End If
        Next
        If (pntm) <> -1 Then
            gm = fld(pntm)
        Else
            gm = New FieldPoint
            gm.Total = -1000
        End If
        Return gm
    End Function
    ''' <summary>
    ''' Distinct keeps first-seen order, so Theta values {0, 0, 10, 10} yield {0, 10}.
    ''' </summary>
    Public Function getTvals(ByVal fld() As FieldPoint) As Double()
        Dim i As Integer = 0
        Dim Tvals(UBound(fld)) As Double
        For i = 0 To UBound(fld)
            Tvals(i) = fld(i).Theta
        Next
        Return Tvals.Distinct.ToArray
    End Function
    Public Function getPvals(ByVal fld() As FieldPoint) As Double()
        Dim i As Integer = 0
        Dim Pvals(UBound(fld)) As Double
        For i = 0 To UBound(fld)
            Pvals(i) = fld(i).Phi
        Next
        Return Pvals.Distinct.ToArray
    End Function
    ''' <summary>
    ''' PatOut starts with one default element, so a Tval with no exact match returns a single point
    ''' of angle 0 and magnitude 0 rather than an empty array.
    ''' </summary>
    Public Function getTPat(ByVal fld() As FieldPoint, ByVal Tval As Double) As PolarPoint()
        'builds the pattern as a function of Phi with theta fixed at Tval
        Dim PatOut(0) As PolarPoint
        Dim i, ipnt As Integer

        ipnt = 0
        For i = 0 To UBound(fld)
            If fld(i).Theta = Tval Then
                ' Grows the array by one element per match; Preserve keeps the points already
                ' gathered.
                ReDim Preserve PatOut(ipnt)
                PatOut(ipnt).Angle = fld(i).Phi
                PatOut(ipnt).Magnitude = fld(i).Total
                ipnt = ipnt + 1
            End If
        Next

        Return PatOut
    End Function
    Public Function getPPat(ByVal fld() As FieldPoint, ByVal Pval As Double) As PolarPoint()
        'builds the pattern as a function of theta with Phi fixed at Pval
        Dim PatOut(0) As PolarPoint
        Dim i, ipnt As Integer

        ipnt = 0
        For i = 0 To UBound(fld)
            If fld(i).Phi = Pval Then
                ReDim Preserve PatOut(ipnt)
                PatOut(ipnt).Angle = fld(i).Theta
                PatOut(ipnt).Magnitude = fld(i).Total
                ipnt = ipnt + 1
            End If
        Next

        Return PatOut
    End Function
    ''' <summary>
    ''' Each cut goes to the plot named for the angle that varies: the fixed-theta cut (varying phi)
    ''' feeds PPlot1 and the fixed-phi cut feeds PPlot2.
    ''' </summary>
    Public Sub updateplot(fld() As FieldPoint)
        Dim pmax As FieldPoint
        Dim i As Integer
        PatternP = getPPat(fld, currentPhi)
        PatternT = getTPat(fld, currentTheta)
        Dim P1(1) As System.Drawing.PointF
        genplot.PPlot1.Text = "Gain Vs Azimuth @ Zenith =" & currentTheta.ToString("##0.0 Degs")
        genplot.PPlot2.Text = "Gain Vs Zenith  @ Azimuth =" & currentPhi.ToString("##0.0 Degs")
        If numphi > 0 Then
            ' Copies the first NumPhi entries of PatternT, so the fixed-theta cut must hold at
            ' least NumPhi points.
            ReDim P1(numphi - 1)
            For i = 0 To numphi - 1
                ' Angle goes into Y and magnitude into X, the order in which LoadPoints receives
                ' them.
                P1(i).Y = PatternT(i).Angle
                P1(i).X = PatternT(i).Magnitude
            Next
            genplot.PPlot1.LoadPoints(P1)
        End If
        If numTheta > 0 Then
            ReDim P1(numTheta - 1)
            For i = 0 To numTheta - 1
                P1(i).Y = PatternP(i).Angle
                P1(i).X = PatternP(i).Magnitude
            Next
            genplot.PPlot2.LoadPoints(P1)
        End If

        genplot.Heading = MyYagi.Title & " Pattern"
        ' The maximum is taken over every field point, not only the two displayed cuts.
        pmax = getmax(fld)
        genplot.MaxGain = pmax.Total
        genplot.MGTheta = pmax.Theta
        genplot.MGPhi = pmax.Phi
        genplot.Refresh()
    End Sub

End Module
