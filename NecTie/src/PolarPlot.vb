Partial Public Class PolarPlot


    'value used to set the length of the "major" divisions on the gain axis
    Private majRdiv As Single = 6
    'value used to set the  "major" divisions on the Angle Axis
    Private majTdiv As Single = 12
    'value used to hold the maximum gain (used with line chart)
    Private mymaxgain As Double = 0.0
    Private mymgtheta As Double = 0.0
    Private mymgphi As Double = 0.0
    'The Following variables are generated in the sizeme function
    Private CentreX As Single = 0
    Private CentreY As Single = 0
    'Paint options
    Private GraphStyleOpt As Integer = 0   '=1 for Linear directivty plot
    Private Graph3dB As Boolean = True
    Private SLFloor As Integer = 60 'noise floor for plots
    'Data Points for line plot - scale to match current minima and maxima
    Private MyScaledPoints() As Point
    Private MyRawPoints() As PointF
    'defines the area to effectively plot in (the actual area will be defined within the canvas)
    Private myarea As myrect
    Private mylabel As String = "  "
    Private P As New Pen(Color.LimeGreen, 1)
    Private MyPlotColour As Color = Color.Black
    Private GotPoints As Boolean = False
    Public Property Text() As String
        Get
            Return mylabel
        End Get
        Set(ByVal value As String)
            mylabel = value
        End Set
    End Property
    Public Property PlotColour() As Color
        Get
            Return MyPlotColour
        End Get
        Set(ByVal value As Color)
            MyPlotColour = value
            ' A new pen is built here because the curve is drawn with P; its width stays at 1.
            P = New Pen(MyPlotColour, 1)
        End Set
    End Property
    'Returns the maximum No of Radial Major divisions (default is 6)
    Public Property MajorDivRadial() As Single
        Get
            Return majRdiv
        End Get
        Set(ByVal value As Single)
            ' Values of 1 or less become 1, so the ring step SLFloor / majRdiv stays finite and
            ' positive; fractional values are kept.
            If value > 1 Then
                majRdiv = value
            Else
                majRdiv = 1
            End If
        End Set
    End Property
    'Returns the maximum No of Angular Major divisions (default is 12)
    Public Property MajorDivTheta() As Single
        Get
            Return majTdiv
        End Get
        Set(ByVal value As Single)
            ' Also held at 1 or more; the spacing of radial lines and angle labels is 180 /
            ' majTdiv degrees, so 12 gives 15.
            If value > 1 Then
                majTdiv = value
            Else
                majTdiv = 1
            End If
        End Set
    End Property
    Public Property Maxgain() As Double
        Get
            Return mymaxgain
        End Get
        Set(ByVal gainin As Double)
            mymaxgain = gainin
        End Set
    End Property
    Public Property MGTheta() As Double
        Get
            Return mymgtheta
        End Get
        Set(ByVal valin As Double)
            mymgtheta = valin
        End Set
    End Property
    Public Property MGPhi() As Double
        Get
            Return mymgphi
        End Get
        Set(ByVal Valin As Double)
            mymgphi = Valin
        End Set
    End Property
    'defines area of chart to plot to...
    Private Sub sizeme(ByVal canvas As myrect)
        'offset the area we actually draw
        myarea.Top = canvas.Top + 20
        ' A 20 pixel margin on each side: a 440 by 440 canvas leaves a 400 by 400 area centred 220
        ' pixels in from the top and left.
        myarea.Left = canvas.Left + 20
        myarea.Height = canvas.Height - 40
        myarea.Width = canvas.Width - 40

        'define the size and location of the plot area
        CentreY = myarea.Top + CSng(myarea.Height / 2)
        CentreX = myarea.Left + CSng(myarea.Width / 2)

    End Sub
    Public Sub Paintme(ByVal g As Graphics, ByVal topin As Integer, ByVal leftin As Integer, ByVal heightin As Integer, ByVal Widthin As Integer)
        Dim mfont As New Font("Arial", 12)
        Dim mycvas As myrect
        Dim mylabelsize As New SizeF(0, 0)
        mycvas.Top = topin
        mycvas.Left = leftin
        mycvas.Height = heightin
        mycvas.Width = Widthin

        ' This must run first, since the grid, curve and labels all read CentreX, CentreY and
        ' myarea.
        sizeme(mycvas)

        ' Grid first, so the curve and labels are painted over it.
        Mydogrid(g)

        'only plot the line when two or more points have been assigned (DrawCurve needs two)
        If GotPoints AndAlso UBound(MyRawPoints) > 0 Then
            'scale the data points
            scalepoints()
            ' Points are rescaled on every paint so the curve follows the current plot size.
            g.DrawCurve(P, MyScaledPoints)
        End If

        Gain_Paint(g)
        Angle_Paint(g)

        mylabelsize = g.MeasureString(mylabel, mfont)
        'Draw label at top of the plot
        g.DrawString(mylabel, mfont, Brushes.Black, CentreX - mylabelsize.Width / 2, myarea.Top - 35)
        mfont.Dispose()

    End Sub
    ''' <summary>
    ''' Angle 0 is at the top and angles run clockwise, because y subtracts the cosine and x adds
    ''' the sine.
    ''' </summary>
    Private Sub Mydogrid(ByVal g As Graphics)
        Dim gridcol As New Pen(Color.LightSkyBlue, 1)
        Dim d3db As New Pen(Color.LightSlateGray, 1)
        d3db.DashStyle = Drawing2D.DashStyle.Dot
        Dim shift As Single  'shift along x axis
        Dim Radrad As Single  'radial to current step
        Dim npy, npx, cpy, cpx As Integer    'hold new and current x and y coordinates in plotting cylinders
        Dim RDiv, TDiv As Single
        Dim radius As Single
        'radius of circle

        'calculate the No of rings to draw (excluding 3dB)
        'same no of rings for linear and dB as for linear 
        'my max at 60 divisions devide into no of rings...
        'note the default of 60 is passed in as the variable SLFloor which i have replaced 60 with)
        RDiv = SLFloor / majRdiv

        'calculate the No of Radial lines to draw
        TDiv = 180 / majTdiv

        'radius at endpoint of plot
        radius = CSng(myarea.Width / 2)

        ' The ring step is SLFloor / majRdiv; the defaults give 60 / 6 = 10, so rings sit at 0, 10
        ' and so on up to 60, seven in all.
        For shift = 0 To SLFloor Step RDiv

            'DB VALUES ALWAYS IS POSITIVE
            'calculate the radius of the ring
            If GraphStyleOpt = 0 Then
                ' Ring radius falls as 0.89 ^ (shift / 2); shift 10 gives 0.89 ^ 5, about 0.56 of
                ' the outer radius, and shift 0 is the outer edge.
                Radrad = CSng(0.89 ^ (shift / 2) * radius)    '0.89 =-1db
            Else
                ' Linear style shrinks the radius evenly: shift 30 with the floor at 60 gives half
                ' the outer radius, and the floor itself maps to the centre.
                Radrad = CSng((SLFloor - shift) / SLFloor) * radius
            End If
            'draw the circle
            g.DrawEllipse(gridcol, New Rectangle(CInt(CentreX - Radrad), CInt(CentreY - Radrad), CInt(2 * Radrad), CInt(2 * Radrad)))

        Next
        'display the -3dB point
        If Graph3dB = True Then
            If GraphStyleOpt = 0 Then
                ' Same rule as the rings with shift 3: 0.89 ^ 1.5 is about 0.84 of the outer
                ' radius, and linear gives 57 / 60 = 0.95.
                Radrad = CSng(0.89 ^ 1.5 * radius)
            Else
                Radrad = CSng((SLFloor - 3) / SLFloor) * radius
            End If
            'draw the circle  (identified by string passed to function)
            g.DrawEllipse(d3db, New Rectangle(CInt(CentreX - Radrad), CInt(CentreY - Radrad), CInt(2 * Radrad), CInt(2 * Radrad)))

        End If

        'Calsulate points to draw the actual lines
        'the grid lines

        For shift = 0 To 360 - TDiv Step TDiv
            'calculate the radius
            If GraphStyleOpt = 0 Then
                ' Radial lines start at the -40 ring rather than at the centre: 0.89 ^ 20 is about
                ' 0.097 of the radius, and linear gives 20 / 60. The default step of 180 / 12 = 15
                ' degrees gives 24 lines, 0 to 345, since 360 would lie on 0.
                Radrad = CSng(0.89 ^ 20 * radius)
            Else
                Radrad = CSng((SLFloor - 40) / SLFloor) * radius
            End If

            'calculate current COORDINATES
            cpy = CInt(CentreY - Radrad * Math.Cos(Math.PI * shift / 180))
            cpx = CInt(CentreX + Radrad * Math.Sin(Math.PI * shift / 180))

            'calculate the outer point
            npy = CInt(CentreY - radius * Math.Cos(Math.PI * shift / 180))
            npx = CInt(CentreX + radius * Math.Sin(Math.PI * shift / 180))

            'draw the damn line
            g.DrawLine(gridcol, cpx, cpy, npx, npy)

        Next
        gridcol.Dispose()
        d3db.Dispose()


    End Sub
    ''' <summary>
    ''' Labels the rings along the left horizontal radius, only from 0 down to -40, matching where
    ''' the radial lines start.
    ''' </summary>
    Private Sub Gain_Paint(ByVal g As Graphics)
        Dim mfont As New Font("Arial", 8)
        Dim mystring, currtext As String
        Dim myrad As Single
        Dim mySize As New SizeF(0, 0)
        Dim radius As Single  'final radius of my disk
        Dim tval As Single, tvalinc As Single

        'standard format to show start and end points
        mystring = "#0"

        'number of divisions on radial (i.e. -3dB)

        tvalinc = SLFloor / majRdiv

        'radius of the plot
        radius = CSng(myarea.Width / 2)

        ' With the defaults the step is 10, giving labels -0, -10, -20, -30 and -40; tval 0 is
        ' written as "-0".
        For tval = 0 To 40 Step tvalinc

            'calculate the height
            If GraphStyleOpt = 0 Then
                myrad = CSng(0.89 ^ (tval / 2) * radius)
            Else
                myrad = CSng((SLFloor - tval) / SLFloor) * radius

            End If

            'build the string
            currtext = "-" & tval.ToString(mystring)

            mySize = g.MeasureString(currtext, mfont)

            ' Each label is centred on its ring's left crossing point, CentreX - myrad, with its
            ' top edge on the centre line.
            g.DrawString(currtext, mfont, Brushes.Black, CentreX - myrad - mySize.Width / 2, CentreY)

        Next
        mfont.Dispose()

    End Sub
    ''' <summary>
    ''' Writes angle labels 10 pixels outside the outer ring, one per radial line, clockwise from 0
    ''' at the top.
    ''' </summary>
    Private Sub Angle_Paint(ByVal g As Graphics)
        Dim mfont As New Font("Arial", 8)
        Dim mystring As String
        Dim mySize As New SizeF(0, 0)
        Dim BigR As Single  'final radius of my disk at which the value will be displayed
        Dim mypy As Integer, mypx As Integer
        Dim myr As Single, i As Single

        'radius to display
        BigR = CSng(myarea.Width / 2) + 10

        'number of angular (major) divisions 
        ' (excluding 360 description to allow space -minus one)
        myr = 180 / majTdiv


        'angle is a CSng...
        For i = 0 To 360 - myr Step myr

            'calculate the current point
            mypy = CInt(CentreY - BigR * Math.Cos(Math.PI * i / 180))
            mypx = CInt(CentreX + BigR * Math.Sin(Math.PI * i / 180))

            ' Angles are shown without decimals.
            mystring = Format(i, "##0")

            'calculate the displayed size of the text
            mySize = g.MeasureString(mystring, mfont)

            'display the string with appropriate offset to centre the label and draw direct on form
            g.DrawString(mystring, mfont, Brushes.Black, CSng(CInt(mypx - mySize.Width / 2)), CSng(CInt(mypy - mySize.Height / 2)))

        Next
        mfont.Dispose()

    End Sub
End Class
