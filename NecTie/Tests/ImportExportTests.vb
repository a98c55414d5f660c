Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' Drives the NEC, ANT, YW/YO and EZ readers and the NEC writer through files, as the menu commands do.
''' </summary>
Public Class ImportExportTests

    ''' <summary>
    ''' Gives each test its own GUID-named temp file, so runs do not collide; the extension is kept
    ''' because the tests feed different file kinds, such as .yw and .yag.
    ''' </summary>
    Private Shared Function WriteTemp(ByVal text As String, ByVal ext As String) As String
        Dim fn As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ext)
        File.WriteAllText(fn, text)
        Return fn
    End Function

    ''' <summary>
    ''' One 11-segment wire along y from -0.25 to 0.25 at height 0, fed on its middle segment 6; ex
    ''' fills the EX card's last two fields, the real and imaginary voltage.
    ''' </summary>
    Private Shared Function DipoleDeck(ByVal ex As String) As String
        mydecimal = "."
        Return WriteTemp("CM test" & vbLf & "CE" & vbLf & "GW 1 11 0 -0.25 0 0 0.25 0 0.001" & vbLf &
                         "EX 0 1 6 0 " & ex & vbLf & "FR 0 1 0 0 300 1" & vbLf & "EN" & vbLf, ".nec")
    End Function

    ' Runs an import with a timer that closes the message box a failed import shows.
    Private Shared Function Quiet(ByVal import As Func(Of Boolean)) As Boolean
        Using t As New Timer With {.Interval = 300, .Enabled = True}
            ' A Forms timer ticks only while a message loop runs, so it fires while a failing
            ' import's modal box pumps messages; closing the topmost open form lets import()
            ' return.
            AddHandler t.Tick, Sub() If Application.OpenForms.Count > 0 Then Application.OpenForms(Application.OpenForms.Count - 1).Close()
            ' Returning inside Using disposes the timer once import finishes, so it cannot close a
            ' later form.
            Return import()
        End Using
    End Function

    ''' <summary>
    ''' Worked cases: 0.7071 + j0.7071 has magnitude about 1.0 at 45 degrees, and -1 + j0 has
    ''' magnitude 1 at 180 degrees; both are compared to 3 places.
    ''' </summary>
    <Theory>
    <InlineData("0.7071 0.7071", 45.0)>
    <InlineData("-1 0", 180.0)>
    Public Sub NecExCardGivesMagnitudeAndPhaseInDegrees(ByVal ex As String, ByVal phase As Double)
        Assert.True(parsefile(DipoleDeck(ex)))
        Assert.Equal(1, MyAntenna.NumSources)
        Assert.Equal(1.0, MyAntenna.Sources(0).Magn, 3)
        Assert.Equal(phase, MyAntenna.Sources(0).Phase, 3)
    End Sub

    <Fact>
    Public Sub NecExportThenImportKeepsSource()
        Assert.True(parsefile(DipoleDeck("1 0")))
        MyAntenna.Sources(0).Magn = 1
        ' The phase is changed after parsing, so the round trip shows that savenec writes
        ' magnitude and phase in a form that parsefile turns back into the same values.
        MyAntenna.Sources(0).Phase = 90
        Dim fn As String = WriteTemp("", ".nec")
        savenec(fn)
        Assert.True(parsefile(fn))
        Assert.Equal(1, MyAntenna.NumSources)
        Assert.Equal(1.0, MyAntenna.Sources(0).Magn, 6)
        Assert.Equal(90.0, MyAntenna.Sources(0).Phase, 6)
        MyAntenna.Sources(0).WireNo = 0    ' on no wire: the export fails part way
        Try
            Assert.Throws(Of IndexOutOfRangeException)(Sub() savenec(fn))
            ' FileOpen fails if number 1 is still open, so reaching the assert proves the failed
            ' export released it; Finally closes it either way.
            FileOpen(1, fn, OpenMode.Input)  ' file 1 was closed
        Finally
            FileClose(1)
        End Try
    End Sub

    <Fact>
    Public Sub NecLowerCaseCardsAndWholeWireLoadsExportWhole()
        mydecimal = "."
        Dim fn As String = WriteTemp("gw 1 11 0 -0.25 0 0 0.25 0 0.001" & vbLf & "gw 2 11 1 -0.25 0 1 0.25 0 0.001" & vbLf &
                                     "ld 4 1 0 0 50 25" & vbLf & "ld 4 2 0 0 60 0" & vbLf & "ex 0 1 6 0 1 0" & vbLf, ".nec")
        ' Each pass must give a whole-wire second load (PPosn 0), once from the lower-case ld card
        ' and once from savenec's own output.
        For pass As Integer = 1 To 2   ' the lower-case deck, then its export
            Assert.True(Quiet(Function() parsefile(fn)))
            Assert.Equal(2, MyAntenna.Geom.NoWires)
            Assert.Equal(2, MyAntenna.NumLoads)
            Assert.Equal(0.0, MyAntenna.Loads(1).PPosn)
            ' On the second pass this writes one more file that is never read back.
            fn = WriteTemp("", ".nec") : savenec(fn)
        Next
    End Sub

    <Fact>
    Public Sub NecTagZeroTakesAbsoluteSegments()
        mydecimal = "."
        ' With tag 0, segments count across all wires: 15 is wire 2's segment 5, centred at (5 -
        ' 0.5)/10 = 45 %, and 13 is its segment 3, centred at (3 - 0.5)/10 = 25 %.
        Assert.True(Quiet(Function() parsefile(WriteTemp("GW 1 10 0 -0.25 0 0 0.25 0 0.001" & vbLf & "GW 2 10 1 -0.25 0 1 0.25 0 0.001" & vbLf &
                                                         "EX 0 0 15 0 1 0" & vbLf & "LD 4 0 13 13 50 0" & vbLf, ".nec"))))
        Assert.Equal(2, MyAntenna.Sources(0).WireNo)
        Assert.Equal(45.0, MyAntenna.Sources(0).PPosn, 9)
        Assert.Equal(2, MyAntenna.Loads(0).WireNo)
        Assert.Equal(25.0, MyAntenna.Loads(0).PPosn, 9)
    End Sub

    <Fact>
    Public Sub AntImpedanceByPulseReadsRAndX()
        Dim fn As String = WriteTemp("Dipole with loads" & vbLf & "Free space" & vbLf & "14.2 MHz" & vbLf &
                                     "1 wire, meters" & vbLf & "10 -5.28 0 10 5.28 0 10 0.002" & vbLf &
                                     "1 source" & vbLf & "5 1 0" & vbLf & "4 loads" & vbLf & "impedance" & vbLf &
                                     "pulse 3 50 25" & vbLf & "pulse 7 60" & vbLf & "pulse 1 70" & vbLf & "wire 1 end1 80" & vbLf, ".ant")
        Assert.True(parseAntfile(fn))
        Assert.Equal(4, MyAntenna.NumLoads)
        Assert.InRange(MyAntenna.Loads(2).PPosn, 1.0, 6.0)    ' the first pulse, not 0 (the whole wire)
        ' The wire 1 end1 load must take the same position as pulse 1.
        Assert.Equal(MyAntenna.Loads(2).PPosn, MyAntenna.Loads(3).PPosn)
        Assert.Equal(4, MyAntenna.Loads(0).Ltype)
        Assert.Equal(1, MyAntenna.Loads(0).WireNo)
        Assert.Equal(50.0, MyAntenna.Loads(0).Resistance)
        Assert.Equal(25.0, MyAntenna.Loads(0).Reactance)
        Assert.Equal(60.0, MyAntenna.Loads(1).Resistance)
        ' pulse 7 60 gives no second value, so the reactance comes out as 0.
        Assert.Equal(0.0, MyAntenna.Loads(1).Reactance)
    End Sub

    <Fact>
    Public Sub AntGroundFileWithBareFrequencyKeepsRcLoadResistance()
        Assert.True(Quiet(Function() parseAntfile(WriteTemp("Vertical" & vbLf & "Perfect ground" & vbLf & "7.1" & vbLf & "1 wire, meters" & vbLf &
                                          "10 0 0 0 0 0 10 0.004" & vbLf & "1 source" & vbLf & "wire 1 end1" & vbLf & "1 load" & vbLf &
                                          "wire 1 center 50 ohms 10 pf" & vbLf, ".ant"))))
        Assert.Equal(7.1, MyAntenna.FrequencyM, 6)
        Assert.Equal(0, MyAntenna.Loads(0).Ltype)
        Assert.Equal(50.0, MyAntenna.Loads(0).Resistance)
        ' 10 pF is 1e-11 F, so the comparison runs to 15 places.
        Assert.Equal(0.00000000001, MyAntenna.Loads(0).Capacitance, 15)
    End Sub

    <Fact>
    Public Sub NecWithoutFrCardTakesDefaultFrequency()
        mydecimal = "."
        ' The form is created before the parse; LoadValues then fills its controls from the deck,
        ' and with no FR card the frequency falls back to 299.792458 MHz, whose wavelength is one
        ' metre.
        Dim f As New MNForm
        Assert.True(parsefile(WriteTemp("GW 1 11 0 -0.25 0 0 0.25 0 0.001" & vbLf & "EX 0 1 6 0 1 0" & vbLf, ".nec")))
        f.LoadValues()
        Assert.Equal(299.792458D, f.FreqNUD.Value)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub NecAndAntStartWithNoMedia()
        mydecimal = "."
        ' NumMedia is set to 1 before each read, so the asserted 0 shows that the reader cleared
        ' it, even with a GE ground card or a Perfect ground ANT file.
        MyAntenna.Env.NumMedia = 1
        Assert.True(parsefile(WriteTemp("GW 1 11 0 -0.25 1 0 0.25 1 0.001" & vbLf & "GE 1" & vbLf & "EX 0 1 6 0 1 0" & vbLf, ".nec")))
        Assert.Equal(0, MyAntenna.Env.NumMedia)
        MyAntenna.Env.NumMedia = 1
        Assert.True(parseAntfile(WriteTemp("Vertical" & vbLf & "Perfect ground" & vbLf & "7.1 MHz" & vbLf & "1 wire, meters" & vbLf &
                                           "10 0 0 0 0 0 10 0.004" & vbLf & "1 source" & vbLf & "wire 1 end1 1 0" & vbLf, ".ant")))
        Assert.Equal(-1, MyAntenna.Env.FreeSpaceFlag)
        Assert.Equal(0, MyAntenna.Env.NumMedia)
    End Sub

    <Fact>
    Public Sub YwAndYagFilesGiveWiresSourceAndShortFrequency()
        ' Inch input comes out in metres: 72 in × 0.0254 = 1.8288, 96 in = 2.4384, height 480 in =
        ' 12.192, and a 1.000 in diameter halves to a radius of 0.0127.
        Assert.True(parseYWfile(WriteTemp("Yagi" & vbLf & "height 480" & vbLf & "50 MHz" & vbLf & "3 elements inches" & vbLf &
                                          "        1.000 0.875 0.750" & vbLf & "0.0 72.0 60.0 80.0" & vbLf & "96.0 72.0 60.0 73.0" & vbLf &
                                          "180.0 72.0 60.0 66.0" & vbLf, ".yw")))
        Assert.Equal(50.0, MyAntenna.FrequencyM, 6)
        Assert.Equal(15, MyAntenna.Geom.NoWires)
        Assert.Equal(6, MyAntenna.Sources(0).WireNo)
        Assert.Equal(1.8288, MyAntenna.Geom.Wires(5).X2, 4)
        Assert.Equal(2.4384, MyAntenna.Geom.Wires(5).Y1, 4)
        Assert.Equal(12.192, MyAntenna.Geom.Wires(5).Z1, 4)
        Assert.Equal(0.0127, MyAntenna.Geom.Wires(5).Rad, 4)
        ' A frequency in Hz, 14175000, becomes 14.175 MHz; Y1 = 0.73 is 0.400 + 0.330, the
        ' spacings summed, and the diameter 0.012 gives a radius of 0.006.
        Assert.True(parseYWfile(WriteTemp("Yagi" & vbLf & "aluminium" & vbLf & "14175000 Hz" & vbLf & "3 elements metres" & vbLf &
                                          "SPACING 0.012 0.010" & vbLf & "0.000 0.160 0.345" & vbLf & "0.400 0.160 0.320" & vbLf &
                                          "0.330 0.160 0.300" & vbLf, ".yag")))
        Assert.Equal(14.175, MyAntenna.FrequencyM, 6)
        Assert.Equal(9, MyAntenna.Geom.NoWires)
        Assert.Equal(4, MyAntenna.Sources(0).WireNo)
        Assert.Equal(0.73, MyAntenna.Geom.Wires(6).Y1, 4)
        Assert.Equal(0.006, MyAntenna.Geom.Wires(6).Rad, 4)
        Dim c As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' A comma-decimal culture is set so the point-decimal frequencies must still parse; the
        ' asserted 14.175 is the middle of the three given. The old culture is restored in
        ' Finally, so later tests are unaffected.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")   ' decimal comma
        Try   ' a point-decimal frequency and short element rows
            Assert.True(Quiet(Function() parseYWfile(WriteTemp("Yagi" & vbLf & "14.000 14.175 14.350" & vbLf & "3 elements inches" & vbLf &
                                              "        1.000 0.875" & vbLf & "0 80" & vbLf & "96.0 72.0 73.0" & vbLf & "180 66" & vbLf, ".yw"))))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = c
        End Try
        Assert.Equal(14.175, MyAntenna.FrequencyM, 6)
        Assert.Equal(5, MyAntenna.Geom.NoWires)
    End Sub

    <Fact>
    Public Sub EzGivesWiresSourceLoadAndMedium()
        Dim b(339) As Byte  ' record 1 (general) and record 2 (medium, wire, source, load 1)
        ' put copies a value's BitConverter bytes into b at offset o, so each field sits at the
        ' fixed offset the reader expects.
        Dim put = Sub(o As Integer, v As Byte()) v.CopyTo(b, o)
        put(2, BitConverter.GetBytes(1S)) : put(5, BitConverter.GetBytes(7.1F))          ' NM, FMHz
        put(48, BitConverter.GetBytes(1S)) : put(50, BitConverter.GetBytes(1S)) : put(52, BitConverter.GetBytes(1S)) ' OldNW NSrc NL
        b(4) = AscW("R") : b(54) = AscW("R") : put(63, BitConverter.GetBytes(1304S)) : b(117) = AscW("Z")  ' BdryType, Gtype, Ck, LType
        put(128, BitConverter.GetBytes(1))                                                ' NW
        Dim f() As Single = {0.005, 13, 0, 0, 0, -5, 10, 0, 5, 10, 0.004}                 ' sigma eps coord ht, wire ends, dia
        For k As Integer = 0 To 10 : put(170 + 4 * k, BitConverter.GetBytes(f(k))) : Next
        put(216, BitConverter.GetBytes(21S)) : put(218, BitConverter.GetBytes(1S))       ' WSegs, SWNr
        put(220, BitConverter.GetBytes(50.0F)) : put(224, BitConverter.GetBytes(1.0F)) : put(228, BitConverter.GetBytes(30.0F)) ' SWPct M Pdeg
        put(233, BitConverter.GetBytes(1S)) : put(235, BitConverter.GetBytes(25.0F))     ' LWNr, LWPct
        put(239, BitConverter.GetBytes(50.0F)) : put(243, BitConverter.GetBytes(-20.0F)) ' LZ
        Dim fn As String = WriteTemp("", ".EZ")
        File.WriteAllBytes(fn, b)
        ' Among the asserts below, the diameter 0.004 placed above must come back as a radius of
        ' 0.002.
        Assert.True(LoadEZ(fn))
        Assert.Equal(7.1, MyAntenna.FrequencyM, 4)
        Assert.Equal(1, MyAntenna.Geom.NoWires)
        With MyAntenna.Geom.Wires(0)
            Assert.Equal(21, .Nsegs)
            Assert.Equal(-5.0, .Y1, 4)
            Assert.Equal(0.002, .Rad, 5)
        End With
        Assert.Equal(1, MyAntenna.Sources(0).WireNo)
        Assert.Equal(30.0, MyAntenna.Sources(0).Phase, 4)
        Assert.Equal(1, MyAntenna.NumLoads)
        Assert.Equal(4, MyAntenna.Loads(0).Ltype)
        Assert.Equal(-20.0, MyAntenna.Loads(0).Reactance, 4)
        Assert.Equal(-1, MyAntenna.Env.FreeSpaceFlag)
        Assert.Equal(1, MyAntenna.Env.NumMedia)
        Assert.Equal(2, MyAntenna.Env.BoundaryType)   ' R: circular
        Assert.Equal(13.0, MyAntenna.Env.EMedia(0).RDC, 4)
        Assert.Equal(0.005, MyAntenna.Env.EMedia(0).Cond, 5)
    End Sub

    ' Each SY expression is -0.25: a sign after a name ending in e, or after an operator.
    <Theory>
    <InlineData("size-0.75")>
    <InlineData("2*-0.125")>
    <InlineData("size^-1/-8")>
    <InlineData("0.25--size*-1")>
    Public Sub NecSyExpressionsWithSignsGiveTheirValue(ByVal y1 As String)
        mydecimal = "."
        ' With size = 0.5: size^-1/-8 is 2 / -8, and 0.25--size*-1 is 0.25 - 0.5; the name y then
        ' fills GW's y1 field.
        Assert.True(parsefile(WriteTemp("SY size=0.5, y=" & y1 & vbLf & "GW 1 11 0 y 0 0 0.25 0 0.001" & vbLf, ".nec")))
        Assert.Equal(-0.25, MyAntenna.Geom.Wires(0).Y1, 9)
    End Sub
End Class
