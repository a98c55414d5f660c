Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Tests the editing dialogs against the shared global antenna model. Each test first rebuilds the
''' model by parsing a small three-wire NEC deck through ThreeWireModel, or sets up its own loads.
''' It then opens a dialog, drives its buttons, spinners or private handlers, and checks the
''' controls or MyAntenna afterwards. The dialog is created only after the model is set, so it loads
''' the fresh state. Scroll and leave handlers are reached through reflection, because setting a
''' control's Value alone does not run them.
''' </summary>
Public Class DialogTests

    Private Shared Sub ThreeWireModel()
        ' The deck below writes its numbers with a point, so the program's decimal separator is
        ' set to match before parsefile reads it.
        mydecimal = "."
        Dim fn As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".nec")
        ' Three parallel 11-segment wires at x = 0, 1 and 2, each fed on its middle segment 6,
        ' give three wires and three sources for the delete tests to work on.
        File.WriteAllText(fn, "CM t" & vbLf & "GW 1 11 0 -0.25 1 0 0.25 1 0.001" & vbLf & "GW 2 11 1 -0.25 1 1 0.25 1 0.001" & vbLf &
                          "GW 3 11 2 -0.25 1 2 0.25 1 0.001" & vbLf & "EX 0 1 6 0 1 0" & vbLf & "EX 0 2 6 0 1 0" & vbLf & "EX 0 3 6 0 1 0" & vbLf & "FR 0 1 0 0 300 1" & vbLf)
        Assert.True(parsefile(fn))
    End Sub

    <Fact>
    Public Sub DeleteLowersNumberMaximum()
        ThreeWireModel()
        ' With no media at the start, the media count in the dialog comes only from the inserts
        ' and the delete below.
        MyAntenna.Env.NumMedia = 0
        Dim w As New WiresFM
        w.Show()
        w.DelB.PerformClick()
        ' Three up-steps try to pass the end; the value stopping at 2 shows that Maximum fell from
        ' 3 to 2 with the deletion.
        For i As Integer = 1 To 3 : w.WireNoNUD.UpButton() : Next
        Assert.Equal(2D, w.WireNoNUD.Maximum)
        Assert.Equal(2D, w.WireNoNUD.Value)
        w.Close()
        Dim s As New SourceFM
        s.Show()
        s.DelB.PerformClick()
        For i As Integer = 1 To 3 : s.SNoNUD.UpButton() : Next
        Assert.Equal(2D, s.SNoNUD.Maximum)
        Assert.Equal(2D, s.SNoNUD.Value)
        s.Close()
        Dim m As New MediaFM
        m.Show()
        ' From no media, one insert gives two (as DefineGroundKeepsMediaInEnv shows) and a second
        ' gives three; the delete then brings the count back to two.
        m.InsB.PerformClick()
        m.InsB.PerformClick()
        m.DelB.PerformClick()
        For i As Integer = 1 To 3 : m.NumMediaNUD.UpButton() : Next
        Assert.Equal(2D, m.NumMediaNUD.Maximum)
        Assert.Equal(2D, m.NumMediaNUD.Value)
        m.Close()
    End Sub

    <Fact>
    Public Sub LoweringSOrderBelowViewedOrder()
        ThreeWireModel()
        MyAntenna.NumLoads = 1
        ReDim MyAntenna.Loads(1)
        With MyAntenna.Loads(0)
            .Ltype = -2 : .WireNo = 1 : .PPosn = 50 : .SOrder = 2
            ReDim .SCoeffs(2)
            .SCoeffs(0).Numerator = 1 : .SCoeffs(1).Numerator = 2 : .SCoeffs(2).Numerator = 3
            .SCoeffs(0).Denominator = 4 : .SCoeffs(1).Denominator = 5 : .SCoeffs(2).Denominator = 6
        End With
        Dim l As New loadsFM
        l.Show()
        l.SOHSB.Value = 2
        ' Setting Value raises no Scroll event, so OnScroll is invoked to make the form show S^2;
        ' NumNUD then holds that coefficient's numerator, 3.
        GetType(ScrollBar).GetMethod("OnScroll", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(l.SOHSB, New Object() {New ScrollEventArgs(ScrollEventType.SmallIncrement, 2)})
        Assert.Equal(3D, l.NumNUD.Value)
        ' Lowering the order from 2 to 1 while S^2 is on view must clamp the scroll bar to 1 and
        ' show the S^1 numerator, 2.
        l.SDomOrderNUD.DownButton()
        Assert.Equal(1, l.SOHSB.Maximum)
        Assert.Equal(1, l.SOHSB.Value)
        Assert.Equal(2D, l.NumNUD.Value)
        Assert.Equal("S^1", l.Scoefflab.Text)
        l.SDomOrderNUD.UpButton()
        Assert.Equal(2, l.SOHSB.Maximum)
        l.Close()
    End Sub
    <Fact>
    Public Sub ViewedSOrderPastTheLoadsOrder()
        ThreeWireModel()
        MyAntenna.NumLoads = 2
        ReDim MyAntenna.Loads(2)
        For i As Integer = 0 To 1
            With MyAntenna.Loads(i)
                ' 3 - 2i gives load 1 order 3 and load 2 order 1, so each load's SCoeffs is sized
                ' to its own order.
                .Ltype = -2 : .WireNo = 1 : .PPosn = 50 : .SOrder = 3 - 2 * i
                ReDim .SCoeffs(.SOrder)
            End With
        Next
        Dim onscroll As MethodInfo = GetType(ScrollBar).GetMethod("OnScroll", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim l As New loadsFM
        l.Show()
        l.LoadNoNUD.Value = 2
        l.SOHSB.Value = 3 : onscroll.Invoke(l.SOHSB, {New ScrollEventArgs(ScrollEventType.SmallIncrement, 3)})
        l.NumNUD.Value = 7
        ' The numerator 7 is committed through the private leave handler while load 2, of order 1,
        ' is viewed at S^3, past its own order.
        GetType(loadsFM).GetMethod("NumNUD_Leave", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(l, {Nothing, EventArgs.Empty})
        Assert.Equal("S^3", l.Scoefflab.Text)
        l.LoadNoNUD.Value = 1
        ' Deleting load 1 leaves only the order-1 load, so the view must fall back into range.
        l.DelB.PerformClick()
        Assert.Equal(1, l.SOHSB.Maximum)
        Assert.Equal(0, l.SOHSB.Value)
        Assert.Equal("S^0", l.Scoefflab.Text)
        l.Close()
    End Sub
    <Fact>
    Public Sub DefineGroundKeepsMediaInEnv()
        ThreeWireModel()
        MyAntenna.Env.NumMedia = 0
        Dim m As New MediaFM
        m.Show()
        m.InsB.PerformClick()
        ' OK writes the dialog's media to MyAntenna.Env; a second dialog must then read two media
        ' back from there.
        m.OK_Button.PerformClick()
        Assert.Equal(2, MyAntenna.Env.NumMedia)
        Assert.Equal(13.0, MyAntenna.Env.EMedia(1).RDC)
        Dim r As New MediaFM
        r.Show()
        Assert.Equal(2D, r.NumMediaNUD.Maximum)
        Assert.Equal(2, r.MediaLB.Items.Count)
        r.Close()
    End Sub
    <Fact>
    Public Sub InsertedLoadKeepsItsOwnSCoeffs()
        ThreeWireModel()
        MyAntenna.NumLoads = 0
        Dim l As New loadsFM
        Dim leave As MethodInfo = GetType(loadsFM).GetMethod("NumNUD_Leave", BindingFlags.NonPublic Or BindingFlags.Instance)
        l.Show()
        l.InsB.PerformClick()
        l.LoadTypeCB.SelectedIndex = 6
        ' The numerator 4 is committed through the leave handler, since setting Value alone does
        ' not store it.
        l.NumNUD.Value = 4 : leave.Invoke(l, {Nothing, EventArgs.Empty})
        l.LoadNoNUD.Value = 2
        l.LoadTypeCB.SelectedIndex = 6
        ' The second load gets the same type but a different numerator; after OK, 4 and 6 must
        ' stay apart, so the two loads do not share one coefficient array.
        l.NumNUD.Value = 6 : leave.Invoke(l, {Nothing, EventArgs.Empty})
        l.OK_Button.PerformClick()
        Assert.Equal(4.0, MyAntenna.Loads(0).SCoeffs(0).Numerator)
        Assert.Equal(6.0, MyAntenna.Loads(1).SCoeffs(0).Numerator)
    End Sub
End Class
