Imports System.IO
Imports Xunit

Public Class ImportTests

    <Fact>
    Public Sub ExWithNegativeRealPartGivesPhase180()
        Dim fn As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".nec")
        File.WriteAllText(fn, "GW 1 10 0 0 -0.25 0 0 0.25 0.001" & vbLf & "EX 0 1 5 0 -1 0" & vbLf)
        Assert.True(import.parsefile(fn))
        Assert.Equal(1.0, MyAntenna.Sources(0).Magn, 6)
        Assert.Equal(180.0, MyAntenna.Sources(0).Phase, 6)
    End Sub
End Class
