Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' Convert to Monotaper and Export YagiCAD YC6 on a tapered 3-element Yagi listed out of boom order,
''' whose driven element (at 0) is one wire of 10.2 m; reflector at -1.22 m, director at 1.83 m.
''' </summary>
Public Class YagiTests

    ''' <summary>
    ''' Driven element wire 1 at x 0; director at x 1.83 as centre wire 2 plus thinner tips 3 and 4;
    ''' reflector at x -1.22 as centre wire 5 plus tips 6 and 7. The source sits on segment 11, the
    ''' middle of wire 1.
    ''' </summary>
    Private Shared Sub LoadYagiDeck()
        mydecimal = "."
        Dim fn As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".nec")
        File.WriteAllText(fn, "CM t" & vbLf & "GW 1 21 0 -5.1 10 0 5.1 10 0.0127" & vbLf &
                          "GW 2 7 1.83 -1.83 10 1.83 1.83 10 0.0127" & vbLf & "GW 3 7 1.83 1.83 10 1.83 4.95 10 0.0095" & vbLf &
                          "GW 4 7 1.83 -1.83 10 1.83 -4.95 10 0.0095" & vbLf & "GW 5 7 -1.22 -1.83 10 -1.22 1.83 10 0.0127" & vbLf &
                          "GW 6 7 -1.22 1.83 10 -1.22 5.35 10 0.0095" & vbLf & "GW 7 7 -1.22 -1.83 10 -1.22 -5.35 10 0.0095" & vbLf &
                          "EX 0 1 11 0 1 0" & vbLf & "FR 0 1 0 0 14.175 0" & vbLf)
        Assert.True(parsefile(fn))
    End Sub

    ' Closes the message box that the routine shows at its end.
    Private Shared Sub WithBoxClosed(ByVal routine As Action)
        Dim t As New Timer With {.Interval = 300}
        ' Ticks while the routine's modal box pumps messages close the topmost form; Finally stops
        ' the timer so it cannot close a later window.
        AddHandler t.Tick, Sub() If Application.OpenForms.Count > 0 Then Application.OpenForms(Application.OpenForms.Count - 1).Close()
        t.Start()
        Try
            routine()
        Finally
            t.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub ConvertGivesEachElementItsLengthPositionAndSource()
        LoadYagiDeck()
        WithBoxClosed(AddressOf ConvertToMonotaper)
        Assert.Equal(3, MyAntenna.Geom.NoWires)
        Assert.Equal(2, MyAntenna.Sources(0).WireNo)
        ' Length is read as X2 - X1 and position as Y1, so converted elements lie along x, sorted
        ' by boom position. 10.545 and 9.748 are shorter than the summed wire lengths, 10.7 and
        ' 9.9 m.
        Dim want(,) As Double = {{-1.22, 10.545}, {0, 10.2}, {1.83, 9.748}}
        For j As Integer = 0 To 2
            Assert.Equal(want(j, 0), MyAntenna.Geom.Wires(j).Y1, 6)
            Assert.Equal(want(j, 1), MyAntenna.Geom.Wires(j).X2 - MyAntenna.Geom.Wires(j).X1, 3)
        Next
    End Sub

    ' n elements at Y = 0.5 j, each of two joined halves of 5 - 0.1 j m meeting at the centre.
    <Theory>
    <InlineData(3)>
    <InlineData(11)>
    Public Sub ExportAndConvertKeepTheFullLengthOfTwoHalves(ByVal n As Integer)
        mydecimal = "."
        Dim fn As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".nec"), deck As String = "CM t" & vbLf
        For j As Integer = 0 To n - 1
            ' Str puts a leading space before a non-negative number, which serves as the field
            ' separator; for negative x1 (0.1 j - 5) the minus sign follows the space already
            ' after 5.
            deck &= "GW " & (2 * j + 1) & " 5 " & Str(0.1 * j - 5) & Str(0.5 * j) & " 10 0" & Str(0.5 * j) & " 10 0.005" & vbLf &
                    "GW " & (2 * j + 2) & " 5 0" & Str(0.5 * j) & " 10" & Str(5 - 0.1 * j) & Str(0.5 * j) & " 10 0.005" & vbLf
        Next
        File.WriteAllText(fn, deck & "EX 0 1 5 0 1 0" & vbLf & "FR 0 1 0 0 14.175 0" & vbLf)
        Assert.True(parsefile(fn))
        initializeme()
        WithBoxClosed(Sub() Assert.True(LoadYagi()))
        WithBoxClosed(AddressOf ConvertToMonotaper)
        Assert.Equal(n, MyAntenna.Geom.NoWires)
        For j As Integer = 0 To n - 1
            ' Both the Yagi model and the converted wire must add the two halves: for n = 11 the
            ' last element, j = 10, is 10 - 2 = 8 m.
            Assert.Equal(10 - 0.2 * j, MyYagi.Elem(j).ELength, 4)
            Assert.Equal(10 - 0.2 * j, MyAntenna.Geom.Wires(j).X2 - MyAntenna.Geom.Wires(j).X1, 4)
        Next
    End Sub

    <Fact>
    Public Sub ExportYC6WritesEachElementsLengthPositionAndDrive()
        LoadYagiDeck()
        Dim fn As String = Path.GetTempFileName()
        initializeme()
        WithBoxClosed(Sub() Assert.True(LoadYagi()))
        SaveFile(fn)
        Dim lines() As String = File.ReadAllLines(fn)
        ' The element count sits on the tenth line and one element on each of the next three.
        ' Field 1 is the position from the rearmost element: reflector 0, driven 1.22, director
        ' 1.22 + 1.83 = 3.05.
        Assert.Equal("3", lines(9))
        Dim want(,) As Double = {{10.545, 0, 0}, {10.2, 1.22, 1}, {9.748, 3.05, 0}}
        For j As Integer = 0 To 2
            Dim f() As String = lines(10 + j).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            Assert.Equal(want(j, 0), Val(f(0)), 3)
            Assert.Equal(want(j, 1), Val(f(1)), 6)
            Assert.Equal(want(j, 2), Val(f(6)))
        Next
    End Sub

    <Fact>
    Public Sub ExportYC6OfUnjoinedElementsFlagsTheDrivenOne()
        mydecimal = "."
        Dim fn As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".nec")
        File.WriteAllText(fn, "CM t" & vbLf & "GW 1 21 0 -5.1 10 0 5.1 10 0.00635" & vbLf & "GW 2 21 -1.22 -5.35 10 -1.22 5.35 10 0.00635" & vbLf &
                          "GW 3 21 1.83 -4.95 10 1.83 4.95 10 0.00635" & vbLf & "EX 0 1 11 0 1 0" & vbLf & "FR 0 1 0 0 14.175 0" & vbLf)
        Assert.True(parsefile(fn))
        initializeme()
        WithBoxClosed(Sub() Assert.True(LoadYagi()))
        SaveFile(fn)
        Dim lines() As String = File.ReadAllLines(fn)
        ' Three separate single-wire elements listed driven first: field 6 must flag only the
        ' second row, the driven element between reflector and director, so rows follow boom
        ' order.
        Assert.Equal({"0", "1", "0"}, lines.Skip(10).Take(3).Select(Function(l) l.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)(6)).ToArray)
    End Sub
End Class
