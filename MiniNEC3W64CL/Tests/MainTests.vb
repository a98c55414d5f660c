Imports System.IO
Imports System.Text.RegularExpressions

' The program keeps its antenna in module globals: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class MainTests
    ''' <summary>
    ''' A 0.5 m dipole of ten segments, fed on segment 5; with no FR card Main runs it at 299.792458
    ''' MHz, a 1 m wavelength, so it is a half-wave dipole.
    ''' </summary>
    Private Const DIPOLE As String = "CM dipole" & vbLf & "GW 1 10 0 0 -0.25 0 0 0.25 0.001" & vbLf & "EX 0 1 5 0 1 0" & vbLf

    ' Runs Main on a deck and returns its exit code, standard output and standard error.
    Private Function Run(ByVal deck As String, ByRef outp As String, ByRef errp As String) As Integer
        Dim fn As String = Path.GetTempFileName()
        File.WriteAllText(fn, deck)
        Dim ow As New StringWriter, ew As New StringWriter
        Dim oldo = Console.Out, olde = Console.Error
        Console.SetOut(ow) : Console.SetError(ew)
        Try
            ' Restoring the console and deleting the deck sit in Finally, so a failing Main cannot
            ' leave later tests writing into these StringWriters.
            Return CLmain.Main({fn})
        Finally
            Console.SetOut(oldo) : Console.SetError(olde)
            outp = ow.ToString : errp = ew.ToString
            File.Delete(fn)
        End Try
    End Function

    Private Function Run(ByVal deck As String) As String
        Dim o As String = "", e As String = ""
        Assert.Equal(0, Run(deck, o, e))
        Return o
    End Function

    ' The impedances of the source data, in order.
    Private Function Imps(ByVal o As String) As List(Of Numerics.Complex)
        ' Reads the IMPEDANCE lines that DoCurrents prints for each source, in exponent format, as
        ' complex numbers.
        Return Regex.Matches(o, "IMPEDANCE = \(\s*(\S+) ,\s*(\S+)J\)").Cast(Of Match).
            Select(Function(m) New Numerics.Complex(Double.Parse(m.Groups(1).Value), Double.Parse(m.Groups(2).Value))).ToList
    End Function

    ' Total gain of the pattern row at zenith TH, azimuth PH.
    Private Function Gain(ByVal o As String, ByVal th As Double, ByVal ph As Double) As Double
        ' Multiline lets ^ and $ anchor each row, and \s*$ also takes up a carriage return; the
        ' fifth column of a row is the total gain.
        Dim m = Regex.Match(o, "^\s*" & th.ToString("0.0") & "\s+" & ph.ToString("0.0") & "\s+\S+\s+\S+\s+(\S+)\s*$", RegexOptions.Multiline)
        Assert.True(m.Success)
        Return Double.Parse(m.Groups(1).Value)
    End Function

    <Fact>
    Public Sub DipoleImpedanceAndPattern()
        ' RP asks for 19 zenith angles, 0 to 180 in 10-degree steps, at azimuth 0, in free space.
        Dim o = Run(DIPOLE & "FR 0 1 0 0 299.792458 0" & vbLf & "RP 0 19 1 1000 0 0 10 0" & vbLf & "EN" & vbLf)
        Dim z = Imps(o).Single
        Assert.InRange(z.Real, 75, 92)
        Assert.InRange(z.Imaginary, 35, 60)
        Assert.Matches("MAXIMUM GAIN = 2\.[0-2]\d DBI AT ZENITH 90\.0", o)
        ' Gain falls from broadside toward the wire's axis.
        Assert.True(Gain(o, 90, 0) > Gain(o, 40, 0) AndAlso Gain(o, 40, 0) > Gain(o, 10, 0))
    End Sub

    <Fact>
    Public Sub SweepAverageAndNearFields()
        ' FR sweeps 290, 295 and 300 MHz; the first NE asks for five points up the z axis, 0.5 to
        ' 0.9 m, and the NE and NH cards after it each ask for one point at x = 10 m.
        Dim o = Run(DIPOLE & "FR 0 3 0 0 290 5" & vbLf & "RP 0 19 4 1001 0 0 10 90" & vbLf &
                    "NE 0 1 1 5 0 0 0.5 0 0 0.1" & vbLf & "NE 0 1 1 1 10 0 0 0 0 0" & vbLf & "NH 0 1 1 1 10 0 0 0 0 0" & vbLf)
        Assert.Equal({"290.0000", "295.0000", "300.0000"}, Regex.Matches(o, "FREQUENCY \(MHZ\) = (\S+)").Cast(Of Match).Select(Function(m) m.Groups(1).Value))
        Dim z = Imps(o)
        ' Reactance rises with frequency through resonance.
        Assert.True(z(0).Imaginary < z(1).Imaginary AndAlso z(1).Imaginary < z(2).Imaginary)
        ' lossless in free space: the average over the whole sphere is about 1
        Dim avg = Regex.Matches(o, "AVERAGE GAIN = (\S+)").Cast(Of Match).Select(Function(m) Double.Parse(m.Groups(1).Value)).ToList
        ' One average per frequency of the sweep.
        Assert.Equal(3, avg.Count)
        Assert.InRange(avg(0), 0.95, 1.05)
        ' Cut at NEAR MAGNETIC so that only the electric rows of the first frequency are counted.
        Dim ne = o.Substring(o.IndexOf("NEAR ELECTRIC"))
        Assert.Equal(5, Regex.Matches(ne.Substring(0, ne.IndexOf("NEAR MAGNETIC")), "^\s+0\.0000\s+0\.0000\s+0\.[5-9]000 ", RegexOptions.Multiline).Count)
        ' ten wavelengths out the fields are a plane wave: E along z, H along y, E = eta H
        Dim fz = Regex.Matches(o, "^\s+10\.0000\s+0\.0000\s+0\.0000\s+(\S+)\s+\S+\s+(\S+)\s+\S+\s+(\S+)\s+\S+\s+(\S+)", RegexOptions.Multiline)
        ' The first two matches are that point's NE and NH rows at 290 MHz; groups 1 to 4 are the
        ' x, y and z magnitudes and the total.
        Dim e = fz(0).Groups, h = fz(1).Groups
        Assert.True(Double.Parse(e(3).Value) > 1000 * Double.Parse(e(1).Value))
        Assert.True(Double.Parse(h(2).Value) > 1000 * Double.Parse(h(3).Value))
        ' The ratio brackets ETA, 376.73 ohm.
        Assert.InRange(Double.Parse(e(4).Value) / Double.Parse(h(4).Value), 373, 380)
    End Sub

    <Fact>
    Public Sub AverageAloneWithRP1002()
        ' With no FR card the default frequency prints as 299.792458 through the "0.0000##"
        ' format.
        Dim o = Run(DIPOLE & "RP 0 19 1 1002 0 0 10 0" & vbLf)
        Assert.Contains("FREQUENCY (MHZ) = 299.792458 ", o)
        Assert.Contains("AVERAGE GAIN", o)
        Assert.DoesNotMatch("^\s+90\.0\s+0\.0\s", o.Replace(vbCr, ""))
    End Sub

    <Fact>
    Public Sub GroundsChangeImpedanceAndPattern()
        Dim mono = "GW 1 5 0 0 0 0 0 0.25 0.001" & vbLf & "EX 0 1 1 0 1 0" & vbLf & "RP 0 10 1 1000 0 0 10 0" & vbLf
        Dim free = Imps(Run(DIPOLE)).Single
        ' GN 1 is perfect ground; the monopole is a quarter wave, fed at its base.
        Dim pg = Run(mono & "GN 1" & vbLf)
        Dim z = Imps(pg).Single
        ' With its image the monopole acts as half a dipole, so it is expected to have about half
        ' the dipole's impedance.
        Assert.InRange(z.Real, free.Real * 0.45, free.Real * 0.55)
        Assert.InRange(z.Imaginary, free.Imaginary * 0.4, free.Imaginary * 0.6)
        ' Power goes into half the sphere only, so the gain is about 3 dB above the dipole's 2.15
        ' dBi.
        Assert.InRange(Gain(pg, 90, 0), 4.9, 5.3)
        Dim fg = Run(mono & "GN 0 0 0 0 13 0.005" & vbLf)
        ' A finite ground of permittivity 13 and conductivity 0.005 S/m loses more than 3 dB near
        ' the horizon.
        Assert.True(Gain(fg, 80, 0) < Gain(pg, 80, 0) - 3)
        Assert.True(Gain(Run(mono & "GN 0 0 0 0 13 0.005" & vbLf & "GD 0 0 0 0 5 0.001 0.1" & vbLf), 80, 0) <> Gain(fg, 80, 0))
        ' radials under the monopole bring the finite ground nearer to perfect
        Assert.True(Gain(Run(mono & "GN 0 60 0 0 13 0.005 10 0.001" & vbLf), 80, 0) > Gain(fg, 80, 0))
    End Sub

    <Fact>
    Public Sub LoadsSymbolsAndScaling()
        Dim free = Imps(Run(DIPOLE)).Single
        ' LD 4 puts 50 + j0 ohm on segment 5, the fed pulse, so it adds in series with the input
        ' impedance.
        Dim r = Imps(Run(DIPOLE & "LD 4 1 5 5 50 0" & vbLf)).Single
        Assert.InRange(r.Real - free.Real, 45, 55)
        ' 10 pF in series at 299.79 MHz: X falls by 1/(wC), about 53 ohm
        Dim c = Imps(Run(DIPOLE & "LD 0 1 5 5 0 0 1e-11" & vbLf)).Single
        Assert.InRange(free.Imaginary - c.Imaginary, 50, 56)
        ' SY h=0.25 gives exactly the DIPOLE geometry, so the result matches exactly, not within a
        ' tolerance.
        Assert.Equal(free.Real, Imps(Run("SY h=0.25" & vbLf & "GW 1 10 0 0 -h 0 0 h 0.001" & vbLf & "EX 0 1 5 0 1 0" & vbLf)).Single.Real)
        ' GS 0 0 0.5 halves every length, leaving a quarter-wave dipole that is strongly
        ' capacitive.
        Dim half = Imps(Run(DIPOLE & "GS 0 0 0.5" & vbLf)).Single
        Assert.True(half.Imaginary < -300)
    End Sub

    <Fact>
    Public Sub LoadPerMetreOnGroundPulse()
        ' the monopole is half the dipole: its ground pulse carries half a pulse of wire
        Dim dip = Imps(Run("GW 1 12 0 0 -0.25 0 0 0.25 0.001" & vbLf & "EX 0 1 6 0 1 0" & vbLf & "LD 2 1 0 0 100 0 0" & vbLf)).Single
        Dim mono = Imps(Run("GW 1 6 0 0 0 0 0 0.25 0.001" & vbLf & "GN 1" & vbLf & "EX 0 1 1 0 1 0" & vbLf & "LD 2 1 0 0 100 0 0" & vbLf)).Single
        ' The monopole's ground pulse counts only its upper half for the per-metre load, so its
        ' impedance is expected to be half the dipole's.
        Assert.InRange(mono.Real, dip.Real * 0.495, dip.Real * 0.505)
    End Sub

    <Fact>
    Public Sub LoadPerMetreOnBendPulse()
        ' 1000 ohm/m on the apex pulse of 0.025 m of wire is 25 ohm
        Dim v = "GW 1 10 -0.1767767 0 -0.1767767 0 0 0 0.001" & vbLf & "GW 2 10 0 0 0 0.1767767 0 -0.1767767 0.001" & vbLf & "EX 0 2 1 0 1 0" & vbLf
        ' A lumped 25 ohm on the same pulse serves as the reference.
        Dim r = Imps(Run(v & "LD 0 2 1 1 25 0 0" & vbLf)).Single
        Assert.InRange(Imps(Run(v & "LD 2 2 1 1 1000 0 0" & vbLf)).Single.Real, r.Real - 0.05, r.Real + 0.05)
    End Sub

    <Fact>
    Public Sub RadialScreenEdgeAndTouchingRadials()
        Dim mono = "GW 1 6 0 0 0 0 0 0.25 0.001" & vbLf & "EX 0 1 1 0 1 0" & vbLf & "RP 0 10 1 1000 0 0 10 0" & vbLf
        ' Radials out to 0.25 m and out to 100 m must give different patterns.
        Assert.NotEqual(Gain(Run(mono & "GN 0 16 0 0 5 0.001 0.25 0.001" & vbLf), 60, 0), Gain(Run(mono & "GN 0 16 0 0 5 0.001 100 0.001" & vbLf), 60, 0))
        ' 120 radials of radius 0.005 touch wherever RHO <= 120 * 0.005 = 0.6 m; at zenith 60
        ' every reflection point lies within 0.25 * tan 60 = 0.43 m, so the ground reflects as
        ' perfect.
        Assert.Equal(Gain(Run(mono & "GN 1" & vbLf), 60, 0), Gain(Run(mono & "GN 0 120 0 0 5 0.001 100 0.005" & vbLf), 60, 0))
    End Sub

    <Fact>
    Public Sub AverageGainOverTheSampledDirections()
        ' the horizontal cut of a dipole: its constant gain, about 1.64
        Dim o = Run("GW 1 20 0 0 -0.25 0 0 0.25 0.001" & vbLf & "EX 0 1 10 0 1 0" & vbLf & "RP 0 1 36 1001 90 0 0 10" & vbLf)
        Assert.InRange(Double.Parse(Regex.Match(o, "AVERAGE GAIN = (\S+)").Groups(1).Value), 1.6, 1.7)
    End Sub

    <Fact>
    Public Sub EnvironmentColumnsKeepApart()
        ' 10000000.0000 is wider than the 10-character column, so only the space printed between
        ' the fields keeps it apart from the conductivity.
        Assert.Matches("0\.0100 +10000000\.0000", Run(DIPOLE & "GN 0 16 0 0 5 0.01 10000000 0.001" & vbLf))
    End Sub

    <Fact>
    Public Sub ErrorsEndTheProgram()
        Dim o As String = "", e As String = ""
        ' A GW card without its radius fails import, so Main returns 1 and the message goes to
        ' standard error.
        Assert.Equal(1, Run("GW 1 10 0 0 -0.25 0 0 0.25" & vbLf, o, e))
        Assert.Contains("Import problem", e)
        Dim ew As New StringWriter, olde = Console.Error
        Console.SetError(ew)
        Try
            Assert.Equal(1, CLmain.Main({}))
            ' No arguments and a deck that cannot be opened each print one usage line, hence two
            ' below.
            Assert.Equal(1, CLmain.Main({Path.Combine(Path.GetTempPath(), "no-such-deck.nec")}))
        Finally
            Console.SetError(olde)
        End Try
        Assert.Equal(2, Regex.Matches(ew.ToString, "Usage").Count)
    End Sub
End Class
