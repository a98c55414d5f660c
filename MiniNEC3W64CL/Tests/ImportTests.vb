Imports System.IO
Imports Xunit

Public Class ImportTests

    <Fact>
    Public Sub ExWithNegativeRealPartGivesPhase180()
        Dim fn As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".nec")
        ' The EX card gives the voltage as real -1, imaginary 0, and import is expected to keep it
        ' in polar form: magnitude 1 at a phase of 180 degrees.
        File.WriteAllText(fn, "GW 1 10 0 0 -0.25 0 0 0.25 0.001" & vbLf & "EX 0 1 5 0 -1 0" & vbLf)
        Assert.True(import.parsefile(fn))
        Assert.Equal(1.0, MyAntenna.Sources(0).Magn, 6)
        Assert.Equal(180.0, MyAntenna.Sources(0).Phase, 6)
    End Sub

    ''' <summary>
    ''' Writes the cards, one per line, to a new temporary file named by a GUID and returns its path
    ''' for import.parsefile.
    ''' </summary>
    Private Shared Function Deck(ByVal ParamArray cards() As String) As String
        Dim fn As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".nec")
        File.WriteAllText(fn, String.Join(vbLf, cards) & vbLf)
        Return fn
    End Function

    ' Each expression is -0.25: a sign after a name ending in e, or after an operator.
    <Theory>
    <InlineData("size-0.75")>
    <InlineData("2*-0.125")>
    <InlineData("size^-1/-8")>
    <InlineData("0.25--size*-1")>
    Public Sub SyExpressionsWithSignsGiveTheirValue(ByVal z1 As String)
        ' With size = 0.5, "size^-1/-8" is 2 / -8 = -0.25, and "0.25--size*-1" is 0.25 - 0.5 =
        ' -0.25.
        Assert.True(import.parsefile(Deck("SY size=0.5", "GW 1 10 0 0 " & z1 & " 0 0 0.25 0.001")))
        Assert.Equal(-0.25, MyAntenna.Geom.Wires(0).Z1, 9)
    End Sub

    <Fact>
    Public Sub FiniteGroundType2AndTagZeroSegments()
        ' Tag 0 counts segments across the wires in order, so segment 15 is the fifth of wire 2
        ' and segment 13 is its third.
        Assert.True(import.parsefile(Deck("GW 1 10 0 0 -0.25 0 0 0.25 0.001", "GW 2 10 1 0 -0.25 1 0 0.25 0.001",
                                          "GN 2 0 0 0 13 0.005", "GD 0 0 0 0 5 0.001 0.1", "EX 0 0 15 0 1 0", "LD 4 0 13 13 50 0")))
        With MyAntenna
            ' GN type 2 with a GD card gives two media: the GN permittivity 13 first, then the GD
            ' permittivity 5.
            Assert.Equal(2, .Env.NumMedia)
            Assert.Equal(13.0, .Env.EMedia(0).RDC)
            Assert.Equal(5.0, .Env.EMedia(1).RDC)
            Assert.Equal(2, .Sources(0).WireNo)
            ' The fifth of ten segments is expected to sit at 45 percent along the wire, and the
            ' third at 25 percent.
            Assert.Equal(45.0, .Sources(0).PPosn, 9)
            Assert.Equal(2, .Loads(0).WireNo)
            Assert.Equal(25.0, .Loads(0).PPosn, 9)
        End With
    End Sub
End Class
