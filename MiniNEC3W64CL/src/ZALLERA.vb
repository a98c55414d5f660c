''' <summary>
''' Declares the plain data records for an antenna model and its run requests: wires with end points
''' and radius, sources, loads with optional coefficient pairs, ground media, a frequency sweep, and
''' radiation-pattern and near-field requests. It also declares one public Antenna instance and a
''' table of field points. No methods are declared here, so all filling and reading happens
''' elsewhere through the public MyAntenna, NumFPoints and Field variables. Array members are
''' declared without bounds and stay Nothing until ReDim'd.
''' </summary>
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
        ''' <summary>
        ''' This array is unsized until ReDim, and nothing here keeps NoWires or NoSegments in step
        ''' with its length.
        ''' </summary>
        Dim Wires() As Wire
    End Structure
    Structure Source
        Dim WireNo As Integer
        Dim PPosn As Double
        Dim Magn As Double
        Dim Phase As Double
    End Structure
    'Stores information from the FR card
    Structure Frequencies
        Dim StartFrequencyM As Double
        Dim NumFreq As Integer
        Dim DelFreqM As Double
    End Structure
    'Stores a pattern request (RP card)
    Structure RadPattern
        Dim ZeNum As Integer
        Dim AzNum As Integer
        Dim AvgType As Integer
        Dim ZeIni As Double
        Dim AzIni As Double
        Dim ZeInc As Double
        Dim AzInc As Double
    End Structure
    'Stores a near field request (NE and NH cards)
    Structure NearFieldRequest
        Dim Efield As Boolean
        Dim XNum As Integer
        Dim YNum As Integer
        Dim ZNum As Integer
        Dim XIni As Double
        Dim YIni As Double
        Dim ZIni As Double
        Dim XInc As Double
        Dim YInc As Double
        Dim ZInc As Double
    End Structure
    Structure Media
        Dim RDC As Double
        Dim Cond As Double
        Dim NumRad As Integer
        Dim RadRad As Double
        Dim XorR As Double
        Dim Height As Double
    End Structure
    'Stores the environment data (GE, GN and GD cards)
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
        ''' <summary>
        ''' Each entry is a numerator and denominator pair, and the array stays Nothing until it is
        ''' ReDim'd, whatever SOrder holds.
        ''' </summary>
        Dim SCoeffs() As Scoeff
        Dim Comment As String
    End Structure
    Structure Antenna
        Dim NumComments As Integer
        Dim Comments() As String
        Dim Geom As Geometry
        Dim NumSources As Integer
        Dim Sources() As Source
        Dim NumLoads As Integer
        Dim Loads() As Load
        Dim Env As Environment
        Dim Freqs As Frequencies
        Dim NumRP As Integer
        Dim RP() As RadPattern
        Dim NumNF As Integer
        Dim NEH() As NearFieldRequest
        ''' <summary>
        ''' This single value is a separate field from the Freqs sweep settings, so setting one does
        ''' not change the other.
        ''' </summary>
        Dim FrequencyM As Double
    End Structure
    Structure FieldPoint
        Dim Theta As Double
        Dim Phi As Double
        Dim V As Double
        Dim H As Double
        Dim Total As Double
    End Structure

    ''' <summary>
    ''' Antenna is a Structure, so copying MyAntenna copies its scalar fields, but the copy's array
    ''' members still point to the same arrays.
    ''' </summary>
    Public MyAntenna As Antenna
    ''' <summary>
    ''' Field has no bounds until ReDim, so it is Nothing while this count is still 0.
    ''' </summary>
    Public NumFPoints As Integer = 0
    Public Field() As FieldPoint

End Module
