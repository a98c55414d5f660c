Imports System.IO

''' <summary>
''' Drives the NEC and ANT readers and the NEC writer through files, as the menu commands do.
''' </summary>
Public Class ImportExportTests

    Private Shared Function WriteTemp(ByVal text As String, ByVal ext As String) As String
        Dim fn As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ext)
        File.WriteAllText(fn, text)
        Return fn
    End Function

    Private Shared Function DipoleDeck(ByVal ex As String) As String
        mydecimal = "."
        Return WriteTemp("CM test" & vbLf & "CE" & vbLf & "GW 1 11 0 -0.25 0 0 0.25 0 0.001" & vbLf &
                         "EX 0 1 6 0 " & ex & vbLf & "FR 0 1 0 0 300 1" & vbLf & "EN" & vbLf, ".nec")
    End Function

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
        MyAntenna.Sources(0).Phase = 90
        Dim fn As String = WriteTemp("", ".nec")
        savenec(fn)
        Assert.True(parsefile(fn))
        Assert.Equal(1, MyAntenna.NumSources)
        Assert.Equal(1.0, MyAntenna.Sources(0).Magn, 6)
        Assert.Equal(90.0, MyAntenna.Sources(0).Phase, 6)
    End Sub

    <Fact>
    Public Sub AntImpedanceByPulseReadsRAndX()
        Dim fn As String = WriteTemp("Dipole with loads" & vbLf & "Free space" & vbLf & "14.2 MHz" & vbLf &
                                     "1 wire, meters" & vbLf & "10 -5.28 0 10 5.28 0 10 0.002" & vbLf &
                                     "1 source" & vbLf & "5 1 0" & vbLf & "2 loads" & vbLf & "impedance" & vbLf &
                                     "pulse 3 50 25" & vbLf & "pulse 7 60" & vbLf, ".ant")
        Assert.True(parseAntfile(fn))
        Assert.Equal(2, MyAntenna.NumLoads)
        Assert.Equal(4, MyAntenna.Loads(0).Ltype)
        Assert.Equal(1, MyAntenna.Loads(0).WireNo)
        Assert.Equal(50.0, MyAntenna.Loads(0).Resistance)
        Assert.Equal(25.0, MyAntenna.Loads(0).Reactance)
        Assert.Equal(60.0, MyAntenna.Loads(1).Resistance)
        Assert.Equal(0.0, MyAntenna.Loads(1).Reactance)
    End Sub
End Class
